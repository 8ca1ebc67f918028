' Main window of a file-renaming tool. It has a folder tree, a file list built at run time, and an
' image preview pane. Selecting a tree node fills the list through SetlvFileItem, and
' SetRenameFileName then works out each checked file's new name from the pattern at the top of the
' pattern menu and marks clashes in red. The rename command passes those names to GoRename, which
' moves the files and, when the setting asks for it, walks into subfolders. Settings.Instance, the
' per-extension icon cache, the drag data and the preview image are shared, and the preview image
' is disposed before any step that moves or deletes files.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

''' <summary>
''' The fields hold the run-time list view and its sorter, the icon image list with its extension
''' cache, and the items and flag of a drag in progress. The tree, preview box, splitters and menus
''' come from InitializeComponent.
''' </summary>
Public Class frmMain

#Region "ダミーメソッド"
    ''' <summary>
    ''' Returns False and has no other effect.
    ''' </summary>
    Public Shared Function dummy() As Boolean
        Return False
    End Function
#End Region

#Region "変数"
    '=====================================================================
    ' 内部用変数
    '=====================================================================
    ' 表示用ファイルリストビュー
    Private lvFile As ListViewEX
    ' ListViewのソートを制御するためのクラス
    Private lvItemSorter As ListViewItemComparer

    ' リストビューに使用するイメージリスト
    Private ilIcon As New ImageList
    ' アイコンのハッシュテーブル
    Private htIcon As New Hashtable
    ' ドラッグアンドドロップ用データ
    Private DragDropData() As ListViewItemEX
    ' ドラッグアンドドロップフラグ
    Private DragDropFlag As Boolean = False
#End Region

    ''' <summary>
    ''' Load and FormClosed are attached with AddHandler here rather than with Handles clauses.
    ''' Every other designer control event is bound by Handles, while the list view's events are
    ''' attached in SetlvFile because that control is created at run time.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The fixed 900 by 600 size is applied after InitializeComponent, so it replaces the
        ' designer size. Load may still maximise or minimise the window from the saved window
        ' state.
        Me.Size = New System.Drawing.Size(900, 600)
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        AddHandler Me.FormClosed, AddressOf frmMain_FormClosed
        ' Load runs after this constructor returns, so all settings-dependent setup waits until
        ' the form is about to show.
        AddHandler Me.Load, AddressOf frmMain_Load
    End Sub

    ''' <summary>
    ''' Sets up the data folder, the settings, the tree with one root node per logical drive, the file
    ''' list and the pattern menu.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        '=====================================================================
        ' 機能      : フォームロード時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : データフォルダと設定を読み込み、画面を初期設定する
        '
        ' 備考      :
        '=====================================================================
        Dim shiDrive As ShellItem
        ' strDataPath is assigned below before anything builds a path under it, because
        ' RenamePattern.GetRenamePatternPath and the log files use this folder.
        Dim nodDrive As TreeNode

        ' データフォルダ（リネームパターンとログのフォルダも作成）
        strDataPath = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), My.Application.Info.ProductName)
        ' The bundled patterns are copied only when the RenamePattern folder does not exist yet.
        ' If the folder exists but is empty, nothing is copied.
        If System.IO.Directory.Exists(System.IO.Path.Combine(strDataPath, "RenamePattern")) = False Then
            ' 初回起動時は標準のリネームパターンを配置する
            System.IO.Directory.CreateDirectory(System.IO.Path.Combine(strDataPath, "RenamePattern"))
            ' The source is the RenamePattern folder beside the executable, and only its .dat
            ' files are copied. Each target path comes from RenamePattern.GetRenamePatternPath
            ' with the bare file name, so the copies land in the data folder just created.
            For Each strPattern As String In System.IO.Directory.GetFiles(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "RenamePattern"), "*.dat")
                System.IO.File.Copy(strPattern, RenamePattern.GetRenamePatternPath(System.IO.Path.GetFileName(strPattern)))
            Next
        End If
        ' CreateDirectory does nothing when the folder already exists, so this makes sure the Log
        ' folder is present on every start and not only on the first.
        System.IO.Directory.CreateDirectory(System.IO.Path.Combine(strDataPath, "Log"))

        ' 設定読込
        If System.IO.File.Exists(Settings.GetSettingPath()) Then
            ' When no settings file exists, Settings.Instance keeps its defaults and the lines
            ' below apply those.
            Settings.LoadFromBinaryFile()
        End If
        Me.WindowState = Settings.Instance.WindowState
        ' The saved splitter position is restored before the list view is created, so the file
        ' list docks into a panel that already has its final width.
        scView1.SplitterDistance = Settings.Instance.SplitterDistance

        ' The order matters. SettvFolder sets tree options and collapses or shows the preview
        ' pane. SetlvFile creates the list view, which must exist before a tree node is selected
        ' because selection fills it. SetcmsRenamePattern fills the menu whose first item is read
        ' as the current pattern.
        SettvFolder()
        SetlvFile()
        SetcmsRenamePattern()

        ' Both splitters share one handler. It re-chooses the preview size mode whenever either
        ' pane changes size.
        AddHandler scView1.SplitterMoved, AddressOf scView_SplitterMoved
        AddHandler scView2.SplitterMoved, AddressOf scView_SplitterMoved

        ' ドライブのノード作成（子ノード"PH"はtvFolder_BeforeExpandで置き換える）
        For Each strDrive As String In System.IO.Directory.GetLogicalDrives()
            ' One root node per logical drive. The ShellItem kept in Tag is read by every later
            ' handler to get the folder path.
            shiDrive = New ShellItem(strDrive)
            nodDrive = New TreeNode(shiDrive.DisplayName)
            nodDrive.Tag = shiDrive
            ' The "PH" placeholder only gives the drive an expand box. tvFolder_BeforeExpand
            ' clears it and adds the real subfolder nodes on first expansion.
            nodDrive.Nodes.Add("PH")
            tvFolder.Nodes.Add(nodDrive)
        Next
        ' 最初のドライブを選択する（Windowsではフォーカス取得時に選択される）
        tvFolder.SelectedNode = tvFolder.Nodes(0)

        ' 拡張子フィルタの幅を保つ（Monoは空のテキストボックスを幅0で配置する）
        tstxtFilter.TextBox.MinimumSize = New Size(tstxtFilter.Width, 0)
    End Sub

    ''' <summary>
    ''' Keeps the window state, the splitter position and the pattern names in the menu's order.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        '=====================================================================
        ' 機能      : フォームクローズ時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 設定を保存する
        '
        ' 備考      :
        '=====================================================================
        Dim i As Integer

        ' The window state is saved as it is at close, so a maximised window reopens maximised.
        Settings.Instance.WindowState = Me.WindowState
        Settings.Instance.SplitterDistance = scView1.SplitterDistance

        ' メニューの最後の2項目はセパレータとリネーム設定
        For i = 0 To Settings.Instance.RenamePatternCount - 1
            ' The last two menu items are the separator and the setup item, so only the items
            ' before them are pattern names. Example: RenamePatternCount 5 and a menu of 3
            ' patterns plus 2 fixed items fill slots 0 to 2 with names and clear slots 3 and 4.
            ' Because a clicked pattern is moved to the top, slot 0 holds the current pattern, and
            ' it is the one checked on the next start.
            If i < cmsRenamePattern.Items.Count - 2 Then
                Settings.Instance(i) = cmsRenamePattern.Items(i).Text
            Else
                Settings.Instance(i) = ""
            End If
        Next

        ' Written on every close, even when nothing changed.
        Settings.SaveToBinaryFile()
    End Sub

    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        '=====================================================================
        ' 機能      : 画面上に表示される直前に行う処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : ライセンスキーの認証処理を行う
        '
        ' 備考      :
        '=====================================================================
        Dim dialog As dlgLicenceKey


        ' The key check runs in Shown, after the window is visible, so the key dialog can use the
        ' main window as its owner.
        If KeyModule.KeyCheck("U") = False Then
            ' キーの認証が行われない場合にキー入力を行う
            dialog = New dlgLicenceKey()
            ' Cancelling the key dialog closes the main window. Any other result leaves it open,
            ' and the dialog is disposed in both cases.
            If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                Me.Close()
            End If
            dialog.Dispose()
        End If
    End Sub

    Private Sub tsmiFolderClassification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFolderClassification.Click
        '=====================================================================
        ' 機能      : フォルダ分類ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : フォルダの中のファイルを同一拡張子でフォルダを作成し分類する
        '
        ' 備考      :
        '=====================================================================
        Dim dlgFolderClassification As dlgFolderClassification
        Dim stResult As DialogResult

        ' Nothing is selected when the tree is empty or a right-click landed on empty space,
        ' because tvFolder_MouseDown then sets SelectedNode to Nothing.
        If tvFolder.SelectedNode Is Nothing Then
            MessageBox.Show("フォルダ分類を行うフォルダを選択してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' With the second argument False, CheckEditFolder returns False for an empty path and
            ' for paths on the system drive that are not under the Desktop or Documents folders.
            ' Only then is the extra confirmation shown.
            If CheckEditFolder(CType(tvFolder.SelectedNode.Tag, ShellItem).Path, False) = False Then
                If MessageBox.Show("ファイルの種類や場所によってはPCに支障をきたす場合があります。続行しますか？", "フォルダ分類", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            If Not pbImage.Image Is Nothing Then
                ' 表示中のファイルを削除する処理の場合、一度表示しているイメージを解放しないとエラーになる
                pbImage.Image.Dispose()
                pbImage.Image = Nothing
            End If

            ' The dialog works on the folder path kept in the selected node's ShellItem.
            dlgFolderClassification = New dlgFolderClassification(CType(tvFolder.SelectedNode.Tag, ShellItem).Path)


            ' Shown without an owner. Only a Cancel result skips the refresh below.
            stResult = dlgFolderClassification.ShowDialog()
            ' フォルダ分類ダイアログがキャンセルで終了した場合
            If stResult = Windows.Forms.DialogResult.Cancel Then
                ' On Cancel the clipboard is left alone and no reload happens.
                Exit Sub
            End If

            ' クリップボードにファイルリストがある場合はクリアしておく
            Clipboard.Clear()

            ' ファイルリスト更新
            cmsiFolderReload.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' This is the only path that actually renames. It checks the selection, asks for confirmation,
    ''' warns about rows SetRenameFileName marked red, then calls GoRename, writes a log when
    ''' entries were collected, and reloads the list.
    ''' </summary>
    Private Sub tsmiRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRename.Click
        '=====================================================================
        ' 機能      : リネームボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 選択したフォルダのファイルをリネームする
        '
        ' 備考      :
        '=====================================================================
        Dim strMessage As String
        Dim intFileCount, intFolderCount As Integer
        Dim fileitem As ListViewItemEX
        Dim dtNow As Date
        Dim strTarget As String

        ' フォルダ選択チェック
        If tvFolder.SelectedNode Is Nothing Then
            MessageBox.Show("リネームを行うフォルダを選択してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' 表示されているファイル存在チェック
        If Settings.Instance.RenameSubFolderIndex = 0 AndAlso lvFile.Items.Count = 0 Then
            ' Reached only when subfolders are not renamed. With them, an empty list still goes on
            ' to GoRename, which renames the files in the subfolders.
            MessageBox.Show("リネームを行うファイルがありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '=============================================================================
        ' このユーティリティを使用してのフォルダ内のファイルのリネームは自己責任です。
        '=============================================================================
        If CheckEditFolder(CType(tvFolder.SelectedNode.Tag, ShellItem).Path, False) = False Then
            If MessageBox.Show("ファイルの種類や場所によってはPCに支障をきたす場合があります。続行しますか？", "リネーム", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' The target is the folder of the selected node. The list rows in GoRename belong to this
        ' same folder.
        strTarget = CType(tvFolder.SelectedNode.Tag, ShellItem).Path
        strMessage = strTarget
        ' strMessage starts as the target path and is passed to CheckFolderCount, then placed
        ' inside the confirmation text. The third argument is True only when subfolders are to be
        ' renamed too.
        intFolderCount = CheckFolderCount(strMessage, strTarget, Settings.Instance.RenameSubFolderIndex = 1)

        ' The confirmation shows the folder text and the folder count, and the user can still
        ' cancel here.
        strMessage = "以下のフォルダのファイルをリネームします。" & vbCrLf & vbCrLf & _
                                strMessage & vbCrLf & _
                                "計 " & intFolderCount.ToString & " フォルダ" & _
                                vbCrLf & vbCrLf & _
                                "よろしいですか？"

        If MessageBox.Show(strMessage, "リネーム", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        If Not pbImage.Image Is Nothing Then
            ' 表示中のファイルを削除する処理の場合、一度表示しているイメージを解放しないとエラーになる
            pbImage.Image.Dispose()
            pbImage.Image = Nothing
        End If

        '=====================================
        ' リネイム後の名前が重複している場合
        '=====================================
        For Each fileitem In lvFile.Items
            ' Red is set by SetRenameFileName for a new name with an empty base name or one shared
            ' with another row. Both prompts are asked once, at the first red row, and the loop
            ' then stops because Exit For follows.
            If fileitem.SubItems(RenameColumnIndex).ForeColor = Color.Red Then
                If MessageBox.Show("リネーム名が重複している、もしくは変換できないリネーム名となっています。このまま続行してよろしいですか？", "リネーム", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                '=====================================================================
                ' 変換できない項目はリネームされないこと、続行するかを尋ねる
                '=====================================================================
                If MessageBox.Show("変換できないリネーム名の場合、何も処理されません。このまま続行してよろしいですか？", "リネーム", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                ' Without this exit, every further red row would repeat both prompts.
                Exit For
            End If
        Next

        ' クリップボードにファイルリストがある場合はクリアしておく
        Clipboard.Clear()

        '=====================================================================
        ' ログファイル処理
        '=====================================================================
        StopFlag = False
        ' StopFlag is set when the user chooses to stop in GoRename's conflict dialog, and it is
        ' checked between subfolders. Both it and strLog are reset so nothing is left over from an
        ' earlier run.
        strLog = ""
        ' The parent of the target is passed so the status bar can shorten subfolder paths. For a
        ' drive root, GetDirectoryName returns Nothing and paths are shown whole.
        intFileCount = GoRename(strTarget, System.IO.Path.GetDirectoryName(strTarget))

        '=====================================================================
        ' ログを取っていたら、ログファイル作成
        '=====================================================================
        If Not strLog = "" Then
            dtNow = Now()
            ' The log name is the 14-digit local time, from year down to seconds, followed by
            ' "R.dat". Two runs within the same second share one name.
            SaveLogFile(dtNow.ToString("yyyyMMddHHmmss") & "R.dat")
        End If

        ' 選択ダイアログを解放する
        If (Not dlgSelect Is Nothing) Then
            ' dlgSelect is the conflict dialog that GoRename opens through ShowdlgSelectProcess.
            ' Clearing it here ends its use for this run.
            dlgSelect = Nothing
        End If
        ' The count is the number of successful moves, subfolders included. A run stopped from the
        ' conflict dialog still reports the files renamed before the stop.
        strMessage = intFileCount.ToString & " ファイルのリネームに成功しました。"
        System.Windows.Forms.MessageBox.Show(strMessage, "完了")
        ' Clears the status text and progress bar that GoRename left.
        ResetpbInfo(ssStatus, "", 0)
        ' ファイルリスト更新
        cmsiFileReload.PerformClick()
    End Sub

    Private Sub tsmiLogList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiLogList.Click
        '=====================================================================
        ' 機能      : ログ一覧メニュークリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : [ログ一覧]ダイアログを表示する
        '
        ' 備考      : なし
        '=====================================================================
        Dim dlgLogList As New dlgLogList
        ' The folder is reloaded only when the log list closes with a result other than Cancel.
        If dlgLogList.ShowDialog = Windows.Forms.DialogResult.Cancel Then
        Else
            ' ファイルリスト更新
            cmsiFolderReload.PerformClick()
        End If
    End Sub

    Private Sub tsmiExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiExit.Click
        '=====================================================================
        ' 機能      : 終了ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 終了処理を行う
        '
        ' 備考      : 
        '=====================================================================
        Me.Close()
    End Sub

    ''' <summary>
    ''' The Edit menu handler; the toolbar and context-menu Cut items forward here through
    ''' PerformClick.
    ''' </summary>
    Private Sub tsmiCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCut.Click
        '=====================================================================
        ' 機能      : 切り取り処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 選択されたアイテムをクリップボードへ設定する
        '
        ' 備考      :
        '=====================================================================
        Dim itmFile As ListViewItemEX
        Dim strClipboardFiles() As String

        ' The focused item only acts as a gate. The paths actually collected come from the
        ' selected items, which may not include the focused one.
        If lvFile.FocusedItem Is Nothing Then
            Exit Sub
        End If

        '=====================================================================
        ' ファイルの移動はこのシステムを崩壊する可能性があります。
        '=====================================================================
        If CheckEditFolder(CType(tvFolder.SelectedNode.Tag, ShellItem).Path, False) = False Then
            ' The check uses the selected tree folder, which is the folder the cut files come
            ' from.
            If MessageBox.Show("ファイルの種類や場所によってはPCに支障をきたす場合があります。続行しますか？", "切り取り", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        '切り取り元のファイルを灰色にする
        ReDim strClipboardFiles(0 To lvFile.SelectedItems.Count - 1)
        ' Each path goes into the slot given by the item's position in SelectedItems, so the array
        ' follows selection order with no gaps. Unselected items are set back to black, which also
        ' replaces any colour GetForeColor gave them.
        For Each itmFile In lvFile.Items
            If itmFile.Selected Then
                ' 選択されていたら、クリップボード用にパス設定後灰色に
                strClipboardFiles(lvFile.SelectedItems.IndexOf(itmFile)) = itmFile.Path
                ' Silver marks cut items, while Copy uses Gray, so the two can be told apart in
                ' the list.
                itmFile.ForeColor = Color.Silver
            Else
                ' 選択されていない場合
                ' 灰色にしていたアイテムは黒に戻す
                itmFile.ForeColor = Color.Black
            End If
        Next

        ' クリップボードにファイルリストを設定する
        SetClipboard(strClipboardFiles, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' No CheckEditFolder prompt here, because copying leaves the source files where they are.
    ''' </summary>
    Private Sub tsmiCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCopy.Click
        '=====================================================================
        ' 機能      : コピー処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 選択されたアイテムをクリップボードへ設定する
        '
        ' 備考      : なし
        '=====================================================================
        Dim itmFile As ListViewItemEX
        Dim strClipboardFiles() As String

        '=====================================================================
        ' アイテムが選択されていなかったら何もしない
        '=====================================================================
        If lvFile.FocusedItem Is Nothing Then
            Exit Sub
        End If

        '=====================================================================
        ' コピー元のファイルを灰色にする
        '=====================================================================
        ReDim strClipboardFiles(0 To lvFile.SelectedItems.Count - 1)
        ' Same filling rule as Cut. Each selected item's path goes to its position within
        ' SelectedItems.
        For Each itmFile In lvFile.Items
            If itmFile.Selected Then
                ' 選択されていたら、クリップボード用にパス設定後灰色に
                strClipboardFiles(lvFile.SelectedItems.IndexOf(itmFile)) = itmFile.Path
                itmFile.ForeColor = Color.Gray
            Else
                ' 選択されていない場合
                ' 灰色にしていたアイテムは黒に戻す
                itmFile.ForeColor = Color.Black
            End If
        Next

        ' クリップボードにファイルリストを設定する
        SetClipboard(strClipboardFiles, DragDropEffects.Copy)

    End Sub

    ''' <summary>
    ''' Pastes any file list on the clipboard, whether it came from Cut or Copy in this program or
    ''' from elsewhere. The drop effect stored with the data decides between copying and moving.
    ''' </summary>
    Private Sub tsmiPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiPaste.Click
        '=====================================================================
        ' 機能      : 貼り付け処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : クリップボードのファイルを選択フォルダへ貼り付ける
        '
        ' 備考      : なし
        '=====================================================================
        Dim iData As IDataObject
        Dim dde As DragDropEffects
        Dim strTargetDir As String
        Dim strFiles() As String
        Dim blMoveFlag As Boolean

        '=====================================================================
        ' 格納するフォルダが見つからない場合
        '=====================================================================
        If tvFolder.SelectedNode Is Nothing Then
            ' 何もしない
            Exit Sub
        End If

        ' The target is always the folder of the selected tree node, not a folder chosen in the
        ' file list.
        strTargetDir = CType(tvFolder.SelectedNode.Tag, ShellItem).Path

        '=============================================================================
        ' ファイルの移動や貼り付けはシステムを崩壊する可能性があります。
        '=============================================================================
        If CheckEditFolder(strTargetDir, False) = False Then
            If MessageBox.Show("ファイルの種類や場所によってはPCに支障をきたす場合があります。続行しますか？", "貼り付け", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' The preview is released first because the pasted files may replace the file being shown.
        If Not pbImage.Image Is Nothing Then
            ' 表示中のファイルを削除する処理の場合、一度表示しているイメージを解放しないとエラーになる
            pbImage.Image.Dispose()
            pbImage.Image = Nothing
        End If

        '=====================================================================
        ' クリップボードオブジェクト取得
        '=====================================================================
        iData = Clipboard.GetDataObject()

        '=====================================================================
        ' クリップボードの中にある内容を解析
        '=====================================================================
        If (iData IsNot Nothing AndAlso iData.GetDataPresent(DataFormats.FileDrop)) = False Then
            ' クリップボード内がファイルリストを満たしていないので失敗
            Exit Sub
        End If

        '=====================================================================
        ' クリップボードの中のファイルを取得
        '=====================================================================
        strFiles = CType(iData.GetData(DataFormats.FileDrop), String())

        '=====================================================================
        ' 複写は何もせずそのまま移動ならば切り取り元ファイルを消す
        '=====================================================================
        dde = GetPreferredDropEffect(iData)
        ' GetPreferredDropEffect reads the effect stored with the clipboard data. SetClipboard
        ' stores Copy for copies and Move for cuts, and any other effect does nothing here.
        If dde = DragDropEffects.Copy Then
            ' コピー処理
            CopyFilesToDirectory(strFiles, strTargetDir, False)
        ElseIf dde = DragDropEffects.Move Then
            ' 移動処理
            blMoveFlag = CopyFilesToDirectory(strFiles, strTargetDir, True)
            ' 移動処理時はクリップボードをクリアする
            If blMoveFlag Then
                ' The clipboard is cleared only when CopyFilesToDirectory reports success for a
                ' move, so a cut list cannot be pasted a second time after its files have gone.
                Clipboard.Clear()
            End If
        End If

        '=====================================================================
        ' アイテムリスト更新
        '=====================================================================
        cmsiFileReload.PerformClick()
    End Sub

    ''' <summary>
    ''' Moves the focused row up one place. Row order is the order SetRenameFileName numbers files
    ''' in, so moving a row changes which sequence number each file gets.
    ''' </summary>
    Private Sub tsmiUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiUp.Click
        '=====================================================================
        ' 機能      : 上へボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  :選択されたファイルをリストビュー上で上へ移動する
        '
        ' 備考      :
        '=====================================================================
        Dim intIndex As Integer
        Dim newItem As ListViewItemEX

        ' 選択ファイルチェック
        If lvFile.FocusedItem Is Nothing Then
        Else
            ' The first row cannot move further up.
            If lvFile.FocusedItem.Index = 0 Then
                Exit Sub
            End If

            ' The sorter's order is set to None before the manual move.
            lvItemSorter.Order = SortOrder.None

            intIndex = lvFile.FocusedItem.Index

            '=====================================================================
            ' 対象のファイルの情報を一時保存して上に移動
            '=====================================================================
            newItem = CType(lvFile.Items(lvFile.FocusedItem.Index), ListViewItemEX)
            ' Focus is taken off the old position before removal. The same object is then inserted
            ' one place higher and selected and focused again, so pressing the button repeatedly
            ' keeps moving the same file.
            lvFile.Items(intIndex).Focused = False
            lvFile.Items.RemoveAt(intIndex)
            lvFile.Items.Insert(intIndex - 1, newItem)
            newItem.Selected = True
            newItem.Focused = True

            ' Recomputes every new name, because the sequence numbers follow the new row order.
            SetRenameFileName()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of tsmiUp_Click that moves the focused row down one place.
    ''' </summary>
    Private Sub tsmiDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDown.Click
        '=====================================================================
        ' 機能      : 下へボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  :選択されたファイルをリストビュー上で下へ移動する
        '
        ' 備考      :
        '=====================================================================
        Dim intIndex As Integer
        Dim newItem As ListViewItemEX

        ' 選択ファイルチェック
        If lvFile.FocusedItem Is Nothing Then
        Else
            ' The last row cannot move further down.
            If lvFile.FocusedItem.Index = lvFile.Items.Count - 1 Then
                Exit Sub
            End If

            lvItemSorter.Order = SortOrder.None

            intIndex = lvFile.FocusedItem.Index

            '=====================================================================
            ' 対象のファイルの情報を一時保存して下に移動
            '=====================================================================
            newItem = CType(lvFile.Items(lvFile.FocusedItem.Index), ListViewItemEX)
            lvFile.Items(intIndex).Focused = False
            lvFile.Items.RemoveAt(intIndex)
            ' Inserting at intIndex + 1 after the removal puts the item just below its former
            ' lower neighbour. Example: row 2 of 5 is removed, leaving 4 rows, and goes back in at
            ' index 3.
            lvFile.Items.Insert(intIndex + 1, newItem)
            newItem.Selected = True
            newItem.Focused = True

            SetRenameFileName()
        End If
    End Sub

    ''' <summary>
    ''' The sample file is chosen in this order: the bundled sample beside the executable, then the
    ''' first listed file, then the first selected file. The last one that applies wins.
    ''' </summary>
    Private Sub tsmiRenameSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRenameSetup.Click
        '=====================================================================
        ' 機能      : リネームパターン設定ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : リネーム設定画面を表示する
        '
        ' 備考      : なし
        '=====================================================================
        Dim dlgRenamePattern As dlgRenameSetup
        Dim strSampleFile As String

        strSampleFile = System.IO.Path.Combine(Application.StartupPath, "サンプルファイル.txt")
        ' When the list is not empty, the first listed file replaces the default sample file.
        If lvFile.Items.Count <> 0 Then
            strSampleFile = (CType(lvFile.Items.Item(0), ListViewItemEX)).Path
        End If

        If (Not lvFile.SelectedItems Is Nothing) And lvFile.SelectedItems.Count <> 0 Then
            strSampleFile = (CType(lvFile.SelectedItems.Item(0), ListViewItemEX)).Path
        End If

        ' The dialog gets the current pattern name, which is the first menu item, and the menu
        ' itself.
        dlgRenamePattern = New dlgRenameSetup(strSampleFile, cmsRenamePattern.Items(0).Text, cmsRenamePattern)
        ' After the dialog closes, the names are rebuilt with whatever pattern is then at the top
        ' of the menu.
        dlgRenamePattern.ShowDialog()

        ' ファイルリスト更新
        SetRenameFileName()
    End Sub

    Private Sub tsmiOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOption.Click
        '=====================================================================
        ' 機能      : [オプション]ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : その他のオプション設定ボタンクリック時の処理
        '
        ' 備考      : なし
        '=====================================================================
        Dim dlgOption As New dlgOption
        Dim nodCurrentNode As TreeNode
        Dim i, intEndCount As Integer

        ' ダイアログ表示
        If dlgOption.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            ' On Cancel, neither the menu nor the list view is touched.
            Exit Sub
        End If

        '=====================================================================
        ' コンテキストメニューに登録したリネームパターン数を調整する
        '=====================================================================
        If cmsRenamePattern.Items.Count - 2 > Settings.Instance.RenamePatternCount Then
            ' Only shrinking is handled. Example: the count drops from 5 to 3 while the menu holds
            ' 5 patterns and 2 fixed items. intEndCount is 5, and the loop removes index 3 twice,
            ' leaving 3 patterns, the separator and the setup item. A larger count adds nothing
            ' here.
            intEndCount = cmsRenamePattern.Items.Count - 2

            '=====================================================================
            ' 増えた分のリネームパターンを削除(+2:セパレータ、リネーム設定(&S))
            '=====================================================================
            For i = Settings.Instance.RenamePatternCount To intEndCount - 1 Step 1
                ' The index stays at RenamePatternCount because each removal shifts the next
                ' surplus item into that slot.
                cmsRenamePattern.Items.RemoveAt(Settings.Instance.RenamePatternCount)
            Next
        End If

        '=====================================================================
        ' プレビューエリア表示オプション
        '=====================================================================
        scView2.Panel2Collapsed = Not (Settings.Instance.ShowImageBox)

        '=====================================================================
        ' ファイルリスト再生成
        '=====================================================================
        SetlvFile()
        ' 現在のフォルダを取得し再選択する
        nodCurrentNode = tvFolder.SelectedNode
        ' Setting Nothing first and then the same node raises AfterSelect again, which refills the
        ' new, empty list. Setting the same node twice would not.
        tvFolder.SelectedNode = Nothing
        tvFolder.SelectedNode = nodCurrentNode
    End Sub

    Private Sub tsmiHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHelp.Click
        '=====================================================================
        ' 機能      : ヘルプボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : ヘルプファイルを表示する
        '
        ' 備考      : 
        '=====================================================================
        LoadHelp()
    End Sub

    Private Sub tsmiAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAbout.Click
        '=====================================================================
        ' 機能      : バージョン情報メニュークリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : [バージョン情報]ダイアログを表示する
        '
        ' 備考      : なし
        '=====================================================================
        Dim dlgAbout As New dlgAbout

        ' The dialog is disposed as soon as it closes.
        dlgAbout.ShowDialog()
        dlgAbout.Dispose()
    End Sub

    ''' <summary>
    ''' The toolbar, context-menu and button handlers below only forward to the matching menu item,
    ''' so each action's rules live in one place.
    ''' </summary>
    Private Sub tsbtnClassification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnClassification.Click
        '=====================================================================
        ' 機能      : フォルダ分類ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : [フォルダ分類]メニューボタンを押したように同じ動作を行う
        '
        ' 備考      : なし
        '=====================================================================
        tsmiFolderClassification.PerformClick()
    End Sub

    Private Sub tsbtnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnRename.Click
        '=====================================================================
        ' 機能      : リネームボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : [リネーム]メニューボタンを押したように同じ動作を行う
        '
        ' 備考      : なし
        '=====================================================================
        tsmiRename.PerformClick()
    End Sub

    Private Sub tsbtnCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnCut.Click
        '=====================================================================
        ' 機能      : 切り取りボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 切り取りメニューボタンを押したように同じ動作を行う
        '
        ' 備考      :
        '=====================================================================
        tsmiCut.PerformClick()
    End Sub

    Private Sub tsbtnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnCopy.Click
        '=====================================================================
        ' 機能      : コピーボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : コピーメニューボタンを押したように同じ動作を行う
        '
        ' 備考      :
        '=====================================================================
        tsmiCopy.PerformClick()
    End Sub

    Private Sub tsbtnPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnPaste.Click
        '=====================================================================
        ' 機能      : 貼り付けボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 貼り付けメニューボタンを押したように同じ動作を行う
        '
        ' 備考      :
        '=====================================================================
        tsmiPaste.PerformClick()
    End Sub

    Private Sub tsbtnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnUp.Click
        '=====================================================================
        ' 機能      : 上ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : [上]メニューボタンを押したように同じ動作を行う
        '
        ' 備考      : なし
        '=====================================================================
        tsmiUp.PerformClick()
    End Sub

    Private Sub tsbtnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnDown.Click
        '=====================================================================
        ' 機能      : 下ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : [下]メニューボタンを押したように同じ動作を行う
        '
        ' 備考      : なし
        '=====================================================================
        tsmiDown.PerformClick()
    End Sub

    Private Sub tsbtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnHelp.Click
        '=====================================================================
        ' 機能      : ヘルプボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : ヘルプメニューボタンを押したように同じ動作を行う
        '
        ' 備考      : 
        '=====================================================================
        tsmiHelp.PerformClick()
    End Sub

    ''' <summary>
    ''' Each keystroke lists the folder again, and CheckExtension reads the box text for every file.
    ''' </summary>
    Private Sub tstxtFilter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstxtFilter.TextChanged
        '=====================================================================
        ' 機能      : 拡張子フィルタ用テキスト変更時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : フォルダの中身を再表示する
        '
        ' 備考      :
        '=====================================================================
        SetlvFileItem(tvFolder.SelectedNode)
    End Sub

    ''' <summary>
    ''' The menu is placed right-aligned under the menu strip. Example: tsMenu at Left 0 with Width
    ''' 900 and a menu 200 wide gives X 700, and Y is just below the strip.
    ''' </summary>
    Private Sub tsmiRenamePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRenamePattern.Click
        '=====================================================================
        ' 機能      : リネームパターンボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : リネームパターンのコンテキストメニューを表示する
        '
        ' 備考      :
        '=====================================================================
        cmsRenamePattern.Show(Me, New Point(tsMenu.Left + tsMenu.Width - cmsRenamePattern.Width, tsMenu.Top + tsMenu.Height))
    End Sub

    ''' <summary>
    ''' Right-clicking selects the node under the pointer, so the context menu acts on that node. A
    ''' click on empty space sets SelectedNode to Nothing, and cmsFolder_Opening then cancels the
    ''' menu.
    ''' </summary>
    Private Sub tvFolder_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvFolder.MouseDown
        '=====================================================================
        ' 機能      : ツリービューマウスダウン時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : コンテキストメニュー表示時に選択アイテムも同時に変更する
        '
        ' 備考      :
        '=====================================================================
        Dim tvhResult As TreeViewHitTestInfo

        '=====================================================================
        ' 右クリックされたときのみ、選択アイテムの取得や処理を行う
        '=====================================================================
        If e.Button <> Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If

        ' HitTest takes client coordinates, which MouseEventArgs already supplies.
        tvhResult = tvFolder.HitTest(e.X, e.Y)
        tvFolder.SelectedNode = tvhResult.Node
    End Sub

    Private Sub cmsFolder_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsFolder.Opening
        '=====================================================================
        ' 機能      : フォルダコンテキストメニュー表示時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : メニューアイテムの制御を行う
        '
        ' 備考      :
        '=====================================================================
        Dim shiFolder As ShellItem
        Dim blEnableFlag As Boolean

        ' Cancelling keeps the menu closed when no node is selected.
        If tvFolder.SelectedNode Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        ' オブジェクトの名前変更や削除が行えるか判断し対応する
        shiFolder = CType(tvFolder.SelectedNode.Tag, ShellItem)
        ' The True flag also refuses the Desktop and Documents folders themselves and the drive
        ' roots. Renaming and deleting are both gated by this stricter test.
        blEnableFlag = CheckEditFolder(shiFolder.Path, True)

        cmsiFolderChangeName.Enabled = blEnableFlag
        cmsiFolderDelete.Enabled = blEnableFlag
    End Sub

    ''' <summary>
    ''' Rebuilds the children of the selected node's parent from disk, then tries to select the same
    ''' position again.
    ''' </summary>
    Private Sub cmsiFolderReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiFolderReload.Click
        '=====================================================================
        ' 機能      : フォルダ更新
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 現在の選択アイテムをもう一度選択する
        '
        ' 備考      :
        '=====================================================================
        Dim nodCurrentNode As TreeNode
        Dim nodParentNode As TreeNode
        Dim intIndex As Integer

        ' With no selection, the node at the top of the visible area is used.
        nodCurrentNode = tvFolder.SelectedNode
        If nodCurrentNode Is Nothing Then
            nodCurrentNode = tvFolder.TopNode
        End If

        ' When the current node is the top node it is collapsed and expanded itself. Otherwise its
        ' parent is, which rebuilds the siblings through tvFolder_BeforeExpand.
        nodParentNode = tvFolder.TopNode
        If Not nodCurrentNode Is nodParentNode Then
            nodParentNode = nodCurrentNode.Parent
        End If

        ' The index is kept before the children are rebuilt: a removed node reports 0 under Mono.
        intIndex = nodCurrentNode.Index
        ' Collapse(True) also collapses every descendant. Expand then raises BeforeExpand, which
        ' clears and recreates the child nodes, so the old child objects are no longer in the
        ' tree.
        nodParentNode.Collapse(True)
        nodParentNode.Expand()

        ' The code reads tvFolder.SelectedNode as the rebuilt parent and reselects the child at
        ' the saved index. Example: the third child, index 2, is reselected when the parent still
        ' has at least 3 children. Otherwise the parent stays selected.
        If nodCurrentNode IsNot nodParentNode AndAlso tvFolder.SelectedNode.Nodes.Count > intIndex Then
            tvFolder.SelectedNode = tvFolder.SelectedNode.Nodes(intIndex)
        End If
    End Sub

    Private Sub cmsiFolderDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiFolderDelete.Click
        '=====================================================================
        ' 機能      : フォルダ削除処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : フォルダを削除する
        '
        ' 備考      :
        '=====================================================================
        Dim shiFolder As ShellItem

        ' ノードが設定されていない場合は返す
        If tvFolder.SelectedNode Is Nothing Then
            Exit Sub
        End If

        '=====================================================================
        ' フォルダの変更や削除が行えないパスの場合は返す
        '=====================================================================
        shiFolder = CType(tvFolder.SelectedNode.Tag, ShellItem)
        ' Same strict test as the context menu, so F2 or Delete cannot reach a folder whose menu
        ' item is disabled.
        If CheckEditFolder(shiFolder.Path, True) = False Then
            Exit Sub
        End If

        If MessageBox.Show("'" & tvFolder.SelectedNode.Text & "' を削除します。", "削除確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Try
            ' DeleteAllContents removes the folder with everything in it. The node is removed only
            ' when the delete call did not throw.
            My.Computer.FileSystem.DeleteDirectory(shiFolder.Path, FileIO.DeleteDirectoryOption.DeleteAllContents)
            tvFolder.SelectedNode.Remove()
        Catch ex As Exception
            ' On failure the node stays in the tree and the message is shown.
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' BeginEdit works because SettvFolder turned on LabelEdit. tvFolder_BeforeLabelEdit then
    ''' checks the path and tvFolder_AfterLabelEdit renames the folder on disk.
    ''' </summary>
    Private Sub cmsiFolderChangeName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiFolderChangeName.Click
        '=====================================================================
        ' 機能      : フォルダ名変更処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : フォルダ名を変更
        '
        ' 備考      : 
        '=====================================================================

        ' ノードが設定されていない場合は返す
        If tvFolder.SelectedNode Is Nothing Then
            Exit Sub
        End If

        ' 実際にラベルの編集をユーザに行ってもらうポイント
        tvFolder.SelectedNode.BeginEdit()
    End Sub

    Private Sub cmsiFolderProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiFolderProperty.Click
        '=====================================================================
        ' 機能      : フォルダプロパティクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : プロパティを表示
        '
        ' 備考      : 
        '=====================================================================
        Dim shiFolder As ShellItem

        ' ノードが設定されていない場合は返す
        If tvFolder.SelectedNode Is Nothing Then
            Exit Sub
        End If

        ' 選択されたファイルパスを取得
        shiFolder = CType(tvFolder.SelectedNode.Tag, ShellItem)

        ' プロパティダイアログを表示
        Dim dlgProperty As New PropertiesDialog()
        ' PropertiesDialog is given the folder path of the selected node.
        dlgProperty.ShowDialog(shiFolder.Path)
    End Sub

    ''' <summary>
    ''' The items that act on files need at least one selected item. Paste depends only on whether
    ''' the clipboard holds a file list, not on the selection.
    ''' </summary>
    Private Sub cmsFile_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsFile.Opening
        '=====================================================================
        ' 機能      : ファイル右クリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : メニューアイテムの制御を行う
        '
        ' 備考      :
        '=====================================================================
        Dim iData As System.Windows.Forms.IDataObject
        ' メニューアイテム有効フラグ
        Dim blEnabledMenuFlag As Boolean

        ' アイテムの選択状態に応じてメニューの表示可否を設定する
        blEnabledMenuFlag = (lvFile.SelectedItems.Count <> 0)
        cmsiOpen.Enabled = blEnabledMenuFlag
        cmsiCut.Enabled = blEnabledMenuFlag
        cmsiCopy.Enabled = blEnabledMenuFlag

        ' 貼り付け状態をチェック
        iData = Clipboard.GetDataObject()
        ' Paste is enabled by clipboard content alone, so it stays available in an empty list or
        ' with nothing selected.
        cmsiPaste.Enabled = (iData IsNot Nothing AndAlso iData.GetDataPresent(DataFormats.FileDrop))

        cmsiUp.Enabled = blEnabledMenuFlag
        cmsiDown.Enabled = blEnabledMenuFlag
        cmsiFileChangeName.Enabled = blEnabledMenuFlag
        cmsiFileDelete.Enabled = blEnabledMenuFlag
        cmsiFileProperty.Enabled = blEnabledMenuFlag

    End Sub

    Private Sub cmsiOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiOpen.Click
        '=====================================================================
        ' 機能      : ファイルオープン処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : ファイルの関連付けオープン
        '
        ' 備考      : 
        '=====================================================================
        Dim itmFile As ListViewItemEX

        If lvFile.FocusedItem Is Nothing Then
            Exit Sub
        End If

        ' Each selected file is started with Process.Start, which opens it with the program the
        ' shell associates with its type.
        For Each itmFile In lvFile.SelectedItems
            ' The loop goes over every selected item, though only a focused item is checked above.
            ' A file that no program opens is reported, as LoadHelp reports the help page.
            Try
                Process.Start(itmFile.Path)
            Catch ex As System.ComponentModel.Win32Exception
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Refills the list for the selected folder by deselecting and reselecting it, because
    ''' assigning the node that is already selected raises no AfterSelect.
    ''' </summary>
    Private Sub cmsiFileReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiFileReload.Click
        '=====================================================================
        ' 機能      : フォルダの更新処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 現在選択されているフォルダをクリックされた状態にしファイルリストの再読込を行う
        '
        ' 備考      : 
        '=====================================================================
        Dim nodCurrentNode As TreeNode

        nodCurrentNode = tvFolder.SelectedNode

        tvFolder.SelectedNode = Nothing
        tvFolder.SelectedNode = nodCurrentNode
    End Sub

    Private Sub cmsiCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiCut.Click
        '=====================================================================
        ' 機能      : [切り取り]ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : [切り取り]メニューボタンを押したように同じ動作を行う
        '
        ' 備考      : なし
        '=====================================================================
        tsmiCut.PerformClick()
    End Sub

    Private Sub cmsiCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiCopy.Click
        '=====================================================================
        ' 機能      : [コピー]ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : [コピー]メニューボタンを押したように同じ動作を行う
        '
        ' 備考      : なし
        '=====================================================================
        tsmiCopy.PerformClick()
    End Sub

    Private Sub cmsiPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiPaste.Click
        '=====================================================================
        ' 機能      : [貼り付け]ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : [貼り付け]メニューボタンを押したように同じ動作を行う
        '
        ' 備考      : なし
        '=====================================================================
        tsmiPaste.PerformClick()
    End Sub

    Private Sub cmsiUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiUp.Click
        '=====================================================================
        ' 機能      : [上]ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : [上]メニューボタンを押したように同じ動作を行う
        '
        ' 備考      : なし
        '=====================================================================
        tsmiUp.PerformClick()
    End Sub

    Private Sub cmsiDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiDown.Click
        '=====================================================================
        ' 機能      : [下]ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : [下]メニューボタンを押したように同じ動作を行う
        '
        ' 備考      : なし
        '=====================================================================
        tsmiDown.PerformClick()
    End Sub

    ''' <summary>
    ''' Deletes the selected files permanently after one confirmation, then renumbers the names left
    ''' in the list.
    ''' </summary>
    Private Sub cmsiFileDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiFileDelete.Click
        '=====================================================================
        ' 機能      : ファイルコンテキストメニュー削除ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 選択されたファイルを削除する
        '
        ' 備考      : なし
        '=====================================================================
        Dim item As ListViewItemEX

        If lvFile.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' One file is named in the prompt, while several are shown as a count.
        If lvFile.SelectedItems.Count = 1 Then
            If System.Windows.Forms.MessageBox.Show("'" & lvFile.SelectedItems.Item(0).Text & "' を削除します。", "削除確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        Else
            If System.Windows.Forms.MessageBox.Show("選択した " & lvFile.SelectedItems.Count.ToString & " 項目を削除します。", "削除確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' The preview is released first so a shown image file is not held open while it is
        ' deleted.
        If Not pbImage.Image Is Nothing Then
            ' 表示中のファイルを削除する処理の場合、一度表示しているイメージを解放しないとエラーになる
            pbImage.Image.Dispose()
            pbImage.Image = Nothing
        End If

        ' Each file is deleted and its row removed independently. A failure shows its message and
        ' the loop goes on with the next file.
        For Each item In lvFile.SelectedItems
            Try
                ' ごみ箱を使用せず完全に削除する
                My.Computer.FileSystem.DeleteFile(item.Path, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)

                ' A row is removed only after its file was deleted without an exception.
                lvFile.Items.Remove(item)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Next

        ' 再リネーム
        SetRenameFileName()
    End Sub

    Private Sub cmsiFileChangeName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiFileChangeName.Click
        '=====================================================================
        ' 機能      : ファイルコンテキストメニュー名前の変更ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 選択されたファイルの名前変更処理を開始する
        '
        ' 備考      : なし
        '=====================================================================
        If lvFile.FocusedItem Is Nothing Then
            ' BeginEdit on the focused row leads to lvFile_AfterLabelEdit, which renames on disk.
            Exit Sub
        End If

        ' 実際に名前の編集をユーザに行ってもらうポイント
        lvFile.FocusedItem.BeginEdit()
    End Sub

    Private Sub cmsFileProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsiFileProperty.Click
        '=====================================================================
        ' 機能      :  ファイルプロパティボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : プロパティを表示する
        '
        ' 備考      :
        '=====================================================================
        Dim lviItem As ListViewItemEX

        If lvFile.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' One properties dialog per selected file, each opened after the previous one closes.
        For Each lviItem In lvFile.SelectedItems
            Dim propertiesDialog = New PropertiesDialog()
            propertiesDialog.ShowDialog(lviItem.Path)
        Next
    End Sub

    ''' <summary>
    ''' Menu items are told apart by text: the setup item, the separator with empty text, and
    ''' otherwise a pattern name.
    ''' </summary>
    Private Sub cmsRenamePattern_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmsRenamePattern.ItemClicked
        '=====================================================================
        ' 機能      : リネームパターンコンテキストメニュークリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : リネームパターンに登録されている項目をクリックされた場合、
        '           : 選択されたリネームパターンに切り替え、リネーム後の名前を再設定する
        '
        ' 備考      :
        '=====================================================================
        Dim toolItem As ToolStripMenuItem
        Dim i As Integer

        If e.ClickedItem.Text = "リネーム設定(&S)" Then
            tsmiRenameSetup.PerformClick()
        ElseIf e.ClickedItem.Text = "" Then
            ' セパレータがクリックされた場合は何もしない
            Exit Sub
        Else
            'リネームパターン
            For i = 0 To cmsRenamePattern.Items.Count - 3
                ' The cast to ToolStripMenuItem is safe only for indices before the last two fixed
                ' items, which is why the loop stops at Count - 3.
                toolItem = CType(cmsRenamePattern.Items.Item(i), ToolStripMenuItem)

                ' Only the clicked pattern is checked.
                toolItem.Checked = (toolItem Is e.ClickedItem)
            Next i

            toolItem = CType(e.ClickedItem, ToolStripMenuItem)

            ' The clicked pattern is moved to index 0 because SetRenameFileName,
            ' GetRenameFileName, the setup dialog and FormClosed all treat the first item as the
            ' current pattern. Example: [A checked, B, C, separator, setup] with C clicked becomes
            ' [C checked, A, B, separator, setup].
            cmsRenamePattern.Items.Remove(toolItem)
            cmsRenamePattern.Items.Insert(0, toolItem)
            ' The names are rebuilt with the newly selected pattern.
            SetRenameFileName()
        End If
    End Sub

    Private Sub scView_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        '=====================================================================
        ' 機能      : スプリットコンテナのバーが移動した際の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : プレビューイメージの表示方法を切り替える
        '
        ' 備考      : 
        '=====================================================================
        If pbImage.Image Is Nothing Then
            Exit Sub
        End If

        ' Zoom is used when the image is larger than the box in either direction, and CenterImage
        ' shows it at natural size otherwise. Example: an 800 by 600 image in a 400 by 500 box
        ' zooms, because its width is too large.
        If pbImage.Image.Height > pbImage.Height Or pbImage.Image.Width > pbImage.Width Then
            pbImage.SizeMode = PictureBoxSizeMode.Zoom
        Else
            pbImage.SizeMode = PictureBoxSizeMode.CenterImage
        End If
    End Sub

    ''' <summary>
    ''' Each expansion rebuilds the children from disk, so the tree shows new or removed folders
    ''' every time a node is opened.
    ''' </summary>
    Private Sub tvFolder_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvFolder.BeforeExpand
        '=====================================================================
        ' 機能      : ツリービュー拡張前処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : サブフォルダのノードを作成する
        '
        ' 備考      : なし
        '=====================================================================
        Dim shiParentFolder, shiChildFolder As ShellItem
        Dim colChildFolders As ArrayList
        Dim nodChildFolder As TreeNode

        '=====================================================================
        ' 一旦クリア
        '=====================================================================
        e.Node.Nodes.Clear()

        '=====================================================================
        ' サブフォルダから追加
        '=====================================================================
        shiParentFolder = CType(e.Node.Tag, ShellItem)

        '=====================================================================
        ' サブフォルダ情報取得
        '=====================================================================
        colChildFolders = shiParentFolder.GetSubFolders()
        ' The progress maximum is the number of children, and the bar advances once per child,
        ' skipped ones included, so it ends full.
        ResetpbInfo(ssStatus, "取得中...", colChildFolders.Count)
        For Each shiChildFolder In colChildFolders
            ' ProgressBar操作
            tspbInfo.Value = tspbInfo.Value + 1

            ' コントロールパネルは無視
            If shiChildFolder.DisplayName = "コントロール パネル" And shiChildFolder.Path = "" Then
                ' A child is skipped only when both the display name matches and the path is
                ' empty.
                Continue For
            End If

            ' ノード作成
            nodChildFolder = New TreeNode
            nodChildFolder.Text = shiChildFolder.DisplayName
            ' The icon index reported by the ShellItem is used for both the normal and the
            ' selected image.
            nodChildFolder.ImageIndex = shiChildFolder.IconIndex
            nodChildFolder.SelectedImageIndex = shiChildFolder.IconIndex
            nodChildFolder.Tag = shiChildFolder

            ' ノード追加
            If shiChildFolder.IsFolder AndAlso shiChildFolder.HasSubFolder Then
                ' The placeholder is added only for folders that report subfolders, so folders
                ' without any show no expand box.
                nodChildFolder.Nodes.Add("PH")
            End If

            e.Node.Nodes.Add(nodChildFolder)
        Next

        ' ステータス情報をクリア
        ResetpbInfo(ssStatus, "", 0)
    End Sub

    Private Sub tvFolder_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolder.AfterSelect
        '=====================================================================
        ' 機能      : フォルダ選択後の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 選択されたフォルダのファイル一覧を表示する
        '
        ' 備考      : なし
        '=====================================================================

        '=====================================================================
        ' ファイル一覧取得
        '=====================================================================
        SetlvFileItem(e.Node)
    End Sub

    ''' <summary>
    ''' Runs before editing starts. Cancelling here keeps protected folders from entering edit mode
    ''' at all, whether the edit came from F2, the menu or a slow click.
    ''' </summary>
    Private Sub tvFolder_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvFolder.BeforeLabelEdit
        '=====================================================================
        ' 機能      : 名前の編集がユーザにより開始された前の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  :
        '
        ' 備考      : なし
        '=====================================================================
        Dim shiFolder As ShellItem

        Try
            ' クリックされたアイテムを取得
            shiFolder = CType(e.Node.Tag, ShellItem)

            ' The True flag refuses Desktop, Documents, drive roots and system-drive paths outside
            ' those two folders.
            If CheckEditFolder(shiFolder.Path, True) = False Then
                e.CancelEdit = True
            End If
        Catch ex As Exception
            ' Any failure, such as a Tag that is not a ShellItem, refuses the edit and shows the
            ' message.
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.CancelEdit = True
        End Try
    End Sub

    Private Sub tvFolder_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvFolder.AfterLabelEdit
        '=====================================================================
        ' 機能      : 編集中のアイテムを名前変更した後の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  :編集中のアイテムを名前変更した後の処理
        '
        ' 備考      : なし
        '=====================================================================
        Dim shiFolder As ShellItem
        Dim strNewPath As String

        ' A Nothing label means the user ended editing without a change or cancelled it, so there
        ' is nothing to rename.
        If e.Label Is Nothing Then
            Exit Sub
        End If

        ' クリックされたアイテムを取得
        shiFolder = CType(e.Node.Tag, ShellItem)

        If e.Label.Trim = "" Then
            ' 未入力の場合は何もしない
            e.CancelEdit = True
            Exit Sub
        End If

        If e.Label.IndexOfAny(System.IO.Path.GetInvalidFileNameChars) >= 0 Then
            ' 使用できない文字が含まれている場合
            MessageBox.Show("入力したフォルダ名には使用できない文字が含まれています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.CancelEdit = True
            Exit Sub
        End If

        ' The new path is the old folder's parent combined with the typed name. An existing folder
        ' of that name is refused before any move is attempted.
        If System.IO.Directory.Exists(IO.Path.Combine(System.IO.Path.GetDirectoryName(shiFolder.Path), e.Label)) Then
            MessageBox.Show("入力したフォルダ名は既に存在します。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.CancelEdit = True
            Exit Sub
        End If

        Try
            strNewPath = System.IO.Path.Combine(IO.Path.GetDirectoryName(shiFolder.Path), e.Label)

            ' MoveDirectory within the same parent performs the rename. If it throws, the catch
            ' cancels the edit and the node keeps its old text.
            My.Computer.FileSystem.MoveDirectory(shiFolder.Path, strNewPath)
            ' The ShellItem's path is updated so later operations on this node use the new
            ' location.
            shiFolder.Path = strNewPath
            ' 子フォルダのノードと表示中のファイル一覧を新しいパスで作り直す
            tvFolder_BeforeExpand(tvFolder, New TreeViewCancelEventArgs(e.Node, False, TreeViewAction.Unknown))
            ' The file list is refilled only when the renamed node is the one whose files are
            ' shown.
            If e.Node.IsSelected Then SetlvFileItem(e.Node)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.CancelEdit = True
            Exit Sub
        End Try
    End Sub

    Private Sub tvFolder_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvFolder.KeyUp
        '=====================================================================
        ' 機能      :キーを放した時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  :
        '
        ' 備考      : なし
        '=====================================================================

        If tvFolder.SelectedNode Is Nothing Then
            Exit Sub
        End If

        ' F2, F5 and Delete go through the same menu items as the context menu, so their checks
        ' apply here too.
        If e.KeyCode = Keys.F2 Then
            ' 名前の変更
            cmsiFolderChangeName.PerformClick()
        ElseIf e.KeyCode = Keys.F5 Then
            ' 更新
            cmsiFolderReload.PerformClick()
        ElseIf e.KeyCode = Keys.[Delete] Then
            ' 削除
            cmsiFolderDelete.PerformClick()
        End If
    End Sub

    Private Sub tvFolder_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvFolder.DragOver
        '=====================================================================
        ' 機能      : ドラッグされたアイテムが、対象コントロール上に移動した時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 
        '
        ' 備考      : なし
        '=====================================================================
        Dim nodTarget, nodSource As TreeNode
        Dim pntPoint As Point

        ' ドラッグされたデータがListViewItemEX形式か調べる
        If e.Data.GetDataPresent(GetType(ListViewItemEX)) Then
            ' Copy needs Ctrl and an allowed Copy effect. Otherwise Move is used when allowed, and
            ' anything else is refused.
            If (((e.KeyState And 8) = 8) Or ((Control.ModifierKeys And Keys.Control) = Keys.Control)) And ((e.AllowedEffect And DragDropEffects.Copy) = DragDropEffects.Copy) Then
                'CTRLキー(8)が押されている場合はCopyEffectにする（MonoのX11ドラッグではKeyStateが0のためModifierKeysも見る）
                e.Effect = DragDropEffects.Copy
            ElseIf (e.AllowedEffect And DragDropEffects.Move) = DragDropEffects.Move Then
                ' 押されていない場合でMoveの効果が使用できる場合はMoveEffect
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

        If e.Effect <> DragDropEffects.None Then
            ' ドラッグされているアイテムの上にあるTreeNodeを取得する
            pntPoint = New Point(e.X, e.Y)
            ' The drag position arrives in screen coordinates and is converted before looking up
            ' the node.
            nodTarget = tvFolder.GetNodeAt(tvFolder.PointToClient(pntPoint))

            ' ドラッグされたデータからTreeNodeを取得する
            nodSource = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)

            ' Dropping is allowed only onto nodes whose folder passes CheckEditFolder with False.
            ' The hovered node is selected during the drag because tvFolder_DragDrop reads its
            ' target from SelectedNode.
            If nodTarget IsNot Nothing AndAlso CheckEditFolder(CType(nodTarget.Tag, ShellItem).Path, False) Then
                ' Gives the tree focus so the selection change made during the drag is shown.
                tvFolder.[Select]()
                If nodTarget.IsSelected = False Then
                    ' マウスポインタの位置のノードを選択する
                    tvFolder.SelectedNode = nodTarget
                End If
            Else
                ' ドロップ先として問題ない場合のみ許可する
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' The files moved or copied come from DragDropData, which lvFile_ItemDrag filled from the
    ''' selection, not from the dropped data object.
    ''' </summary>
    Private Sub tvFolder_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvFolder.DragDrop
        '=====================================================================
        ' 機能      : ドラッグされたデータをドロップした時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : ドロップ先のフォルダへファイルのコピーまたは移動を行う
        '
        ' 備考      :
        '=====================================================================
        Dim strDragOverPath As String
        Dim lviFile As ListViewItemEX
        Dim strMovedFile As String

        ' ドロップされたデータがListViewItemEXではないときは、何もしない
        If e.Data.GetDataPresent(GetType(ListViewItemEX)) Then
            ' The target folder is the selected node, which tvFolder_DragOver selected while
            ' hovering.
            strDragOverPath = CType(tvFolder.SelectedNode.Tag, ShellItem).Path

            '=====================================================================
            ' 対象が存在しない場合、処理を行わない
            '=====================================================================
            If tvFolder.SelectedNode Is Nothing Then
                e.Effect = DragDropEffects.None
            ElseIf strDragOverPath <> IO.Path.GetDirectoryName(DragDropData(0).Path) Then
                '=====================================================================
                ' 同一のフォルダへのD＆Dでない場合のみ処理する
                ' ドロップするファイルの大きさによって移動にかかる時間は変化する
                '=====================================================================
                For Each lviFile In DragDropData
                    ' Each file keeps its name in the target folder.
                    strMovedFile = IO.Path.GetFileName(lviFile.Path)
                    Try
                        If e.Effect = DragDropEffects.Move Then
                            ' With AllDialogs, the shell shows progress and any overwrite
                            ' question. UICancelOption.DoNothing makes a cancel in those dialogs
                            ' end quietly without an exception.
                            My.Computer.FileSystem.MoveFile(lviFile.Path, IO.Path.Combine(strDragOverPath, strMovedFile), FileIO.UIOption.AllDialogs, FileIO.UICancelOption.DoNothing)
                        ElseIf e.Effect = DragDropEffects.Copy Then
                            My.Computer.FileSystem.CopyFile(lviFile.Path, IO.Path.Combine(strDragOverPath, strMovedFile), FileIO.UIOption.AllDialogs, FileIO.UICancelOption.DoNothing)
                        End If
                    Catch ex As Exception
                        ' A failure on one file is reported and the loop continues with the next.
                        MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                Next lviFile
            End If
        Else
            e.Effect = DragDropEffects.[None]
        End If

        ' アイテムリスト更新
        cmsiFileReload.PerformClick()
    End Sub

    ''' <summary>
    ''' A left click on the check column toggles that row between "0" and "1", then the new names
    ''' are rebuilt.
    ''' </summary>
    Private Sub lvFile_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        '=====================================================================
        ' 機能      : マウスボタンアップ時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : マウスボタンアップ時の処理
        '
        ' 備考      : なし
        '=====================================================================
        Dim htiResult As ListViewHitTestInfo

        ' 左クリック時以外は終了
        If e.Button <> Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If

        ' ドラッグドロップ処理でフラグが立っている場合、
        ' 選択されていたアイテムのチェック状態が初期化されてしまうためこの処理は行わない
        If DragDropFlag Then
            ' lvFile_ItemDrag sets the flag. The mouse-up that ends a drag is swallowed here so it
            ' does not toggle a check box.
            DragDropFlag = False
            Exit Sub
        End If

        ' リストの外で離された場合は終了
        If Not lvFile.ClientRectangle.Contains(e.X, e.Y) Then
            Exit Sub
        End If

        '=====================================================================
        ' 指定された位置にあるアイテムの情報を取得
        '=====================================================================
        htiResult = lvFile.HitTest(e.X, e.Y)

        '=====================================================================
        ' マウスポインタの位置にアイテムが存在しない場合
        '=====================================================================
        If htiResult.Item Is Nothing Then
            Exit Sub
        End If

        ' IndexOf gives the clicked column, and a click outside any sub-item gives -1, so only
        ' clicks inside the check column go on.
        If htiResult.Item.SubItems.IndexOf(htiResult.SubItem) <> CheckColumnIndex Then
            Exit Sub
        End If

        ' The check column holds text, not a real check box: "0" means skip and any other text
        ' means include.
        If htiResult.SubItem.Text = "0" Then
            htiResult.SubItem.Text = "1"
        Else
            htiResult.SubItem.Text = "0"
        End If

        ' リネーム後の名前を再設定する
        SetRenameFileName()
    End Sub

    Private Sub lvFile_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs)
        '=====================================================================
        ' 機能      : カラム名クリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 指定されたカラムに基づくリストビューの並び替えを行う
        '
        ' 備考      :
        '=====================================================================
        Dim itmFiles As ListViewItemEX
        Dim strSortMode As String

        ' Clicking the new-name column does nothing, because that column is recomputed after every
        ' change.
        If e.Column = RenameColumnIndex Then
            Exit Sub
        ElseIf e.Column = CheckColumnIndex Then
            ' 選択列クリック
            If lvFile.Columns(CheckColumnIndex).Text = "0" Then
                ' The header text is the toggle for all rows. SetlvFileItem sets it to "1", so the
                ' first click sets every row to "0" and the next click sets them back to "1".
                lvFile.Columns(CheckColumnIndex).Text = "1"
            Else
                lvFile.Columns(CheckColumnIndex).Text = "0"
            End If

            For Each itmFiles In lvFile.Items
                itmFiles.SubItems.Item(CheckColumnIndex).Text = lvFile.Columns(CheckColumnIndex).Text
            Next itmFiles
        Else
            ' Other columns sort the list. The comparison mode comes from the header text: size
            ' compares as integers, the three date columns as dates, and the rest as strings.
            lvItemSorter.Column = e.Column
            strSortMode = lvFile.Columns(e.Column).Text

            ' ソートモード
            If strSortMode = "サイズ" Then
                ' Sorting changes the row order and therefore the sequence numbers, which is why
                ' SetRenameFileName runs after this branch as well.
                lvItemSorter.SortMode = ListViewItemComparer.ComparerMode.Integer
            ElseIf strSortMode = "作成日時" OrElse strSortMode = "更新日時" OrElse strSortMode = "撮影日時" Then
                '=====================================================================
                ' 日付型として比較してもらうため日付列の場合DateTimeモードでソート
                '=====================================================================
                lvItemSorter.SortMode = ListViewItemComparer.ComparerMode.DateTime
            Else
                ' 文字列型として比較してもらう
                lvItemSorter.SortMode = ListViewItemComparer.ComparerMode.String
            End If

            '=====================================================================
            ' ソート実行
            '=====================================================================
            lvFile.Sort()
        End If

        ' リネーム後の名前を再生成
        SetRenameFileName()
    End Sub

    ''' <summary>
    ''' Shows a preview of the focused file in pbImage. Files that are not images fail to load and
    ''' show the label instead.
    ''' </summary>
    Private Sub lvFile_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        '=====================================================================
        ' 機能      : 選択したファイル変更時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 選択されたファイルのイメージを表示する
        '
        ' 備考      :
        '=====================================================================
        Dim itmListView As ListViewItemEX
        Dim fsImage As System.IO.FileStream
        Dim imgOriginalImage As Image
        Dim intThumbnailIndex As Integer
        Dim intPropertyIdList() As Integer
        Dim piPropertyItem As PropertyItem
        Dim bytBinaryValue() As Byte
        Dim ic As System.Drawing.ImageConverter


        ' プレビューイメージが非表示になっている場合はなにもしない
        If Settings.Instance.ShowImageBox = False Then
            Exit Sub
        End If

        ' クリックされたアイテムが無効
        If lvFile.FocusedItem Is Nothing Then
            Exit Sub
        End If

        ' 表示してあるイメージを解放する
        If Not pbImage.Image Is Nothing Then
            ' The previous image is disposed before loading, so a file opened with FromFile is not
            ' held open longer than it is shown.
            pbImage.Image.Dispose()
            pbImage.Image = Nothing
        End If

        ' lblImage is hidden during the load and shown again by the catch when loading fails.
        lblImage.Visible = False

        Try
            pbImage.SizeMode = PictureBoxSizeMode.CenterImage
            itmListView = CType(lvFile.FocusedItem, ListViewItemEX)

            ' ファイルを開く
            fsImage = System.IO.File.OpenRead(itmListView.Path)
            Try
                '読み込む
                imgOriginalImage = System.Drawing.Image.FromStream(fsImage, False, False)
                ' EXIFにサムネイルが格納されているか
                intPropertyIdList = imgOriginalImage.PropertyIdList
                ' 0x501B is the EXIF thumbnail-data tag. IndexOf gives -1 when the file has no
                ' embedded thumbnail.
                intThumbnailIndex = Array.IndexOf(intPropertyIdList, &H501B)
                If intThumbnailIndex = -1 Then
                    ' サムネイルが格納されていない場合は、イメージファイルを読み込む
                    pbImage.Image = System.Drawing.Image.FromFile(itmListView.Path)
                Else
                    ' サムネイルが格納されている場合は、サムネイルを表示する
                    piPropertyItem = imgOriginalImage.PropertyItems(intThumbnailIndex)
                    bytBinaryValue = piPropertyItem.Value
                    ic = New System.Drawing.ImageConverter()
                    ' ImageConverter builds the image from the thumbnail bytes in memory, so this
                    ' preview does not keep the file open.
                    pbImage.Image = CType(ic.ConvertFrom(bytBinaryValue), Image)
                End If
                imgOriginalImage.Dispose()

            Finally
                If fsImage IsNot Nothing Then
                    ' The stream is closed in all cases, including when reading fails.
                    fsImage.Dispose()
                End If
            End Try

            ' プレビューするイメージが大きい場合
            If pbImage.Image.Height > pbImage.Height Or pbImage.Image.Width > pbImage.Width Then
                ' 縮小して表示する
                pbImage.SizeMode = PictureBoxSizeMode.Zoom
            End If
        Catch ex As Exception
            ' 読み込みに失敗した場合は、メッセージを表示する
            lblImage.Visible = True
        End Try
    End Sub

    Private Sub lvFile_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs)
        '=====================================================================
        ' 機能      : 編集中のアイテムを名前変更した後の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 編集中のアイテムを名前変更した後の処理
        '
        ' 備考      :
        '=====================================================================
        Dim lviFile, lviNewFile As ListViewItemEX
        Dim strNewPath As String


        If e.Label Is Nothing Then
            Exit Sub
        End If

        ' クリックされたアイテムを取得
        lviFile = CType(lvFile.Items(e.Item), ListViewItemEX)

        If e.Label.Trim = "" Then
            '未入力の場合は何もしない
            e.CancelEdit = True
            Exit Sub
        End If

        If e.Label.IndexOfAny(System.IO.Path.GetInvalidFileNameChars) >= 0 Then
            ' 使用できない文字が含まれている
            MessageBox.Show("入力したファイル名には使用できない文字が含まれています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.CancelEdit = True
            Exit Sub
        End If

        ' An existing file with the typed name is refused before anything is moved.
        If System.IO.File.Exists(System.IO.Path.Combine(IO.Path.GetDirectoryName(lviFile.Path), e.Label)) Then
            '既に存在している
            MessageBox.Show("入力したファイル名は既に存在します。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.CancelEdit = True
            Exit Sub
        End If

        Try
            ' The preview is released because the file being renamed may be the one shown.
            If Not pbImage.Image Is Nothing Then
                ' 表示中のファイルを削除する処理の場合、一度表示しているイメージを解放しないとエラーになる
                pbImage.Image.Dispose()
                pbImage.Image = Nothing
            End If

            strNewPath = System.IO.Path.Combine(IO.Path.GetDirectoryName(lviFile.Path), e.Label)

            '移動してオブジェクトのパスを変更する
            My.Computer.FileSystem.MoveFile(lviFile.Path, strNewPath)

            ' 既存のアイテムを削除し、変更したアイテムを再作成する
            lviNewFile = GetListViewItem(strNewPath, CType(lviFile.SubItems(CheckColumnIndex).Text, Integer))
            ' The row is rebuilt from the new path and keeps its check state, because the "0" or
            ' "1" text converts to an Integer. GetListViewItem returns Nothing when the new name
            ' fails the hidden or extension filter, and the file then drops out of the list.
            If lviNewFile IsNot Nothing Then
                ' The new row is added at the end, so a renamed file moves to the bottom of the
                ' list.
                lvFile.Items.Add(lviNewFile)
            End If

            lvFile.Items.Remove(lviFile)
            ' リネーム名の再作成
            SetRenameFileName()

            ' 再作成したアイテムで表示するため編集はキャンセルする
            e.CancelEdit = True
            ' The edit is cancelled so the list view does not write the typed label over the
            ' recreated row.
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.CancelEdit = True
            Exit Sub
        End Try
    End Sub

    Private Sub lvFile_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        '=====================================================================
        ' 機能      :キーを放した時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  :
        '
        ' 備考      :
        '=====================================================================
        If lvFile.FocusedItem Is Nothing Then
            Exit Sub
        End If

        ' F2, F5 and Delete reuse the file context-menu items, so their checks apply here too.
        If e.KeyCode = Keys.F2 Then
            ' 名前の変更
            cmsiFileChangeName.PerformClick()
        ElseIf e.KeyCode = Keys.F5 Then
            ' 更新
            cmsiFileReload.PerformClick()
        ElseIf e.KeyCode = Keys.[Delete] Then
            ' 削除
            cmsiFileDelete.PerformClick()
        End If
    End Sub

    Private Sub lvFile_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        '=====================================================================
        ' 機能      :アイテムがダブルクリックされたときの処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  :
        '
        ' 備考      :
        '=====================================================================
        ' 開く
        cmsiOpen.PerformClick()
    End Sub

    Private Sub lvFile_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs)
        '=====================================================================
        ' 機能      :アイテムのドラッグを開始した時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  :選択されたアイテムのドラッグドロップを開始する
        '
        '=====================================================================
        Dim itmListItem As ListViewItemEX

        '=====================================================================
        ' ドラッグドロップを開始する
        '=====================================================================
        ReDim DragDropData(0 To lvFile.SelectedItems.Count - 1)
        ' Each selected item goes into the slot given by its position in SelectedItems, so
        ' DragDropData keeps selection order.
        For Each itmListItem In lvFile.SelectedItems
            DragDropData(lvFile.SelectedItems.IndexOf(itmListItem)) = itmListItem
        Next itmListItem

        ' ドラッグドロップ処理開始
        DragDropFlag = True
        ' The dragged item itself is the data, which lets tvFolder_DragOver recognise the drag by
        ' the ListViewItemEX type. DoDragDrop returns only when the drag ends.
        lvFile.DoDragDrop(e.Item, DragDropEffects.All)
    End Sub

    Private Sub btnFolderClassification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolderClassification.Click
        '=====================================================================
        ' 機能      : フォルダ分類ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  :
        '
        ' 備考      :
        '=====================================================================
        tsmiFolderClassification.PerformClick()
    End Sub

    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        '=====================================================================
        ' 機能      : リネームボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  :
        '
        ' 備考      :
        '=====================================================================
        tsmiRename.PerformClick()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        '=====================================================================
        ' 機能      : 終了ボタンクリック時の処理
        '
        ' 返り値    : なし
        '
        ' 機能説明  :
        '
        ' 備考      :
        '=====================================================================
        tsmiExit.PerformClick()
    End Sub

    ''' <summary>
    ''' Sets up the folder tree: dropping, label editing, its context menu, and showing or
    ''' collapsing the preview pane.
    ''' </summary>
    Private Sub SettvFolder()
        '=====================================================================
        ' 機能      : ツリービュー初期設定
        '
        ' 返り値    : なし
        '
        ' 機能説明  :
        '
        ' 備考      :
        '=====================================================================

        '=====================================================================
        ' ドラッグアンドドロップ可能にする
        '=====================================================================
        tvFolder.AllowDrop = True

        '=====================================================================
        ' 選択されたフォルダのハイライト表示はコントロールがフォーカスを失っても残る
        '=====================================================================
        tvFolder.HideSelection = False

        '=====================================================================
        ' 名前の変更可能にする
        '=====================================================================
        tvFolder.LabelEdit = True

        '=====================================================================
        ' コンテキストメニュー設定
        '=====================================================================
        tvFolder.ContextMenuStrip = cmsFolder

        '=====================================================================
        ' プレビューエリア表示オプション
        '=====================================================================
        scView2.Panel2Collapsed = Not (Settings.Instance.ShowImageBox)

    End Sub

    ''' <summary>
    ''' Can run more than once. The option dialog calls it again, and the old control is disposed
    ''' before a new one is created.
    ''' </summary>
    Private Sub SetlvFile()
        '=====================================================================
        ' 機能      : リストビュー関連設定
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 
        '
        ' 備考      :
        '=====================================================================
        If lvFile IsNot Nothing Then
            lvFile.Dispose()
        End If

        '=====================================================================
        ' リストビューコントロールの作成
        '=====================================================================
        lvFile = New ListViewEX

        '=====================================================================
        ' ファイルリストビュー プロパティ設定
        '=====================================================================
        lvFile.MultiSelect = True               '複数選択
        lvFile.HideSelection = False            'フォーカスを失った状態でも選択を表示
        lvFile.Dock = DockStyle.Fill            'コントロール表示領域
        ' Setting Parent places the list inside the right-hand panel of the first splitter.
        lvFile.Parent = scView1.Panel2          'コントロール領域
        lvFile.SmallImageList = ilIcon          'アイコンイメージリスト設定
        lvFile.LabelEdit = True                 '編集可能設定
        lvFile.ContextMenuStrip = cmsFile       'コンテキストメニュー

        '=====================================================================
        ' ファイルリストビュー イベント設定
        '=====================================================================
        AddHandler lvFile.MouseUp, AddressOf Me.lvFile_MouseUp
        ' The handlers are attached to each new control. The disposed one keeps its own handlers.
        AddHandler lvFile.ColumnClick, AddressOf Me.lvFile_ColumnClick
        AddHandler lvFile.SelectedIndexChanged, AddressOf Me.lvFile_SelectedIndexChanged
        AddHandler lvFile.AfterLabelEdit, AddressOf Me.lvFile_AfterLabelEdit
        AddHandler lvFile.KeyUp, AddressOf Me.lvFile_KeyUp
        AddHandler lvFile.DoubleClick, AddressOf Me.lvFile_DoubleClick
        AddHandler lvFile.ItemDrag, AddressOf Me.lvFile_ItemDrag

        '=====================================================================
        ' リストビューソート時のパラメータ設定
        '=====================================================================
        lvItemSorter = New ListViewItemComparer
        ' A new sorter each time resets the sort column and mode.
        lvFile.ListViewItemSorter = lvItemSorter
    End Sub

    ''' <summary>
    ''' Fills the list with the files of the node's folder that pass the hidden and extension
    ''' filters, then works out the new names.
    ''' </summary>
    Private Sub SetlvFileItem(ByVal tnNode As TreeNode)
        '=====================================================================
        ' 機能      : ファイル一覧取得
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 選択されたフォルダのファイル一覧を取得する
        '
        ' 備考      :
        '=====================================================================
        Dim shiFolder As ShellItem
        Dim strFiles() As String
        Dim ex As Exception
        Dim itmFile As ListViewItemEX
        Dim strFile As String

        ' The label stays visible until a file is chosen and its image loads.
        lblImage.Visible = True

        '表示してあるイメージを一度消す
        If pbImage.Image Is Nothing Then
        Else
            pbImage.Image.Dispose()
            pbImage.Image = Nothing
        End If

        ' The list is cleared first, so a folder without a path, a missing folder or an unreadable
        ' folder leaves an empty list.
        lvFile.Items.Clear()
        lvFile.Columns(CheckColumnIndex).Text = "1"    ' 全選択で選択状態に戻す

        shiFolder = CType(tnNode.Tag, ShellItem)

        ' パスが存在しない場合
        If shiFolder.Path = "" Then
            ' Nodes with no file-system path show an empty list.
            Exit Sub
        End If

        If System.IO.Directory.Exists(shiFolder.Path) = False Then
            Exit Sub
        End If

        ReDim strFiles(-1)

        '=====================================================================
        ' フォルダ内にあるすべてのファイルを列挙。
        '=====================================================================
        Try
            strFiles = System.IO.Directory.GetFiles(shiFolder.Path)
            ' Files are sorted by name ignoring case. Example: b.txt, A.txt and C.txt are listed
            ' as A, b, C, and this is the order the sequence numbers follow.
            Array.Sort(strFiles, StringComparer.OrdinalIgnoreCase)
        Catch ex
            ' A folder that cannot be read, for example when access is denied, leaves the list
            ' empty, and no names are built.
            Exit Sub
        End Try

        ' ProgressBar初期化
        ResetpbInfo(ssStatus, "取得中...", strFiles.Count)

        '=====================================================================
        ' ファイル一覧設定
        '=====================================================================
        For Each strFile In strFiles
            ' ProgressBar操作
            tspbInfo.Value = tspbInfo.Value + 1

            ' Every file is listed as checked, with "1".
            itmFile = GetListViewItem(strFile, 1)
            ' 表示対象外の場合
            If itmFile Is Nothing Then
                ' Nothing is returned for files that no longer exist or that the hidden-file or
                ' extension filter excludes.
                Continue For
            End If

            '=====================================================================
            ' フォントの色を設定
            '=====================================================================
            itmFile.ForeColor = GetForeColor(itmFile.Path)
            ' ファイルアイテム追加
            lvFile.Items.Add(itmFile)
        Next

        ' ステータス情報をクリア
        ResetpbInfo(ssStatus, "", 0)

        ' リネーム名再生成
        SetRenameFileName()
    End Sub

    ''' <summary>
    ''' Adds one menu item per saved pattern name, then the separator and the setup item. Other code
    ''' depends on those two fixed items being last.
    ''' </summary>
    Private Sub SetcmsRenamePattern()
        '=====================================================================
        ' 機能      : リネームパターンコンテキストメニュー設定
        '
        ' 返り値    : なし
        '
        ' 機能説明  : 
        '
        ' 備考      :
        '=====================================================================
        Dim toolitemMenu As ToolStripMenuItem
        Dim toolitemSeparator As ToolStripSeparator
        Dim i As Integer

        For i = 0 To Settings.Instance.RenamePatternCount - 1
            ' Empty slots are skipped.
            If Settings.Instance(i) = "" Then
                Continue For
            End If
            ' A name whose .dat file is missing is left out, so deleted patterns disappear from
            ' the menu.
            If System.IO.File.Exists(RenamePattern.GetRenamePatternPath(Settings.Instance(i) & ".dat")) = False Then
                Continue For
            End If
            toolitemMenu = New ToolStripMenuItem(Settings.Instance(i))
            ' Only the first pattern added is checked, and it is also the one at index 0, which is
            ' read as the current pattern.
            toolitemMenu.Checked = (cmsRenamePattern.Items.Count = 0)
            cmsRenamePattern.Items.Add(toolitemMenu)
        Next

        toolitemSeparator = New ToolStripSeparator
        cmsRenamePattern.Items.Add(toolitemSeparator)
        ' Its text is what cmsRenamePattern_ItemClicked compares to open the setup dialog.
        cmsRenamePattern.Items.Add("リネーム設定(&S)")
    End Sub

    ''' <summary>
    ''' Builds one list row for a file path, or returns Nothing when the file is missing or filtered
    ''' out. intCheck becomes the check-column text.
    ''' </summary>
    Private Function GetListViewItem(ByVal strFile As String, ByVal intCheck As Integer) As ListViewItemEX
        '=====================================================================
        ' 機能      : ListView用項目を取得
        '
        ' 返り値    : ListViewItem
        '
        ' 機能説明  : strFileから取得した項目を返す
        '
        ' 備考      : なし
        '=====================================================================
        Dim lviReturn As ListViewItemEX
        Dim shellinfo As SHFILEINFO
        Dim icoFile As System.Drawing.Icon
        Dim strExtension As String

        '=====================================================================
        ' File存在チェック
        '=====================================================================
        If System.IO.File.Exists(strFile) = False Then
            Return Nothing
        End If

        '=====================================================================
        ' 隠し属性チェック
        '=====================================================================
        If Settings.Instance.HiddenFileFlag = False AndAlso CheckHiddenAttributes(strFile) = True Then
            ' Hidden files are dropped unless the setting includes them.
            Return Nothing
        End If

        '=====================================================================
        ' 表示対象の拡張子を調べる
        '=====================================================================
        If CheckExtension(strFile) = False Then
            Return Nothing
        End If

        '=====================================================================
        ' アイテム追加
        '=====================================================================
        lviReturn = New ListViewItemEX(System.IO.Path.GetDirectoryName(strFile), System.IO.Path.GetFileName(strFile), intCheck.ToString)

        '=====================================================================
        ' アイコンイメージ関連情報取得
        '=====================================================================
        shellinfo = New SHFILEINFO
        ' The only part of the result read is hIcon.
        SHGetFileInfo(strFile, 0, shellinfo, Marshal.SizeOf(shellinfo), SHGFI_ICON Or SHGFI_SMALLICON Or SHGFI_USEFILEATTRIBUTES Or SHGFI_TYPENAME)

        ' The icon is cached by extension without the dot, and the first file of each extension
        ' supplies the image. Example: the first .txt file adds a bitmap at the next index, and
        ' later .txt files reuse it. The key is case-sensitive, so "TXT" and "txt" get separate
        ' entries.
        If shellinfo.hIcon <> IntPtr.Zero Then
            '=====================================================================
            ' アイコンイメージ取得
            '=====================================================================
            icoFile = System.Drawing.Icon.FromHandle(shellinfo.hIcon)

            '=====================================================================
            ' 拡張子取得
            '=====================================================================
            strExtension = System.IO.Path.GetExtension(strFile).Replace(".", "")

            '=====================================================================
            ' ハッシュテーブルに値はあるか
            '=====================================================================
            If htIcon(strExtension) Is Nothing Then
                '=====================================================================
                ' アイコンイメージリストに追加
                '=====================================================================
                ilIcon.Images.Add(icoFile.ToBitmap)
                '=====================================================================
                ' ハッシュテーブル更新
                '=====================================================================
                htIcon.Add(strExtension, (ilIcon.Images.Count - 1))

                ' アイコン追加
                lviReturn.ImageIndex = ilIcon.Images.Count - 1
            Else
                ' アイコン追加
                lviReturn.ImageIndex = Convert.ToInt32(htIcon(strExtension))
            End If

            '=====================================================================
            ' アイコンの解放
            '=====================================================================
            icoFile.Dispose()
        End If

        '=====================================================================
        ' アイコンハンドル開放
        '=====================================================================
        DestroyIcon(shellinfo.hIcon.ToInt32())
        Return lviReturn
    End Function

    ''' <summary>
    ''' Works out the new name of every checked row with the current pattern, then marks clashing or
    ''' empty names in red. The progress maximum is twice the row count because there are two
    ''' passes.
    ''' </summary>
    Private Sub SetRenameFileName()
        '=====================================================================
        ' 機能      : リネーム対象ファイルの新しい名前を設定する
        '
        ' 返り値    : なし
        '
        ' 機能説明  : リストビューに表示されているファイルのリネーム後の
        '             名前を生成して表示する
        '
        ' 備考      :
        '=====================================================================
        Dim itmFile As ListViewItemEX
        Dim strFileName As String
        Dim NewFileName As Object
        Dim strExtension As String
        Dim i As Integer
        Dim intIndex As Integer
        Dim strSrcFile() As String

        ResetpbInfo(ssStatus, "リネーム名生成...", lvFile.Items.Count * 2)

        '=====================================================================
        ' 内部パラメータ初期処理
        '=====================================================================
        intIndex = 0
        ' One slot per row. An empty list gives an empty array, and both passes then do nothing.
        ReDim strSrcFile(lvFile.Items.Count - 1)
        '=====================================================================
        ' リネイムリストに追加されたファイルの名前を 取得 して表示
        '=====================================================================
        For Each itmFile In lvFile.Items
            ' ProgressBar操作
            tspbInfo.Value = tspbInfo.Value + 1

            ' Unchecked rows get no new name and an empty slot, so the duplicate pass ignores
            ' them.
            If itmFile.SubItems(CheckColumnIndex).Text = "0" Then
                itmFile.SubItems(RenameColumnIndex).Text = ""
                strSrcFile(lvFile.Items.IndexOf(itmFile)) = ""
            Else
                '=====================================================================
                '選択状態なら リネーム名取得処理呼び出し
                '=====================================================================
                strFileName = System.IO.Path.GetFileNameWithoutExtension(itmFile.Text)
                ' The current pattern is the first menu item. intIndex starts at 0 and is handed
                ' to GetRenameName for every checked row in display order.
                NewFileName = GetRenameName(strFileName, cmsRenamePattern.Items(0).Text, itmFile.Path, intIndex, True)

                '=====================================================================
                ' エラーがあれば処理を中断する
                '=====================================================================
                If NewFileName Is Nothing Then
                    ' When GetRenameName returns Nothing, naming stops here. This row and the later
                    ' rows lose the names an earlier pattern gave them, so none is renamed to one.
                    ' Their strSrcFile slots stay Nothing, which VB compares equal to "", so the
                    ' duplicate pass skips them as well.
                    For i = lvFile.Items.IndexOf(itmFile) To lvFile.Items.Count - 1
                        lvFile.Items(i).SubItems(RenameColumnIndex).Text = ""
                    Next
                    Exit For
                Else
                    strFileName = Convert.ToString(NewFileName)

                    ' 拡張子の大文字・小文字設定に基づいて、拡張子を変換
                    strExtension = System.IO.Path.GetExtension(itmFile.Path)
                    ' Extension case: setting 1 turns it upper case, 2 lower case, and any other
                    ' value keeps it as it is. Example: IMG_01.Jpg with a pattern result of
                    ' Trip_001 and setting 2 becomes Trip_001.jpg.
                    If Settings.Instance.ChangeExtensionIndex = 1 Then
                        strExtension = strExtension.ToUpper
                    ElseIf Settings.Instance.ChangeExtensionIndex = 2 Then
                        strExtension = strExtension.ToLower
                    End If

                    itmFile.SubItems(RenameColumnIndex).Text = strFileName & strExtension
                    ' The slot matches the row's position, so the second pass can colour the same
                    ' row.
                    strSrcFile(lvFile.Items.IndexOf(itmFile)) = itmFile.SubItems(RenameColumnIndex).Text
                End If
            End If
        Next

        '=====================================================================
        ' リネーム名重複チェック
        '=====================================================================
        For i = 0 To strSrcFile.Length - 1
            ' ProgressBar操作
            tspbInfo.Value = tspbInfo.Value + 1

            ' リネーム対象外は無視
            If strSrcFile(i) = "" Then
                lvFile.Items(i).SubItems.Item(RenameColumnIndex).ForeColor = Color.Black
                Continue For
            End If

            ' The row's own slot is blanked during the check so Contains finds only other rows.
            ' Example: rows 0 and 2 both get a.jpg, and both turn red. The value is restored
            ' afterwards.
            Dim strFile = strSrcFile(i)
            strSrcFile(i) = ""

            ' A name with an empty base name, such as .jpg, is also marked red.
            If System.IO.Path.GetFileNameWithoutExtension(strFile) = "" Then
                lvFile.Items(i).SubItems.Item(RenameColumnIndex).ForeColor = Color.Red
            ElseIf strSrcFile.Contains(strFile) = True Then
                ' Contains compares the whole strings exactly, so names that differ only in letter
                ' case are not marked.
                lvFile.Items(i).SubItems.Item(RenameColumnIndex).ForeColor = Color.Red
            Else
                lvFile.Items(i).SubItems.Item(RenameColumnIndex).ForeColor = Color.Black
            End If
            strSrcFile(i) = strFile
        Next

        ' ステータス情報をクリア
        ResetpbInfo(ssStatus, "", 0)
    End Sub

#Region "チェック・リネーム処理"

    ''' <summary>
    ''' Decides whether a file passes the toolbar extension filter. GetListViewItem and GoRename
    ''' both use it.
    ''' </summary>
    Private Function CheckExtension(ByVal strFile As String) As Boolean
        '=====================================================================
        ' 機能      : ファイルの拡張子が表示対象かチェックする
        '
        ' 返り値    : True : 表示対象 False : 表示対象外
        '
        ' 機能説明  : strFile に渡されたファイルの拡張子が表示対象であるか
        '             チェックする
        '
        ' 備考      :
        '=====================================================================
        Dim strExtension As String

        '=====================================================================
        ' フィルタ用拡張子が入力されていない場合はすべて表示対象
        '=====================================================================
        If tstxtFilter.Text.Trim = "" Then
            ' A blank filter shows every file.
            Return True
        End If

        ' ファイルの拡張子を取得
        strExtension = System.IO.Path.GetExtension(strFile).Replace(".", "").ToUpper

        '=====================================================================
        ' 指定された拡張子に含まれているか
        '=====================================================================
        Return strExtension.Contains(tstxtFilter.Text.ToUpper)
    End Function

    ''' <summary>
    ''' Returns True when a folder may be changed. The ChangeNameFlag argument adds the rules for
    ''' renaming and deleting.
    ''' </summary>
    Private Function CheckEditFolder(ByVal strPath As String, ByVal ChangeNameFlag As Boolean) As Boolean
        '=====================================================================
        ' 機能      : フォルダの削除や名前変更が行えるかチェックする
        '
        ' 返り値    : True : 名前や削除が行える False : 行えない
        '
        ' 機能説明  : strPathに渡されたフォルダを削除や変更してシステムは崩壊しないか
        '             チェックする。ChangeNameFlagには名前変更時の判断を行う場合true,
        '             削除を行う場合、又はフォルダコピーなどのフォルダを変更しない操作の時に
        '             Falseを入れること。
        '
        ' 備考      :
        '=====================================================================
        Dim blReturn As Boolean
        Dim strDesktopPath, strMyDocumentPath, strSystemDrivePath As String

        If strPath = "" Then
            '=====================================================================
            ' 選択されていたフォルダのパスが空だったら機能実行不可
            '=====================================================================
            Return False
        End If

        '=====================================================================
        ' 削除や名前の変更が行えるオブジェクトかチェック
        '=====================================================================
        strDesktopPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
        strMyDocumentPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        strSystemDrivePath = System.Environment.GetEnvironmentVariable("SystemDrive")

        ' パスに上記のフォルダを含んでいないか
        blReturn = False
        ' Starting from False, a path containing the Desktop or Documents path becomes allowed. So
        ' does any path that does not contain the system drive. Example with system drive C:
        ' D:\Photos is allowed and C:\Windows is not.
        If strPath.Contains(strDesktopPath) Then
            blReturn = True
        End If
        If strPath.Contains(strMyDocumentPath) Then
            blReturn = True
        End If

        ' Only a drive outside the system drive makes a path allowed on its own. A system-drive
        ' path has to be under Desktop or Documents.
        If strPath.Contains(strSystemDrivePath) = False Then
            blReturn = True
        End If

        '=====================================================================
        ' 名前を変更する場合のみchangeFlagをTrueにする
        '=====================================================================
        If ChangeNameFlag AndAlso strPath = strDesktopPath Then
            ' With the flag, the Desktop and Documents folders themselves are refused, though
            ' folders below them stay allowed.
            blReturn = False
        End If
        If ChangeNameFlag AndAlso strPath = strMyDocumentPath Then
            blReturn = False
        End If

        '=====================================================================
        ' ドライブルートは名前を変更不可にする
        '=====================================================================
        If ChangeNameFlag AndAlso System.IO.Directory.GetLogicalDrives.Contains(strPath) Then
            ' Drive roots match only in the exact form GetLogicalDrives returns, such as C:\.
            blReturn = False
        End If

        Return blReturn
    End Function

    ''' <summary>
    ''' Renames files under strPath and returns how many moves succeeded, including those in
    ''' subfolders. strDeleteString is cut from the path shown in the status bar. With a target of
    ''' C:\Photos\2020 and C:\Photos passed in, the subfolder C:\Photos\2020\Jan shows as
    ''' "...\2020\Jan". A drive root has no parent, so Nothing comes in and paths are shown whole.
    ''' </summary>
    Private Function GoRename(ByVal strPath As String, ByVal strDeleteString As String) As Integer
        '=====================================================================
        ' 機能      : リネーム処理再帰処理
        '
        ' 返り値    : リネームを行ったファイル数
        '
        ' 機能説明  : 渡されたフォルダパス内のすべてのファイルを
        '             リネームする
        '
        ' 備考      :
        '=====================================================================
        Dim intCount As Integer
        Dim lviFile As ListViewItemEX
        Dim strNewFilePath As String
        Dim strFiles() As String
        Dim strNewNames() As String
        Dim strRenameNames() As String
        Dim i, index As Integer
        Dim strDirectories() As String
        Dim strDirectory As String
        Dim ex As Exception

        intCount = 0

        ' The selected folder is renamed from the list rows, using their check flags and the new
        ' names already shown. Any other folder, which is reached only while recursing, is read
        ' from disk and named fresh.
        If strPath = CType(tvFolder.SelectedNode.Tag, ShellItem).Path Then
            'strPath : リネームを行うフォルダ選択のパス
            ResetpbInfo(ssStatus, "リネーム中... (" & If(strDeleteString Is Nothing, strPath, strPath.Replace(strDeleteString, "...")) & ")", lvFile.Items.Count)

            For Each lviFile In lvFile.Items
                ' ProgressBar操作
                tspbInfo.Value = tspbInfo.Value + 1


                ' チェックされていないので無視
                If lviFile.SubItems(CheckColumnIndex).Text = "0" Then
                    ' Rows set to "0" are left alone.
                    Continue For
                End If

                If lviFile.Text = lviFile.SubItems(RenameColumnIndex).Text Then
                    ' 同一の名前なので無視
                    Continue For
                End If

                ' リネーム名が空の場合は無視
                If System.IO.Path.GetFileNameWithoutExtension(lviFile.SubItems(RenameColumnIndex).Text) = "" Then
                    ' An empty base name in the new-name column, which happens for unchecked rows
                    ' or after a pattern failure, means no rename.
                    Continue For
                End If

                ' リネーム後のファイルパス
                strNewFilePath = System.IO.Path.Combine(strPath, lviFile.SubItems(RenameColumnIndex).Text)

                ' リネーム後のパスが存在している場合は処理方法を選択させる
                ' 大文字小文字だけ変更の場合は、一旦移動してからその後に大文字小文字だけ変更する処理を行う
                If lviFile.Text.ToLower <> lviFile.SubItems(RenameColumnIndex).Text.ToLower AndAlso System.IO.File.Exists(strNewFilePath) Then
                    ' A conflict is raised only when the target differs in more than letter case
                    ' and already exists. The four choices are: overwrite, which moves with
                    ' overwrite; a copy name from CreateCopyFile; skip this file; or stop
                    ' everything.
                    ShowdlgSelectProcess(strPath, lviFile.Text, lviFile.SubItems(RenameColumnIndex).Text)
                    If dlgSelect.rbSelectProcess1.Checked Then
                        ' 上書き
                    ElseIf dlgSelect.rbSelectProcess2.Checked Then
                        ' コピー名を作成してリネーム
                        strNewFilePath = System.IO.Path.Combine(strPath, CreateCopyFile(strPath, lviFile.SubItems(RenameColumnIndex).Text))
                    ElseIf dlgSelect.rbSelectProcess3.Checked Then
                        '=====================================================================
                        ' このファイルのリネームを行わない
                        '=====================================================================
                        Continue For
                    ElseIf dlgSelect.rbSelectProcess4.Checked Then
                        ' リネーム処理を中止する
                        StopFlag = True
                        ResetpbInfo(ssStatus, "", 0)
                        Return intCount
                    End If
                End If

                '=====================================================================
                ' リネーム処理
                '=====================================================================
                Try
                    ' A rename that only changes letter case goes through a temporary ".Dummy"
                    ' name in two moves. Example: photo.JPG becomes photo.JPG.Dummy and then
                    ' Photo.jpg.
                    If lviFile.Text.ToLower = lviFile.SubItems(RenameColumnIndex).Text.ToLower Then
                        My.Computer.FileSystem.MoveFile(lviFile.Path, lviFile.Path & ".Dummy", True)
                        My.Computer.FileSystem.MoveFile(lviFile.Path & ".Dummy", strNewFilePath, True)
                    Else
                        ' Overwrite is True, which is what makes the overwrite choice take effect.
                        My.Computer.FileSystem.MoveFile(lviFile.Path, strNewFilePath, True)
                    End If

                    ' ログを取るようにしてあればログ作成処理呼び出し
                    AddLogString(strPath, lviFile.Text, System.IO.Path.GetFileName(strNewFilePath))
                    '=====================================================================
                    ' 成功したのでカウント+1
                    '=====================================================================
                    intCount = intCount + 1
                Catch ex
                    MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Next
        Else
            '=====================================================================
            ' リネームを行うフォルダ選択のパスじゃない
            ' フォルダ内の全てのファイルをチェックする
            '=====================================================================
            Try
                ' Subfolder files are listed fresh from disk.
                strFiles = System.IO.Directory.GetFiles(strPath)
            Catch ex
                ' A subfolder that cannot be read, for example when access is denied, is left as
                ' it is, as the file list does.
                Return intCount
            End Try
            ' The same case-insensitive name order as the list, so sequence numbers in subfolders
            ' follow name order.
            Array.Sort(strFiles, StringComparer.OrdinalIgnoreCase)

            ' The progress maximum is twice the file count. One step per file while filtering, one
            ' jump for the files filtered out, and one step per file named, which adds up to
            ' exactly 2 × files.
            ResetpbInfo(ssStatus, "リネーム中... (" & If(strDeleteString Is Nothing, strPath, strPath.Replace(strDeleteString, "...")) & ")", strFiles.Count * 2)

            ' The array is always one slot ahead. After each accepted file it grows by one, and
            ' the spare slot is removed after the loop. Example: 3 accepted files leave a length
            ' of 4, which is trimmed to 3. None accepted gives length 1, which is trimmed to an
            ' empty array.
            ReDim strNewNames(0)
            index = 0

            '=====================================================================
            ' フォルダ内に存在するリネーム対象のファイルを選別する
            '=====================================================================
            For i = 0 To strFiles.Length - 1
                ' ProgressBar操作
                tspbInfo.Value = tspbInfo.Value + 1

                ' 隠し属性チェック
                If Settings.Instance.HiddenFileFlag = False AndAlso CheckHiddenAttributes(strFiles(i)) = True Then
                    '=====================================================================
                    '隠しファイルを含める設定ではない
                    '=====================================================================
                    Continue For
                End If

                '=====================================================================
                ' 表示対象の拡張子を調べる
                '=====================================================================
                If CheckExtension(strFiles(i)) = False Then
                    ' 設定されていた拡張子じゃないので無視
                    Continue For
                End If

                '=====================================================================
                ' 変換するファイルを追加
                '=====================================================================
                strNewNames(index) = System.IO.Path.GetFileName(strFiles(i))
                index = index + 1
                ReDim Preserve strNewNames(index)
            Next

            '=====================================================================
            ' 配列末尾の空要素を削除
            '=====================================================================
            ReDim Preserve strNewNames(strNewNames.Length - 2)

            ' リネームしないファイルのProgressBar操作
            tspbInfo.Value = tspbInfo.Value + (strFiles.Length - strNewNames.Length)
            '=====================================================================
            ' リネーム名取得
            '=====================================================================
            strRenameNames = GetRenameFileName(strNewNames, strPath)
            ' GetRenameFileName gives Nothing when the pattern fails, and then no file here is renamed.
            If strRenameNames Is Nothing Then ReDim strRenameNames(-1)

            ' In subfolders every file that passes the hidden-file and extension checks is
            ' renamed. There are no per-file check flags here, and files follow name order.
            For i = 0 To strRenameNames.Length - 1
                ' ProgressBar操作
                tspbInfo.Value = tspbInfo.Value + 1


                ' Unchanged names are skipped. The comparison is exact, so a change of letter case
                ' still counts as a rename.
                If strNewNames(i) = strRenameNames(i) Then
                    ' 同一の名前なので無視
                    Continue For
                Else
                    ' リネーム後のファイルパス
                    strNewFilePath = System.IO.Path.Combine(strPath, strRenameNames(i))
                End If

                ' リネーム後のパスが存在している場合は処理方法を選択させる
                ' 大文字小文字だけ変更の場合は、一旦移動してからその後に大文字小文字だけ変更する処理を行う
                If strNewNames(i).ToLower <> strRenameNames(i).ToLower AndAlso System.IO.File.Exists(strNewFilePath) Then
                    ShowdlgSelectProcess(strPath, strNewNames(i), strRenameNames(i))
                    If dlgSelect.rbSelectProcess1.Checked Then
                        ' 上書き
                    ElseIf dlgSelect.rbSelectProcess2.Checked Then
                        ' コピー名を作成してリネーム
                        strRenameNames(i) = CreateCopyFile(strPath, strRenameNames(i))
                        ' The stored name is updated too, so the log records the copy name that
                        ' was actually used.
                        strNewFilePath = System.IO.Path.Combine(strPath, strRenameNames(i))
                    ElseIf dlgSelect.rbSelectProcess3.Checked Then
                        '=====================================================================
                        ' このファイルのリネームを行わない
                        '=====================================================================
                        Continue For
                    ElseIf dlgSelect.rbSelectProcess4.Checked Then
                        ' リネーム処理を中止する
                        StopFlag = True
                        ResetpbInfo(ssStatus, "", 0)
                        Return intCount
                    End If
                End If

                '=====================================================================
                ' リネーム処理
                '=====================================================================
                Try
                    ' The same two-step move through a temporary ".Dummy" name as for the list
                    ' rows, for renames that only change letter case.
                    If strNewNames(i).ToLower = strRenameNames(i).ToLower Then
                        My.Computer.FileSystem.MoveFile(System.IO.Path.Combine(strPath, strNewNames(i)), System.IO.Path.Combine(strPath, strNewNames(i)) & ".Dummy", True)
                        My.Computer.FileSystem.MoveFile(System.IO.Path.Combine(strPath, strNewNames(i)) & ".Dummy", strNewFilePath, True)
                    Else
                        My.Computer.FileSystem.MoveFile(System.IO.Path.Combine(strPath, strNewNames(i)), strNewFilePath, True)
                    End If

                    ' ログを取るようにしてあればログ作成処理呼び出し
                    AddLogString(strPath, strNewNames(i), strRenameNames(i))
                    '=====================================================================
                    ' 成功したのでカウント+1
                    '=====================================================================
                    intCount = intCount + 1
                Catch ex
                    MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Next
        End If

        ' ステータス情報をクリア
        ResetpbInfo(ssStatus, "", 0)

        '=====================================================================
        ' サブフォルダへ再帰
        '=====================================================================
        If Settings.Instance.RenameSubFolderIndex = 1 Then
            ' Recursion is depth-first in the order GetDirectories returns. Every folder, the
            ' selected one included, recurses when the setting is 1.
            strDirectories = System.IO.Directory.GetDirectories(strPath)

            ' 再帰処理
            For Each strDirectory In strDirectories
                ' StopFlag is checked before each subfolder, and it is also checked in the nested
                ' calls, so a stop at any depth ends every remaining folder.
                If StopFlag Then
                    ' リネーム中止
                    Exit For
                End If
                ' Each subfolder's own count, with its nested folders, is added to this folder's
                ' count.
                intCount = intCount + GoRename(strDirectory, strDeleteString)
            Next
        End If
        Return intCount
    End Function

    ''' <summary>
    ''' Returns one new name per input name, index for index, or Nothing as soon as any name fails.
    ''' In that case GoRename renames nothing in the folder.
    ''' </summary>
    Private Function GetRenameFileName(ByVal strFile() As String, ByVal strPath As String) As String()
        '=====================================================================
        ' 機能      : リネーム後のファイル名を取得する
        '
        ' 返り値    : 新しいファイル名
        '
        ' 機能説明  : 新しいファイル名を配列に入れ取得する
        '
        ' 備考      :
        '=====================================================================
        Dim strNewName() As String
        Dim strFileName As String
        Dim strExtension As String
        Dim i, intIndex As Integer

        ' The output array has the same length as the input, so index i in both refers to the same
        ' file.
        ReDim strNewName(strFile.Length - 1)
        intIndex = 0
        '=====================================================================
        ' 対象ファイルの新しい名前を取得
        '=====================================================================
        For i = 0 To strFile.Length - 1

            strFileName = System.IO.Path.GetFileNameWithoutExtension(strFile(i))
            ' The sequence index starts at 0 on each call and runs on through the files of this folder.
            Dim addName = GetRenameName(strFileName, cmsRenamePattern.Items(0).Text, System.IO.Path.Combine(strPath, strFile(i)), intIndex, True)

            ' One failure drops the whole folder's names, and the names already built are
            ' discarded.
            If addName Is Nothing Then
                '=====================================================================
                ' エラーがあれば何もしない
                '=====================================================================
                Return Nothing
            End If

            strFileName = Convert.ToString(addName)

            strExtension = System.IO.Path.GetExtension(strFile(i))

            ' 拡張子の大文字・小文字設定に基づいて、拡張子を変換
            If Settings.Instance.ChangeExtensionIndex = 1 Then
                strExtension = strExtension.ToUpper
            ElseIf Settings.Instance.ChangeExtensionIndex = 2 Then
                strExtension = strExtension.ToLower
            End If

            ' 新ファイル名を設定
            strNewName(i) = strFileName & strExtension
        Next

        Return strNewName
    End Function
#End Region


End Class

' Shared helpers for a file-renaming tool. They read file details (size in KB, creation,
' last-write and photo times, image dimensions), build new names from saved rename patterns, copy
' or cut file paths through the clipboard, copy or move files into a folder, list folders for a
' confirmation dialog, and keep a tab-separated rename log. GetRenameName loads a pattern into the
' shared RenamePattern.Instance and passes each of its five steps to GetRenameName1, which appends
' pieces, or GetRenameName2, which edits the text; composite patterns recurse. The log is built in
' strLog by AddLogString and written by SaveLogFile. SetClipboard stores the drop effect that
' GetPreferredDropEffect and GetForeColor read back.
Option Explicit On
Option Infer Off

Imports System.IO
Imports System.Runtime.InteropServices

Module MainModule

    '定数
    Public Const CheckColumnIndex As Integer = 1 'チェックボックスのカラムインデックス
    Public Const RenameColumnIndex As Integer = 2 'リネームされるファイル名のカラムインデックス
    ''' <summary>
    ''' CheckFolderCount truncates its folder listing once the count reaches this value.
    ''' </summary>
    Public Const MaxFolderCount As Integer = 16 '「すべてのフォルダー」チェックを行う最大フォルダー数
    ''' <summary>
    ''' Each rename pattern holds this many steps, indexed 0 to 4 in every loop of GetRenameName.
    ''' </summary>
    Public Const RenameProcessCount As Integer = 5 'リネームパターンの処理数

    Public strDataPath As String

    '「すべてのフォルダー」チェックを行った際のダイアログ
    Public dlgSelect As dlgSelectProcess

    'キャンセルボタンがクリックされたら中止
    Public StopFlag As Boolean

    'リネームされた情報
    Public strLog As String

    '関数、構造体、定数等の宣言
    Public Declare Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfo" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
    Public Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As Integer) As Integer
    ''' <summary>
    ''' The MarshalAs sizes fix the two inline character buffers, so the marshalled size of this
    ''' structure matches the native layout SHGetFileInfo fills in.
    ''' </summary>
    Public Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As IntPtr
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure
    ''' <summary>
    ''' These flags are combined with Or into uFlags. SHGFI_LARGEICON is zero, so a large icon is
    ''' what you get whenever SHGFI_SMALLICON is left out.
    ''' </summary>
    Public Const SHGFI_ICON As Integer = &H100
    Public Const SHGFI_LARGEICON As Integer = &H0
    Public Const SHGFI_SMALLICON As Integer = &H1
    ''' <summary>
    ''' With this flag and FILE_ATTRIBUTE_NORMAL the shell answers from the name's extension, so the
    ''' path need not exist on disk.
    ''' </summary>
    Public Const SHGFI_USEFILEATTRIBUTES As Integer = &H10
    Public Const FILE_ATTRIBUTE_NORMAL As Integer = &H80
    Public Const SHGFI_TYPENAME As Integer = &H400

    Public Sub LoadHelp()
        Try
            ' Opens the help page through the shell's default handler. Both Catch branches only
            ' show the Win32 error message, so a failed launch never propagates to the caller.
            Process.Start(Settings.Instance.URL & "windows/" & Settings.Instance.SoftwareString & "/Help/Help.html")
        Catch ex As System.ComponentModel.Win32Exception When ex.ErrorCode = -2147467259
            MessageBox.Show(ex.Message)
        Catch ex As System.ComponentModel.Win32Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" for a folder. For a file it gives the size in whole kilobytes rounded up. For
    ''' example, 1500 bytes is 1.46, floored to 1 and then raised to "2 KB"; 2048 bytes stays "2
    ''' KB"; an empty file shows "0 KB".
    ''' </summary>
    Public Function GetFileSize(ByVal strPath As String) As String
        'フォルダーなら
        If Directory.Exists(strPath) Then
            Return ""
        End If

        'FileInfoオブジェクトを作成
        Dim dblLength As Double
        Dim cFile As New FileInfo(strPath)
        dblLength = cFile.Length / 1024
        ' Math.Floor returns a Double. Because strict typing is off, it is converted to Int32
        ' here, and the comparison below turns the floor into a ceiling.
        Dim intLength As Int32 = Math.Floor(dblLength)
        If dblLength > intLength Then
            intLength = intLength + 1
        End If

        Return intLength.ToString("#,##0") & " KB"
    End Function

    Public Function GetFileCreationTime(ByVal strPath As String) As Date
        '作成日時
        Dim cFile As New FileInfo(strPath)
        Return cFile.CreationTime
    End Function

    Public Function GetFileLastWriteTime(ByVal strPath As String) As Date
        Dim cFile As New FileInfo(strPath)
        '更新日時
        Return cFile.LastWriteTime
    End Function

    ''' <summary>
    ''' Returns the two image property values, with IDs &amp;HA002 and &amp;HA003, joined as "first
    ''' x second". It returns "" if either property is missing or the file cannot be opened or
    ''' decoded as an image.
    ''' </summary>
    Public Function GetImageSize(ByVal strPath As String) As String
        Dim s As String
        Try
            Using fs As IO.FileStream = IO.File.OpenRead(strPath)
                ' Passing False for validation skips full decoding of the image data, so only the
                ' header and properties are needed. The stream stays open through the inner Using,
                ' as Image.FromStream requires.
                Using img As Image = Image.FromStream(fs, False, False)
                    Dim pi As Int32() = img.PropertyIdList
                    Dim v As Int64
                    s = ""
                    ' If the first property is missing, the function returns "" at once and
                    ' ignores the second one.
                    Dim idx As Integer = Array.IndexOf(pi, &HA002)
                    If idx = -1 Then
                        Return ""
                    End If
                    v = 0
                    ' The property's value bytes are summed with byte 0 as is, byte 1 times 256
                    ' and byte 2 times 65536. For example, the bytes {&H80, &H07} give 128 + 7 ×
                    ' 256 = 1920.
                    For i As Integer = 0 To img.PropertyItems(idx).Value.Length - 1
                        If i = 0 Then
                            v += img.PropertyItems(idx).Value(i)
                        Else
                            v += img.PropertyItems(idx).Value(i) * 256 ^ (2 ^ (i - 1))
                        End If
                    Next
                    s += v.ToString

                    s += " x "
                    idx = Array.IndexOf(pi, &HA003)
                    If idx = -1 Then
                        Return ""
                    End If
                    v = 0
                    For i As Integer = 0 To img.PropertyItems(idx).Value.Length - 1
                        If i = 0 Then
                            v += img.PropertyItems(idx).Value(i)
                        Else
                            v += img.PropertyItems(idx).Value(i) * 256 ^ (2 ^ (i - 1))
                        End If
                    Next
                    s += v.ToString

                    Return s
                End Using
            End Using

        Catch ex As Exception
            ' Any exception, such as a non-image file, a locked file or a missing path, gives ""
            ' rather than an error.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing, which is Date.MinValue, when the file has no &amp;H9003 property, the text
    ''' cannot be parsed or the file is not a readable image. GetDateString depends on that value to
    ''' fall back to creation time.
    ''' </summary>
    Public Function GetFileTakeTime(ByVal strPath As String) As Date '撮影日時
        Try
            Using fs As IO.FileStream = IO.File.OpenRead(strPath)
                Using img As Image = Image.FromStream(fs, False, False)
                    Dim pi As Int32() = img.PropertyIdList
                    Dim idx As Integer = Array.IndexOf(pi, &H9003)
                    If idx = -1 Then
                        Return Nothing
                    End If
                    ' The property value is ASCII text padded with NUL characters. These are
                    ' trimmed before parsing, since ParseExact would reject them.
                    Dim s As String = System.Text.Encoding.ASCII.GetString(img.PropertyItems(idx).Value)
                    s = s.Trim(ControlChars.NullChar)
                    ' The format must match exactly, colons in the date part included. Any other
                    ' layout throws, and the Catch turns that into Nothing.
                    Dim d As Date = Date.ParseExact(s, "yyyy:MM:dd HH:mm:ss", Nothing)

                    Return d
                End Using
            End Using

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function CheckHiddenAttributes(ByVal strFile As String) As Boolean
        '隠し属性が付与されていればTrue、されていなければFalse
        Dim status As FileAttributes = File.GetAttributes(strFile)
        ' Or-ing in Hidden leaves status unchanged only when the Hidden bit is already set, so the
        ' equality tests that single bit.
        If (status = (status Or FileAttributes.Hidden)) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The status strip must hold a ToolStripProgressBar at item 0 and a ToolStripStatusLabel at
    ''' item 1; otherwise DirectCast throws. The bar is reset to 0 of Count.
    ''' </summary>
    Public Sub ResetpbInfo(ByVal ssStatus As StatusStrip, ByVal strInfo As String, ByVal Count As Integer)
        Dim pbInfo As ToolStripProgressBar = DirectCast(ssStatus.Items(0), ToolStripProgressBar)
        Dim lblInfo As ToolStripStatusLabel = DirectCast(ssStatus.Items(1), ToolStripStatusLabel)
        lblInfo.Text = strInfo
        ' Refresh repaints the new text at once, before the caller starts a long loop on the UI
        ' thread.
        ssStatus.Refresh()
        pbInfo.Minimum = 0
        pbInfo.Maximum = Count
        pbInfo.Value = 0
    End Sub

    ''' <summary>
    ''' The same reset for a separate ProgressBar and Label pair.
    ''' </summary>
    Public Sub ResetpbInfo(ByVal pbInfo As ProgressBar, ByVal lblInfo As Label, ByVal strInfo As String, ByVal Count As Integer)
        lblInfo.Text = strInfo
        lblInfo.Refresh()
        pbInfo.Minimum = 0
        pbInfo.Maximum = Count
        pbInfo.Value = 0
    End Sub

    ''' <summary>
    ''' Returns only a file name, not a full path, that does not yet exist in destDir. If destName
    ''' is free, it comes back unchanged.
    ''' </summary>
    Public Function CreateCopyFile(ByVal destDir As String, ByVal destName As String) As String
        Dim destPath As String = Path.Combine(destDir, destName)
        Dim i As Integer = 0
        While File.Exists(destPath)
            i += 1
            Dim name As String = "コピー (" & i.ToString() & ") ～ " & destName
            ' The first try drops its number. For "a.txt" the names tried are "コピー ～ a.txt", then
            ' "コピー (2) ～ a.txt", "コピー (3) ～ a.txt" and so on, until File.Exists is false.
            name = name.Replace("(1) ", "")
            destPath = Path.Combine(destDir, name)
        End While
        Return Path.GetFileName(destPath)
    End Function

    ''' <summary>
    ''' Puts the paths on the clipboard in the Explorer file-drop format. Flag marks them as copied
    ''' or cut through the "Preferred DropEffect" entry.
    ''' </summary>
    Public Sub SetClipboard(ByVal fileNames() As String, ByVal Flag As DragDropEffects)
        'ファイルやフォルダーのパスをドロップ形式でコピー
        Dim obj As IDataObject = New DataObject(DataFormats.FileDrop, fileNames)
        ' The drop effect is stored as a four-byte little-endian value. Only the low byte is set
        ' from Flag, which covers Copy (1) and Move (2).
        Dim effect(3) As Byte
        effect(0) = CType(Flag, Byte)
        effect(1) = 0
        effect(2) = 0
        effect(3) = 0
        Dim ms As New MemoryStream(effect)
        obj.SetData("Preferred DropEffect", ms)
        Clipboard.SetDataObject(obj)
    End Sub

    ''' <summary>
    ''' Reads back the effect that SetClipboard stored. It returns None when there is no data object
    ''' or no "Preferred DropEffect" entry.
    ''' </summary>
    Public Function GetPreferredDropEffect(ByVal data As IDataObject) As DragDropEffects
        Dim Flag As DragDropEffects = DragDropEffects.None
        If data Is Nothing Then
            Return Flag
        Else
            'Preferred DropEffectの値を返す
            Dim ms As MemoryStream = DirectCast(data.GetData("Preferred DropEffect"), MemoryStream)
            ' Only the first byte of the stream is read, from its current position, which matches
            ' the single byte SetClipboard writes.
            If ms Is Nothing Then
                Return Flag
            Else
                'バイナリデータをDragDropEffectsに変換する
                Flag = CType(ms.ReadByte(), DragDropEffects)
                Return Flag
            End If
        End If
    End Function

    ''' <summary>
    ''' Copies or moves each file into destDir. A move onto the same path stops the whole batch with
    ''' False, after earlier files have already been moved. Any other error is shown for that file
    ''' only, the loop goes on, and the result is still True.
    ''' </summary>
    Public Function CopyFilesToDirectory(ByVal sourceFiles() As String, ByVal destDir As String, ByVal move As Boolean) As Boolean
        For Each sourceFile As String In sourceFiles
            Dim destName As String = Path.GetFileName(sourceFile)
            Dim destPath As String = Path.Combine(destDir, destName)
            Try
                If move Then
                    'ファイルを移動
                    If sourceFile = destPath Then
                        MessageBox.Show("移動できません。送り側と受け側のファイル名が同じです。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    ' With UICancelOption.DoNothing, cancelling in the shell's progress or
                    ' overwrite dialog skips the file instead of throwing.
                    My.Computer.FileSystem.MoveFile(sourceFile, destPath, FileIO.UIOption.AllDialogs, FileIO.UICancelOption.DoNothing)
                Else
                    If sourceFile = destPath Then
                        ' Copying a file into its own folder gets a "コピー ～" name from
                        ' CreateCopyFile, so the source is never overwritten.
                        destPath = Path.Combine(destDir, CreateCopyFile(destDir, destName))
                    End If
                    'ファイルをコピー
                    My.Computer.FileSystem.CopyFile(sourceFile, destPath, FileIO.UIOption.AllDialogs, FileIO.UICancelOption.DoNothing)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Next

        Return True
    End Function

    ''' <summary>
    ''' Picks the list color for a path from the clipboard: Gray if it was copied, Silver if it was
    ''' cut, and Black if it is not on the clipboard or has no drop effect.
    ''' </summary>
    Public Function GetForeColor(ByVal strPath As String) As Color
        Dim buf As Color = Color.Black
        Dim data As IDataObject = Clipboard.GetDataObject()

        'ドロップ可能なフォーマットか調べる
        If data Is Nothing Then
            Return buf
        End If

        If Not data.GetDataPresent(DataFormats.FileDrop) Then
            Return buf
        End If

        'ドロップされたすべてのファイル名を取得する
        Dim fileNames() As String = DirectCast(data.GetData(DataFormats.FileDrop), String())
        ' The match is an exact, case-sensitive string comparison against each path on the
        ' clipboard.
        If Not fileNames.Contains(strPath) Then
            Return buf
        End If

        'コピー、移動の確認
        Dim Flag As DragDropEffects = GetPreferredDropEffect(data)
        If Flag = DragDropEffects.Copy Then
            buf = Color.Gray
        ElseIf Flag = DragDropEffects.Move Then
            buf = Color.Silver
        End If

        Return buf

    End Function

    ''' <summary>
    ''' Removes every "/", ":" and space and appends ".dat", so display text in the log-name form
    ''' becomes a file name without separators.
    ''' </summary>
    Public Function GetFileNameFromText(ByVal strFileText As String) As String
        Return strFileText.Replace("/", "").Replace(":", "").Replace(" ", "") & ".dat"
    End Function

    Public Function GetTextFromFileName(ByVal strFileName As String) As String
        ' Inverse of GetFileNameFromText for log names: "yyyy/MM/dd HH:mm:ss R" text becomes
        ' "yyyyMMddHHmmssR.dat" and back, the space at 14 setting the kind letter (R, F or L)
        ' apart. Inserts run from the highest index down so each one leaves the earlier positions
        ' unchanged. The input needs at least 14 characters.
        Return strFileName.Insert(14, " ").Insert(12, ":").Insert(10, ":").Insert(8, " ").Insert(6, "/").Insert(4, "/").Replace(".dat", "")
    End Function

    ''' <summary>
    ''' Appends one line of three tab-separated fields to strLog. Nothing is written to disk until
    ''' SaveLogFile is called.
    ''' </summary>
    Public Sub AddLogString(ByVal strSharePath As String, ByVal strPath1 As String, ByVal strPath2 As String)
        strLog = strLog & strSharePath & vbTab & strPath1 & vbTab & strPath2 & vbCrLf
    End Sub

    'Logファイルを配列で返す
    Public Function LoadLogFile(ByVal strFileName As String) As String()
        ' Log files live in a "Log" folder under the user's Documents folder, in a subfolder named
        ' after the product. SaveLogFile builds the same path.
        Dim strData As String
        strData = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), My.Application.Info.ProductName)
        strData = Path.Combine(strData, "Log")
        ' Throws if the file or the folder is missing.
        Return File.ReadAllLines(Path.Combine(strData, strFileName))
    End Function

    ''' <summary>
    ''' Overwrites the named file with the whole of strLog. The Log folder must already exist.
    ''' strLog is not cleared afterwards.
    ''' </summary>
    Public Sub SaveLogFile(strFileName As String)
        Dim strLogPath As String
        strLogPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), My.Application.Info.ProductName)
        strLogPath = Path.Combine(strLogPath, "Log")
        ' strLog is not cleared after writing, so later AddLogString calls keep adding to the same
        ' text.
        File.WriteAllText(Path.Combine(strLogPath, strFileName), strLog)
    End Sub

    ''' <summary>
    ''' Returns the full number of folder lines in buf. It rewrites buf in place: with
    ''' CheckSubFolder, buf becomes the folder tree under it, with the parent prefix shown as "...",
    ''' and the listing is cut down for display when it is long.
    ''' </summary>
    Public Function CheckFolderCount(ByRef buf As String, ByVal strPath As String, ByVal CheckSubFolder As Boolean) As Integer
        Dim ReturnValue As Integer
        Dim strTargetFolder As String
        Dim strFolders() As String

        ' For a drive root this is Nothing, and GetTargetFolder then shows the paths in full.
        strTargetFolder = Path.GetDirectoryName(strPath)

        If CheckSubFolder Then
            'すべてのフォルダーを検索する
            buf = GetTargetFolder(buf, strTargetFolder)
        End If

        'フォルダーの数を検索する
        ReturnValue = buf.Split(ControlChars.Cr).Count

        ' Lines are joined by CR LF, so splitting on CR alone gives one part per line, with each
        ' later part starting with LF. For 20 folders the function returns 20, and buf keeps the
        ' first 16 lines plus a final "...".
        If ReturnValue >= MaxFolderCount Then
            '最大フォルダー数分を表示するように変更
            strFolders = buf.Split(ControlChars.Cr)
            ReDim Preserve strFolders(MaxFolderCount - 1)
            ' Joining on CR puts each kept part's leading LF back after a CR, which restores the
            ' original CR LF line breaks.
            buf = String.Join(ControlChars.Cr, strFolders) & ControlChars.CrLf & "..."
        End If

        'フォルダーの数を返す
        Return ReturnValue
    End Function

    'すべてのフォルダーのパスを返す
    Private Function GetTargetFolder(ByVal strPath As String, ByVal strDeleteString As String) As String
        ' The parent folder prefix is shown as "...", e.g. "C:\a\b" under "C:\a" becomes "...\b".
        ' Subfolders follow their parent depth-first, one per CR LF line. Under a drive root,
        ' strDeleteString is Nothing and paths are shown whole. A folder that cannot be read is
        ' listed without its subfolders.
        Dim buf As String = If(strDeleteString Is Nothing, strPath, strPath.Replace(strDeleteString, "..."))
        ' Starting from an empty array means a folder that throws on GetDirectories adds no child
        ' lines.
        Dim strDirectories() As String = {}
        Try
            strDirectories = System.IO.Directory.GetDirectories(strPath)
        Catch ex As Exception
        End Try

        For Each strDir As String In strDirectories
            ' The separator is added only when buf already has text, so no line starts with an
            ' empty entry.
            If buf <> "" Then
                buf = buf & ControlChars.CrLf
            End If
            buf = buf & GetTargetFolder(strDir, strDeleteString)
        Next

        Return buf
    End Function

    ''' <summary>
    ''' Shows the choice dialog for one conflicting item. Once chkApplyAll has been ticked, later
    ''' calls return without showing anything until dlgSelect is set to Nothing.
    ''' </summary>
    Public Sub ShowdlgSelectProcess(ByVal strPath As String, ByVal strOldName As String, ByVal strNewName As String) '全てをチェックされた場合の処理
        If Not dlgSelect Is Nothing AndAlso dlgSelect.chkApplyAll.Checked Then
            Return
        End If

        ' On the first call the default choice is 1. After that, the radio button last picked (1
        ' to 4) is passed into the new dialog as its starting choice.
        Dim Process As Integer = 1
        If Not dlgSelect Is Nothing Then
            If dlgSelect.rbSelectProcess1.Checked Then
                Process = 1
            ElseIf dlgSelect.rbSelectProcess2.Checked Then
                Process = 2
            ElseIf dlgSelect.rbSelectProcess3.Checked Then
                Process = 3
            ElseIf dlgSelect.rbSelectProcess4.Checked Then
                Process = 4
            End If
        End If
        ' The new dialog replaces the shared dlgSelect, so its chkApplyAll and radio state are
        ' what the next call reads.
        dlgSelect = New dlgSelectProcess(strPath, strOldName, strNewName, Process)
        dlgSelect.ShowDialog()
    End Sub

    ''' <summary>
    ''' Returns the new name, or Nothing if a pattern file is missing. The return type is Object.
    ''' intIndex is ByRef, so the caller's serial counter moves forward by one for every
    ''' serial-number step used.
    ''' </summary>
    Public Function GetRenameName(ByVal strTargetName As String, ByVal strFileName As String, ByVal strFilePath As String, ByRef intIndex As Integer, ByVal ClearFlag As Boolean)
        'strTargetName = リネームされる名前を編集するための変数
        'strFileName = リネームパターン名
        'strFilePath = 読込元ファイル名
        'intIndex = 連番用のインデックス
        Dim strIndex As String

        If Not File.Exists(RenamePattern.GetRenamePatternPath(strFileName & ".dat")) Then
            MessageBox.Show("リネームパターン " & strFileName & " が見つかりません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        RenamePattern.LoadFromBinaryFile(strFileName & ".dat")

        ' Category 0 builds the name by appending pieces. With ClearFlag set, building starts from
        ' an empty string; otherwise the pieces are added to strTargetName.
        If RenamePattern.Instance.RenameCategory = 0 Then
            If ClearFlag Then
                strTargetName = ""
            End If
            For i As Integer = 0 To RenameProcessCount - 1
                '最大5処理

                If RenamePattern.Instance(i) = 0 Then
                    '0.変換無し

                ElseIf RenamePattern.Instance(i) = 1 Then
                    'インデックス
                    strIndex = Convert.ToString(Convert.ToInt32(RenamePattern.Instance.RenameKindSubKind2(i)) + intIndex)
                    ' The serial number is the pattern's start value plus the running intIndex.
                    ' For example, a start of "1" with intIndex 0 gives "1", and a SubKind1 of "3"
                    ' pads it to "001"; the next file then gets "002".
                    strTargetName = GetRenameName1(strTargetName, RenamePattern.Instance(i), RenamePattern.Instance.RenameKindSubKind1(i), strIndex, "")
                    intIndex += 1

                ElseIf RenamePattern.Instance(i) >= 2 And RenamePattern.Instance(i) <= 4 Then
                    '2.作成日時,3.更新日時,4.撮影日時
                    strTargetName = GetRenameName1(strTargetName, RenamePattern.Instance(i), RenamePattern.Instance.RenameKindSubKind1(i), strFilePath, "")

                ElseIf RenamePattern.Instance(i) = 5 Then
                    '5.固定文字列
                    strTargetName = GetRenameName1(strTargetName, RenamePattern.Instance(i), RenamePattern.Instance.RenameKindSubKind1(i), "", "")

                ElseIf RenamePattern.Instance(i) = 6 Then
                    '6.読込元ファイル名
                    strTargetName = GetRenameName1(strTargetName, RenamePattern.Instance(i), strFilePath, "", "")

                ElseIf RenamePattern.Instance(i) = 7 Then
                    '7.読込元親フォルダー名
                    strTargetName = GetRenameName1(strTargetName, RenamePattern.Instance(i), strFilePath, "", "")

                End If

            Next i

        ElseIf RenamePattern.Instance.RenameCategory = 1 Then
            '文字列処理の場合
            For i As Integer = 0 To RenameProcessCount - 1
                ' Category 1 edits the current text step by step. A step whose kind is 0, or any
                ' other value outside 1 to 4, leaves the text unchanged.
                strTargetName = GetRenameName2(strTargetName, RenamePattern.Instance(i), RenamePattern.Instance.RenameKindSubKind1(i), RenamePattern.Instance.RenameKindSubKind2(i), RenamePattern.Instance.RenameKindSubKind3(i))
            Next
        ElseIf RenamePattern.Instance.RenameCategory = 2 Then
            '複合処理の場合
            For i As Integer = 0 To RenameProcessCount - 1
                ' In category 2, each step's SubKind1 names another pattern. Steps with an empty
                ' name are skipped.
                If RenamePattern.Instance.RenameKindSubKind1(i) = "" Then
                    Continue For
                End If
                Dim buf As Object
                ' The recursive call loads the named pattern into the shared
                ' RenamePattern.Instance. That overwrites this pattern's settings, which is why it
                ' is reloaded just below before the loop reads step i+1.
                buf = GetRenameName(strTargetName, RenamePattern.Instance.RenameKindSubKind1(i), strFilePath, intIndex, ClearFlag)
                ' Only the first sub-pattern that runs may clear the name. Later sub-patterns add
                ' to or edit the result of the earlier ones.
                ClearFlag = False
                RenamePattern.LoadFromBinaryFile(strFileName & ".dat")
                ' A missing sub-pattern ends the whole call with Nothing, and the partly built
                ' name is dropped.
                If buf Is Nothing Then
                    Return Nothing
                End If
                strTargetName = Convert.ToString(buf)
            Next
        End If

        Return strTargetName
    End Function

    ''' <summary>
    ''' Here intIndex is the step kind, not a counter, and the meaning of each SubKind argument
    ''' depends on that kind. The piece for the kind is appended to strTargetName; an unknown kind
    ''' returns it unchanged.
    ''' </summary>
    Public Function GetRenameName1(ByVal strTargetName As String, ByVal intIndex As Integer, ByVal SubKind1 As String, ByVal SubKind2 As String, ByVal SubKind3 As String) As String
        Dim strDate As String
        Dim buf As String

        Dim ReturnValue As String = strTargetName
        ' For kind 1, SubKind1 is the number of digits and SubKind2 the number. For example, "3"
        ' and "7" give "007". A width of "0" makes an empty format, so the number is written
        ' plainly, and numbers longer than the width are not cut.
        If intIndex = 1 Then
            'インデックス
            ReturnValue = ReturnValue & Convert.ToInt32(SubKind2).ToString(New String("0", Convert.ToInt32(SubKind1)))

        ElseIf intIndex >= 2 And intIndex <= 4 Then
            '2.作成日時,3.更新日時,4.撮影日時
            strDate = GetDateType(Convert.ToInt32(SubKind1))
            ' SubKind1 selects the date format through GetDateType, and SubKind2 carries the file
            ' path.
            ReturnValue = ReturnValue & GetDateString(intIndex, strDate, SubKind2)

        ElseIf intIndex = 5 Then
            '5.固定文字列
            ReturnValue = ReturnValue & SubKind1

        ElseIf intIndex = 6 Then
            '6.読込元ファイル名
            ReturnValue = ReturnValue & Path.GetFileNameWithoutExtension(SubKind1)

        ElseIf intIndex = 7 Then
            '7.読込元親フォルダー名
            buf = Path.GetFileName(Path.GetDirectoryName(SubKind1))
            ' For a file at a drive root such as "C:\a.txt", the parent name is empty. If SubKind2
            ' holds a path, its drive root "C:\" becomes "C" instead. GetRenameName passes ""
            ' here, so in that case nothing is appended.
            If buf = "" And SubKind2 <> "" Then
                buf = System.IO.Directory.GetDirectoryRoot(SubKind2).Replace(":\", "")
            End If
            ReturnValue = ReturnValue & buf

        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' SubKind2 holds 1-based positions and SubKind1 = "1" means counting from the end. Positions
    ''' are clamped to the text, so out-of-range values insert or delete at the nearest end rather
    ''' than throwing.
    ''' </summary>
    Public Function GetRenameName2(ByVal strTargetName As String, ByVal intIndex As Integer, ByVal SubKind1 As String, ByVal SubKind2 As String, ByVal SubKind3 As String) As String
        Dim intCharPosition As Integer
        Dim intCharLength As Integer

        Dim ReturnValue As String = strTargetName
        If intIndex = 1 Then
            '文字列の挿入
            intCharPosition = Convert.ToInt32(SubKind2) - 1
            If SubKind1 = "1" Then
                ' Counting from the end, in "abcdef" position 1 maps to index 6, which appends,
                ' and position 2 maps to index 5, which inserts before the "f".
                intCharPosition = ReturnValue.Length - intCharPosition
            End If
            If intCharPosition < 0 Then
                intCharPosition = 0
            End If
            If intCharPosition > ReturnValue.Length Then
                intCharPosition = ReturnValue.Length
            End If
            ReturnValue = ReturnValue.Insert(intCharPosition, SubKind3) '文字列の挿入

        ElseIf intIndex = 2 Then
            '文字列の削除
            intCharPosition = Convert.ToInt32(SubKind2) - 1 '開始位置
            ' In "abcdef", position 1 from the end maps to index 5, the "f". The deletion still
            ' runs forward from there, so a length of 3 is cut to 1 and gives "abcde".
            If SubKind1 = "1" Then
                '後ろからの場合は左右反転
                intCharPosition = ReturnValue.Length - intCharPosition - 1
            End If
            ' On empty text, counting from the end gives -1, which is clamped to 0, and the length
            ' below is then cut to 0, leaving the text unchanged.
            If intCharPosition < 0 Then
                intCharPosition = 0
            End If
            If intCharPosition > ReturnValue.Length Then
                intCharPosition = ReturnValue.Length
            End If
            intCharLength = Convert.ToInt32(SubKind3) '文字数
            ' The length is cut down so that Remove never runs past the end of the text.
            If intCharPosition + intCharLength > ReturnValue.Length Then
                intCharLength = ReturnValue.Length - intCharPosition
            End If
            ReturnValue = ReturnValue.Remove(intCharPosition, intCharLength)

        ElseIf intIndex = 3 Then
            '文字列の置換え
            If SubKind1 <> "" Then
                ' The replacement covers every occurrence and is case-sensitive. An empty search
                ' text is skipped, because String.Replace throws on it.
                ReturnValue = ReturnValue.Replace(SubKind1, SubKind2)
            End If

        ElseIf intIndex = 4 Then
            '小文字、大文字、全角、半角、カタカナ、ひらがな変換
            If SubKind1 = "0" Then '0. 小文字
                ReturnValue = ReturnValue.ToLower
            ElseIf SubKind1 = "1" Then ' 1. 大文字
                ReturnValue = ReturnValue.ToUpper
            ElseIf SubKind1 = "2" Then '2. 全角
                ' StrConv with locale ID 0 uses the current culture for the width and kana
                ' conversions.
                ReturnValue = StrConv(ReturnValue, VbStrConv.Wide, 0)
            ElseIf SubKind1 = "3" Then '3. 半角
                ReturnValue = StrConv(ReturnValue, VbStrConv.Narrow, 0)
            ElseIf SubKind1 = "4" Then '4. カタカナ
                ReturnValue = StrConv(ReturnValue, VbStrConv.Katakana, 0)
            ElseIf SubKind1 = "5" Then '5. ひらがな
                ReturnValue = StrConv(ReturnValue, VbStrConv.Hiragana, 0)

            End If
        End If

        Return ReturnValue

    End Function

    ''' <summary>
    ''' intIndex 2, 3 or 4 selects the creation, last-write or photo time of the file, which is
    ''' formatted with strDateType.
    ''' </summary>
    Private Function GetDateString(ByVal intIndex As Integer, ByVal strDateType As String, ByVal strFilePath As String) As String
        Dim d As Date
        If intIndex = 2 Then
            '作成日を求める
            d = GetFileCreationTime(strFilePath)
        ElseIf intIndex = 3 Then
            '更新日を求める
            d = GetFileLastWriteTime(strFilePath)
        ElseIf intIndex = 4 Then
            '撮影日を求める
            d = GetFileTakeTime(strFilePath)
        End If

        ' GetFileTakeTime returns Date.MinValue for files without a readable photo time, and any
        ' intIndex outside 2 to 4 leaves d at that value. Both cases use the creation time
        ' instead.
        If Date.Compare(d, Date.MinValue) = 0 Then
            '日時が得られなかった場合は作成日時
            Return GetFileCreationTime(strFilePath).ToString(strDateType)
        Else
            Return d.ToString(strDateType)
        End If

    End Function

    ''' <summary>
    ''' Index 0 to 5 drops one time unit at each step, from seconds down to the year alone, for
    ''' example "yyyyMMdd" for 3.
    ''' </summary>
    Private Function GetDateType(ByVal intIndex As Integer) As String
        If intIndex = 0 Then
            Return "yyyyMMddHHmmss"
        ElseIf intIndex = 1 Then
            Return "yyyyMMddHHmm"
        ElseIf intIndex = 2 Then
            Return "yyyyMMddHH"
        ElseIf intIndex = 3 Then
            Return "yyyyMMdd"
        ElseIf intIndex = 4 Then
            Return "yyyyMM"
        ElseIf intIndex = 5 Then
            Return "yyyy"
        Else
            ' An empty format makes Date.ToString use the culture's general format, which can
            ' contain "/" and ":" characters.
            Return ""
        End If
    End Function

End Module

''' <summary>
''' A dialog for building, previewing, saving and deleting named rename patterns, and for choosing
''' the extension-case and folder options kept in Settings. Each pattern is a fixed number of steps
''' in one of three categories. Load builds one panel of step controls per category, lists the
''' pattern files found on disk and selects the pattern it was given. Choosing a list entry reads
''' that file into the step controls, and every edit to a step re-runs SetRenameSample to preview
''' the result on the sample file path. WriteRenamePattern and LoadRenamePattern move step values
''' between the controls and the shared RenamePattern.Instance, which the file load and save calls
''' also work on. On OK, or right after a new pattern is saved, the selected pattern is moved to the
''' top of the caller's context menu.
''' </summary>
Public Class dlgRenameSetup
    ''' <summary>
    ''' Path of the sample file. Its base name seeds the preview, and several step kinds receive the
    ''' full path.
    ''' </summary>
    Private strFilePath As String
    ''' <summary>
    ''' Name of the pattern to select when the dialog loads. It is applied through the list's Text
    ''' in Load.
    ''' </summary>
    Private strRenamePattern As String
    ''' <summary>
    ''' The caller's menu object, changed in place by SetcmsRenamePattern, so its changes show in
    ''' the caller's menu with no copy back.
    ''' </summary>
    Private cmsRenamePattern As ContextMenuStrip
    ''' <summary>
    ''' One control per step of a pattern, RenameProcessCount per kind. The arrays stay empty until
    ''' the SetpnlCategory methods fill them in Load.
    ''' </summary>
    Private ucKind1(RenameProcessCount - 1) As ucRenameCategory1
    Private ucKind2(RenameProcessCount - 1) As ucRenameCategory2
    Private ucKind3(RenameProcessCount - 1) As ucRenameCategory3

    ''' <summary>
    ''' Only stores the arguments. Nothing uses them until Load, which first needs the step panels
    ''' built.
    ''' </summary>
    Public Sub New(ByVal Path As String, ByVal RenamePattern As String, ByVal cms As ContextMenuStrip)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        strFilePath = Path
        strRenamePattern = RenamePattern
        cmsRenamePattern = cms
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

#Region "dlgRenameSetup"

    ''' <summary>
    ''' ロード時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dlgRenameSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The step panels must be built before ResetControl and the list selection below, since
        ' both walk the ucKind arrays, which stay empty until these calls fill them.
        SetpnlCategory1()
        SetpnlCategory2()
        SetpnlCategory3()

        ' Combo items are added before any SelectedIndex is set, because setting an index beyond
        ' the item count throws.
        SetcbRenameCategory()
        SetcbChangeExtension()
        SetcbRenameFolder()
        SetcbRenameSubFolder()
        ' Filling the list adds entries without selecting one, so no pattern file is loaded yet.
        SetlbRenamePattern()

        ' ResetControl sets category 0. Its change handler then shows pnlCategory1 and draws a
        ' first preview.
        ResetControl()

        ' Setting Text selects the matching entry. That raises
        ' lbRenamePattern_SelectedIndexChanged, which loads the pattern's file into the step
        ' controls.
        lbRenamePattern.Text = strRenamePattern
        ' The folder option stays disabled, yet its saved index is still restored below and
        ' written back on OK.
        lblRenameFolder.Enabled = False
        cbRenameFolder.Enabled = False


        ' Restoring the extension choice raises its change handler, so the preview is redrawn with
        ' the saved case.
        cbChangeExtension.SelectedIndex = Settings.Instance.ChangeExtensionIndex
        cbRenameFolder.SelectedIndex = Settings.Instance.RenameFolderIndex
        cbRenameSubFolder.SelectedIndex = Settings.Instance.RenameSubFolderIndex

    End Sub

    ''' <summary>
    ''' Disposing on close matters when the dialog is shown with ShowDialog, because closing alone
    ''' does not dispose a modal form.
    ''' </summary>
    Private Sub dlgRenameSetup_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub


#End Region

#Region "Button, ListBox"

    ''' <summary>
    ''' Okボタンを押したときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Closing with an empty list needs confirmation. With entries but no selection, closing is
        ' also confirmed, because SetcmsRenamePattern then leaves the menu untouched.
        If lbRenamePattern.Items.Count = 0 Then
            If MessageBox.Show("リネームパターンがありません。このまま終了してよろしいですか？", "リネームパターン", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then Return
        Else
            If lbRenamePattern.SelectedIndex = -1 Then
                If MessageBox.Show("リネームパターンを選択せずに終了すると選択メニューに追加されません。よろしいですか？", "エラー", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then Return
            End If
        End If

        ' Pattern files are written only by the save button, so step edits not yet saved are
        ' dropped here. Only the menu and the Settings options are updated.
        SetcmsRenamePattern()


        Settings.Instance.ChangeExtensionIndex = cbChangeExtension.SelectedIndex
        Settings.Instance.RenameFolderIndex = cbRenameFolder.SelectedIndex
        Settings.Instance.RenameSubFolderIndex = cbRenameSubFolder.SelectedIndex

        ' Persists Settings after the three indices are stored, so the next Load restores them.
        Settings.SaveToBinaryFile()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancelボタンを押したときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel leaves the Settings options unchanged. Pattern files saved or deleted during the
        ' dialog, and menu changes made by a save, are kept.
        If lbRenamePattern.Items.Count = 0 Then
            If MessageBox.Show("リネームパターンがありません。このまま終了してよろしいですか？", "リネームパターン", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then Return
        End If

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' ListBoxの選択が変わったときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lbRenamePattern_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbRenamePattern.SelectedIndexChanged
        ' Deselection comes from btnPatternNew; it clears every step back to unused. A selection
        ' loads the file named by the entry plus ".dat".
        If lbRenamePattern.SelectedIndex = -1 Then
            ResetControl()
        Else
            LoadRenamePattern(lbRenamePattern.Text & ".dat")
        End If

        ' Loading already refreshes the preview through the step handlers. This call also covers a
        ' load in which no control value changed.
        SetRenameSample()
    End Sub

    ''' <summary>
    ''' 保存ボタン押したときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPatternSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPatternSave.Click
        ' Only SetRenameSample turns the sample red, and only for a name holding characters
        ' invalid in file names, so that is the one case blocked. An empty result stays black and
        ' can be saved.
        If txtRenameSample.ForeColor = Color.Red Then
            MessageBox.Show("保存できません。エラー箇所を修正してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' With an entry selected, the save overwrites that file after confirmation. Otherwise a
        ' new name is asked for.
        If lbRenamePattern.SelectedIndex <> -1 Then
            If MessageBox.Show(lbRenamePattern.Text & " に上書きし保存します。よろしいですか？", "リネームパターン", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then Return
            WriteRenamePattern(lbRenamePattern.Text & ".dat")
        Else
            ' Suggests a name made of the displayed kind of every used step, joined with "+". For
            ' example, steps A, unused and B give "A+B".
            Dim strInput As String = ""
            If cbRenameCategory.SelectedIndex = 0 Then
                For Each uc In ucKind1
                    If uc.cbRenameKind.SelectedIndex = 0 Then Continue For
                    If strInput <> "" Then strInput &= "+"
                    strInput &= uc.cbRenameKind.Text
                Next
            ElseIf cbRenameCategory.SelectedIndex = 1 Then
                For Each uc In ucKind2
                    If uc.cbRenameKind.SelectedIndex = 0 Then Continue For
                    If strInput <> "" Then strInput &= "+"
                    strInput &= uc.cbRenameKind.Text
                Next
            ElseIf cbRenameCategory.SelectedIndex = 2 Then
                For Each uc In ucKind3
                    If uc.cbRenameKind.SelectedIndex = 0 Then Continue For
                    If strInput <> "" Then strInput &= "+"
                    strInput &= uc.cbRenameKind.Text
                Next
            End If

            Dim inputdlg As New dlgInput("保存", strInput)
            Dim result As DialogResult = inputdlg.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                ' Goes ahead when the name is new, or when it exists and the user confirms
                ' overwriting. AndAlso means the question is asked only for an existing name.
                If (lbRenamePattern.Items.Contains(inputdlg.txtInput.Text) AndAlso MessageBox.Show(inputdlg.txtInput.Text & " は既に存在します。上書きしますか？", "リネームパターン", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) <> Windows.Forms.DialogResult.OK) = False Then
                    WriteRenamePattern(inputdlg.txtInput.Text & ".dat")
                    ' An overwritten name is already listed.
                    If lbRenamePattern.Items.Contains(inputdlg.txtInput.Text) = False Then
                        lbRenamePattern.Items.Add(inputdlg.txtInput.Text)

                        ' A new pattern is also offered as a choice in every multi-processing
                        ' step, so it can be chained into other patterns.
                        For Each uc In ucKind3
                            uc.cbRenameKind.Items.Add(inputdlg.txtInput.Text)
                        Next
                    End If
                    ' Selecting the saved name raises the selection change, which reloads the file
                    ' just written.
                    lbRenamePattern.Text = inputdlg.txtInput.Text
                    MessageBox.Show("保存しました。", "リネームパターン")

                    ' Moves the saved pattern to the top of the caller's menu at once, before OK
                    ' or Cancel.
                    SetcmsRenamePattern()
                End If
            End If
            inputdlg.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' 削除ボタンを押したときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPatternDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPatternDelete.Click
        If lbRenamePattern.SelectedIndex = -1 Then
            MessageBox.Show("削除するリネームパターンを選択してください。", "削除", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If MessageBox.Show(lbRenamePattern.Text & " を削除します。", "削除", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then Return
            ' The file is deleted before the list changes, because lbRenamePattern.Text names the
            ' selected entry only until RemoveAt runs.
            My.Computer.FileSystem.DeleteFile(RenamePattern.GetRenamePatternPath(lbRenamePattern.Text & ".dat"))
            ' The name is also withdrawn from the multi-processing step choices, so it can no
            ' longer be picked there.
            For Each uc In ucKind3
                uc.cbRenameKind.Items.Remove(lbRenamePattern.Text)
            Next
            lbRenamePattern.Items.RemoveAt(lbRenamePattern.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' 新規ボタンを押したときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPatternNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPatternNew.Click
        ' Creation is refused at 100 listed patterns. The limit counts list entries: the .dat
        ' files found on Load plus those saved since.
        If lbRenamePattern.Items.Count >= 100 Then
            MessageBox.Show("リネームパターンの作成上限は100です。リネームパターンを削除し、再度実行してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' With no entry selected, setting -1 raises no change, so the steps are cleared here.
            If lbRenamePattern.SelectedIndex = -1 Then lbRenamePattern_SelectedIndexChanged(lbRenamePattern, EventArgs.Empty)
            lbRenamePattern.SelectedIndex = -1
        End If
    End Sub

#End Region

#Region "Design Edit Event"

    ''' <summary>
    ''' cbRenameCategory切り替え時のイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cbRenameCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRenameCategory.SelectedIndexChanged
        ' Exactly one panel is visible for category index 0, 1 or 2. The index order matches the
        ' items added in SetcbRenameCategory.
        pnlCategory1.Visible = (cbRenameCategory.SelectedIndex = 0)
        pnlCategory2.Visible = (cbRenameCategory.SelectedIndex = 1)
        pnlCategory3.Visible = (cbRenameCategory.SelectedIndex = 2)

        SetRenameSample()
    End Sub

    ''' <summary>
    ''' cbRenameKind切り替え時のイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cbRenameKind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' This handler and the sub-field handlers below are attached to every step control in the
        ' SetpnlCategory methods rather than through Handles. Each one just redraws the preview.
        SetRenameSample()
    End Sub

    ''' <summary>
    ''' txtSubKindのテキストが変わったときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtSubKind_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetRenameSample()
    End Sub

    ''' <summary>
    ''' cbSubKind変更時のイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cbSubKind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetRenameSample()
    End Sub

    ''' <summary>
    ''' udSubKind1 変更時のイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub udSubKind1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetRenameSample()
    End Sub

    ''' <summary>
    ''' udSubKind2 変更時のイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub udSubKind2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetRenameSample()
    End Sub

    ''' <summary>
    ''' cbChangeExtension変更時のイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cbChangeExtension_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbChangeExtension.SelectedIndexChanged
        ' The extension case is part of the preview, so changing it redraws the sample.
        SetRenameSample()
    End Sub

#End Region

#Region "Set Design"

    ''' <summary>
    ''' lbRenamePatternの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetlbRenamePattern()
        ' Lists every .dat file in the directory returned by the path helper, by name without
        ' extension, in the order GetFiles returns them. The save, load and delete code turns
        ' these names back into file names by adding ".dat".
        Dim strFile As String() = System.IO.Directory.GetFiles(RenamePattern.GetRenamePatternPath(""), "*.dat")
        For Each f As String In strFile
            lbRenamePattern.Items.Add(IO.Path.GetFileNameWithoutExtension(f))
        Next
    End Sub

    ''' <summary>
    ''' cbRenameCategoryの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetcbRenameCategory()
        ' The item order is the category index used everywhere. 0 maps to pnlCategory1 and
        ' ucKind1, 1 to the second pair, 2 to the third, and this index is what gets saved as
        ' RenameCategory.
        cbRenameCategory.Items.Add("ファイル情報による作成")
        cbRenameCategory.Items.Add("ファイル名の文字列操作")
        cbRenameCategory.Items.Add("リネームパターンのマルチ処理")
    End Sub

    ''' <summary>
    ''' cbChangeExtensionの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetcbChangeExtension()
        ' Index 0 keeps the extension, 1 upper-cases it and 2 lower-cases it, as SetRenameSample
        ' reads it.
        cbChangeExtension.Items.Add("変換しない")
        cbChangeExtension.Items.Add("すべて大文字に変換")
        cbChangeExtension.Items.Add("すべて小文字に変換")
    End Sub

    ''' <summary>
    ''' cbRenameFolderの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetcbRenameFolder()
        ' The chosen index, 0 or 1, is restored from and stored to Settings.RenameFolderIndex; the
        ' combo stays disabled.
        cbRenameFolder.Items.Add("しない")
        cbRenameFolder.Items.Add("する")
    End Sub

    ''' <summary>
    ''' cbRenameSubFolderの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetcbRenameSubFolder()
        cbRenameSubFolder.Items.Add("しない")
        cbRenameSubFolder.Items.Add("する")
    End Sub

    ''' <summary>
    ''' コントロールのリセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetControl()
        ' Kind index 0 marks a step as unused, and every loop in this dialog skips it.
        ' ResetSubKind clears the extra fields so values from an earlier pattern don't carry into
        ' a new one.
        For Each uc In ucKind1
            uc.cbRenameKind.SelectedIndex = 0
            uc.ResetSubKind()
        Next

        For Each uc In ucKind2
            uc.cbRenameKind.SelectedIndex = 0
            uc.ResetSubKind()
        Next

        ' Multi-processing steps have only the kind choice, so nothing else needs clearing.
        For Each uc In ucKind3
            uc.cbRenameKind.SelectedIndex = 0
        Next

        ' Set last so the category-0 panel is the one shown. If the index was already 0, no change
        ' event fires, but each step choice changed above has already redrawn the preview.
        cbRenameCategory.SelectedIndex = 0
    End Sub

#End Region

#Region "Make pnlCategory"

    ''' <summary>
    ''' pnlCategoryの設定1（ユーザーコントロール作成）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetpnlCategory1()
        ' Each step takes its number label and tab position from its array index, and every
        ' editable field is wired to redraw the preview.
        For i As Integer = 0 To ucKind1.Length - 1
            ucKind1(i) = New ucRenameCategory1()
            ucKind1(i).Dock = DockStyle.Top

            ucKind1(i).lblIndex.Text = (i + 1).ToString() & "."
            ucKind1(i).TabIndex = i

            AddHandler ucKind1(i).cbRenameKind.SelectedIndexChanged, AddressOf cbRenameKind_SelectedIndexChanged
            AddHandler ucKind1(i).txtSubKind.TextChanged, AddressOf txtSubKind_TextChanged
            AddHandler ucKind1(i).cbSubKind.SelectedIndexChanged, AddressOf cbSubKind_SelectedIndexChanged
            AddHandler ucKind1(i).udSubKind1.ValueChanged, AddressOf udSubKind1_ValueChanged
            AddHandler ucKind1(i).udSubKind2.ValueChanged, AddressOf udSubKind2_ValueChanged
        Next

        ' With Dock set to Top, the control added last to the panel is laid out topmost. Adding in
        ' reverse therefore puts step 1 at the top and the last step at the bottom.
        For i As Integer = ucKind1.Length - 1 To 0 Step -1
            ucKind1(i).Parent = pnlCategory1
        Next
    End Sub

    ''' <summary>
    ''' pnlCategoryの設定2（ユーザーコントロール作成）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetpnlCategory2()
        ' Category-2 steps have two text boxes, two selection boxes and two number boxes, each
        ' wired to the same preview refresh.
        For i As Integer = 0 To ucKind2.Length - 1
            ucKind2(i) = New ucRenameCategory2()
            ucKind2(i).Dock = DockStyle.Top

            ucKind2(i).lblIndex.Text = (i + 1).ToString() & "."
            ucKind2(i).TabIndex = i

            AddHandler ucKind2(i).cbRenameKind.SelectedIndexChanged, AddressOf cbRenameKind_SelectedIndexChanged
            AddHandler ucKind2(i).txtSubKind1.TextChanged, AddressOf txtSubKind_TextChanged
            AddHandler ucKind2(i).txtSubKind2.TextChanged, AddressOf txtSubKind_TextChanged
            AddHandler ucKind2(i).cbSubKind1.SelectedIndexChanged, AddressOf cbSubKind_SelectedIndexChanged
            AddHandler ucKind2(i).cbSubKind2.SelectedIndexChanged, AddressOf cbSubKind_SelectedIndexChanged
            AddHandler ucKind2(i).udSubKind1.ValueChanged, AddressOf udSubKind1_ValueChanged
            AddHandler ucKind2(i).udSubKind2.ValueChanged, AddressOf udSubKind2_ValueChanged
        Next

        ' The same reverse adding as in SetpnlCategory1 keeps step 1 on top.
        For i As Integer = ucKind2.Length - 1 To 0 Step -1
            ucKind2(i).Parent = pnlCategory2
        Next
    End Sub

    ''' <summary>
    ''' pnlCategoryの設定3（ユーザーコントロール作成）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetpnlCategory3()
        ' Only the kind choice is wired here. The save and delete buttons add and remove saved
        ' pattern names in its items.
        For i As Integer = 0 To ucKind3.Length - 1
            ucKind3(i) = New ucRenameCategory3()
            ucKind3(i).Dock = DockStyle.Top

            ucKind3(i).lblIndex.Text = (i + 1).ToString() & "."
            ucKind3(i).TabIndex = i

            AddHandler ucKind3(i).cbRenameKind.SelectedIndexChanged, AddressOf cbRenameKind_SelectedIndexChanged
        Next

        For i As Integer = ucKind3.Length - 1 To 0 Step -1
            ucKind3(i).Parent = pnlCategory3
        Next
    End Sub

#End Region

#Region "Set RenameSample"

    ''' <summary>
    ''' サンプルのリネーム名になにか表示する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetRenameSample()
        ' The preview starts from the sample's base name. Category 0 discards it and builds the
        ' name from the steps alone, while categories 1 and 2 transform it step by step.
        Dim texFileName As String = IO.Path.GetFileNameWithoutExtension(strFilePath)
        Dim strExt As String

        If cbRenameCategory.SelectedIndex = 0 Then
            texFileName = ""

            For Each uc In ucKind1
                ' The name from each used step feeds the next. Kind 1 sends both number values;
                ' kinds 2 to 4 send the selection index and the sample path; kind 5 sends the
                ' typed text; kinds 6 and 7 send the sample path.
                If uc.cbRenameKind.SelectedIndex = 0 Then Continue For
                If uc.cbRenameKind.SelectedIndex = 1 Then texFileName = GetRenameName1(texFileName, uc.cbRenameKind.SelectedIndex, uc.udSubKind1.Value.ToString(), uc.udSubKind2.Value.ToString(), "") : Continue For
                If uc.cbRenameKind.SelectedIndex >= 2 And uc.cbRenameKind.SelectedIndex <= 4 Then texFileName = GetRenameName1(texFileName, uc.cbRenameKind.SelectedIndex, uc.cbSubKind.SelectedIndex.ToString, strFilePath, "") : Continue For
                If uc.cbRenameKind.SelectedIndex = 5 Then texFileName = GetRenameName1(texFileName, uc.cbRenameKind.SelectedIndex, uc.txtSubKind.Text, "", "") : Continue For
                If uc.cbRenameKind.SelectedIndex = 6 Then texFileName = GetRenameName1(texFileName, uc.cbRenameKind.SelectedIndex, strFilePath, "", "") : Continue For
                If uc.cbRenameKind.SelectedIndex = 7 Then texFileName = GetRenameName1(texFileName, uc.cbRenameKind.SelectedIndex, strFilePath, "", "") : Continue For
            Next

        ElseIf cbRenameCategory.SelectedIndex = 1 Then
            For Each uc In ucKind2
                If uc.cbRenameKind.SelectedIndex = 0 Then Continue For
                ' Category 1 mapping: kind 1 sends the first selection index, first number and
                ' second text; kind 2 sends the first selection index and both numbers; kind 3
                ' sends both texts; kind 4 sends the second selection index.
                If uc.cbRenameKind.SelectedIndex = 1 Then texFileName = GetRenameName2(texFileName, uc.cbRenameKind.SelectedIndex, uc.cbSubKind1.SelectedIndex.ToString(), uc.udSubKind1.Value.ToString(), uc.txtSubKind2.Text) : Continue For
                If uc.cbRenameKind.SelectedIndex = 2 Then texFileName = GetRenameName2(texFileName, uc.cbRenameKind.SelectedIndex, uc.cbSubKind1.SelectedIndex.ToString(), uc.udSubKind1.Value.ToString(), uc.udSubKind2.Value.ToString()) : Continue For
                If uc.cbRenameKind.SelectedIndex = 3 Then texFileName = GetRenameName2(texFileName, uc.cbRenameKind.SelectedIndex, uc.txtSubKind1.Text, uc.txtSubKind2.Text, "") : Continue For
                If uc.cbRenameKind.SelectedIndex = 4 Then texFileName = GetRenameName2(texFileName, uc.cbRenameKind.SelectedIndex, uc.cbSubKind2.SelectedIndex.ToString(), "", "") : Continue For
            Next

        ElseIf cbRenameCategory.SelectedIndex = 2 Then
            ' Each used step applies a saved pattern, chosen by its shown name, to the name so
            ' far. isFirstTime is True only for the first used step, since unused steps are
            ' skipped before it is cleared.
            Dim isFirstTime As Boolean = True
            For Each uc In ucKind3
                If uc.cbRenameKind.SelectedIndex = 0 Then Continue For
                Dim NewFileName As Object
                NewFileName = GetRenameName(texFileName, uc.cbRenameKind.Text, strFilePath, 0, isFirstTime)
                isFirstTime = False

                ' A Nothing result ends the chain and leaves an empty name, which the check below
                ' reports as possibly not convertible.
                If NewFileName Is Nothing Then
                    'GetRenameName を１つのだけすればよい。あとは最初の値と比較するかもしれないので、最初のひとつは必ずする
                    texFileName = ""
                    Exit For
                Else
                    texFileName = Convert.ToString(NewFileName)
                End If

            Next
        End If

        ' Example: for a sample path ending in Photo.JPG with index 2, the extension becomes .jpg.
        ' The preview then reads "Photo.JPG → " plus the new base name and ".jpg".
        strExt = IO.Path.GetExtension(strFilePath)
        If cbChangeExtension.SelectedIndex = 1 Then
            strExt = strExt.ToUpper
        ElseIf cbChangeExtension.SelectedIndex = 2 Then
            strExt = strExt.ToLower
        End If

        ' An empty name only warns and stays black, so it can still be saved. A name with an
        ' invalid file-name character turns red, which btnPatternSave refuses. The check covers
        ' the base name only, before the extension is added.
        If texFileName = "" Then
            txtRenameSample.ForeColor = Color.Black
            lblErrorText.Text = "変換できない可能性があります。"
        ElseIf texFileName.IndexOfAny(IO.Path.GetInvalidFileNameChars()) >= 0 Then
            txtRenameSample.ForeColor = Color.Red
            lblErrorText.Text = "ファイル名に使用できない文字が含まれています。"
        Else
            txtRenameSample.ForeColor = Color.Black
            lblErrorText.Text = ""
        End If
        ' The left side always shows the sample's original file name, with its original extension
        ' case.
        txtRenameSample.Text = IO.Path.GetFileName(strFilePath) & " → " & texFileName & strExt
    End Sub

#End Region

#Region "load save file"

    ''' <summary>
    ''' リネームパターンからデータを読み込む処理
    ''' </summary>
    ''' <param name="strFileName"></param>
    ''' <remarks></remarks>
    Private Sub LoadRenamePattern(ByVal strFileName As String)
        ' The file's values go into the shared RenamePattern.Instance, which the steps below read
        ' from.
        RenamePattern.LoadFromBinaryFile(strFileName)

        ' Setting the category first raises its change handler. That shows the category's panel
        ' and redraws the preview before the steps are filled.
        cbRenameCategory.SelectedIndex = RenamePattern.Instance.RenameCategory

        If cbRenameCategory.SelectedIndex = 0 Then
            pnlCategory1.Visible = False
            ' For each step, ResetSubKind runs before the kind is set, and then only the fields
            ' that kind uses are filled. This kind-to-field mapping must match WriteRenamePattern
            ' and SetRenameSample.
            For i As Integer = 0 To ucKind1.Length - 1
                ucKind1(i).ResetSubKind()
                ucKind1(i).cbRenameKind.SelectedIndex = RenamePattern.Instance(i)
                If ucKind1(i).cbRenameKind.SelectedIndex = 1 Then
                    ' Numbers are stored as text and converted back before they go into the number
                    ' boxes.
                    ucKind1(i).udSubKind1.Value = Convert.ToInt32(RenamePattern.Instance.RenameKindSubKind1(i))
                    ucKind1(i).udSubKind2.Value = Convert.ToInt32(RenamePattern.Instance.RenameKindSubKind2(i))
                ElseIf ucKind1(i).cbRenameKind.SelectedIndex >= 2 And ucKind1(i).cbRenameKind.SelectedIndex <= 4 Then
                    ucKind1(i).cbSubKind.SelectedIndex = Convert.ToInt32(RenamePattern.Instance.RenameKindSubKind1(i))
                ElseIf ucKind1(i).cbRenameKind.SelectedIndex = 5 Then
                    ucKind1(i).txtSubKind.Text = RenamePattern.Instance.RenameKindSubKind1(i)
                End If
            Next
            pnlCategory1.Visible = True

        ElseIf cbRenameCategory.SelectedIndex = 1 Then
            pnlCategory2.Visible = False
            ' Category 1 uses up to three saved values per step, in the same order
            ' WriteRenamePattern writes them.
            For i As Integer = 0 To ucKind2.Length - 1
                ucKind2(i).ResetSubKind()
                ucKind2(i).cbRenameKind.SelectedIndex = RenamePattern.Instance(i)

                If ucKind2(i).cbRenameKind.SelectedIndex = 1 Then
                    ucKind2(i).cbSubKind1.SelectedIndex = Convert.ToInt32(RenamePattern.Instance.RenameKindSubKind1(i))
                    ucKind2(i).udSubKind1.Value = Convert.ToInt32(RenamePattern.Instance.RenameKindSubKind2(i))
                    ucKind2(i).txtSubKind2.Text = RenamePattern.Instance.RenameKindSubKind3(i)
                ElseIf ucKind2(i).cbRenameKind.SelectedIndex = 2 Then
                    ucKind2(i).cbSubKind1.SelectedIndex = Convert.ToInt32(RenamePattern.Instance.RenameKindSubKind1(i))
                    ucKind2(i).udSubKind1.Value = Convert.ToInt32(RenamePattern.Instance.RenameKindSubKind2(i))
                    ucKind2(i).udSubKind2.Value = Convert.ToInt32(RenamePattern.Instance.RenameKindSubKind3(i))
                ElseIf ucKind2(i).cbRenameKind.SelectedIndex = 3 Then
                    ucKind2(i).txtSubKind1.Text = RenamePattern.Instance.RenameKindSubKind1(i)
                    ucKind2(i).txtSubKind2.Text = RenamePattern.Instance.RenameKindSubKind2(i)
                ElseIf ucKind2(i).cbRenameKind.SelectedIndex = 4 Then
                    ucKind2(i).cbSubKind2.SelectedIndex = Convert.ToInt32(RenamePattern.Instance.RenameKindSubKind1(i))
                End If
            Next
            pnlCategory2.Visible = True

        ElseIf cbRenameCategory.SelectedIndex = 2 Then
            pnlCategory3.Visible = False
            For i As Integer = 0 To ucKind3.Length - 1
                ' Reloading before each step means this iteration reads this file's values, whatever
                ' the preview fired by the category or the last step change left in
                ' RenamePattern.Instance.
                RenamePattern.LoadFromBinaryFile(strFileName)
                ' A step is chosen by the saved rule name, not by an index. An unused step ("") shows
                ' none.
                ucKind3(i).cbRenameKind.SelectedIndex = Math.Max(ucKind3(i).cbRenameKind.FindStringExact(RenamePattern.Instance.RenameKindSubKind1(i)), 0)
            Next
            pnlCategory3.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' リネームパターンにデータを書き込む処理
    ''' </summary>
    ''' <param name="strFileName"></param>
    ''' <remarks></remarks>
    Private Sub WriteRenamePattern(ByVal strFileName As String)
        ' The reverse of LoadRenamePattern: each step keeps the values that SetRenameSample reads.
        RenamePattern.Instance = New RenamePattern()
        ' A fresh instance keeps values from a previously loaded pattern out of fields that the
        ' current kinds don't write.
        RenamePattern.Instance.RenameCategory = cbRenameCategory.SelectedIndex

        ' Loops RenameProcessCount times, the length of each ucKind array. Each step's kind index
        ' is stored, plus only the values its kind uses.
        For i As Integer = 0 To RenameProcessCount - 1
            If cbRenameCategory.SelectedIndex = 0 Then
                RenamePattern.Instance(i) = ucKind1(i).cbRenameKind.SelectedIndex
                If ucKind1(i).cbRenameKind.SelectedIndex = 1 Then
                    RenamePattern.Instance.RenameKindSubKind1(i) = ucKind1(i).udSubKind1.Value.ToString()
                    RenamePattern.Instance.RenameKindSubKind2(i) = ucKind1(i).udSubKind2.Value.ToString()
                ElseIf ucKind1(i).cbRenameKind.SelectedIndex >= 2 And ucKind1(i).cbRenameKind.SelectedIndex <= 4 Then
                    RenamePattern.Instance.RenameKindSubKind1(i) = ucKind1(i).cbSubKind.SelectedIndex.ToString()
                ElseIf ucKind1(i).cbRenameKind.SelectedIndex = 5 Then
                    RenamePattern.Instance.RenameKindSubKind1(i) = ucKind1(i).txtSubKind.Text
                End If

            ElseIf cbRenameCategory.SelectedIndex = 1 Then
                RenamePattern.Instance(i) = ucKind2(i).cbRenameKind.SelectedIndex
                If ucKind2(i).cbRenameKind.SelectedIndex = 1 Then
                    RenamePattern.Instance.RenameKindSubKind1(i) = ucKind2(i).cbSubKind1.SelectedIndex.ToString()
                    RenamePattern.Instance.RenameKindSubKind2(i) = ucKind2(i).udSubKind1.Value.ToString()
                    RenamePattern.Instance.RenameKindSubKind3(i) = ucKind2(i).txtSubKind2.Text
                ElseIf ucKind2(i).cbRenameKind.SelectedIndex = 2 Then
                    RenamePattern.Instance.RenameKindSubKind1(i) = ucKind2(i).cbSubKind1.SelectedIndex.ToString()
                    RenamePattern.Instance.RenameKindSubKind2(i) = ucKind2(i).udSubKind1.Value.ToString()
                    RenamePattern.Instance.RenameKindSubKind3(i) = ucKind2(i).udSubKind2.Value.ToString()
                ElseIf ucKind2(i).cbRenameKind.SelectedIndex = 3 Then
                    RenamePattern.Instance.RenameKindSubKind1(i) = ucKind2(i).txtSubKind1.Text
                    RenamePattern.Instance.RenameKindSubKind2(i) = ucKind2(i).txtSubKind2.Text
                ElseIf ucKind2(i).cbRenameKind.SelectedIndex = 4 Then
                    RenamePattern.Instance.RenameKindSubKind1(i) = ucKind2(i).cbSubKind2.SelectedIndex.ToString()
                End If

            ElseIf cbRenameCategory.SelectedIndex = 2 Then
                ' A step is kept by the saved pattern's name, and an unused step by "".
                RenamePattern.Instance(i) = ucKind3(i).cbRenameKind.SelectedIndex
                RenamePattern.Instance.RenameKindSubKind1(i) = ""
                If ucKind3(i).cbRenameKind.SelectedIndex > 0 Then RenamePattern.Instance.RenameKindSubKind1(i) = ucKind3(i).cbRenameKind.Text
            End If
        Next

        ' Writes the shared instance under the given file name. Callers pass the list name plus
        ' ".dat", as LoadRenamePattern expects.
        RenamePattern.SaveToBinaryFile(strFileName)
    End Sub

#End Region

#Region "SetContextMenuStrip"

    ''' <summary>
    ''' cmsRenamePatternの選択状態を作る処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetcmsRenamePattern()
        ' With no pattern selected, the menu is left as it is.
        If lbRenamePattern.SelectedIndex = -1 Then Exit Sub

        ' The last two menu items are never moved. If the menu has only those two, the pattern
        ' becomes its first item.
        For i As Integer = 0 To Math.Max(cmsRenamePattern.Items.Count - 3, 0)
            ' Stops at the first item showing the same name, or at the last movable position if no
            ' item matches. Example with items A, B, C and the two fixed ones: selecting B removes
            ' it from position 1 and puts a checked B first, giving B, A, C. Selecting a new D
            ' gives D, A, B, C.
            If (i >= cmsRenamePattern.Items.Count - 3 Or cmsRenamePattern.Items(i).Text = lbRenamePattern.Text) Then
                Dim tsmi As New ToolStripMenuItem(lbRenamePattern.Text)
                tsmi.Checked = True
                ' An existing entry with the same name is removed, so the name appears only once.
                ' A new name drops the item at the last movable position only when that index
                ' equals RenamePatternCount - 1. With a count of 3 and items A, B, C, a new D
                ' gives D, A, B.
                If (i = Settings.Instance.RenamePatternCount - 1 Or cmsRenamePattern.Items(i).Text = lbRenamePattern.Text) Then cmsRenamePattern.Items.RemoveAt(i)
                cmsRenamePattern.Items.Insert(0, tsmi)
                Exit For
            End If
        Next

        ' Only the inserted first item stays checked. The loop skips item 0 and the two fixed last
        ' items and unchecks the rest, so each of those must be a ToolStripMenuItem.
        For i As Integer = 1 To cmsRenamePattern.Items.Count - 3
            CType(cmsRenamePattern.Items(i), ToolStripMenuItem).Checked = False
        Next

    End Sub

#End Region


End Class

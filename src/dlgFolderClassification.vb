''' <summary>
''' Sorts the files of one chosen folder into new subfolders, named by part of the file name, by a
''' date (creation, last write or shooting time) or by the extension. The constructor stacks three
''' option panels at one spot, and the list selection decides which one shows. Load fills the
''' controls from Settings.Instance. The OK handler asks for confirmation, clears the log, runs
''' GoFolderClassification on the target folder, saves a log file if anything was logged, then
''' writes the choices back to Settings. GoFolderClassification reads the list, the spin boxes, the
''' date combo box and the subfolder box at run time, so the controls must hold valid values before
''' it is called.
''' </summary>
Public Class dlgFolderClassification
    ''' <summary>
    ''' Root folder to classify, fixed by the constructor; every run and the confirmation count
    ''' start here.
    ''' </summary>
    Private strTargetPath As String = ""

    Public Sub New(ByVal strPath As String)
        InitializeComponent()

        ' All three panels share one location and overlap, so the list selection's visibility
        ' rules alone decide which panel is seen.
        pnlFolderClassification1.Location = New Point(192, 40)
        pnlFolderClassification2.Location = New Point(192, 40)
        pnlFolderClassification3.Location = New Point(192, 40)

        strTargetPath = strPath
    End Sub

    Private Sub dlgFolderClassification_Load( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles MyBase.Load

        ' The panels are filled before the list items are added, because setting SelectedIndex
        ' below raises SelectedIndexChanged, which switches panel visibility.
        SetpnlFolderClassification1()
        SetpnlFolderClassification2()
        SetpnlFolderClassification3()


        lbFolderClassification.Items.Add("ファイル名")
        lbFolderClassification.Items.Add("作成日時")
        lbFolderClassification.Items.Add("更新日時")
        lbFolderClassification.Items.Add("撮影日時")
        lbFolderClassification.Items.Add("拡張子")
        ' This stored index picks the mode, and through SelectedIndexChanged the matching panel;
        ' the mode list has five entries, indexes 0 to 4.
        lbFolderClassification.SelectedIndex = Settings.Instance.FolderClassificationIndex

        chkSubFolder.Checked = Settings.Instance.FolderClassificationCheckedSubFolder
    End Sub

    Private Sub lbFolderClassification_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbFolderClassification.SelectedIndexChanged
        ' Index 0 shows the file name panel, 1 to 3 share the date panel and 4 shows the extension
        ' panel, so exactly one panel is visible for any index from 0 to 4.
        pnlFolderClassification1.Visible = (lbFolderClassification.SelectedIndex = 0)
        pnlFolderClassification2.Visible = (lbFolderClassification.SelectedIndex <> 0) And (lbFolderClassification.SelectedIndex <> 4)
        pnlFolderClassification3.Visible = (lbFolderClassification.SelectedIndex = 4)
    End Sub

    Private Sub dlgFolderClassification_FormClosed( _
        ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.FormClosedEventArgs) _
        Handles MyBase.FormClosed

        ' The form is disposed once it closes, so each use needs a new instance built through the
        ' constructor.
        Me.Dispose()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim intFolderCount As Integer
        Dim strCaption As String
        Dim intFileCount As Integer
        Dim dtNow As Date

        strCaption = strTargetPath
        ' strCaption is passed in holding the target path and is used again below when the
        ' confirmation text is built.
        intFolderCount = CheckFolderCount(strCaption, strTargetPath, chkSubFolder.Checked)
        strCaption = "以下のフォルダ内のファイルを分類します。" & vbNewLine & vbNewLine & strCaption & vbNewLine & "計 " & intFolderCount.ToString & " フォルダ" & vbNewLine & vbNewLine & "よろしいですか？"
        ' Cancel leaves before the log is cleared or anything is moved, so the log and Settings
        ' stay as they were.
        If MessageBox.Show(strCaption, "フォルダ分類", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.Cancel Then Exit Sub

        ' The log is cleared before the run, so that after the run it holds only what this run
        ' created or moved.
        strLog = ""             'ログ初期化

        ' The parent of the target is passed as the text to cut from the progress label, so paths
        ' are shown relative to it, for example "...\Photos\2019".
        intFileCount = GoFolderClassification(strTargetPath, IO.Path.GetDirectoryName(strTargetPath))

        If strLog <> "" Then
            dtNow = Now
            ' The log file is named with the run time as fourteen digits, followed by F.dat; no
            ' file is written when nothing was created or moved.
            SaveLogFile(dtNow.ToString("yyyyMMddHHmmss") & "F.dat")
        End If

        MessageBox.Show(intFileCount.ToString & " ファイルのフォルダ分類が完了しました。", "フォルダ分類")

        '履歴
        Settings.Instance.FolderClassificationIndex = lbFolderClassification.SelectedIndex
        ' Choices are stored only after a confirmed run, so a cancelled dialog leaves the previous
        ' history.
        Settings.Instance.FolderClassificationCheckedSubFolder = chkSubFolder.Checked
        Settings.Instance.FileNameStartIndex = udFileName1.Value
        Settings.Instance.FileNameEndIndex = udFileName2.Value
        Settings.Instance.DateTimeIndex = cbDateTime.SelectedIndex
        Settings.SaveToBinaryFile()

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub udFileName1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udFileName1.Enter
        ' Selects the whole number text on entry, so typing replaces the value instead of adding
        ' to it.
        udFileName1.Select(0, udFileName1.Value.ToString.Length)
    End Sub

    Private Sub udFileName2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udFileName2.Enter
        udFileName2.Select(0, udFileName2.Value.ToString.Length)
    End Sub

    Private Sub udFileName1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udFileName1.ValueChanged
        ' Keeps start <= end. When start goes past end, end follows it.
        If udFileName1.Value > udFileName2.Value Then udFileName2.Value = udFileName1.Value
    End Sub

    Private Sub udFileName2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udFileName2.ValueChanged
        ' Mirror of the start rule. When end goes below start, start follows it.
        If udFileName2.Value < udFileName1.Value Then udFileName1.Value = udFileName2.Value
    End Sub

    Private Sub SetpnlFolderClassification1()
        Dim strCaption As String

        ' Start is set before end; if the stored start is above the current end, the ValueChanged
        ' rule raises end first, and the next line then sets the stored end.
        udFileName1.Value = Settings.Instance.FileNameStartIndex
        udFileName2.Value = Settings.Instance.FileNameEndIndex

        strCaption = "指定した各ファイル名の文字列でフォルダを生成し、分類します。"
        strCaption = strCaption & "大文字および小文字は判別されません。拡張子を除くファイル名が対象となります。"
        strCaption = strCaption & "指定位置に文字列が無い場合は 'None' フォルダが生成され、分類されます。"
        strCaption = strCaption & vbNewLine & vbNewLine
        strCaption = strCaption & "abcdefg.txt　1～3文字目の場合、'abc' フォルダに分類" & vbNewLine
        strCaption = strCaption & "abcdefg.txt　5～9文字目の場合、'efg' フォルダに分類" & vbNewLine
        strCaption = strCaption & "abc.txt　5～9文字目の場合、'None' フォルダに分類"

        lblFileNameCaption.Text = strCaption
    End Sub

    Private Sub SetpnlFolderClassification2()
        Dim strCaption As String
        Dim dtNow As Date

        dtNow = Now
        ' Each item shows an example built from the current time in the same pattern that
        ' GetDateType returns for that index, so the two lists must stay in the same order.
        cbDateTime.Items.Add("年月日時分秒　(Ex." & dtNow.ToString("yyyyMMddHHmmss") & ")")
        cbDateTime.Items.Add("年月日時分　(Ex." & dtNow.ToString("yyyyMMddHHmm") & ")")
        cbDateTime.Items.Add("年月日時　(Ex." & dtNow.ToString("yyyyMMddHH") & ")")
        cbDateTime.Items.Add("年月日　(Ex." & dtNow.ToString("yyyyMMdd") & ")")
        cbDateTime.Items.Add("年月　(Ex." & dtNow.ToString("yyyyMM") & ")")
        cbDateTime.Items.Add("年　(Ex." & dtNow.ToString("yyyy") & ")")
        cbDateTime.SelectedIndex = Settings.Instance.DateTimeIndex

        strCaption = "各ファイルの日付および時間でフォルダを生成し、分類します。"
        strCaption = strCaption & "作成日時および更新日時の場合、表示されている情報より分類します。"
        strCaption = strCaption & "撮影日時の場合、画像ファイルに埋め込まれた撮影日時より分類します。"
        strCaption = strCaption & "撮影日時の情報が無い場合は 'None' フォルダが生成され、分類されます。"

        lblDateTimeCaption.Text = strCaption
    End Sub
    Private Sub SetpnlFolderClassification3()
        Dim strCaption As String

        strCaption = "各ファイルの拡張子でフォルダを生成し、分類します。"
        strCaption = strCaption & "大文字および小文字は判別されません。"
        strCaption = strCaption & "拡張子が無い場合は 'None' フォルダが生成され、分類されます。"

        lblExtensionCaption.Text = strCaption
    End Sub

    'フォルダ分類処理
    'strDeleteString: 表示上削除する文字列
    Private Function GoFolderClassification(ByVal strPath As String, ByVal strDeleteString As String) As Integer
        Dim intFolderCount As Integer
        Dim strFiles As String()
        Dim strFile As String
        Dim strDirectories As String()
        Dim strDirectory As String
        Dim intIndex As Integer
        Dim intLength As Integer
        Dim strTmp As String
        Dim strFolderName As String
        Dim strDirectoryPath As String
        Dim dtDate As Date
        Dim strExtension As String
        Dim strDateType As String
        Dim strNewDirectoryPath As String

        intFolderCount = 0

        'サブフォルダ
        If chkSubFolder.Checked Then
            ' Subfolders are listed before any folder is created here, so the new class folders
            ' are not walked into. Subfolders are also sorted before this folder's own files. A
            ' folder that cannot be read, for example when access is denied, is left as it is.
            Try
                strDirectories = IO.Directory.GetDirectories(strPath)
            Catch ex As Exception
                Return 0
            End Try
            For Each strDirectory In strDirectories
                ' strDeleteString is passed on unchanged, so every level shortens its label
                ' relative to the same parent of the root.
                intFolderCount += GoFolderClassification(strDirectory, strDeleteString)
            Next
        End If

        strFiles = IO.Directory.GetFiles(strPath)
        ' Under a drive root strDeleteString is Nothing, and the path is shown whole.
        ResetpbInfo(pbInfo, lblInfo, "分類中... (" & If(strDeleteString Is Nothing, strPath, strPath.Replace(strDeleteString, "...")) & ")", strFiles.Count)

        Select Case lbFolderClassification.SelectedIndex
            Case 0          'ファイル名
                ' Spin values count from 1, so they become a zero-based start and a length. With 5
                ' to 9 on "abcdefg", intIndex = 4 and intLength = 5.
                intIndex = udFileName1.Value - 1
                intLength = udFileName2.Value - udFileName1.Value + 1
                For Each strFile In strFiles
                    pbInfo.Value += 1

                    If CheckHiddenAttributes(strFile) Then Continue For

                    strTmp = IO.Path.GetFileNameWithoutExtension(strFile)
                    strFolderName = ""
                    ' A name no longer than intIndex has no character at the start position, so it
                    ' goes to None; "abc" with start 5 (intIndex 4) gives None.
                    If strTmp.Length() <= intIndex Then
                        strFolderName = "None"
                    Else
                        ' When the name ends inside the range, Substring takes the rest, so
                        ' "abcdefg" with 5 to 9 gives "efg". A longer name is cut to intLength, so
                        ' 1 to 3 gives "abc".
                        If strTmp.Length() <= intIndex + intLength Then
                            strFolderName = strTmp.Substring(intIndex)
                        Else
                            strFolderName = strTmp.Substring(intIndex, intLength)
                        End If
                    End If
                    strDirectoryPath = IO.Path.Combine(strPath, strFolderName)
                    If IO.Directory.Exists(strDirectoryPath) = False Then CreateDirectory(strPath, strFolderName)
                    ' The target is given relative to strPath, and MoveFile joins it back onto
                    ' strPath.
                    MoveFile(strPath, IO.Path.GetFileName(strFile), IO.Path.Combine(strFolderName, IO.Path.GetFileName(strFile)))

                Next

            Case 4          '拡張子
                For Each strFile In strFiles
                    pbInfo.Value += 1

                    If CheckHiddenAttributes(strFile) Then Continue For

                    strExtension = IO.Path.GetExtension(strFile)
                    ' GetExtension returns it with the leading dot, so ".TXT" becomes the folder
                    ' "TXT"; a file with no extension goes to None.
                    strExtension = strExtension.Replace(".", "")
                    If strExtension = "" Then strExtension = "None"
                    strDirectoryPath = IO.Path.Combine(strPath, strExtension)
                    If IO.Directory.Exists(strDirectoryPath) = False Then CreateDirectory(strPath, strExtension)
                    MoveFile(strPath, IO.Path.GetFileName(strFile), IO.Path.Combine(strExtension, IO.Path.GetFileName(strFile)))
                Next

            Case Else
                For Each strFile In strFiles
                    pbInfo.Value += 1

                    If CheckHiddenAttributes(strFile) Then Continue For

                    strDateType = GetDateType()
                    strFolderName = ""
                    If lbFolderClassification.SelectedIndex = 1 Then      '作成日時
                        dtDate = GetFileCreationTime(strFile)

                    ElseIf lbFolderClassification.SelectedIndex = 2 Then      '更新日時
                        dtDate = GetFileLastWriteTime(strFile)

                    ElseIf lbFolderClassification.SelectedIndex = 3 Then      '撮影日時
                        dtDate = GetFileTakeTime(strFile)

                    End If

                    ' For a Date, Nothing equals its default value, so a date that was not found
                    ' sends the file to None.
                    If dtDate = Nothing Then
                        strFolderName = "None"
                    Else
                        ' The format decides how finely files are grouped: "yyyyMM" puts every
                        ' file from one month into one folder.
                        strFolderName = dtDate.ToString(strDateType)
                    End If
                    strNewDirectoryPath = IO.Path.Combine(strPath, strFolderName)
                    If IO.Directory.Exists(strNewDirectoryPath) = False Then CreateDirectory(strPath, strFolderName)
                    MoveFile(strPath, IO.Path.GetFileName(strFile), IO.Path.Combine(strFolderName, IO.Path.GetFileName(strFile)))

                Next
        End Select

        ResetpbInfo(pbInfo, lblInfo, "", 0)

        ' The count covers the files in this folder plus what each subfolder call returned.
        Return intFolderCount + strFiles.Length
    End Function

    ''' <summary>
    ''' Maps the combo box index to a date format string; it returns an empty string when the index
    ''' is outside 0 to 5.
    ''' </summary>
    Private Function GetDateType() As String
        If cbDateTime.SelectedIndex = 0 Then Return "yyyyMMddHHmmss"
        If cbDateTime.SelectedIndex = 1 Then Return "yyyyMMddHHmm"
        If cbDateTime.SelectedIndex = 2 Then Return "yyyyMMddHH"
        If cbDateTime.SelectedIndex = 3 Then Return "yyyyMMdd"
        If cbDateTime.SelectedIndex = 4 Then Return "yyyyMM"
        If cbDateTime.SelectedIndex = 5 Then Return "yyyy"
        Return ""
    End Function
    Private Sub CreateDirectory(ByVal strPath As String, ByVal strFolderName As String)
        Try
            ' The new folder is logged only after it is created; a failure shows the message and
            ' the run goes on with the next file.
            IO.Directory.CreateDirectory(IO.Path.Combine(strPath, strFolderName))

            'ログ
            AddLogString(strPath, "", strFolderName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub MoveFile(ByVal strPath As String, ByVal strFile As String, ByVal strNewFile As String)
        Try
            ' AllDialogs shows the Windows progress and conflict dialogs. With DoNothing, a user
            ' cancel does not throw, so only a file that has left its place is logged.
            My.Computer.FileSystem.MoveFile(IO.Path.Combine(strPath, strFile), IO.Path.Combine(strPath, strNewFile), Microsoft.VisualBasic.FileIO.UIOption.AllDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)

            'ログ
            If IO.File.Exists(IO.Path.Combine(strPath, strFile)) = False Then AddLogString(strPath, strFile, strNewFile)
        Catch ex As Exception
            ' A failed move is reported and skipped, so the run goes on with the remaining files.
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class

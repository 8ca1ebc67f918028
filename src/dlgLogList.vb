' Shows the saved rename logs, newest first, and undoes the entries in them. On load, the list box
' is filled from the Log folder under the user's documents folder. Picking a log reads its
' tab-separated lines into a three-column grid of shared path, old path and new path. Both restore
' buttons pass rows, last to first, to GoRestore, which deletes created folders, recreates deleted
' ones or moves a renamed file back, adding entries to strLog. If anything was restored, strLog is
' saved as a new log that becomes the top list item and is shown in the grid.
Option Strict On

Public Class dlgLogList

#Region " Constructor "

    Public Sub New()
        InitializeComponent()
        ' Set after InitializeComponent so it replaces the designer's size.
        Me.Size = New Size(850, 519)
    End Sub

#End Region

    Private Sub dlgLogList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetdgvLog()
        SetlbLogFile()

        ' Selecting index 0 picks the newest log, because SetlbLogFile reverses the list, and
        ' raises SelectedIndexChanged, which fills the grid; with no log files the grid stays
        ' empty.
        If lbLogFile.Items.Count <> 0 Then
            lbLogFile.SelectedIndex = 0
        End If

    End Sub

    Private Sub btnRestoreSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreSelect.Click

        If dgvLog.SelectedRows.Count = 0 Then
            MessageBox.Show("復元するリストを選択してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If MessageBox.Show("選択された " & dgvLog.SelectedRows.Count.ToString & " ファイルを復元します。", "復元", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' This warning is needed because GoRestore removes a created folder together with
        ' everything inside it.
        If MessageBox.Show("選択した復元処理でフォルダの削除を行う場合、フォルダ内のファイル（復元ファイルを除く）も同時に削除されます。よろしいですか？", "復元", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' Cleared so that only entries from this run are collected; if it is still empty after the
        ' loop, nothing was restored and no log is written.
        strLog = ""

        ' Goes from the highest index down. A False from GoRestore, which only the stop choice in
        ' dlgSelect returns, ends the run, and rows already undone stay undone.
        For index As Integer = dgvLog.SelectedRows.Count - 1 To 0 Step -1
            If GoRestore(dgvLog.SelectedRows(index)) = False Then Exit For
        Next

        ' dlgSelect is only filled by ShowdlgSelectProcess when a name clash came up during the
        ' loop, so it is released here once all rows are done.
        If dlgSelect IsNot Nothing Then
            dlgSelect.Dispose()
            dlgSelect = Nothing
        End If

        If strLog = "" Then Exit Sub

        ' The name is a 14-digit timestamp to the second plus "L.dat", so sorting file names also
        ' sorts the logs by time.
        Dim strFileName As String = Now.ToString("yyyyMMddHHmmss") + "L.dat"
        SaveLogFile(strFileName)
        ' The list is flipped to ascending, the new log, the newest, is added at the end, then
        ' flipped back so it stays newest first.
        ArrayList.Adapter(lbLogFile.Items).Reverse()
        lbLogFile.Items.Add(GetTextFromFileName(strFileName))
        ArrayList.Adapter(lbLogFile.Items).Reverse()
        ' Mono raises no SelectedIndexChanged here, so the grid is reloaded for the highlighted log.
        lbLogFile_SelectedIndexChanged(lbLogFile, EventArgs.Empty)

        MessageBox.Show("復元が完了しました。", "復元")
    End Sub

    Private Sub btnRestoreAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreAll.Click

        If dgvLog.Rows.Count = 0 Then
            MessageBox.Show("復元するリストがありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If MessageBox.Show("リストの " & dgvLog.Rows.Count.ToString & " ファイルを復元します。", "復元", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        If MessageBox.Show("選択した復元処理でフォルダの削除を行う場合、フォルダ内のファイル（復元ファイルを除く）も同時に削除されます。よろしいですか？", "復元", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        strLog = ""

        ' Undoes every row in the grid, last row first, and stops early in the same way as a
        ' restore of the selection.
        For index As Integer = dgvLog.Rows.Count - 1 To 0 Step -1
            If GoRestore(dgvLog.Rows(index)) = False Then Exit For
        Next

        If dlgSelect IsNot Nothing Then
            dlgSelect.Dispose()
            dlgSelect = Nothing
        End If

        If strLog = "" Then Exit Sub

        ' Same save and list update as for a selection restore: the new log goes to the top of the
        ' list.
        Dim strFileName As String = Now.ToString("yyyyMMddHHmmss") + "L.dat"
        SaveLogFile(strFileName)
        ArrayList.Adapter(lbLogFile.Items).Reverse()
        lbLogFile.Items.Add(GetTextFromFileName(strFileName))
        ArrayList.Adapter(lbLogFile.Items).Reverse()
        ' Mono raises no SelectedIndexChanged here, so the grid is reloaded for the highlighted log.
        lbLogFile_SelectedIndexChanged(lbLogFile, EventArgs.Empty)

        MessageBox.Show("復元が完了しました。", "復元")
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

        ' The dialog always closes with OK; nothing from it is passed back to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub lbLogFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbLogFile.SelectedIndexChanged

        ' The grid is cleared before the index check, so with no selection it is left empty
        ' instead of showing the previous log.
        dgvLog.Rows.Clear()

        If lbLogFile.SelectedIndex = -1 Then Exit Sub

        ' GetFileNameFromText turns the shown text back into the file name that
        ' GetTextFromFileName made it from.
        Dim strFileName As String = GetFileNameFromText(lbLogFile.Text)
        ' This local array hides the form-level strLog inside this handler, so loading a log
        ' leaves the restore entries untouched.
        Dim strLog() As String = LoadLogFile(strFileName)

        Dim strItem() As String

        For Each str As String In strLog
            ' Tab-separated fields fill the cells in column order: shared path, old path, new
            ' path. A line with fewer fields leaves the later cells empty, and GoRestore reads
            ' those as "".
            strItem = str.Split(CChar(vbTab))
            dgvLog.Rows.Add(strItem)
        Next

    End Sub

    Private Sub dgvLog_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgvLog.RowPostPaint

        ' Rows that carry error text get no number in their header.
        If dgvLog.Rows.Item(e.RowIndex).ErrorText <> "" Then Exit Sub

        If Me.dgvLog.RowHeadersVisible Then
            Dim rect As Rectangle = e.RowBounds
            rect.X = e.RowBounds.Left
            rect.Width = dgvLog.RowHeadersWidth
            rect.Height = e.RowBounds.Height
            ' Shrinks the header area by 2 pixels on each side; a 41-pixel header gives a 37-pixel
            ' text box.
            rect.Inflate(-2, -2)
            ' Draws the 1-based row number, so row index 0 shows "1". Mono leaves the inherited font
            ' unset, so the grid's own font stands in.
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), If(e.InheritedRowStyle.Font, dgvLog.Font), rect, e.InheritedRowStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
        End If
    End Sub

    Private Sub SetlbLogFile()

        ' Logs are kept in a Log subfolder of a folder named after the product, inside the user's
        ' documents folder.
        Dim LogPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), My.Application.Info.ProductName)
        Dim strLogFile() As String = System.IO.Directory.GetFiles(System.IO.Path.Combine(LogPath, "Log"))
        ' Every path shares the same folder and starts its file name with the timestamp, so the
        ' sort puts the oldest first and the reverse below puts the newest first.
        Array.Sort(strLogFile)

        For Each str As String In strLogFile
            lbLogFile.Items.Add(GetTextFromFileName(System.IO.Path.GetFileNameWithoutExtension(str)))
        Next
        ArrayList.Adapter(lbLogFile.Items).Reverse()
    End Sub

    Private Sub SetdgvLog()

        ' Full-row multi-select makes SelectedRows match the highlighted rows that the selection
        ' restore works on.
        dgvLog.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvLog.AllowUserToAddRows = False
        dgvLog.AllowUserToDeleteRows = False
        dgvLog.AllowUserToResizeRows = False
        dgvLog.ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
        dgvLog.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        dgvLog.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        dgvLog.ShowEditingIcon = False
        dgvLog.ShowCellToolTips = False
        dgvLog.MultiSelect = True

        Dim col As New DataGridViewTextBoxColumn
        ' The column names are the keys GoRestore uses to read cells, so renaming a column breaks
        ' restoring.
        col.Name = "SharePathColumn"
        col.HeaderText = "共通パス"
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        col.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        col.Width = 400
        col.Resizable = DataGridViewTriState.True
        col.ReadOnly = True

        dgvLog.Columns.Add(col)

        col = New DataGridViewTextBoxColumn
        col.Name = "OldPathColumn"
        col.HeaderText = "変更前パス"
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ' The old and new path columns both have a FillWeight of 100, so when fill sizing applies
        ' they share the width left after the fixed 400-pixel first column equally.
        col.FillWeight = 100
        col.Resizable = DataGridViewTriState.True
        col.ReadOnly = True

        dgvLog.Columns.Add(col)

        col = New DataGridViewTextBoxColumn
        col.Name = "NewPathColumn"
        col.HeaderText = "変更後パス"
        col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        col.FillWeight = 100
        col.Resizable = DataGridViewTriState.True
        col.ReadOnly = True

        dgvLog.Columns.Add(col)
    End Sub

    ''' <summary>
    ''' Undoes one row and returns whether the run should go on; only the stop choice returns False.
    ''' Errors, a missing file and the skip choice all return True.
    ''' </summary>
    Private Function GoRestore(ByVal Row As DataGridViewRow) As Boolean

        ' An empty old path means the folder was created, so it is deleted with all of its
        ' contents.
        If Convert.ToString(Row.Cells("OldPathColumn").Value) = "" Then
            Try
                My.Computer.FileSystem.DeleteDirectory(System.IO.Path.Combine(Convert.ToString(Row.Cells("SharePathColumn").Value), Convert.ToString(Row.Cells("NewPathColumn").Value)), FileIO.DeleteDirectoryOption.DeleteAllContents)
                ' AddLogString gets the new path second and the old path third, the reverse of the
                ' grid's column order.
                AddLogString(Convert.ToString(Row.Cells("SharePathColumn").Value), Convert.ToString(Row.Cells("NewPathColumn").Value), Convert.ToString(Row.Cells("OldPathColumn").Value))
            Catch ex As Exception
                ' A failure is shown to the user and the run moves on to the next row.
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        ElseIf Convert.ToString(Row.Cells("NewPathColumn").Value) = "" Then
            Try
                System.IO.Directory.CreateDirectory(System.IO.Path.Combine(Convert.ToString(Row.Cells("SharePathColumn").Value), Convert.ToString(Row.Cells("OldPathColumn").Value)))
                AddLogString(Convert.ToString(Row.Cells("SharePathColumn").Value), Convert.ToString(Row.Cells("NewPathColumn").Value), Convert.ToString(Row.Cells("OldPathColumn").Value))
            Catch ex As Exception
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Else
            Dim strNewFileName As String = System.IO.Path.Combine(Convert.ToString(Row.Cells("SharePathColumn").Value), Convert.ToString(Row.Cells("NewPathColumn").Value))
            Dim strOldFileName As String = System.IO.Path.Combine(Convert.ToString(Row.Cells("SharePathColumn").Value), Convert.ToString(Row.Cells("OldPathColumn").Value))

            ' If the renamed file is gone, there is nothing to move back, so the row is skipped
            ' and the run goes on.
            If System.IO.File.Exists(strNewFileName) = False Then
                MessageBox.Show(Convert.ToString(Row.Cells("NewPathColumn").Value) + " は存在しません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return True
            End If

            ' The old name is already taken, so the user chooses: the first choice moves the file
            ' over the existing one, the second moves it to the copy name from CreateCopyFile, the
            ' third skips this row and the fourth stops the whole run.
            If System.IO.File.Exists(strOldFileName) Then
                ShowdlgSelectProcess(System.Convert.ToString(Row.Cells("SharePathColumn").Value), System.Convert.ToString(Row.Cells("NewPathColumn").Value), System.Convert.ToString(Row.Cells("OldPathColumn").Value))
                If dlgSelect.rbSelectProcess1.Checked Then

                ElseIf dlgSelect.rbSelectProcess2.Checked Then
                    strOldFileName = System.IO.Path.Combine(Convert.ToString(Row.Cells("SharePathColumn").Value), CreateCopyFile(Convert.ToString(Row.Cells("SharePathColumn").Value), Convert.ToString(Row.Cells("OldPathColumn").Value)))
                ElseIf dlgSelect.rbSelectProcess3.Checked Then
                    Return True
                ElseIf dlgSelect.rbSelectProcess4.Checked Then
                    Return False
                End If
            End If

            Try
                ' Overwrite is True, so the first choice replaces the existing file.
                My.Computer.FileSystem.MoveFile(strNewFileName, strOldFileName, True)
                ' Only the file name part of the target goes into the log, so with the second
                ' choice the copy name is what gets recorded.
                AddLogString(Convert.ToString(Row.Cells("SharePathColumn").Value), Convert.ToString(Row.Cells("NewPathColumn").Value), System.IO.Path.GetFileName(strOldFileName))
            Catch ex As Exception
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

        Return True

    End Function


End Class

''' <summary>
''' Covers folder classification and the log list. Classify selects a folder, opens the
''' classification dialog from the menu, sets it up, presses OK and answers the next two message
''' boxes with OK. The tests then compare the resulting tree, the log lines written under the Log
''' folder, and the values kept in Settings. The log list test writes an R log and an F log by hand,
''' restores from them and checks the L log that the restore writes. Lists of seen texts come from
''' WithDialogs in the order the dialogs appeared.
''' </summary>
Public Class ClassificationAndLogTests

    Private Shared Function Tree(ByVal strDir As String) As String()
        ' Paths are relative to strDir and sorted ordinally, so capitals come first: "None" before
        ' "bc", and "TXT" before "txt".
        Return Directory.GetFileSystemEntries(strDir, "*", SearchOption.AllDirectories).Select(Function(s) s.Substring(strDir.Length + 1)).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray()
    End Function

    Private Shared Function Classify(ByVal f As TestMain, ByVal strDir As String, ByVal setup As Action(Of dlgFolderClassification)) As List(Of String)
        WithDialogs(Sub() SelectFolder(f, strDir))
        Return WithDialogs(Sub() f.tsmiFolderClassification.PerformClick(),
            Sub(d)
                setup(CType(d, dlgFolderClassification))
                CType(d, dlgFolderClassification).btnOK.PerformClick()
            End Sub,
            Reply(DialogResult.OK), Reply(DialogResult.OK))
    End Function

    <Fact>
    Public Sub ClassificationByNameCharactersSortsSubfoldersTooAndLogs()
        Dim f = NewMain()
        Dim strDir = NewFolder("abc1.txt", "abd2.txt", "x.jpg")
        Directory.CreateDirectory(Path.Combine(strDir, "sub"))
        File.WriteAllText(Path.Combine(strDir, "sub", "abz.txt"), "z")

        ' The two up-downs clamp each other. With the end at 5, setting the start to 9 raises the
        ' end to 9. Setting the end to 4 then lowers the start to 4.
        Dim seen = Classify(f, strDir, Sub(d)
                                           d.lbFolderClassification.SelectedIndex = 0
                                           d.udFileName2.Value = 5
                                           d.udFileName1.Value = 9
                                           Assert.Equal(9D, d.udFileName2.Value)
                                           d.udFileName2.Value = 4
                                           Assert.Equal(4D, d.udFileName1.Value)
                                           ' Characters 2 to 3 of each name give the folder:
                                           ' "abc1" becomes "bc", "abd2" becomes "bd" and "abz"
                                           ' becomes "bz". "x" has no such characters and goes to
                                           ' None.
                                           d.udFileName1.Value = 2
                                           d.udFileName2.Value = 3
                                           d.chkSubFolder.Checked = True
                                       End Sub)
        Assert.Contains("計 2 フォルダ", seen(1))
        ' The count of 4 includes abz.txt, because chkSubFolder makes the subfolder's files
        ' classified inside it.
        Assert.Equal("4 ファイルのフォルダ分類が完了しました。", seen(2))
        Assert.Equal({"None", "None/x.jpg", "bc", "bc/abc1.txt", "bd", "bd/abd2.txt", "sub", "sub/bz", "sub/bz/abz.txt"}, Tree(strDir))
        Dim strLog = Directory.GetFiles(Path.Combine(strDataPath, "Log"), "*F.dat").Single()
        ' F-log lines are folder, old name and new relative name, separated by tabs. A created
        ' folder has an empty old name.
        Assert.Contains(strDir & vbTab & "" & vbTab & "bc", File.ReadAllLines(strLog))
        Assert.Contains(strDir & vbTab & "abc1.txt" & vbTab & "bc/abc1.txt", File.ReadAllLines(strLog))
        Assert.Equal({0, 2, 3}, {Settings.Instance.FolderClassificationIndex, Settings.Instance.FileNameStartIndex, Settings.Instance.FileNameEndIndex})
        Assert.True(Settings.Instance.FolderClassificationCheckedSubFolder)
        f.Close()
    End Sub

    <Fact>
    Public Sub ClassificationByDatesAndExtensionUsesNoneWhereTheValueIsMissing()
        Dim f = NewMain()
        Dim strDir = NewFolder("a.txt", "b.TXT", "noext")
        File.SetLastWriteTime(Path.Combine(strDir, "a.txt"), New Date(2019, 5, 6))
        File.SetLastWriteTime(Path.Combine(strDir, "b.TXT"), New Date(2020, 7, 8))
        File.SetLastWriteTime(Path.Combine(strDir, "noext"), New Date(2020, 1, 1))
        Classify(f, strDir, Sub(d)
                                ' With list index 2 and date format 4, files are grouped by the
                                ' yyyyMM of their write time. noext still gets a date folder.
                                d.lbFolderClassification.SelectedIndex = 2
                                d.cbDateTime.SelectedIndex = 4
                            End Sub)
        Assert.Equal({"201905", "201905/a.txt", "202001", "202001/noext", "202007", "202007/b.TXT"}, Tree(strDir))
        Assert.Equal(4, Settings.Instance.DateTimeIndex)

        strDir = NewFolder("a.txt", "b.TXT", "noext")
        ' Index 4 groups by extension, keeping its case, so "TXT" and "txt" are separate folders.
        ' A name without an extension goes to None.
        Classify(f, strDir, Sub(d) d.lbFolderClassification.SelectedIndex = 4)
        Assert.Equal({"None", "None/noext", "TXT", "TXT/b.TXT", "txt", "txt/a.txt"}, Tree(strDir))

        strDir = NewFolder("a.txt")
        ' Index 3 finds no value for a plain text file, so it goes to None.
        Classify(f, strDir, Sub(d) d.lbFolderClassification.SelectedIndex = 3)
        Assert.Equal({"None", "None/a.txt"}, Tree(strDir))

        strDir = NewFolder("a.txt")
        ' The creation year is read from the file itself, so the expected folder does not depend
        ' on the day the test runs.
        Dim strCreated = File.GetCreationTime(Path.Combine(strDir, "a.txt")).ToString("yyyy")
        Classify(f, strDir, Sub(d)
                                d.lbFolderClassification.SelectedIndex = 1
                                d.cbDateTime.SelectedIndex = 5
                            End Sub)
        Assert.Equal({strCreated, strCreated & "/a.txt"}, Tree(strDir))
        f.Close()
    End Sub

    <Fact>
    Public Sub LogListShowsNewestFirstAndRestoresSelectedOrAllRows()
        Dim f = NewMain()
        Dim strDir = NewFolder("new1.txt", "new2.txt", "old2.txt")
        Directory.CreateDirectory(Path.Combine(strDir, "made"))
        Dim strLogDir = Path.Combine(RenamePattern.GetRenamePatternPath("").TrimEnd("/"c), "..", "Log")
        Directory.CreateDirectory(strLogDir)
        ' Log names begin with a yyyyMMddHHmmss stamp and end with R or F before ".dat".
        File.WriteAllText(Path.Combine(strLogDir, "20200101000000R.dat"), strDir & vbTab & "old1.txt" & vbTab & "new1.txt" & vbCrLf)
        File.WriteAllText(Path.Combine(strLogDir, "20210101000000F.dat"), strDir & vbTab & "" & vbTab & "made" & vbCrLf & strDir & vbTab & "old2.txt" & vbTab & "new2.txt" & vbCrLf)
        Dim ok = Reply(DialogResult.OK)

        Assert.Equal({"ログ一覧"}, WithDialogs(Sub() f.tsmiLogList.PerformClick()))

        Dim dlg As New dlgLogList()
        dlg.Show()
        ' The list shows the newest log first, with its stamp formatted and its letter kept.
        Assert.Equal({"2021/01/01 00:00:00 F", "2020/01/01 00:00:00 R"}, dlg.lbLogFile.Items.Cast(Of String)())
        Assert.Equal(2, dlg.dgvLog.Rows.Count)
        dlg.lbLogFile.SelectedIndex = 1
        dlg.dgvLog.Rows(0).Selected = True
        ' Restoring the selected row of the F log asks three times. The second warning is about
        ' deleting the logged folder "made" together with what it holds.
        Dim seen = WithDialogs(Sub() dlg.btnRestoreSelect.PerformClick(), ok, ok, ok)
        Assert.Equal({"選択された 1 ファイルを復元します。", "選択した復元処理でフォルダの削除を行う場合、フォルダ内のファイル（復元ファイルを除く）も同時に削除されます。よろしいですか？", "復元が完了しました。"}, seen)
        ' The restore writes a new L log, which goes to the top of the list. The grid then shows
        ' its lines.
        Assert.Equal(3, dlg.lbLogFile.Items.Count)
        Assert.EndsWith("L", CStr(dlg.lbLogFile.Items(0)))
        Assert.Equal(LoadLogFile(GetFileNameFromText(dlg.lbLogFile.Text)), dlg.dgvLog.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join(vbTab, r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value))))

        ' The Choose(2, True) reply answers the "選択" dialog. Afterwards the folder holds old1.txt,
        ' old2.txt and a copy of old2.txt with the "コピー ～ " prefix, and "made" is gone.
        seen = WithDialogs(Sub() dlg.btnRestoreAll.PerformClick(), ok, ok, Choose(2, True), ok)
        Assert.Equal({"リストの 2 ファイルを復元します。"}, seen.Take(1))
        Assert.Equal({"選択", "復元が完了しました。"}, seen.Skip(2))
        Assert.Equal({"old1.txt", "old2.txt", "コピー ～ old2.txt"}, Directory.GetFileSystemEntries(strDir).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s, StringComparer.Ordinal))
        dlg.Close()
        ' Calling ShowdlgSelectProcess directly shows the same "選択" dialog.
        Assert.Equal({"選択"}, WithDialogs(Sub() ShowdlgSelectProcess(strDir, "old1.txt", "old2.txt"), Choose(3)))
        Dim strRestored = Directory.GetFiles(strLogDir, "*L.dat").SelectMany(Function(s) File.ReadAllLines(s))
        ' The L log records that new2.txt was restored under the copy's name.
        Assert.Contains(strDir & vbTab & "new2.txt" & vbTab & "コピー ～ old2.txt", strRestored)
        f.Close()
    End Sub

End Class

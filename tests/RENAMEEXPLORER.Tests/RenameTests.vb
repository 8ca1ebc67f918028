''' <summary>
''' Covers renaming from the main window: the new-name column filled when a pattern is chosen, red
''' marks for duplicate and empty names, renaming checked files and subfolders with clash choices
''' and a log, a pattern file removed while in use, a run from the tree root, moving rows up and
''' down, and the patterns a new user starts with. Patterns are saved in NewMain's setup so the
''' window loads them; results are read from disk and from the list's columns (0 name, 1 check, 2
''' new name).
''' </summary>
Public Class RenameTests

    Private Shared Function Files(ByVal strDir As String) As String()
        ' Ordinal sorting gives one order whatever the culture or the order of directory
        ' enumeration.
        Return Directory.GetFiles(strDir).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray()
    End Function

    <Fact>
    Public Sub ChoosingAPatternShowsTheNewNamesAndMarksDuplicatesAndBlanks()
        Dim f = NewMain(setup:=Sub()
                                   ' Settings slots 0 to 3 name the menu's patterns, and the one
                                   ' in slot 0 is applied when the folder is listed.
                                   SavePattern("Name", 0, {"6"}, {"5", "_x"})
                                   SavePattern("Same", 0, {"5", "same"})
                                   SavePattern("Blank", 1, {"2", "0", "1", "99"})
                                   Settings.Instance(0) = "Name"
                                   Settings.Instance(1) = "Same"
                                   Settings.Instance(2) = "Blank"
                                   ' Gone is saved and listed so that its file can be deleted
                                   ' later while the menu still shows it.
                                   SavePattern("Gone", 1)
                                   Settings.Instance(3) = "Gone"
                                   Settings.Instance.ChangeExtensionIndex = 1
                               End Sub)
        SelectFolder(f, NewFolder("a.txt", "b.txt", "c.jpg"))
        ' Extension choice 1 uppercases the extension: a.txt becomes "a_x.TXT".
        Assert.Equal({"a_x.TXT", "b_x.TXT", "c_x.JPG"}, Names(f.FileList, 2))
        ' Unchecking c.jpg leaves its new-name cell empty once Same is chosen.
        ClickCheckCell(f, 2)

        ChoosePattern(f, "Same")
        ' Both checked files map to "same.TXT", so both are red; unchecking row 1 leaves one
        ' target and clears the red on both rows.
        Assert.Equal({"same.TXT", "same.TXT", ""}, Names(f.FileList, 2))
        Assert.Equal({Color.Red, Color.Red}, {f.FileList.Items(0).SubItems(2).ForeColor, f.FileList.Items(1).SubItems(2).ForeColor})
        ClickCheckCell(f, 1)
        Assert.Equal({Color.Black, Color.Black}, {f.FileList.Items(0).SubItems(2).ForeColor, f.FileList.Items(1).SubItems(2).ForeColor})
        ClickCheckCell(f, 1)
        ' Choosing a pattern moves it to the top of the menu and checks it there.
        Assert.Equal("Same", f.cmsRenamePattern.Items(0).Text)
        Assert.True(CType(f.cmsRenamePattern.Items(0), ToolStripMenuItem).Checked)

        ChoosePattern(f, "Name")
        Assert.Equal(Color.Black, f.FileList.Items(0).SubItems(2).ForeColor)
        ChoosePattern(f, "Blank")
        ' Blank cuts up to 99 characters and leaves only the extension, so the empty name is
        ' marked red.
        Assert.Equal({".TXT", ".TXT", ""}, Names(f.FileList, 2))
        Assert.Equal(Color.Red, f.FileList.Items(0).SubItems(2).ForeColor)

        ChoosePattern(f, "Name")
        File.Delete(RenamePattern.GetRenamePatternPath("Gone.dat"))
        ' Choosing a pattern whose file is gone shows one message and clears every new name.
        Assert.Equal({"リネームパターン Gone が見つかりません。"}, WithDialogs(Sub() ChoosePattern(f, "Gone")))
        Assert.Equal({"", "", ""}, Names(f.FileList, 2))
        f.Close()
    End Sub

    <Fact>
    Public Sub RenameMovesTheCheckedFilesAndSubfoldersAsksOnAClashAndLogs()
        Dim f = NewMain(setup:=Sub()
                                   SavePattern("X", 1, {"1", "0", "1", "x_"})
                                   Settings.Instance(0) = "X"
                                   Settings.Instance.RenameSubFolderIndex = 1
                               End Sub)
        Dim strDir = NewFolder("a.txt", "b.txt", "x_a.txt")
        Directory.CreateDirectory(Path.Combine(strDir, "sub"))
        File.WriteAllText(Path.Combine(strDir, "sub", "c.txt"), "c")
        SelectFolder(f, strDir)
        ' Row 2 is x_a.txt; unchecking it keeps it from becoming "x_x_a.txt".
        ClickCheckCell(f, 2)

        ' The confirmation, then choice 2 for a.txt's clash, which keeps both files by naming the
        ' new one with the copy prefix, then the result box.
        Dim seen = WithDialogs(Sub() f.tsmiRename.PerformClick(), Reply(DialogResult.OK), Choose(2), Reply(DialogResult.OK))
        Assert.StartsWith("以下のフォルダのファイルをリネームします。", seen(0))
        ' The confirmation counts two folders: the selected one and sub.
        Assert.Contains("計 2 フォルダ", seen(0))
        Assert.Equal({"選択", "3 ファイルのリネームに成功しました。"}, seen.Skip(1))
        Assert.Equal({"x_a.txt", "x_b.txt", "コピー ～ x_a.txt"}, Files(strDir))
        ' With subfolder choice 1, files in sub are renamed too, though no row there was checked.
        Assert.Equal({"x_c.txt"}, Files(Path.Combine(strDir, "sub")))
        Assert.Equal({"x_a.txt", "x_b.txt", "コピー ～ x_a.txt"}, Names(f.FileList).OrderBy(Function(s) s, StringComparer.Ordinal))

        Dim strLogs = Directory.GetFiles(Path.Combine(strDataPath, "Log"), "*R.dat")
        ' One log file is written, named by 14 digits plus R; each line is folder, old name and
        ' new name joined by tabs, including the name that the clash produced.
        Assert.Matches("^\d{14}R\.dat$", Path.GetFileName(strLogs.Single()))
        Assert.Equal({strDir & vbTab & "a.txt" & vbTab & "コピー ～ x_a.txt", strDir & vbTab & "b.txt" & vbTab & "x_b.txt", Path.Combine(strDir, "sub") & vbTab & "c.txt" & vbTab & "x_c.txt"}, File.ReadAllLines(strLogs.Single()))
        f.Close()
    End Sub

    <Fact>
    Public Sub RenameGoesThroughAnEmptyFolderAFailingPatternAndADriveRoot()
        Dim f = NewMain(setup:=Sub()
                                   SavePattern("X", 1, {"1", "0", "1", "x_"})
                                   Settings.Instance(0) = "X"
                                   Settings.Instance.RenameSubFolderIndex = 1
                               End Sub)
        ' The selected folder holds no files, only sub, yet the run still reaches sub's c.txt.
        Dim strSub = Path.Combine(NewFolder(), "sub")
        Directory.CreateDirectory(strSub)
        File.WriteAllText(Path.Combine(strSub, "c.txt"), "c")
        SelectFolder(f, Path.GetDirectoryName(strSub))
        Dim seen = WithDialogs(Sub() f.tsmiRename.PerformClick(), Reply(DialogResult.OK))
        Assert.Equal("1 ファイルのリネームに成功しました。", seen.Last())
        Assert.Equal({"x_c.txt"}, Files(strSub))

        ' After X's file is deleted, the run shows the not-found message and reports 0, leaving
        ' the files as they were.
        File.Delete(RenamePattern.GetRenamePatternPath("X.dat"))
        seen = WithDialogs(Sub() f.tsmiRename.PerformClick(), Reply(DialogResult.OK))
        Assert.Equal({"リネームパターン X が見つかりません。", "0 ファイルのリネームに成功しました。"}, seen.Skip(1))
        Assert.Equal({"x_c.txt"}, Files(strSub))

        Settings.Instance.RenameSubFolderIndex = 0
        ' Subfolders are off and the tree's root is selected; any box the listing raises is
        ' closed.
        WithDialogs(Sub() f.tvFolder.SelectedNode = f.tvFolder.Nodes(0))
        Raise(f.FileList, "OnColumnClick", New ColumnClickEventArgs(1))
        ' After a click on column 1 every row's check cell reads "0", and the run renames nothing.
        Assert.All(Names(f.FileList, 1), Sub(s) Assert.Equal("0", s))
        seen = WithDialogs(Sub() f.tsmiRename.PerformClick(), Reply(DialogResult.OK), Reply(DialogResult.OK))
        Assert.Contains("0 ファイルのリネームに成功しました。", seen)
        f.Close()
    End Sub

    <Fact>
    Public Sub UpAndDownMoveTheFocusedFileAndTheNumbersFollow()
        Dim f = NewMain(setup:=Sub()
                                   SavePattern("連番", 0, {"1", "1", "1"})
                                   Settings.Instance(0) = "連番"
                               End Sub)
        ' With this counting pattern each new name is the row's position plus one, so moving a row
        ' changes its number.
        Dim strNames = Enumerable.Range(1, 20).Select(Function(i) "f" & i.ToString("00") & ".txt").ToList()
        SelectFolder(f, NewFolder(strNames.ToArray()))
        f.FileList.Items(17).Focused = True
        ' f18 starts at row 17; two moves up put it at row 15, where it gets "16.txt", and one
        ' move down gives row 16 and "17.txt".
        f.tsmiUp.PerformClick()
        f.tsmiUp.PerformClick()
        strNames.RemoveAt(17)
        strNames.Insert(15, "f18.txt")
        Assert.Equal(strNames, Names(f.FileList))
        Assert.Equal("16.txt", f.FileList.Items(15).SubItems(2).Text)
        f.tsmiDown.PerformClick()
        Assert.Equal("f18.txt", f.FileList.Items(16).Text)
        Assert.Equal("17.txt", f.FileList.Items(16).SubItems(2).Text)
        ' Files created out of name order are still listed by name in a new folder.
        SelectFolder(f, NewFolder("d.txt", "b.txt", "e.txt", "a.txt", "c.txt"))
        Assert.Equal({"a.txt", "b.txt", "c.txt", "d.txt", "e.txt"}, Names(f.FileList))
        f.Close()
    End Sub

    <Fact>
    Public Sub ANewUserGetsTheShippedPatternsAndSubfoldersAreNumberedInNameOrder()
        Dim f = NewMain(setup:=Sub()
                                   ' Deleting the pattern folder before load makes the window
                                   ' install the three shipped patterns.
                                   Directory.Delete(RenamePattern.GetRenamePatternPath(""))
                                   Settings.Instance.RenameSubFolderIndex = 1
                               End Sub)
        Assert.Equal({"[フォルダ名]+ファイル名", "撮影日時+連番", "連番", "", "リネーム設定(&S)"}, f.cmsRenamePattern.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
        Dim strDir = NewFolder("a.txt")
        Dim strSub = Path.Combine(strDir, "sub")
        Directory.CreateDirectory(strSub)
        For Each strName In {"s3", "s1", "s5", "s2", "s6", "s4"}
            File.WriteAllText(Path.Combine(strSub, strName & ".txt"), strName)
        Next
        SelectFolder(f, strDir)
        ' The first shipped pattern puts the folder's name in brackets before the file name.
        Assert.Equal({"[" & Path.GetFileName(strDir) & "]a.txt"}, Names(f.FileList, 2))

        ChoosePattern(f, "連番")
        WithDialogs(Sub() f.tsmiRename.PerformClick(), Reply(DialogResult.OK))
        ' Files in sub, written out of order, are numbered in name order: s1 becomes 1.txt through
        ' s6 as 6.txt, and each file's text is its old name.
        Assert.Equal({"s1", "s2", "s3", "s4", "s5", "s6"}, Enumerable.Range(1, 6).Select(Function(i) File.ReadAllText(Path.Combine(strSub, i & ".txt"))))
        f.Close()
    End Sub

End Class

''' <summary>
''' Exercises how new names are made: GetRenameName with saved patterns that count, edit and chain,
''' including a chain that names a missing pattern; GetRenameName2 inserting and cutting at
''' positions; and a rename in the main window when target names already exist. SavePattern writes
''' each pattern file before use, and WithDialogs answers, in order, every dialog the rename raises.
''' </summary>
Public Class RenameRuleTests

    ''' <summary>
    ''' Renames the first two files of strDir (the rest unchecked) with the active pattern.
    ''' </summary>
    Private Shared Function RenameIn(ByVal f As TestMain, ByVal strDir As String, ParamArray answers() As Action(Of Form)) As List(Of String)
        SelectFolder(f, strDir)
        ' The loop starts at row 2, so only rows 0 and 1 keep their check; a folder of two files
        ' skips it.
        For row As Integer = 2 To f.FileList.Items.Count - 1
            ClickCheckCell(f, row)
        Next
        ' The answers go to the dialogs in the order they open; the returned list holds their
        ' texts in that order.
        Return WithDialogs(Sub() f.tsmiRename.PerformClick(), answers)
    End Function

    <Fact>
    Public Sub GetRenameNameBuildsEditsAndChainsPatterns()
        ' Opening a main window without keepData resets settings and the pattern folder, so the
        ' patterns saved below are the only ones on disk.
        NewMain().Close()
        Dim strFile = Path.Combine(NewFolder("photo.txt"), "photo.txt")
        Dim strDate = File.GetCreationTime(strFile).ToString("yyyyMMdd")
        Dim index As Integer = 2
        SavePattern("Count", 0, {"1", "3", "5"}, {"4", "3"})
        SavePattern("Edit", 1, {"1", "1", "1", "-"}, {"4", "1"})
        SavePattern("Chain", 2, {"0", "Count"}, {"0", ""}, {"0", "Edit"})
        SavePattern("Broken", 2, {"0", "Gone"}, {"0", "Edit"})

        ' index is passed by reference: with index 2 the counting pattern gives "007" before the
        ' date, then advances index to 3.
        Assert.Equal("007" & strDate, GetRenameName("old", "Count", strFile, index, True))
        Assert.Equal(3, index)
        ' The editing pattern leaves index alone, which is why the chained call below counts from
        ' 3.
        Assert.Equal("OLD-", GetRenameName("old", "Edit", strFile, index, True))
        ' Chain feeds Count's result into Edit: with index 3 Count gives "008" and the date, Edit
        ' appends "-", and index ends at 4.
        Assert.Equal("008" & strDate & "-", GetRenameName("old", "Chain", strFile, index, True))
        Assert.Equal(4, index)

        Dim result As Object = ""
        ' A chain step naming a missing pattern shows one message and returns Nothing; result
        ' starts as "" so the assertion proves the call replaced it.
        Dim seen = WithDialogs(Sub() result = GetRenameName("old", "Broken", strFile, index, True))
        Assert.Null(result)
        Assert.Equal({"リネームパターン Gone が見つかりません。"}, seen)
    End Sub

    <Fact>
    Public Sub GetRenameName2KeepsPositionsWithinTheName()
        ' Positions past the name's length do not fail: an insert at 9 in a three-letter name
        ' lands at an edge, and a cut starting at 9 from the front leaves "abcde" unchanged.
        Assert.Equal("abc-", GetRenameName2("abc", 1, "0", "9", "-"))
        Assert.Equal("-abc", GetRenameName2("abc", 1, "1", "9", "-"))
        Assert.Equal("ab-c", GetRenameName2("abc", 1, "1", "2", "-"))
        Assert.Equal("cde", GetRenameName2("abcde", 2, "0", "1", "2"))
        Assert.Equal("abcd", GetRenameName2("abcde", 2, "1", "1", "2"))
        Assert.Equal("abcde", GetRenameName2("abcde", 2, "0", "9", "2"))
        Assert.Equal("cde", GetRenameName2("abcde", 2, "1", "9", "2"))
    End Sub

    <Fact>
    Public Sub ClashChoicesOverwriteSkipOrStopAndACaseChangeGoesThroughADetour()
        ' setup runs before the window loads, so X is active and Upper is listed on the pattern
        ' menu.
        Dim f = NewMain(setup:=Sub()
                                   SavePattern("X", 1, {"1", "0", "1", "x_"})
                                   SavePattern("Upper", 1, {"4", "1"})
                                   Settings.Instance(0) = "X"
                                   Settings.Instance(1) = "Upper"
                               End Sub)
        Dim ok = Reply(DialogResult.OK)
        Dim strAll = NewFolder("a.txt", "b.txt", "x_a.txt", "x_b.txt")
        ' a→x_a and b→x_b both clash; choice 1 with "apply to all" answers both, so only one clash
        ' dialog appears, and each target ends up holding its source's text.
        Dim seen = RenameIn(f, strAll, ok, Choose(1, True), ok)
        Assert.Equal({"選択", "2 ファイルのリネームに成功しました。"}, seen.Skip(1))
        Assert.Equal({"a.txt", "b.txt"}, {File.ReadAllText(Path.Combine(strAll, "x_a.txt")), File.ReadAllText(Path.Combine(strAll, "x_b.txt"))})

        Dim strSkip = NewFolder("a.txt", "b.txt", "x_a.txt")
        ' Choice 3 skips only the clashing a.txt, so a.txt stays and b.txt alone is renamed.
        Assert.Equal("1 ファイルのリネームに成功しました。", RenameIn(f, strSkip, ok, Choose(3), ok).Last())
        Assert.True(File.Exists(Path.Combine(strSkip, "a.txt")))
        Assert.True(File.Exists(Path.Combine(strSkip, "x_b.txt")))

        Dim strStop = NewFolder("a.txt", "b.txt", "x_a.txt")
        ' Choice 4 ends the whole run at the first clash, so b.txt is never renamed and the count
        ' is 0.
        Assert.Equal("0 ファイルのリネームに成功しました。", RenameIn(f, strStop, ok, Choose(4), ok).Last())
        Assert.True(File.Exists(Path.Combine(strStop, "b.txt")))

        Dim strCase = NewFolder("a.txt")
        SelectFolder(f, strCase)
        ChoosePattern(f, "Upper")
        ' A change of case only (a.txt to A.txt) raises no clash dialog, just the two OK boxes,
        ' and one file named A.txt remains.
        Assert.Equal({"1 ファイルのリネームに成功しました。"}, WithDialogs(Sub() f.tsmiRename.PerformClick(), ok, ok).Skip(1))
        Assert.Equal({Path.Combine(strCase, "A.txt")}, Directory.GetFiles(strCase))
        f.Close()
    End Sub

End Class

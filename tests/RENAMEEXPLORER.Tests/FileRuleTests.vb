''' <summary>
''' Checks file helpers against real folders made by NewFolder: CopyFilesToDirectory copying and
''' then moving a file onto its own folder, CheckFolderCount counting folders and building their
''' list, and the conversion both ways between log file names and the texts shown for them. Each
''' test makes its own folder, so no test depends on another's files.
''' </summary>
Public Class FileRuleTests

    <Fact>
    Public Sub CopiesOntoTheirOwnFolderAreNumberedAndAMoveThereIsRefused()
        Dim strDir = NewFolder("a.txt")
        Dim strFile = Path.Combine(strDir, "a.txt")
        Assert.True(CopyFilesToDirectory({strFile}, strDir, False))
        Assert.True(CopyFilesToDirectory({strFile}, strDir, False))
        Assert.True(CopyFilesToDirectory({strFile}, strDir, False))
        ' Ordinal order puts "a.txt" first and the unnumbered copy name last, because '(' sorts
        ' before '～'; three copies give the plain copy name plus numbers 2 and 3.
        Assert.Equal({"a.txt", "コピー (2) ～ a.txt", "コピー (3) ～ a.txt", "コピー ～ a.txt"}, Directory.GetFiles(strDir).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s, StringComparer.Ordinal))

        Dim result As Boolean = True
        ' A move onto the same folder shows exactly one message box and returns False; result
        ' starts as True so the assertion proves the call set it.
        Assert.Equal({"移動できません。送り側と受け側のファイル名が同じです。"}, WithDialogs(Sub() result = CopyFilesToDirectory({strFile}, strDir, True)))
        Assert.False(result)
    End Sub

    <Fact>
    Public Sub FolderCountIncludesSubfoldersAndTheListStopsAtTheMaximum()
        Dim strDir = NewFolder()
        For i As Integer = 1 To 17
            Directory.CreateDirectory(Path.Combine(strDir, "d" & i.ToString("00")))
        Next
        Dim buf As String = strDir
        ' With subfolders off the count is 1 and buf is left as the folder itself; with them on it
        ' is 1 + 17 = 18.
        Assert.Equal(1, CheckFolderCount(buf, strDir, False))
        Assert.Equal(strDir, buf)
        Assert.Equal(18, CheckFolderCount(buf, strDir, True))
        ' The list is cut at 17 lines: the first shows "..." plus the folder's last part, and the
        ' last is "..."; splitting on carriage return leaves each following line starting with a
        ' line feed.
        Dim lines = buf.Split(Chr(13))
        Assert.Equal(17, lines.Length)
        Assert.Equal("..." & strDir.Substring(Path.GetDirectoryName(strDir).Length), lines(0))
        Assert.Equal(vbLf & "...", lines(16))
    End Sub

    <Fact>
    Public Sub LogNamesAndListTextsTurnIntoEachOther()
        ' Example: "20200102030405R" becomes "2020/01/02 03:04:05 R"; a ".dat" ending is dropped
        ' one way and added back the other.
        Assert.Equal("2020/01/02 03:04:05 R", GetTextFromFileName("20200102030405R"))
        Assert.Equal("2020/01/02 03:04:05 L", GetTextFromFileName("20200102030405L.dat"))
        Assert.Equal("20200102030405F.dat", GetFileNameFromText("2020/01/02 03:04:05 F"))
    End Sub

End Class

''' <summary>
''' UI tests that build the main window, click its menu items and answer any modal dialog through a
''' callback. They then check the list columns, the pattern menu, the splitter and the persisted
''' settings. Settings.Instance is shared static state that each test seeds or resets.
''' </summary>
Public Class WindowTests

    <Fact>
    Public Sub OptionsRebuildTheListAndTrimThePatternMenu()
        Dim f = NewMain(setup:=Sub()
                                   ' Seven saved patterns, p0 to p6, fill pattern slots 0 to 6.
                                   For i As Integer = 0 To 6
                                       SavePattern("p" & i, 1)
                                       Settings.Instance(i) = "p" & i
                                   Next
                               End Sub)
        Dim strDir = NewFolder("a.txt")
        WithDialogs(Sub() SelectFolder(f, strDir))
        Assert.Equal(9, f.cmsRenamePattern.Items.Count)

        WithDialogs(Sub() f.tsmiOption.PerformClick(),
            Sub(d)
                Dim dlg = CType(d, dlgOption)
                ' A count of 5 keeps p0 to p4 and drops p5 and p6 from the menu.
                dlg.udRenamePatternCount.Value = 5
                dlg.chkShowSize.Checked = False
                dlg.chkShowImageBox.Checked = True
                dlg.btnOK.PerformClick()
            End Sub)
        Assert.Equal({"名前", "1", "リネーム後の名前", "種類", "更新日時", "作成日時"}, f.FileList.Columns.Cast(Of ColumnHeader)().Select(Function(c) c.Text))
        Assert.Equal({"a.txt"}, Names(f.FileList))
        Assert.Equal({"p0", "p1", "p2", "p3", "p4", "", "リネーム設定(&S)"}, f.cmsRenamePattern.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
        ' Checking the image box option must expand the second panel.
        Assert.False(f.scView2.Panel2Collapsed)
        f.Close()
    End Sub

    <Fact>
    Public Sub HelpGoesToTheDesktopOpenerAndAboutShowsTheProduct()
        Dim f = NewMain()
        Dim strOpened As String = Path.Combine(NewFolder(), "opened")
        ' An empty result means no dialog appeared; the help address is written to the recorder
        ' file instead.
        Assert.Empty(WithDialogs(Sub() OpenWithRecorder(strOpened, Sub() f.tsmiHelp.PerformClick())))
        Assert.Equal("http://www.vendor.example/windows/RE/Help/Help.html", File.ReadAllText(strOpened).Trim())

        Dim seen = WithDialogs(Sub() f.tsmiAbout.PerformClick(),
            Sub(d)
                Assert.Equal("RENAMEEXPLORER", CType(d, dlgAbout).lblProductName.Text)
                Assert.NotNull(CType(d, dlgAbout).pbTitle.Image)
                CType(d, dlgAbout).btnOK.PerformClick()
            End Sub)
        Assert.Equal({"バージョン情報"}, seen)
        f.Close()
    End Sub

    <Fact>
    Public Sub ExitKeepsWindowSplitterAndPatternsForTheNextStart()
        Dim f = NewMain(setup:=Sub()
                                   SavePattern("p0", 1)
                                   SavePattern("p1", 1)
                                   Settings.Instance(0) = "p0"
                                   Settings.Instance(1) = "p1"
                               End Sub)
        ' Inserting item 1 at the front moves it, so the menu reads p1, p0 before exit saves that
        ' order.
        f.cmsRenamePattern.Items.Insert(0, f.cmsRenamePattern.Items(1))
        f.scView1.SplitterDistance = 300
        Settings.Instance.RenamePatternCount = 15
        f.tsmiExit.PerformClick()
        Assert.True(f.IsDisposed)

        ' Clearing the instance makes the next window reload what exit persisted.
        Settings.Instance = Nothing
        f = NewMain(keepData:=True)
        Assert.Equal(300, f.scView1.SplitterDistance)
        Assert.Equal(15, Settings.Instance.RenamePatternCount)
        Assert.Equal({"p1", "p0", "", "リネーム設定(&S)"}, f.cmsRenamePattern.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
        f.Close()

        ' Saving and reloading through the XML file proves the reordered slots survive on disk.
        Settings.SaveToXmlFile()
        Settings.Instance = Nothing
        Settings.LoadFromXmlFile()
        Assert.Equal({"p1", "p0"}, {Settings.Instance(0), Settings.Instance(1)})
    End Sub

End Class

''' <summary>
''' Drives a main form from NewMain through folder browsing: choosing a folder in the tree, typing
''' an extension filter, clicking column headers and the check column, and moving the focus for the
''' image preview. Assertions read cells by index: 1 is the check flag, 2 is the new name, and 3
''' onward are the Settings columns, so any change to the ListViewEX or ListViewItemEX order must be
''' carried here. Steps that may raise message boxes run inside WithDialogs. Each test closes its
''' form at the end.
''' </summary>
Public Class BrowseTests

    <Fact>
    Public Sub SelectingAFolderListsItsFilesWithTheOptionColumns()
        Dim f = NewMain()
        Dim strDir = NewFolder("b.txt", "a.jpg")
        Directory.CreateDirectory(Path.Combine(strDir, "sub"))
        Dim node As TreeNode = Nothing
        WithDialogs(Sub() node = SelectFolder(f, strDir))

        ' Default Settings show size, type, update time and creation time, but not image size or
        ' take time.
        Assert.Equal({"名前", "1", "リネーム後の名前", "サイズ", "種類", "更新日時", "作成日時"}, f.FileList.Columns.Cast(Of ColumnHeader)().Select(Function(c) c.Text))
        ' Rows are listed by name, so a.jpg comes before b.txt.
        Assert.Equal({"a.jpg", "b.txt"}, Names(f.FileList))
        Assert.Equal({"1", "1"}, Names(f.FileList, 1))
        ' Row 0 is a.jpg. A file this small shows "1 KB", and its type column holds the shell's
        ' type name.
        Assert.Equal({"1 KB", "JPG ファイル"}, {f.FileList.Items(0).SubItems(3).Text, f.FileList.Items(0).SubItems(4).Text})
        ' Expanding the node puts the subfolder "sub" as its first child.
        node.Expand()
        Assert.Equal("sub", node.Nodes(0).Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub FilterKeepsTheFilesWhoseExtensionHoldsTheText()
        Dim f = NewMain()
        ' At start the filter box is 120 wide and the root node is selected.
        Assert.Equal(120, f.tstxtFilter.Bounds.Width)
        Assert.Same(f.tvFolder.Nodes(0), f.tvFolder.SelectedNode)
        ' Typing a filter before any folder is chosen, with only the root selected, must not
        ' throw.
        WithDialogs(Sub() f.tstxtFilter.Text = "jp")
        Dim strDir = NewFolder("a.jpg", "b.JPEG", "c.txt")
        WithDialogs(Sub() SelectFolder(f, strDir))
        WithDialogs(Sub() f.tstxtFilter.Text = "jp")
        ' "jp" matches both .jpg and .JPEG, so the match ignores case. c.txt drops out.
        Assert.Equal({"a.jpg", "b.JPEG"}, Names(f.FileList))
        ' A filter of a single space keeps all three files.
        WithDialogs(Sub() f.tstxtFilter.Text = " ")
        Assert.Equal(3, f.FileList.Items.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub ColumnClicksSortAndFlipTheCheckFlags()
        Dim f = NewMain()
        ' The pattern "連番" must also be in the rename menu, at index 0, for new names to be
        ' filled.
        SavePattern("連番", 0, {"1", "1", "1"})
        f.cmsRenamePattern.Items.Insert(0, New ToolStripMenuItem("連番"))
        Dim strDir = NewFolder()
        ' Sizes are 10240, 9001 and 100 bytes, so the size column reads 10, 9 and 1 KB in Integer
        ' mode.
        File.WriteAllBytes(Path.Combine(strDir, "a.txt"), New Byte(10239) {})
        File.WriteAllBytes(Path.Combine(strDir, "b.txt"), New Byte(9000) {})
        File.WriteAllBytes(Path.Combine(strDir, "c.txt"), New Byte(99) {})
        File.SetLastWriteTime(Path.Combine(strDir, "a.txt"), New Date(2020, 1, 2))
        File.SetLastWriteTime(Path.Combine(strDir, "b.txt"), New Date(2019, 12, 31))
        SelectFolder(f, strDir)
        Dim lv = f.FileList

        Raise(lv, "OnColumnClick", New ColumnClickEventArgs(3))
        ' Ascending by size gives c (1), b (9), a (10). The new names are numbered in the order
        ' the rows now show.
        Assert.Equal({"c.txt", "b.txt", "a.txt"}, Names(lv))
        Assert.Equal({"1.txt", "2.txt", "3.txt"}, Names(lv, 2))
        Raise(lv, "OnColumnClick", New ColumnClickEventArgs(3))
        Assert.Equal({"a.txt", "b.txt", "c.txt"}, Names(lv))
        ' Column 5 is the update time. b (2019-12-31) comes before a (2020-01-02), and c, written
        ' now, comes last.
        Raise(lv, "OnColumnClick", New ColumnClickEventArgs(5))
        Assert.Equal({"b.txt", "a.txt", "c.txt"}, Names(lv))

        ' Header 1 does not sort. It flips every check flag from "1" to "0".
        Raise(lv, "OnColumnClick", New ColumnClickEventArgs(1))
        Assert.Equal({"0", "0", "0"}, Names(lv, 1))
        Dim cell As Rectangle = lv.Items(1).SubItems(1).Bounds
        ' A left mouse-up 2 pixels inside row 1's check cell toggles only that row's flag.
        Raise(lv, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, cell.X + 2, cell.Y + 2, 0))
        Assert.Equal({"0", "1", "0"}, Names(lv, 1))
        ' Unchecked rows lose their new name, and the one checked row is numbered 1.txt.
        Assert.Equal({"", "1.txt", ""}, Names(lv, 2))
        f.Close()
    End Sub

    <Fact>
    Public Sub PreviewShowsTheFocusedImageAndZoomsWhenItIsLarger()
        Dim f = NewMain(setup:=Sub() Settings.Instance.ShowImageBox = True)
        Dim strDir = NewFolder("a.txt")
        Using bmp As New Bitmap(60, 40)
            bmp.Save(Path.Combine(strDir, "b.png"), Imaging.ImageFormat.Png)
        End Using
        WithDialogs(Sub() SelectFolder(f, strDir))
        f.FileList.Items(1).Focused = True
        f.FileList.Items(1).Selected = True
        ' Focusing the 60x40 png shows it at full size and hides the label.
        Assert.Equal(New Size(60, 40), f.pbImage.Image.Size)
        Assert.False(f.lblImage.Visible)

        ' A splitter distance of 40 is narrower than the 60-pixel image, so it zooms. At 300 the
        ' image is centred.
        f.scView1.SplitterDistance = 40
        Assert.Equal(PictureBoxSizeMode.Zoom, f.pbImage.SizeMode)
        f.scView1.SplitterDistance = 300
        Assert.Equal(PictureBoxSizeMode.CenterImage, f.pbImage.SizeMode)

        f.FileList.Items(0).Focused = True
        f.FileList.Items(0).Selected = True
        ' Focusing a.txt, which is not an image, clears the picture and shows the label again.
        Assert.True(f.lblImage.Visible)
        Assert.Null(f.pbImage.Image)
        f.Close()
    End Sub

End Class

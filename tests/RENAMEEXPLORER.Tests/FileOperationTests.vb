Imports System.ComponentModel
Imports System.Reflection

Public Class FileOperationTests

    ''' <summary>
    ''' Leaves only the named row selected and focused. First throws if no row has that text.
    ''' </summary>
    Private Shared Sub SelectRow(ByVal f As TestMain, ByVal strName As String)
        For Each item As ListViewItem In f.FileList.Items
            item.Selected = (item.Text = strName)
        Next
        f.FileList.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = strName).Focused = True
    End Sub

    ''' <summary>
    ''' Drops the selected rows on a folder node as the mouse would after lvFile_ItemDrag, with Ctrl
    ''' held when copying: as in Mono's X11 drag, KeyState is 0 and Ctrl shows only in Mono's
    ''' keyboard state. DoDragDrop itself waits for a real mouse, so the dragged rows are handed
    ''' in as lvFile_ItemDrag keeps them.
    ''' </summary>
    Private Shared Sub DropOn(ByVal f As TestMain, ByVal node As TreeNode, ByVal copy As Boolean)
        Dim rows = f.FileList.SelectedItems.Cast(Of ListViewItemEX)().ToArray()
        ' DragDropData is set by name through reflection, so renaming that private field in
        ' frmMain breaks this helper.
        GetType(frmMain).GetField("DragDropData", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, rows)
        Dim pt As Point = f.tvFolder.PointToScreen(New Point(node.Bounds.X + 2, node.Bounds.Y + 2))
        ' key_state_table is reached through Mono's XplatUIX11 Keyboard. A high bit of 0x80 marks
        ' Ctrl as held.
        Dim keyboard = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
        Dim keyStates = CType(keyboard.GetType().GetField("key_state_table", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(keyboard), Byte())
        keyStates(Keys.ControlKey) = If(copy, CByte(&H80), CByte(0))
        ' The data object carries only the first row. The allowed effect is All, so OnDragOver
        ' chooses copy or move from the Ctrl state.
        Dim e As New DragEventArgs(New DataObject(rows(0)), 0, pt.X, pt.Y, DragDropEffects.All, DragDropEffects.None)
        Raise(f.tvFolder, "OnDragOver", e)
        Raise(f.tvFolder, "OnDragDrop", e)
        ' Ctrl is released after the drop so later steps do not see it held.
        keyStates(Keys.ControlKey) = 0
    End Sub

    ''' <summary>
    ''' Renames a folder node as the user would: the rename menu item, the new text, Enter.
    ''' </summary>
    Private Shared Sub EditLabel(ByVal f As TestMain, ByVal node As TreeNode, ByVal strLabel As String)
        f.cmsiFolderChangeName.PerformClick()
        ' Where the menu item does not start editing, as on the root node, nothing is typed.
        If Not node.IsEditing Then Return
        ' The text goes into TreeView's private edit_text_box. EndEdit(False) then commits it as
        ' Enter would.
        CType(GetType(TreeView).GetField("edit_text_box", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f.tvFolder), TextBox).Text = strLabel
        node.EndEdit(False)
    End Sub

    <Fact>
    Public Sub CutCopyPasteDragDeleteRenameOpenPropertiesAndReload()
        Dim f = NewMain(setup:=Sub()
                                   ' Pattern "P" is saved and set as Settings entry 0 before the
                                   ' form is built.
                                   SavePattern("P", 1)
                                   Settings.Instance(0) = "P"
                               End Sub)
        Dim strRoot = NewFolder()
        Dim strA = Path.Combine(strRoot, "A")
        Dim strB = Path.Combine(strRoot, "B")
        Directory.CreateDirectory(strB)
        Directory.CreateDirectory(strA)
        For Each strName In {"a.txt", "b.txt", "c.txt", "d.txt"}
            File.WriteAllText(Path.Combine(strA, strName), strName)
        Next
        Dim ok = Reply(DialogResult.OK)
        WithDialogs(Sub() SelectFolder(f, strA))

        WithDialogs(Sub()
                        SelectRow(f, "a.txt")
                        f.tsmiCopy.PerformClick()
                        ' After Copy, only the copied row turns gray.
                        Assert.Equal({Color.Gray, Color.Black}, {f.FileList.Items(0).ForeColor, f.FileList.Items(1).ForeColor})
                        f.tsmiPaste.PerformClick()
                        Assert.True(File.Exists(Path.Combine(strA, "コピー ～ a.txt")))
                        ' Pasting into the same folder makes a "コピー ～ " copy, and the source row
                        ' stays gray.
                        Assert.Equal(Color.Gray, f.FileList.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "a.txt").ForeColor)

                        SelectRow(f, "b.txt")
                        f.tsmiCut.PerformClick()
                        ' Cut marks the row silver.
                        Assert.Equal(Color.Silver, f.FileList.FocusedItem.ForeColor)
                        SelectFolder(f, strB)
                        f.tsmiPaste.PerformClick()
                        Assert.Equal({"b.txt"}, Names(f.FileList))
                        ' Pasting a cut file moves it to B and empties the clipboard.
                        Assert.Null(Clipboard.GetDataObject())

                        ' Each drop first reselects A and looks up B among A's siblings afresh.
                        Dim NodeB = Function() SelectFolder(f, strA).Parent.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "B")
                        Dim nodeTarget = NodeB()
                        SelectRow(f, "c.txt")
                        ' A drop with Ctrl held copies, so c.txt stays in A.
                        DropOn(f, nodeTarget, True)
                        Assert.True(File.Exists(Path.Combine(strA, "c.txt")))
                        Assert.True(File.Exists(Path.Combine(strB, "c.txt")))
                        nodeTarget = NodeB()
                        SelectRow(f, "d.txt")
                        ' A drop without Ctrl moves, so d.txt leaves A.
                        DropOn(f, nodeTarget, False)
                        Assert.False(File.Exists(Path.Combine(strA, "d.txt")))
                        Assert.Equal({"b.txt", "c.txt", "d.txt"}, Names(f.FileList))
                        Dim flags = Names(f.FileList, 1)
                        ' A mouse-up at x = -20 lies left of every cell, so no flag changes.
                        Raise(f.FileList, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, -20, 10, 0))
                        Assert.Equal(flags, Names(f.FileList, 1))
                    End Sub)

        SelectFolder(f, strA)
        SelectRow(f, "コピー ～ a.txt")
        Dim seen = WithDialogs(Sub() f.cmsiFileDelete.PerformClick(), ok)
        Assert.Equal({"'コピー ～ a.txt' を削除します。"}, seen)
        ' A now holds only a.txt and c.txt, because b.txt and d.txt were moved to B.
        Assert.Equal({"a.txt", "c.txt"}, Directory.GetFiles(strA).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s))

        seen = WithDialogs(Sub()
                               ' Row 0 is a.txt. " " is rejected silently, "x/y" shows the
                               ' bad-character message, and "c.txt" shows the already-exists
                               ' message. Only "e.txt" renames the file.
                               For Each strLabel In {" ", "x/y", "c.txt", "e.txt"}
                                   Raise(f.FileList, "OnAfterLabelEdit", New LabelEditEventArgs(0, strLabel))
                               Next
                           End Sub)
        Assert.Equal({"入力したファイル名には使用できない文字が含まれています。", "入力したファイル名は既に存在します。"}, seen)
        Assert.Equal({"c.txt", "e.txt"}, Directory.GetFiles(strA).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s))

        File.WriteAllText(Path.Combine(strA, "new.txt"), "n")
        ' F5 on the list reloads it from disk, so new.txt appears.
        Raise(f.FileList, "OnKeyUp", New KeyEventArgs(Keys.F5))
        Assert.Contains("new.txt", Names(f.FileList))

        SelectRow(f, "e.txt")
        Dim strOpened As String = Path.Combine(strRoot, "opened")
        ' The path handed to the opener is recorded, which shows the focused row's full path is
        ' passed.
        OpenWithRecorder(strOpened, Sub() f.cmsiOpen.PerformClick())
        Assert.Equal(Path.Combine(strA, "e.txt"), File.ReadAllText(strOpened).Trim())
        Dim strPath As String = Environment.GetEnvironmentVariable("PATH")
        ' With PATH pointing at strRoot the opener cannot be found, and Open shows exactly one
        ' message instead.
        Environment.SetEnvironmentVariable("PATH", strRoot)
        Try
            Assert.Single(WithDialogs(Sub() f.cmsiOpen.PerformClick()))
        Finally
            Environment.SetEnvironmentVariable("PATH", strPath)
        End Try

        seen = WithDialogs(Sub() f.cmsiFileProperty.PerformClick(),
            Sub(d)
                ' The first label of the properties dialog starts with the name line.
                Assert.StartsWith("名前 : e.txt", d.Controls.OfType(Of Label)().First().Text)
                d.Close()
            End Sub)
        Assert.Equal({"プロパティ"}, seen)
        f.Close()
    End Sub

    <Fact>
    Public Sub FolderMenuReloadsRenamesDeletesAndShowsPropertiesButGuardsProtectedFolders()
        Dim f = NewMain(setup:=Sub()
                                   SavePattern("P", 1)
                                   Settings.Instance(0) = "P"
                               End Sub)
        Dim strRoot = NewFolder()
        Directory.CreateDirectory(Path.Combine(strRoot, "0"))
        Directory.CreateDirectory(Path.Combine(strRoot, "A", "inner"))
        File.WriteAllText(Path.Combine(strRoot, "A", "f.txt"), "f")
        Directory.CreateDirectory(Path.Combine(strRoot, "B"))
        Dim ok = Reply(DialogResult.OK)
        Dim opening = Sub()
                          ' Delete is disabled first, so only the Opening handler can enable it
                          ' again.
                          f.cmsiFolderDelete.Enabled = False
                          Raise(f.cmsFolder, "OnOpening", New CancelEventArgs())
                      End Sub

        Dim strDesktop = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Directory.CreateDirectory(Path.Combine(strDesktop, "inner"))
        ' The test root's parent and grandparent and the Desktop itself keep Delete disabled. A
        ' folder inside the Desktop allows it.
        For Each strProtected In {Path.GetDirectoryName(strRoot), strDesktop, Path.GetDirectoryName(Path.GetDirectoryName(strRoot))}
            WithDialogs(Sub() SelectFolder(f, strProtected))
            opening()
            Assert.False(f.cmsiFolderDelete.Enabled, strProtected)
        Next
        WithDialogs(Sub() SelectFolder(f, Path.Combine(strDesktop, "inner")))
        opening()
        Assert.True(f.cmsiFolderDelete.Enabled)
        WithDialogs(Sub() f.tvFolder.SelectedNode = f.tvFolder.Nodes(0))
        opening()
        ' The root node cannot be renamed, and EditLabel does not start editing it.
        Assert.False(f.cmsiFolderChangeName.Enabled)
        EditLabel(f, f.tvFolder.Nodes(0), "x")
        Assert.False(f.tvFolder.Nodes(0).IsEditing)

        Dim node = SelectFolder(f, Path.Combine(strRoot, "A"))
        opening()
        Assert.True(f.cmsiFolderDelete.Enabled AndAlso f.cmsiFolderChangeName.Enabled)
        Directory.CreateDirectory(Path.Combine(strRoot, "C"))
        ' Reload picks up the new folder C, keeps A selected and lists siblings by name.
        f.cmsiFolderReload.PerformClick()
        Assert.Equal("A", f.tvFolder.SelectedNode.Text)
        Assert.Equal({"0", "A", "B", "C"}, f.tvFolder.SelectedNode.Parent.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))

        Dim seen = WithDialogs(Sub()
                                   node = f.tvFolder.SelectedNode
                                   node.Expand()
                                   ' "" is rejected silently, "x/y" and "B" show messages, and
                                   ' only "D" renames the folder.
                                   For Each strLabel In {"", "x/y", "B", "D"}
                                       EditLabel(f, node, strLabel)
                                   Next
                               End Sub)
        Assert.Equal({"入力したフォルダ名には使用できない文字が含まれています。", "入力したフォルダ名は既に存在します。"}, seen)
        Assert.True(Directory.Exists(Path.Combine(strRoot, "D", "inner")))
        ' The rename rewrites the paths in the node's Tag, in its child node's Tag and in the file
        ' list rows.
        Assert.Equal(Path.Combine(strRoot, "D"), CType(node.Tag, ShellItem).Path)
        Assert.Equal(Path.Combine(strRoot, "D", "inner"), CType(node.Nodes(0).Tag, ShellItem).Path)
        Assert.Equal(Path.Combine(strRoot, "D", "f.txt"), CType(f.FileList.Items(0), ListViewItemEX).Path)

        seen = WithDialogs(Sub() f.cmsiFolderProperty.PerformClick())
        Assert.Equal({"プロパティ"}, seen)
        seen = WithDialogs(Sub() f.cmsiFolderDelete.PerformClick(), ok)
        Assert.Equal({"'D' を削除します。"}, seen)
        Assert.False(Directory.Exists(Path.Combine(strRoot, "D")))
        ' Deleting removes both the folder and its node from the tree.
        Assert.DoesNotContain(node, f.tvFolder.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)()))
        f.Close()
    End Sub

End Class

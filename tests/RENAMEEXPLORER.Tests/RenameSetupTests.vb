''' <summary>
''' Drives dlgRenameSetup from the main window's menu: building patterns in all three categories,
''' saving, loading, overwriting and deleting them, then checking what persists. One long answer
''' works the dialog, while the replies after it answer, in order, the boxes it raises; the expected
''' list of texts follows that same order. Afterwards the pattern menu, the pattern files, Settings
''' and the file list's new names are checked.
''' </summary>
Public Class RenameSetupTests

    Private Shared Function Steps1(ByVal d As dlgRenameSetup) As ucRenameCategory1()
        ' Step controls are ordered by their index label so that element 0 is the first step
        ' whatever the panel's control order.
        Return d.pnlCategory1.Controls.OfType(Of ucRenameCategory1)().OrderBy(Function(u) u.lblIndex.Text).ToArray()
    End Function

    Private Shared Function Steps2(ByVal d As dlgRenameSetup) As ucRenameCategory2()
        Return d.pnlCategory2.Controls.OfType(Of ucRenameCategory2)().OrderBy(Function(u) u.lblIndex.Text).ToArray()
    End Function

    Private Shared Function Steps3(ByVal d As dlgRenameSetup) As ucRenameCategory3()
        Return d.pnlCategory3.Controls.OfType(Of ucRenameCategory3)().OrderBy(Function(u) u.lblIndex.Text).ToArray()
    End Function

    ''' <summary>
    ''' An answer for dlgInput: tries each name in turn, as a user would after an error.
    ''' </summary>
    Private Shared Function TypeNames(ParamArray strNames() As String) As Action(Of Form)
        ' A rejected name leaves dlgInput open, so every name is typed into the same dialog; the
        ' box each rejection raises is answered by the next reply in the queue.
        Return Sub(d)
                   For Each strName As String In strNames
                       CType(d, dlgInput).txtInput.Text = strName
                       CType(d, dlgInput).btnOK.PerformClick()
                   Next
               End Sub
    End Function

    <Fact>
    Public Sub SetupSavesLoadsOverwritesDeletesAndPutsTheChoiceAtTheMenuTop()
        Dim f = NewMain()
        WithDialogs(Sub() SelectFolder(f, NewFolder("photo.txt")))
        Dim ok = Reply(DialogResult.OK)
        Dim seen = WithDialogs(Sub() f.tsmiRenameSetup.PerformClick(),
            Sub(d)
                Dim dlg = CType(d, dlgRenameSetup)
                ' With no pattern saved, Cancel asks for confirmation; answering it with Cancel
                ' keeps the setup dialog open.
                dlg.btnCancel.PerformClick()
                Assert.True(dlg.Visible)
                Dim s1 = Steps1(dlg)
                s1(0).cbRenameKind.SelectedIndex = 5
                ' A "/" in the text turns the sample red; "A", then 3 and 7 on the counting step,
                ' with extension choice 1, give "A007.TXT" for photo.txt.
                s1(0).txtSubKind.Text = "A/"
                Assert.Equal(Color.Red, dlg.txtRenameSample.ForeColor)
                s1(0).txtSubKind.Text = "A"
                s1(1).cbRenameKind.SelectedIndex = 1
                s1(1).udSubKind1.Value = 3
                s1(1).udSubKind2.Value = 7
                dlg.cbChangeExtension.SelectedIndex = 1
                Assert.Equal("photo.txt → A007.TXT", dlg.txtRenameSample.Text)
                ' Save asks for a name: "" and "A/B" are each refused with a box before "AB" is
                ' saved and selected in the list.
                dlg.btnPatternSave.PerformClick()
                Assert.Equal("AB", dlg.lbRenamePattern.Text)

                dlg.btnPatternNew.PerformClick()
                ' New resets the steps, so the first step is back at kind 0.
                Assert.Equal(0, s1(0).cbRenameKind.SelectedIndex)
                dlg.cbRenameCategory.SelectedIndex = 1
                Dim s2 = Steps2(dlg)
                s2(0).cbRenameKind.SelectedIndex = 4
                s2(0).cbSubKind2.SelectedIndex = 5
                s2(1).cbRenameKind.SelectedIndex = 1
                s2(1).cbSubKind1.SelectedIndex = 1
                s2(1).txtSubKind2.Text = "_"
                dlg.btnPatternSave.PerformClick()
                Assert.Equal("photo_.TXT", dlg.txtRenameSample.Text.Split(" "c).Last())

                dlg.btnPatternNew.PerformClick()
                dlg.cbRenameCategory.SelectedIndex = 2
                Steps3(dlg)(0).cbRenameKind.Text = "AB"
                ' Pressing New again discards the unsaved chain without any box: category and
                ' first step return to 0.
                dlg.btnPatternNew.PerformClick()
                Assert.Equal({0, 0}, {dlg.cbRenameCategory.SelectedIndex, Steps3(dlg)(0).cbRenameKind.SelectedIndex})
                dlg.cbRenameCategory.SelectedIndex = 2
                Steps3(dlg)(0).cbRenameKind.Text = "AB"
                Steps3(dlg)(1).cbRenameKind.Text = "Conv"
                ' The chain runs AB and then Conv, so Conv's "_" is appended after "A007".
                Assert.Equal("photo.txt → A007_.TXT", dlg.txtRenameSample.Text)
                dlg.btnPatternSave.PerformClick()

                ' Setting the list text loads that pattern back into the step controls with the
                ' values saved above.
                dlg.lbRenamePattern.Text = "Conv"
                Assert.Equal({5, 1}, Steps2(dlg).Take(2).Select(Function(u) If(u.cbSubKind2.Visible, u.cbSubKind2.SelectedIndex, u.cbSubKind1.SelectedIndex)))
                dlg.lbRenamePattern.Text = "AB"
                Assert.Equal({"5", "1"}, Steps1(dlg).Take(2).Select(Function(u) u.cbRenameKind.SelectedIndex.ToString()))
                Assert.Equal({"A", "3", "7"}, {s1(0).txtSubKind.Text, s1(1).udSubKind1.Value.ToString(), s1(1).udSubKind2.Value.ToString()})
                Assert.True(s1(1).lblSubKind2.Visible AndAlso s1(1).udSubKind2.Visible)
                ' Saving while AB is loaded asks to overwrite AB instead of asking for a name.
                s1(0).txtSubKind.Text = "B"
                dlg.btnPatternSave.PerformClick()
                Steps3(dlg)(2).cbRenameKind.Text = "AB"
                ' The unsaved third step is dropped when Chain is loaded; its saved third step
                ' reads "（なし）".
                dlg.lbRenamePattern.Text = "Chain"
                Assert.Equal({"AB", "Conv", "（なし）"}, Steps3(dlg).Take(3).Select(Function(u) u.cbRenameKind.Text))
                ' Delete asks for confirmation and removes Chain; saving the still-loaded chain as
                ' "Conv" then asks to overwrite, and Conv stays listed once in both lists.
                dlg.btnPatternDelete.PerformClick()
                Assert.False(dlg.lbRenamePattern.Items.Contains("Chain"))
                dlg.btnPatternSave.PerformClick()
                Assert.Equal(1, dlg.lbRenamePattern.Items.Cast(Of String)().Count(Function(s) s = "Conv"))
                Assert.Equal(1, Steps3(dlg)(0).cbRenameKind.Items.Cast(Of String)().Count(Function(s) s = "Conv"))

                ' AB, now starting with "B", is chosen with subfolder choice 1 and OK closes the
                ' dialog.
                dlg.lbRenamePattern.Text = "AB"
                dlg.cbRenameSubFolder.SelectedIndex = 1
                dlg.btnOK.PerformClick()
            End Sub,
            Reply(DialogResult.Cancel), TypeNames("", "A/B", "AB"), ok, ok, ok,
            TypeNames("Conv"), ok,
            TypeNames("Chain"), ok,
            ok, ok, TypeNames("Conv"), ok, ok)
        Assert.Equal({"リネーム設定", "リネームパターンがありません。このまま終了してよろしいですか？", "保存", "入力されていません。", "入力したリネームパターン名には使用できない文字が含まれています。", "保存しました。",
                      "保存", "保存しました。", "保存", "保存しました。", "AB に上書きし保存します。よろしいですか？", "Chain を削除します。",
                      "保存", "Conv は既に存在します。上書きしますか？", "保存しました。"}, seen)
        ' AB, chosen at OK, heads the menu; the separator and the setup entry come last.
        Assert.Equal({"AB", "Conv", "Chain", "", "リネーム設定(&S)"}, f.cmsRenamePattern.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
        Assert.False(File.Exists(RenamePattern.GetRenamePatternPath("Chain.dat")))
        RenamePattern.LoadFromBinaryFile("AB.dat")
        Assert.Equal("B", RenamePattern.Instance.RenameKindSubKind1(0))
        ' The dialog's extension and subfolder choices are stored in Settings, and the list's new
        ' names use AB: "B007.TXT".
        Assert.Equal({1, 1}, {Settings.Instance.ChangeExtensionIndex, Settings.Instance.RenameSubFolderIndex})
        Assert.Equal({"B007.TXT"}, Names(f.FileList, 2))
        f.Close()
    End Sub

End Class

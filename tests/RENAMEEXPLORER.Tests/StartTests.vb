''' <summary>
''' Starts frmMain with Application.Run and no pattern folder, so the licence key dialog opens. The
''' answer presses OK with an empty key and with a wrong one, each refused by a message box while
''' the dialog stays open, and then cancels. The window ends disposed and no key is stored.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub KeyDialogRefusesEmptyAndWrongKeysAndCancelClosesTheProgram()
        ' The first window resets data and deletes the pattern folder; the plain frmMain created
        ' next keeps its Shown handling, which TestMain disables.
        NewMain(setup:=Sub() Directory.Delete(RenamePattern.GetRenamePatternPath(""))).Close()
        Dim f As New frmMain()
        Dim seen = WithDialogs(Sub() Application.Run(f),
            Sub(d)
                Dim dlg = CType(d, dlgLicenceKey)
                ' The user ID is filled in from Settings before anything is typed.
                Assert.Equal(Settings.Instance.UserID, dlg.txtUserID.Text)
                dlg.btnOK.PerformClick()
                dlg.txtUserKey.Text = "ABCDEFGHIJKL"
                dlg.btnOK.PerformClick()
                Assert.True(dlg.Visible)
                dlg.btnCancel.PerformClick()
            End Sub,
            Reply(DialogResult.OK), Reply(DialogResult.OK))
        Assert.Equal({"ライセンスキーの入力", "ライセンスキーが正しくありません。", "ライセンスキーが正しくありません。"}, seen)
        Assert.True(f.IsDisposed)
        Assert.Equal("", Settings.Instance.UserKey)
    End Sub

End Class

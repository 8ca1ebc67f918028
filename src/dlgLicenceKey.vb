''' <summary>
''' Asks for the licence key when KeyModule.KeyCheck fails at start. The dialog closes with OK only
''' when the entered key passes KeyCheck; Cancel closes the main form.
''' </summary>
Public Class dlgLicenceKey

    Private Sub dlgLicenceKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtUserID.Text = Settings.Instance.UserID
    End Sub

    ''' <summary>
    ''' OK ボタンクリック
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Settings.Instance.UserKey = Me.txtUserKey.Text

        If KeyModule.KeyCheck("U") = False Then
            MessageBox.Show("ライセンスキーが正しくありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' キャンセル ボタンクリック
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class

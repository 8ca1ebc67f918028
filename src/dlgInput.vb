''' <summary>
''' Text-entry dialog for a name that must be usable as a file name: the constructor sets the
''' caption and initial text, OK closes only for non-empty text without invalid file-name
''' characters, and both buttons set DialogResult before closing.
''' </summary>
Public Class dlgInput

    Public Sub New(ByVal strTitle As String, ByVal strInput As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Text = strTitle
        Me.txtInput.Text = strInput

    End Sub

    ''' <summary>
    ''' OK ボタンクリック
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' 入力チェック
        If Me.txtInput.Text = "" Then
            MessageBox.Show("入力されていません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' GetInvalidFileNameChars includes the path separators, so the entry must be a single
        ' file-name segment.
        If Me.txtInput.Text.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) >= 0 Then
            MessageBox.Show("入力したリネームパターン名には使用できない文字が含まれています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' On a failed check the dialog stays open; here DialogResult tells the caller the entry
        ' was accepted.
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

	''' <summary>
	''' 入力カーソル取得時
	''' </summary>
	Private Sub txtInput_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInput.Enter

		' Selecting everything on entry lets typing replace the initial value at once.
		Me.txtInput.Select(0, txtInput.Text.Length)

	End Sub

    ''' <summary>
    ''' 入力チェック後
    ''' </summary>
    Private Sub txtInput_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInput.Validated

        ' Runs once focus leaves the box and validation has passed, dropping surrounding spaces
        ' from the entry.
        Me.txtInput.Text = txtInput.Text.Trim()

    End Sub

End Class

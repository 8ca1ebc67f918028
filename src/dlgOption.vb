Option Explicit On
Option Strict On
''' <summary>
''' Option dialog that edits Settings.Instance; changes reach the settings and the binary file only
''' through OK.
''' </summary>
Public Class dlgOption

#Region " ウィンドウイベント(Public) "

    '==============================================================================================================================
    ' Name   : dlgOption_Load
    ' Explain: フォームロード処理
    ' Input  : ByVal sender As System.Object, ByVal e As System.EventArgs
    ' Output : なし
    ' History: 12.05.27  New
    '==============================================================================================================================
    Private Sub dlgOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '◆1 : オプション設定表示処理
        Me.udRenamePatternCount.Value = Settings.Instance.RenamePatternCount
        ' The pattern count set above must lie in 5 to 20 (the control's bounds), or assigning
        ' Value throws.
        Me.chkShowImageBox.Checked = Settings.Instance.ShowImageBox
        Me.chkShowSize.Checked = Settings.Instance.ShowSize
        ' The category check box maps to ShowType; keep this pairing matched with the one in
        ' btnOK_Click.
        Me.chkShowCategory.Checked = Settings.Instance.ShowType
        Me.chkShowImageSize.Checked = Settings.Instance.ShowImageSize
        Me.chkShowTakeTime.Checked = Settings.Instance.ShowTakeTime
        Me.chkShowUpdateTime.Checked = Settings.Instance.ShowUpdateTime
        Me.chkShowCreateTime.Checked = Settings.Instance.ShowCreateTime
    End Sub
    '==============================================================================================================================
    ' Name   : dlgOption_FormClosed
    ' Explain: フォームクローズ処理
    ' Input  : ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs
    ' Output : なし
    ' History: 12.05.27  New
    '==============================================================================================================================
    Private Sub dlgOption_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        '◆1 : Dispose処理
        Me.Dispose()
    End Sub
    '==============================================================================================================================
    ' Name   : btnOK_Click
    ' Explain: OKボタンクリック処理
    ' Input  : ByVal sender As System.Object, ByVal e As System.EventArgs
    ' Output : なし
    ' History: 12.05.27  New
    '==============================================================================================================================
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        '◆1 : オプション設定保存処理
        Settings.Instance.RenamePatternCount = CInt(Me.udRenamePatternCount.Value)
        ' The control limits the count to whole numbers 5 to 20, so the CInt above loses nothing.
        Settings.Instance.ShowImageBox = Me.chkShowImageBox.Checked
        Settings.Instance.ShowSize = Me.chkShowSize.Checked
        Settings.Instance.ShowType = Me.chkShowCategory.Checked
        Settings.Instance.ShowImageSize = Me.chkShowImageSize.Checked
        Settings.Instance.ShowTakeTime = Me.chkShowTakeTime.Checked
        Settings.Instance.ShowUpdateTime = Me.chkShowUpdateTime.Checked
        Settings.Instance.ShowCreateTime = Me.chkShowCreateTime.Checked

        '◆2 : 設定保存処理
        Settings.SaveToBinaryFile()

        ' --- 正常終了 ---
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        ' FormClosed disposes this form, so callers must read Settings.Instance, not these
        ' controls, after the dialog closes.
        Me.Close()
    End Sub
    '==============================================================================================================================
    ' Name   : btnCancel_Click
    ' Explain: キャンセルボタンクリック処理
    ' Input  : ByVal sender As System.Object, ByVal e As System.EventArgs
    ' Output : なし
    ' History: 12.05.27  New
    '==============================================================================================================================
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' --- 正常終了 ---
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        ' Settings.Instance is left untouched here, so nothing chosen in the dialog is kept or
        ' saved.
        Me.Close()
    End Sub

#End Region

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgFolderClassification
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblFolderClassification1 = New System.Windows.Forms.Label
        Me.lblFolderClassification2 = New System.Windows.Forms.Label
        Me.lbFolderClassification = New System.Windows.Forms.ListBox
        Me.pnlFolderClassification1 = New System.Windows.Forms.Panel
        Me.lblFileNameCaption = New System.Windows.Forms.Label
        Me.lblFileName2 = New System.Windows.Forms.Label
        Me.udFileName2 = New System.Windows.Forms.NumericUpDown
        Me.udFileName1 = New System.Windows.Forms.NumericUpDown
        Me.lblFileName1 = New System.Windows.Forms.Label
        Me.pnlFolderClassification2 = New System.Windows.Forms.Panel
        Me.cbDateTime = New System.Windows.Forms.ComboBox
        Me.lblDateTimeCaption = New System.Windows.Forms.Label
        Me.pnlFolderClassification3 = New System.Windows.Forms.Panel
        Me.lblExtensionCaption = New System.Windows.Forms.Label
        Me.chkSubFolder = New System.Windows.Forms.CheckBox
        Me.pbInfo = New System.Windows.Forms.ProgressBar
        Me.lblInfo = New System.Windows.Forms.Label
        Me.pnlFolderClassification1.SuspendLayout()
        CType(Me.udFileName2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udFileName1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFolderClassification2.SuspendLayout()
        Me.pnlFolderClassification3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(328, 296)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(424, 296)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 24)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "キャンセル"
        '
        'lblFolderClassification1
        '
        Me.lblFolderClassification1.AutoSize = True
        Me.lblFolderClassification1.Location = New System.Drawing.Point(24, 16)
        Me.lblFolderClassification1.Name = "lblFolderClassification1"
        Me.lblFolderClassification1.Size = New System.Drawing.Size(53, 12)
        Me.lblFolderClassification1.TabIndex = 10
        Me.lblFolderClassification1.Text = "分類方法"
        '
        'lblFolderClassification2
        '
        Me.lblFolderClassification2.AutoSize = True
        Me.lblFolderClassification2.Location = New System.Drawing.Point(192, 16)
        Me.lblFolderClassification2.Name = "lblFolderClassification2"
        Me.lblFolderClassification2.Size = New System.Drawing.Size(53, 12)
        Me.lblFolderClassification2.TabIndex = 12
        Me.lblFolderClassification2.Text = "分類形式"
        '
        'lbFolderClassification
        '
        Me.lbFolderClassification.FormattingEnabled = True
        Me.lbFolderClassification.ItemHeight = 12
        Me.lbFolderClassification.Location = New System.Drawing.Point(24, 40)
        Me.lbFolderClassification.Name = "lbFolderClassification"
        Me.lbFolderClassification.Size = New System.Drawing.Size(144, 208)
        Me.lbFolderClassification.TabIndex = 1
        '
        'pnlFolderClassification1
        '
        Me.pnlFolderClassification1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFolderClassification1.Controls.Add(Me.lblFileNameCaption)
        Me.pnlFolderClassification1.Controls.Add(Me.lblFileName2)
        Me.pnlFolderClassification1.Controls.Add(Me.udFileName2)
        Me.pnlFolderClassification1.Controls.Add(Me.udFileName1)
        Me.pnlFolderClassification1.Controls.Add(Me.lblFileName1)
        Me.pnlFolderClassification1.Location = New System.Drawing.Point(192, 40)
        Me.pnlFolderClassification1.Name = "pnlFolderClassification1"
        Me.pnlFolderClassification1.Size = New System.Drawing.Size(320, 176)
        Me.pnlFolderClassification1.TabIndex = 2
        '
        'lblFileNameCaption
        '
        Me.lblFileNameCaption.Location = New System.Drawing.Point(16, 56)
        Me.lblFileNameCaption.Name = "lblFileNameCaption"
        Me.lblFileNameCaption.Size = New System.Drawing.Size(288, 104)
        Me.lblFileNameCaption.TabIndex = 6
        '
        'lblFileName2
        '
        Me.lblFileName2.AutoSize = True
        Me.lblFileName2.Location = New System.Drawing.Point(152, 20)
        Me.lblFileName2.Name = "lblFileName2"
        Me.lblFileName2.Size = New System.Drawing.Size(41, 12)
        Me.lblFileName2.TabIndex = 5
        Me.lblFileName2.Text = "文字目"
        '
        'udFileName2
        '
        Me.udFileName2.Location = New System.Drawing.Point(96, 16)
        Me.udFileName2.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.udFileName2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udFileName2.Name = "udFileName2"
        Me.udFileName2.Size = New System.Drawing.Size(48, 19)
        Me.udFileName2.TabIndex = 2
        Me.udFileName2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udFileName2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'udFileName1
        '
        Me.udFileName1.Location = New System.Drawing.Point(16, 16)
        Me.udFileName1.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.udFileName1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udFileName1.Name = "udFileName1"
        Me.udFileName1.Size = New System.Drawing.Size(48, 19)
        Me.udFileName1.TabIndex = 1
        Me.udFileName1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udFileName1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblFileName1
        '
        Me.lblFileName1.AutoSize = True
        Me.lblFileName1.Location = New System.Drawing.Point(72, 20)
        Me.lblFileName1.Name = "lblFileName1"
        Me.lblFileName1.Size = New System.Drawing.Size(17, 12)
        Me.lblFileName1.TabIndex = 1
        Me.lblFileName1.Text = "～"
        '
        'pnlFolderClassification2
        '
        Me.pnlFolderClassification2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFolderClassification2.Controls.Add(Me.cbDateTime)
        Me.pnlFolderClassification2.Controls.Add(Me.lblDateTimeCaption)
        Me.pnlFolderClassification2.Location = New System.Drawing.Point(184, 48)
        Me.pnlFolderClassification2.Name = "pnlFolderClassification2"
        Me.pnlFolderClassification2.Size = New System.Drawing.Size(320, 176)
        Me.pnlFolderClassification2.TabIndex = 3
        '
        'cbDateTime
        '
        Me.cbDateTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDateTime.FormattingEnabled = True
        Me.cbDateTime.Location = New System.Drawing.Point(16, 16)
        Me.cbDateTime.Name = "cbDateTime"
        Me.cbDateTime.Size = New System.Drawing.Size(280, 20)
        Me.cbDateTime.TabIndex = 7
        '
        'lblDateTimeCaption
        '
        Me.lblDateTimeCaption.Location = New System.Drawing.Point(16, 56)
        Me.lblDateTimeCaption.Name = "lblDateTimeCaption"
        Me.lblDateTimeCaption.Size = New System.Drawing.Size(288, 104)
        Me.lblDateTimeCaption.TabIndex = 6
        '
        'pnlFolderClassification3
        '
        Me.pnlFolderClassification3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFolderClassification3.Controls.Add(Me.lblExtensionCaption)
        Me.pnlFolderClassification3.Location = New System.Drawing.Point(176, 56)
        Me.pnlFolderClassification3.Name = "pnlFolderClassification3"
        Me.pnlFolderClassification3.Size = New System.Drawing.Size(320, 176)
        Me.pnlFolderClassification3.TabIndex = 4
        '
        'lblExtensionCaption
        '
        Me.lblExtensionCaption.Location = New System.Drawing.Point(16, 16)
        Me.lblExtensionCaption.Name = "lblExtensionCaption"
        Me.lblExtensionCaption.Size = New System.Drawing.Size(288, 144)
        Me.lblExtensionCaption.TabIndex = 6
        '
        'chkSubFolder
        '
        Me.chkSubFolder.AutoSize = True
        Me.chkSubFolder.Location = New System.Drawing.Point(192, 232)
        Me.chkSubFolder.Name = "chkSubFolder"
        Me.chkSubFolder.Size = New System.Drawing.Size(205, 16)
        Me.chkSubFolder.TabIndex = 5
        Me.chkSubFolder.Text = "サブフォルダ以下も同様の処理を行う。"
        Me.chkSubFolder.UseVisualStyleBackColor = True
        '
        'pbInfo
        '
        Me.pbInfo.Location = New System.Drawing.Point(24, 264)
        Me.pbInfo.Name = "pbInfo"
        Me.pbInfo.Size = New System.Drawing.Size(488, 16)
        Me.pbInfo.TabIndex = 15
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(24, 296)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(280, 16)
        Me.lblInfo.TabIndex = 16
        '
        'dlgFolderClassification
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 330)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.pbInfo)
        Me.Controls.Add(Me.chkSubFolder)
        Me.Controls.Add(Me.pnlFolderClassification3)
        Me.Controls.Add(Me.pnlFolderClassification2)
        Me.Controls.Add(Me.pnlFolderClassification1)
        Me.Controls.Add(Me.lbFolderClassification)
        Me.Controls.Add(Me.lblFolderClassification2)
        Me.Controls.Add(Me.lblFolderClassification1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgFolderClassification"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "フォルダ分類"
        Me.pnlFolderClassification1.ResumeLayout(False)
        Me.pnlFolderClassification1.PerformLayout()
        CType(Me.udFileName2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udFileName1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFolderClassification2.ResumeLayout(False)
        Me.pnlFolderClassification3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblFolderClassification1 As System.Windows.Forms.Label
    Friend WithEvents lblFolderClassification2 As System.Windows.Forms.Label
    Friend WithEvents lbFolderClassification As System.Windows.Forms.ListBox
    Friend WithEvents pnlFolderClassification1 As System.Windows.Forms.Panel
    Friend WithEvents lblFileName2 As System.Windows.Forms.Label
    Friend WithEvents udFileName2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents udFileName1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFileNameCaption As System.Windows.Forms.Label
    Friend WithEvents pnlFolderClassification2 As System.Windows.Forms.Panel
    Friend WithEvents cbDateTime As System.Windows.Forms.ComboBox
    Friend WithEvents lblDateTimeCaption As System.Windows.Forms.Label
    Friend WithEvents pnlFolderClassification3 As System.Windows.Forms.Panel
    Friend WithEvents lblExtensionCaption As System.Windows.Forms.Label
    Friend WithEvents chkSubFolder As System.Windows.Forms.CheckBox
    Friend WithEvents lblFileName1 As System.Windows.Forms.Label
    Friend WithEvents pbInfo As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInfo As System.Windows.Forms.Label
End Class

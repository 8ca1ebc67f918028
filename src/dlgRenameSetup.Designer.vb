<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgRenameSetup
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblRenamePattern = New System.Windows.Forms.Label()
        Me.btnPatternSave = New System.Windows.Forms.Button()
        Me.btnPatternDelete = New System.Windows.Forms.Button()
        Me.btnPatternNew = New System.Windows.Forms.Button()
        Me.cbRenameCategory = New System.Windows.Forms.ComboBox()
        Me.pnlCategory1 = New System.Windows.Forms.Panel()
        Me.lblChangeExtension = New System.Windows.Forms.Label()
        Me.cbChangeExtension = New System.Windows.Forms.ComboBox()
        Me.cbRenameFolder = New System.Windows.Forms.ComboBox()
        Me.lblRenameFolder = New System.Windows.Forms.Label()
        Me.cbRenameSubFolder = New System.Windows.Forms.ComboBox()
        Me.lblRenameSubFolder = New System.Windows.Forms.Label()
        Me.pnlCategory2 = New System.Windows.Forms.Panel()
        Me.pnlCategory3 = New System.Windows.Forms.Panel()
        Me.lblRenameSample = New System.Windows.Forms.Label()
        Me.txtRenameSample = New System.Windows.Forms.TextBox()
        Me.lblErrorText = New System.Windows.Forms.Label()
        Me.lbRenamePattern = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(424, 392)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(520, 392)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 24)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "キャンセル"
        '
        'lblRenamePattern
        '
        Me.lblRenamePattern.AutoSize = True
        Me.lblRenamePattern.Location = New System.Drawing.Point(16, 16)
        Me.lblRenamePattern.Name = "lblRenamePattern"
        Me.lblRenamePattern.Size = New System.Drawing.Size(79, 12)
        Me.lblRenamePattern.TabIndex = 10
        Me.lblRenamePattern.Text = "リネームパターン"
        '
        'btnPatternSave
        '
        Me.btnPatternSave.Location = New System.Drawing.Point(16, 320)
        Me.btnPatternSave.Name = "btnPatternSave"
        Me.btnPatternSave.Size = New System.Drawing.Size(64, 24)
        Me.btnPatternSave.TabIndex = 2
        Me.btnPatternSave.Text = "保存"
        Me.btnPatternSave.UseVisualStyleBackColor = True
        '
        'btnPatternDelete
        '
        Me.btnPatternDelete.Location = New System.Drawing.Point(88, 320)
        Me.btnPatternDelete.Name = "btnPatternDelete"
        Me.btnPatternDelete.Size = New System.Drawing.Size(64, 24)
        Me.btnPatternDelete.TabIndex = 3
        Me.btnPatternDelete.Text = "削除"
        Me.btnPatternDelete.UseVisualStyleBackColor = True
        '
        'btnPatternNew
        '
        Me.btnPatternNew.Location = New System.Drawing.Point(160, 320)
        Me.btnPatternNew.Name = "btnPatternNew"
        Me.btnPatternNew.Size = New System.Drawing.Size(64, 24)
        Me.btnPatternNew.TabIndex = 4
        Me.btnPatternNew.Text = "新規"
        Me.btnPatternNew.UseVisualStyleBackColor = True
        '
        'cbRenameCategory
        '
        Me.cbRenameCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRenameCategory.FormattingEnabled = True
        Me.cbRenameCategory.Location = New System.Drawing.Point(248, 40)
        Me.cbRenameCategory.Name = "cbRenameCategory"
        Me.cbRenameCategory.Size = New System.Drawing.Size(360, 20)
        Me.cbRenameCategory.TabIndex = 5
        '
        'pnlCategory1
        '
        Me.pnlCategory1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlCategory1.Location = New System.Drawing.Point(248, 72)
        Me.pnlCategory1.Name = "pnlCategory1"
        Me.pnlCategory1.Size = New System.Drawing.Size(360, 168)
        Me.pnlCategory1.TabIndex = 6
        '
        'lblChangeExtension
        '
        Me.lblChangeExtension.AutoSize = True
        Me.lblChangeExtension.Location = New System.Drawing.Point(248, 260)
        Me.lblChangeExtension.Name = "lblChangeExtension"
        Me.lblChangeExtension.Size = New System.Drawing.Size(75, 12)
        Me.lblChangeExtension.TabIndex = 16
        Me.lblChangeExtension.Text = "拡張子の変換"
        '
        'cbChangeExtension
        '
        Me.cbChangeExtension.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbChangeExtension.FormattingEnabled = True
        Me.cbChangeExtension.Location = New System.Drawing.Point(376, 256)
        Me.cbChangeExtension.Name = "cbChangeExtension"
        Me.cbChangeExtension.Size = New System.Drawing.Size(232, 20)
        Me.cbChangeExtension.TabIndex = 9
        '
        'cbRenameFolder
        '
        Me.cbRenameFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRenameFolder.FormattingEnabled = True
        Me.cbRenameFolder.Location = New System.Drawing.Point(376, 288)
        Me.cbRenameFolder.Name = "cbRenameFolder"
        Me.cbRenameFolder.Size = New System.Drawing.Size(232, 20)
        Me.cbRenameFolder.TabIndex = 10
        '
        'lblRenameFolder
        '
        Me.lblRenameFolder.AutoSize = True
        Me.lblRenameFolder.Location = New System.Drawing.Point(248, 292)
        Me.lblRenameFolder.Name = "lblRenameFolder"
        Me.lblRenameFolder.Size = New System.Drawing.Size(87, 12)
        Me.lblRenameFolder.TabIndex = 18
        Me.lblRenameFolder.Text = "フォルダのリネーム"
        '
        'cbRenameSubFolder
        '
        Me.cbRenameSubFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRenameSubFolder.FormattingEnabled = True
        Me.cbRenameSubFolder.Location = New System.Drawing.Point(376, 320)
        Me.cbRenameSubFolder.Name = "cbRenameSubFolder"
        Me.cbRenameSubFolder.Size = New System.Drawing.Size(232, 20)
        Me.cbRenameSubFolder.TabIndex = 11
        '
        'lblRenameSubFolder
        '
        Me.lblRenameSubFolder.AutoSize = True
        Me.lblRenameSubFolder.Location = New System.Drawing.Point(248, 324)
        Me.lblRenameSubFolder.Name = "lblRenameSubFolder"
        Me.lblRenameSubFolder.Size = New System.Drawing.Size(118, 12)
        Me.lblRenameSubFolder.TabIndex = 20
        Me.lblRenameSubFolder.Text = "サブフォルダ内のリネーム"
        '
        'pnlCategory2
        '
        Me.pnlCategory2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlCategory2.Location = New System.Drawing.Point(248, 72)
        Me.pnlCategory2.Name = "pnlCategory2"
        Me.pnlCategory2.Size = New System.Drawing.Size(360, 168)
        Me.pnlCategory2.TabIndex = 7
        '
        'pnlCategory3
        '
        Me.pnlCategory3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlCategory3.Location = New System.Drawing.Point(248, 72)
        Me.pnlCategory3.Name = "pnlCategory3"
        Me.pnlCategory3.Size = New System.Drawing.Size(360, 168)
        Me.pnlCategory3.TabIndex = 8
        '
        'lblRenameSample
        '
        Me.lblRenameSample.AutoSize = True
        Me.lblRenameSample.Location = New System.Drawing.Point(16, 364)
        Me.lblRenameSample.Name = "lblRenameSample"
        Me.lblRenameSample.Size = New System.Drawing.Size(80, 12)
        Me.lblRenameSample.TabIndex = 22
        Me.lblRenameSample.Text = "リネームサンプル"
        '
        'txtRenameSample
        '
        Me.txtRenameSample.BackColor = System.Drawing.Color.White
        Me.txtRenameSample.Location = New System.Drawing.Point(104, 360)
        Me.txtRenameSample.Name = "txtRenameSample"
        Me.txtRenameSample.ReadOnly = True
        Me.txtRenameSample.Size = New System.Drawing.Size(504, 19)
        Me.txtRenameSample.TabIndex = 23
        '
        'lblErrorText
        '
        Me.lblErrorText.AutoSize = True
        Me.lblErrorText.ForeColor = System.Drawing.Color.Red
        Me.lblErrorText.Location = New System.Drawing.Point(16, 400)
        Me.lblErrorText.Name = "lblErrorText"
        Me.lblErrorText.Size = New System.Drawing.Size(0, 12)
        Me.lblErrorText.TabIndex = 24
        '
        'lbRenamePattern
        '
        Me.lbRenamePattern.FormattingEnabled = True
        Me.lbRenamePattern.ItemHeight = 12
        Me.lbRenamePattern.Location = New System.Drawing.Point(16, 40)
        Me.lbRenamePattern.Name = "lbRenamePattern"
        Me.lbRenamePattern.Size = New System.Drawing.Size(208, 268)
        Me.lbRenamePattern.TabIndex = 1
        '
        'dlgRenameSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(623, 432)
        Me.Controls.Add(Me.lbRenamePattern)
        Me.Controls.Add(Me.lblErrorText)
        Me.Controls.Add(Me.txtRenameSample)
        Me.Controls.Add(Me.lblRenameSample)
        Me.Controls.Add(Me.pnlCategory3)
        Me.Controls.Add(Me.pnlCategory2)
        Me.Controls.Add(Me.cbRenameSubFolder)
        Me.Controls.Add(Me.lblRenameSubFolder)
        Me.Controls.Add(Me.cbRenameFolder)
        Me.Controls.Add(Me.lblRenameFolder)
        Me.Controls.Add(Me.cbChangeExtension)
        Me.Controls.Add(Me.lblChangeExtension)
        Me.Controls.Add(Me.pnlCategory1)
        Me.Controls.Add(Me.cbRenameCategory)
        Me.Controls.Add(Me.btnPatternNew)
        Me.Controls.Add(Me.btnPatternDelete)
        Me.Controls.Add(Me.btnPatternSave)
        Me.Controls.Add(Me.lblRenamePattern)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgRenameSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "リネーム設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblRenamePattern As System.Windows.Forms.Label
    Friend WithEvents btnPatternSave As System.Windows.Forms.Button
    Friend WithEvents btnPatternDelete As System.Windows.Forms.Button
    Friend WithEvents btnPatternNew As System.Windows.Forms.Button
    Friend WithEvents cbRenameCategory As System.Windows.Forms.ComboBox
    Friend WithEvents pnlCategory1 As System.Windows.Forms.Panel
    Friend WithEvents lblChangeExtension As System.Windows.Forms.Label
    Friend WithEvents cbChangeExtension As System.Windows.Forms.ComboBox
    Friend WithEvents cbRenameFolder As System.Windows.Forms.ComboBox
    Friend WithEvents lblRenameFolder As System.Windows.Forms.Label
    Friend WithEvents cbRenameSubFolder As System.Windows.Forms.ComboBox
    Friend WithEvents lblRenameSubFolder As System.Windows.Forms.Label
    Friend WithEvents pnlCategory2 As System.Windows.Forms.Panel
    Friend WithEvents pnlCategory3 As System.Windows.Forms.Panel
    Friend WithEvents lblRenameSample As System.Windows.Forms.Label
    Friend WithEvents txtRenameSample As System.Windows.Forms.TextBox
    Friend WithEvents lblErrorText As System.Windows.Forms.Label
    Friend WithEvents lbRenamePattern As System.Windows.Forms.ListBox
End Class

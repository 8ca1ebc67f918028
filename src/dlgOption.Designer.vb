<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgOption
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
        Me.tcSetup = New System.Windows.Forms.TabControl
        Me.tpGeneral = New System.Windows.Forms.TabPage
        Me.chkShowImageBox = New System.Windows.Forms.CheckBox
        Me.udRenamePatternCount = New System.Windows.Forms.NumericUpDown
        Me.lblRenamePatternCount = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkShowTakeTime = New System.Windows.Forms.CheckBox
        Me.chkShowCreateTime = New System.Windows.Forms.CheckBox
        Me.chkShowUpdateTime = New System.Windows.Forms.CheckBox
        Me.chkShowSize = New System.Windows.Forms.CheckBox
        Me.chkShowCategory = New System.Windows.Forms.CheckBox
        Me.chkShowImageSize = New System.Windows.Forms.CheckBox
        Me.tcSetup.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        CType(Me.udRenamePatternCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcSetup
        '
        Me.tcSetup.Controls.Add(Me.tpGeneral)
        Me.tcSetup.Location = New System.Drawing.Point(16, 16)
        Me.tcSetup.Multiline = True
        Me.tcSetup.Name = "tcSetup"
        Me.tcSetup.SelectedIndex = 0
        Me.tcSetup.Size = New System.Drawing.Size(432, 272)
        Me.tcSetup.TabIndex = 4
        '
        'tpGeneral
        '
        Me.tpGeneral.Controls.Add(Me.chkShowImageSize)
        Me.tpGeneral.Controls.Add(Me.chkShowCategory)
        Me.tpGeneral.Controls.Add(Me.chkShowSize)
        Me.tpGeneral.Controls.Add(Me.chkShowUpdateTime)
        Me.tpGeneral.Controls.Add(Me.chkShowCreateTime)
        Me.tpGeneral.Controls.Add(Me.chkShowTakeTime)
        Me.tpGeneral.Controls.Add(Me.chkShowImageBox)
        Me.tpGeneral.Controls.Add(Me.udRenamePatternCount)
        Me.tpGeneral.Controls.Add(Me.lblRenamePatternCount)
        Me.tpGeneral.Location = New System.Drawing.Point(4, 21)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGeneral.Size = New System.Drawing.Size(424, 247)
        Me.tpGeneral.TabIndex = 0
        Me.tpGeneral.Text = "全般"
        Me.tpGeneral.UseVisualStyleBackColor = True
        '
        'chkShowImageBox
        '
        Me.chkShowImageBox.AutoSize = True
        Me.chkShowImageBox.Location = New System.Drawing.Point(16, 48)
        Me.chkShowImageBox.Name = "chkShowImageBox"
        Me.chkShowImageBox.Size = New System.Drawing.Size(113, 16)
        Me.chkShowImageBox.TabIndex = 3
        Me.chkShowImageBox.Text = "イメージを表示する"
        Me.chkShowImageBox.UseVisualStyleBackColor = True
        '
        'udRenamePatternCount
        '
        Me.udRenamePatternCount.Location = New System.Drawing.Point(144, 16)
        Me.udRenamePatternCount.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.udRenamePatternCount.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.udRenamePatternCount.Name = "udRenamePatternCount"
        Me.udRenamePatternCount.Size = New System.Drawing.Size(55, 19)
        Me.udRenamePatternCount.TabIndex = 2
        Me.udRenamePatternCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udRenamePatternCount.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'lblRenamePatternCount
        '
        Me.lblRenamePatternCount.Location = New System.Drawing.Point(16, 16)
        Me.lblRenamePatternCount.Name = "lblRenamePatternCount"
        Me.lblRenamePatternCount.Size = New System.Drawing.Size(120, 18)
        Me.lblRenamePatternCount.TabIndex = 1
        Me.lblRenamePatternCount.Text = "リネームパターン表示数"
        Me.lblRenamePatternCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(264, 304)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(360, 304)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "キャンセル"
        '
        'chkShowTakeTime
        '
        Me.chkShowTakeTime.AutoSize = True
        Me.chkShowTakeTime.Location = New System.Drawing.Point(16, 160)
        Me.chkShowTakeTime.Name = "chkShowTakeTime"
        Me.chkShowTakeTime.Size = New System.Drawing.Size(124, 16)
        Me.chkShowTakeTime.TabIndex = 7
        Me.chkShowTakeTime.Text = "撮影日時を表示する"
        Me.chkShowTakeTime.UseVisualStyleBackColor = True
        '
        'chkShowCreateTime
        '
        Me.chkShowCreateTime.AutoSize = True
        Me.chkShowCreateTime.Location = New System.Drawing.Point(16, 208)
        Me.chkShowCreateTime.Name = "chkShowCreateTime"
        Me.chkShowCreateTime.Size = New System.Drawing.Size(124, 16)
        Me.chkShowCreateTime.TabIndex = 9
        Me.chkShowCreateTime.Text = "作成日時を表示する"
        Me.chkShowCreateTime.UseVisualStyleBackColor = True
        '
        'chkShowUpdateTime
        '
        Me.chkShowUpdateTime.AutoSize = True
        Me.chkShowUpdateTime.Location = New System.Drawing.Point(16, 184)
        Me.chkShowUpdateTime.Name = "chkShowUpdateTime"
        Me.chkShowUpdateTime.Size = New System.Drawing.Size(124, 16)
        Me.chkShowUpdateTime.TabIndex = 8
        Me.chkShowUpdateTime.Text = "更新日時を表示する"
        Me.chkShowUpdateTime.UseVisualStyleBackColor = True
        '
        'chkShowSize
        '
        Me.chkShowSize.AutoSize = True
        Me.chkShowSize.Location = New System.Drawing.Point(16, 88)
        Me.chkShowSize.Name = "chkShowSize"
        Me.chkShowSize.Size = New System.Drawing.Size(180, 16)
        Me.chkShowSize.TabIndex = 4
        Me.chkShowSize.Text = "サイズ（ファイルサイズ）を表示する"
        Me.chkShowSize.UseVisualStyleBackColor = True
        '
        'chkShowCategory
        '
        Me.chkShowCategory.AutoSize = True
        Me.chkShowCategory.Location = New System.Drawing.Point(16, 112)
        Me.chkShowCategory.Name = "chkShowCategory"
        Me.chkShowCategory.Size = New System.Drawing.Size(180, 16)
        Me.chkShowCategory.TabIndex = 5
        Me.chkShowCategory.Text = "種類（ファイルの種類）を表示する"
        Me.chkShowCategory.UseVisualStyleBackColor = True
        '
        'chkShowImageSize
        '
        Me.chkShowImageSize.AutoSize = True
        Me.chkShowImageSize.Location = New System.Drawing.Point(16, 136)
        Me.chkShowImageSize.Name = "chkShowImageSize"
        Me.chkShowImageSize.Size = New System.Drawing.Size(129, 16)
        Me.chkShowImageSize.TabIndex = 6
        Me.chkShowImageSize.Text = "画像サイズを表示する"
        Me.chkShowImageSize.UseVisualStyleBackColor = True
        '
        'dlgOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(462, 337)
        Me.Controls.Add(Me.tcSetup)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgOption"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "オプション"
        Me.tcSetup.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.tpGeneral.PerformLayout()
        CType(Me.udRenamePatternCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcSetup As System.Windows.Forms.TabControl
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents udRenamePatternCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRenamePatternCount As System.Windows.Forms.Label
    Friend WithEvents chkShowImageBox As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowCreateTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowTakeTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowSize As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowUpdateTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowCategory As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowImageSize As System.Windows.Forms.CheckBox
End Class

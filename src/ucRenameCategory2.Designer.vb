<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRenameCategory2
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.cbSubKind1 = New System.Windows.Forms.ComboBox
        Me.txtSubKind1 = New System.Windows.Forms.TextBox
        Me.lblIndex = New System.Windows.Forms.Label
        Me.cbRenameKind = New System.Windows.Forms.ComboBox
        Me.lblSubKind1 = New System.Windows.Forms.Label
        Me.udSubKind1 = New System.Windows.Forms.NumericUpDown
        Me.udSubKind2 = New System.Windows.Forms.NumericUpDown
        Me.lblSubKind2 = New System.Windows.Forms.Label
        Me.txtSubKind2 = New System.Windows.Forms.TextBox
        Me.cbSubKind2 = New System.Windows.Forms.ComboBox
        CType(Me.udSubKind1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udSubKind2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbSubKind1
        '
        Me.cbSubKind1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSubKind1.FormattingEnabled = True
        Me.cbSubKind1.Location = New System.Drawing.Point(104, 8)
        Me.cbSubKind1.Name = "cbSubKind1"
        Me.cbSubKind1.Size = New System.Drawing.Size(56, 20)
        Me.cbSubKind1.TabIndex = 17
        '
        'txtSubKind1
        '
        Me.txtSubKind1.Location = New System.Drawing.Point(104, 8)
        Me.txtSubKind1.Name = "txtSubKind1"
        Me.txtSubKind1.Size = New System.Drawing.Size(104, 19)
        Me.txtSubKind1.TabIndex = 16
        '
        'lblIndex
        '
        Me.lblIndex.AutoSize = True
        Me.lblIndex.Location = New System.Drawing.Point(8, 12)
        Me.lblIndex.Name = "lblIndex"
        Me.lblIndex.Size = New System.Drawing.Size(0, 12)
        Me.lblIndex.TabIndex = 13
        '
        'cbRenameKind
        '
        Me.cbRenameKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRenameKind.FormattingEnabled = True
        Me.cbRenameKind.Location = New System.Drawing.Point(24, 8)
        Me.cbRenameKind.Name = "cbRenameKind"
        Me.cbRenameKind.Size = New System.Drawing.Size(64, 20)
        Me.cbRenameKind.TabIndex = 10
        '
        'lblSubKind1
        '
        Me.lblSubKind1.AutoSize = True
        Me.lblSubKind1.Location = New System.Drawing.Point(216, 12)
        Me.lblSubKind1.Name = "lblSubKind1"
        Me.lblSubKind1.Size = New System.Drawing.Size(50, 12)
        Me.lblSubKind1.TabIndex = 11
        Me.lblSubKind1.Text = "文字目に"
        '
        'udSubKind1
        '
        Me.udSubKind1.Location = New System.Drawing.Point(168, 8)
        Me.udSubKind1.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.udSubKind1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udSubKind1.Name = "udSubKind1"
        Me.udSubKind1.Size = New System.Drawing.Size(40, 19)
        Me.udSubKind1.TabIndex = 12
        Me.udSubKind1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udSubKind1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'udSubKind2
        '
        Me.udSubKind2.Location = New System.Drawing.Point(272, 8)
        Me.udSubKind2.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.udSubKind2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udSubKind2.Name = "udSubKind2"
        Me.udSubKind2.Size = New System.Drawing.Size(40, 19)
        Me.udSubKind2.TabIndex = 20
        Me.udSubKind2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udSubKind2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblSubKind2
        '
        Me.lblSubKind2.AutoSize = True
        Me.lblSubKind2.Location = New System.Drawing.Point(320, 12)
        Me.lblSubKind2.Name = "lblSubKind2"
        Me.lblSubKind2.Size = New System.Drawing.Size(29, 12)
        Me.lblSubKind2.TabIndex = 21
        Me.lblSubKind2.Text = "文字"
        '
        'txtSubKind2
        '
        Me.txtSubKind2.Location = New System.Drawing.Point(272, 8)
        Me.txtSubKind2.Name = "txtSubKind2"
        Me.txtSubKind2.Size = New System.Drawing.Size(72, 19)
        Me.txtSubKind2.TabIndex = 22
        '
        'cbSubKind2
        '
        Me.cbSubKind2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSubKind2.FormattingEnabled = True
        Me.cbSubKind2.Location = New System.Drawing.Point(104, 8)
        Me.cbSubKind2.Name = "cbSubKind2"
        Me.cbSubKind2.Size = New System.Drawing.Size(240, 20)
        Me.cbSubKind2.TabIndex = 23
        '
        'ucRenameCategory2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbSubKind2)
        Me.Controls.Add(Me.txtSubKind2)
        Me.Controls.Add(Me.lblSubKind2)
        Me.Controls.Add(Me.udSubKind2)
        Me.Controls.Add(Me.cbSubKind1)
        Me.Controls.Add(Me.txtSubKind1)
        Me.Controls.Add(Me.lblIndex)
        Me.Controls.Add(Me.cbRenameKind)
        Me.Controls.Add(Me.lblSubKind1)
        Me.Controls.Add(Me.udSubKind1)
        Me.Name = "ucRenameCategory2"
        Me.Size = New System.Drawing.Size(359, 32)
        CType(Me.udSubKind1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udSubKind2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbSubKind1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtSubKind1 As System.Windows.Forms.TextBox
    Friend WithEvents lblIndex As System.Windows.Forms.Label
    Friend WithEvents cbRenameKind As System.Windows.Forms.ComboBox
    Friend WithEvents lblSubKind1 As System.Windows.Forms.Label
    Friend WithEvents udSubKind1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents udSubKind2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSubKind2 As System.Windows.Forms.Label
    Friend WithEvents txtSubKind2 As System.Windows.Forms.TextBox
    Friend WithEvents cbSubKind2 As System.Windows.Forms.ComboBox

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRenameCategory1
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbRenameKind = New System.Windows.Forms.ComboBox()
        Me.udSubKind1 = New System.Windows.Forms.NumericUpDown()
        Me.lblSubKind1 = New System.Windows.Forms.Label()
        Me.lblIndex = New System.Windows.Forms.Label()
        Me.lblSubKind2 = New System.Windows.Forms.Label()
        Me.udSubKind2 = New System.Windows.Forms.NumericUpDown()
        Me.txtSubKind = New System.Windows.Forms.TextBox()
        Me.cbSubKind = New System.Windows.Forms.ComboBox()
        CType(Me.udSubKind1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udSubKind2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbRenameKind
        '
        Me.cbRenameKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRenameKind.FormattingEnabled = True
        Me.cbRenameKind.Location = New System.Drawing.Point(24, 8)
        Me.cbRenameKind.Name = "cbRenameKind"
        Me.cbRenameKind.Size = New System.Drawing.Size(136, 20)
        Me.cbRenameKind.TabIndex = 0
        '
        'udSubKind1
        '
        Me.udSubKind1.Location = New System.Drawing.Point(200, 8)
        Me.udSubKind1.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.udSubKind1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udSubKind1.Name = "udSubKind1"
        Me.udSubKind1.Size = New System.Drawing.Size(48, 19)
        Me.udSubKind1.TabIndex = 1
        Me.udSubKind1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udSubKind1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblSubKind1
        '
        Me.lblSubKind1.AutoSize = True
        Me.lblSubKind1.Location = New System.Drawing.Point(168, 12)
        Me.lblSubKind1.Name = "lblSubKind1"
        Me.lblSubKind1.Size = New System.Drawing.Size(29, 12)
        Me.lblSubKind1.TabIndex = 0
        Me.lblSubKind1.Text = "桁数"
        '
        'lblIndex
        '
        Me.lblIndex.AutoSize = True
        Me.lblIndex.Location = New System.Drawing.Point(8, 12)
        Me.lblIndex.Name = "lblIndex"
        Me.lblIndex.Size = New System.Drawing.Size(0, 12)
        Me.lblIndex.TabIndex = 5
        '
        'lblSubKind2
        '
        Me.lblSubKind2.AutoSize = True
        Me.lblSubKind2.Location = New System.Drawing.Point(264, 12)
        Me.lblSubKind2.Name = "lblSubKind2"
        Me.lblSubKind2.Size = New System.Drawing.Size(29, 12)
        Me.lblSubKind2.TabIndex = 6
        Me.lblSubKind2.Text = "開始"
        '
        'udSubKind2
        '
        Me.udSubKind2.Location = New System.Drawing.Point(296, 8)
        Me.udSubKind2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udSubKind2.Name = "udSubKind2"
        Me.udSubKind2.Size = New System.Drawing.Size(48, 19)
        Me.udSubKind2.TabIndex = 7
        Me.udSubKind2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udSubKind2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtSubKind
        '
        Me.txtSubKind.Location = New System.Drawing.Point(168, 8)
        Me.txtSubKind.Name = "txtSubKind"
        Me.txtSubKind.Size = New System.Drawing.Size(176, 19)
        Me.txtSubKind.TabIndex = 8
        '
        'cbSubKind
        '
        Me.cbSubKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSubKind.FormattingEnabled = True
        Me.cbSubKind.Location = New System.Drawing.Point(168, 8)
        Me.cbSubKind.Name = "cbSubKind"
        Me.cbSubKind.Size = New System.Drawing.Size(176, 20)
        Me.cbSubKind.TabIndex = 9
        '
        'ucRenameCategory1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbSubKind)
        Me.Controls.Add(Me.txtSubKind)
        Me.Controls.Add(Me.lblSubKind2)
        Me.Controls.Add(Me.udSubKind2)
        Me.Controls.Add(Me.lblIndex)
        Me.Controls.Add(Me.cbRenameKind)
        Me.Controls.Add(Me.lblSubKind1)
        Me.Controls.Add(Me.udSubKind1)
        Me.Name = "ucRenameCategory1"
        Me.Size = New System.Drawing.Size(359, 32)
        CType(Me.udSubKind1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udSubKind2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbRenameKind As System.Windows.Forms.ComboBox
    Friend WithEvents udSubKind1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSubKind1 As System.Windows.Forms.Label
    Friend WithEvents lblIndex As System.Windows.Forms.Label
    Friend WithEvents lblSubKind2 As System.Windows.Forms.Label
    Friend WithEvents udSubKind2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtSubKind As System.Windows.Forms.TextBox
    Friend WithEvents cbSubKind As System.Windows.Forms.ComboBox

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRenameCategory3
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
        Me.lblIndex = New System.Windows.Forms.Label
        Me.cbRenameKind = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'lblIndex
        '
        Me.lblIndex.AutoSize = True
        Me.lblIndex.Location = New System.Drawing.Point(8, 12)
        Me.lblIndex.Name = "lblIndex"
        Me.lblIndex.Size = New System.Drawing.Size(0, 12)
        Me.lblIndex.TabIndex = 15
        '
        'cbRenameKind
        '
        Me.cbRenameKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRenameKind.FormattingEnabled = True
        Me.cbRenameKind.Location = New System.Drawing.Point(24, 8)
        Me.cbRenameKind.Name = "cbRenameKind"
        Me.cbRenameKind.Size = New System.Drawing.Size(320, 20)
        Me.cbRenameKind.TabIndex = 14
        '
        'ucRenameCategory3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblIndex)
        Me.Controls.Add(Me.cbRenameKind)
        Me.Name = "ucRenameCategory3"
        Me.Size = New System.Drawing.Size(359, 32)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblIndex As System.Windows.Forms.Label
    Friend WithEvents cbRenameKind As System.Windows.Forms.ComboBox

End Class

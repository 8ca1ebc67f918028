<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLogList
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
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.btnRestoreSelect = New System.Windows.Forms.Button
        Me.btnRestoreAll = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.lbLogFile = New System.Windows.Forms.ListBox
        Me.dgvLog = New System.Windows.Forms.DataGridView
        Me.pnlButton.SuspendLayout()
        CType(Me.dgvLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlButton
        '
        Me.pnlButton.Controls.Add(Me.btnRestoreSelect)
        Me.pnlButton.Controls.Add(Me.btnRestoreAll)
        Me.pnlButton.Controls.Add(Me.btnExit)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 448)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(680, 39)
        Me.pnlButton.TabIndex = 3
        '
        'btnRestoreSelect
        '
        Me.btnRestoreSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRestoreSelect.Location = New System.Drawing.Point(320, 8)
        Me.btnRestoreSelect.Name = "btnRestoreSelect"
        Me.btnRestoreSelect.Size = New System.Drawing.Size(112, 24)
        Me.btnRestoreSelect.TabIndex = 1
        Me.btnRestoreSelect.Text = "選択リストを復元"
        '
        'btnRestoreAll
        '
        Me.btnRestoreAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRestoreAll.Location = New System.Drawing.Point(440, 8)
        Me.btnRestoreAll.Name = "btnRestoreAll"
        Me.btnRestoreAll.Size = New System.Drawing.Size(112, 24)
        Me.btnRestoreAll.TabIndex = 2
        Me.btnRestoreAll.Text = "全てのリストを復元"
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(560, 8)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(113, 24)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "終了"
        '
        'lbLogFile
        '
        Me.lbLogFile.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbLogFile.FormattingEnabled = True
        Me.lbLogFile.ItemHeight = 12
        Me.lbLogFile.Location = New System.Drawing.Point(0, 0)
        Me.lbLogFile.Name = "lbLogFile"
        Me.lbLogFile.Size = New System.Drawing.Size(152, 448)
        Me.lbLogFile.TabIndex = 1
        '
        'dgvLog
        '
        Me.dgvLog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLog.Location = New System.Drawing.Point(152, 0)
        Me.dgvLog.Name = "dgvLog"
        Me.dgvLog.RowTemplate.Height = 21
        Me.dgvLog.Size = New System.Drawing.Size(528, 448)
        Me.dgvLog.TabIndex = 2
        '
        'dlgLogList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 487)
        Me.Controls.Add(Me.dgvLog)
        Me.Controls.Add(Me.lbLogFile)
        Me.Controls.Add(Me.pnlButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgLogList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ログ一覧"
        Me.pnlButton.ResumeLayout(False)
        CType(Me.dgvLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnRestoreAll As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lbLogFile As System.Windows.Forms.ListBox
    Friend WithEvents dgvLog As System.Windows.Forms.DataGridView
    Friend WithEvents btnRestoreSelect As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSelectProcess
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button
        Me.chkApplyAll = New System.Windows.Forms.CheckBox
        Me.rbSelectProcess1 = New System.Windows.Forms.RadioButton
        Me.rbSelectProcess2 = New System.Windows.Forms.RadioButton
        Me.rbSelectProcess3 = New System.Windows.Forms.RadioButton
        Me.rbSelectProcess4 = New System.Windows.Forms.RadioButton
        Me.lblSelectProcess1 = New System.Windows.Forms.Label
        Me.lblFolder = New System.Windows.Forms.Label
        Me.lblFileName = New System.Windows.Forms.Label
        Me.lblRenameName = New System.Windows.Forms.Label
        Me.txtFolder = New System.Windows.Forms.TextBox
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.txtRenameName = New System.Windows.Forms.TextBox
        Me.pbFileIcon = New System.Windows.Forms.PictureBox
        CType(Me.pbFileIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(344, 240)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        '
        'chkApplyAll
        '
        Me.chkApplyAll.AutoSize = True
        Me.chkApplyAll.Location = New System.Drawing.Point(32, 246)
        Me.chkApplyAll.Name = "chkApplyAll"
        Me.chkApplyAll.Size = New System.Drawing.Size(194, 16)
        Me.chkApplyAll.TabIndex = 5
        Me.chkApplyAll.Text = "以降全てのファイルに対し適用する。"
        Me.chkApplyAll.UseVisualStyleBackColor = True
        '
        'rbSelectProcess1
        '
        Me.rbSelectProcess1.AutoSize = True
        Me.rbSelectProcess1.Location = New System.Drawing.Point(32, 136)
        Me.rbSelectProcess1.Name = "rbSelectProcess1"
        Me.rbSelectProcess1.Size = New System.Drawing.Size(126, 16)
        Me.rbSelectProcess1.TabIndex = 1
        Me.rbSelectProcess1.TabStop = True
        Me.rbSelectProcess1.Text = "ファイルを上書きする。"
        Me.rbSelectProcess1.UseVisualStyleBackColor = True
        '
        'rbSelectProcess2
        '
        Me.rbSelectProcess2.AutoSize = True
        Me.rbSelectProcess2.Location = New System.Drawing.Point(32, 160)
        Me.rbSelectProcess2.Name = "rbSelectProcess2"
        Me.rbSelectProcess2.Size = New System.Drawing.Size(216, 16)
        Me.rbSelectProcess2.TabIndex = 2
        Me.rbSelectProcess2.TabStop = True
        Me.rbSelectProcess2.Text = "'コピー ～ ' を付けファイルをリネームする。"
        Me.rbSelectProcess2.UseVisualStyleBackColor = True
        '
        'rbSelectProcess3
        '
        Me.rbSelectProcess3.AutoSize = True
        Me.rbSelectProcess3.Location = New System.Drawing.Point(32, 184)
        Me.rbSelectProcess3.Name = "rbSelectProcess3"
        Me.rbSelectProcess3.Size = New System.Drawing.Size(224, 16)
        Me.rbSelectProcess3.TabIndex = 3
        Me.rbSelectProcess3.TabStop = True
        Me.rbSelectProcess3.Text = "処理をスキップし、ファイル名を変更しない。"
        Me.rbSelectProcess3.UseVisualStyleBackColor = True
        '
        'rbSelectProcess4
        '
        Me.rbSelectProcess4.AutoSize = True
        Me.rbSelectProcess4.Location = New System.Drawing.Point(32, 208)
        Me.rbSelectProcess4.Name = "rbSelectProcess4"
        Me.rbSelectProcess4.Size = New System.Drawing.Size(228, 16)
        Me.rbSelectProcess4.TabIndex = 4
        Me.rbSelectProcess4.TabStop = True
        Me.rbSelectProcess4.Text = "処理を中断し、以降のリネームも中断する。"
        Me.rbSelectProcess4.UseVisualStyleBackColor = True
        '
        'lblSelectProcess1
        '
        Me.lblSelectProcess1.AutoSize = True
        Me.lblSelectProcess1.Location = New System.Drawing.Point(32, 24)
        Me.lblSelectProcess1.Name = "lblSelectProcess1"
        Me.lblSelectProcess1.Size = New System.Drawing.Size(239, 12)
        Me.lblSelectProcess1.TabIndex = 12
        Me.lblSelectProcess1.Text = "処理しようとしているリネーム名は既に存在します。"
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.Location = New System.Drawing.Point(96, 52)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(40, 12)
        Me.lblFolder.TabIndex = 14
        Me.lblFolder.Text = "フォルダ"
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(96, 76)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(51, 12)
        Me.lblFileName.TabIndex = 15
        Me.lblFileName.Text = "ファイル名"
        '
        'lblRenameName
        '
        Me.lblRenameName.AutoSize = True
        Me.lblRenameName.Location = New System.Drawing.Point(96, 100)
        Me.lblRenameName.Name = "lblRenameName"
        Me.lblRenameName.Size = New System.Drawing.Size(54, 12)
        Me.lblRenameName.TabIndex = 16
        Me.lblRenameName.Text = "リネーム名"
        '
        'txtFolder
        '
        Me.txtFolder.BackColor = System.Drawing.Color.White
        Me.txtFolder.Location = New System.Drawing.Point(160, 48)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Size = New System.Drawing.Size(272, 19)
        Me.txtFolder.TabIndex = 17
        Me.txtFolder.Text = "C:\aaa\bbb\ddd\"
        '
        'txtFileName
        '
        Me.txtFileName.BackColor = System.Drawing.Color.White
        Me.txtFileName.Location = New System.Drawing.Point(160, 72)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.ReadOnly = True
        Me.txtFileName.Size = New System.Drawing.Size(272, 19)
        Me.txtFileName.TabIndex = 18
        Me.txtFileName.Text = "bbb.txt"
        '
        'txtRenameName
        '
        Me.txtRenameName.BackColor = System.Drawing.Color.White
        Me.txtRenameName.Location = New System.Drawing.Point(160, 96)
        Me.txtRenameName.Name = "txtRenameName"
        Me.txtRenameName.ReadOnly = True
        Me.txtRenameName.Size = New System.Drawing.Size(272, 19)
        Me.txtRenameName.TabIndex = 19
        Me.txtRenameName.Text = "aaa.txt"
        '
        'pbFileIcon
        '
        Me.pbFileIcon.Location = New System.Drawing.Point(32, 48)
        Me.pbFileIcon.Name = "pbFileIcon"
        Me.pbFileIcon.Size = New System.Drawing.Size(56, 72)
        Me.pbFileIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbFileIcon.TabIndex = 20
        Me.pbFileIcon.TabStop = False
        '
        'dlgSelectProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(451, 284)
        Me.Controls.Add(Me.pbFileIcon)
        Me.Controls.Add(Me.txtRenameName)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.txtFolder)
        Me.Controls.Add(Me.lblRenameName)
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.lblFolder)
        Me.Controls.Add(Me.lblSelectProcess1)
        Me.Controls.Add(Me.rbSelectProcess4)
        Me.Controls.Add(Me.rbSelectProcess3)
        Me.Controls.Add(Me.rbSelectProcess2)
        Me.Controls.Add(Me.rbSelectProcess1)
        Me.Controls.Add(Me.chkApplyAll)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSelectProcess"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "選択"
        CType(Me.pbFileIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents chkApplyAll As System.Windows.Forms.CheckBox
    Friend WithEvents rbSelectProcess1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectProcess2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectProcess3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSelectProcess4 As System.Windows.Forms.RadioButton
    Friend WithEvents lblSelectProcess1 As System.Windows.Forms.Label
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents lblRenameName As System.Windows.Forms.Label
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents txtRenameName As System.Windows.Forms.TextBox
    Friend WithEvents pbFileIcon As System.Windows.Forms.PictureBox

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.msMenu = New System.Windows.Forms.MenuStrip
        Me.miFile = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFolderClassification = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiRename = New System.Windows.Forms.ToolStripMenuItem
        Me.msSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiLogList = New System.Windows.Forms.ToolStripMenuItem
        Me.msSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiExit = New System.Windows.Forms.ToolStripMenuItem
        Me.miEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCut = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.msSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiUp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiDown = New System.Windows.Forms.ToolStripMenuItem
        Me.miSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiRenameSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.msSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiOption = New System.Windows.Forms.ToolStripMenuItem
        Me.miHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMenu = New System.Windows.Forms.ToolStrip
        Me.tsbtnClassification = New System.Windows.Forms.ToolStripButton
        Me.tsbtnRename = New System.Windows.Forms.ToolStripButton
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnCut = New System.Windows.Forms.ToolStripButton
        Me.tsbtnCopy = New System.Windows.Forms.ToolStripButton
        Me.tsbtnPaste = New System.Windows.Forms.ToolStripButton
        Me.tsSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnUp = New System.Windows.Forms.ToolStripButton
        Me.tsbtnDown = New System.Windows.Forms.ToolStripButton
        Me.tsSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnHelp = New System.Windows.Forms.ToolStripButton
        Me.tsmiRenamePattern = New System.Windows.Forms.ToolStripButton
        Me.tstxtFilter = New System.Windows.Forms.ToolStripTextBox
        Me.tslblFilter = New System.Windows.Forms.ToolStripLabel
        Me.ssStatus = New System.Windows.Forms.StatusStrip
        Me.tspbInfo = New System.Windows.Forms.ToolStripProgressBar
        Me.tsslInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.btnFolderClassification = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnRename = New System.Windows.Forms.Button
        Me.scView1 = New System.Windows.Forms.SplitContainer
        Me.scView2 = New System.Windows.Forms.SplitContainer
        Me.tvFolder = New RENAME_EXPLORER.TreeViewEX
        Me.lblImage = New System.Windows.Forms.Label
        Me.pbImage = New System.Windows.Forms.PictureBox
        Me.cmsFile = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsiOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsiFileReload = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsiFileSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsiCut = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsiCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsiPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsiFileSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsiUp = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsiDown = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsiFileSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsiFileDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsiFileChangeName = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsiFileSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsiFileProperty = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsFolder = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsiFolderReload = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsiFolderSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsiFolderDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsiFolderChangeName = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsiFolderSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsiFolderProperty = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsRenamePattern = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tslblRenamePattern = New System.Windows.Forms.ToolStripLabel
        Me.msMenu.SuspendLayout()
        Me.tsMenu.SuspendLayout()
        Me.ssStatus.SuspendLayout()
        Me.pnlButton.SuspendLayout()
        Me.scView1.Panel1.SuspendLayout()
        Me.scView1.SuspendLayout()
        Me.scView2.Panel1.SuspendLayout()
        Me.scView2.Panel2.SuspendLayout()
        Me.scView2.SuspendLayout()
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsFile.SuspendLayout()
        Me.cmsFolder.SuspendLayout()
        Me.SuspendLayout()
        '
        'msMenu
        '
        Me.msMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFile, Me.miEdit, Me.miSetup, Me.miHelp})
        Me.msMenu.Location = New System.Drawing.Point(0, 0)
        Me.msMenu.Name = "msMenu"
        Me.msMenu.Size = New System.Drawing.Size(686, 26)
        Me.msMenu.TabIndex = 9
        Me.msMenu.Text = "MenuStrip1"
        '
        'miFile
        '
        Me.miFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFolderClassification, Me.tsmiRename, Me.msSeparator1, Me.tsmiLogList, Me.msSeparator2, Me.tsmiExit})
        Me.miFile.Name = "miFile"
        Me.miFile.Size = New System.Drawing.Size(85, 22)
        Me.miFile.Text = "ファイル(&F)"
        '
        'tsmiFolderClassification
        '
        Me.tsmiFolderClassification.Image = My.Resources.Resources.Classification
        Me.tsmiFolderClassification.Name = "tsmiFolderClassification"
        Me.tsmiFolderClassification.Size = New System.Drawing.Size(177, 22)
        Me.tsmiFolderClassification.Text = "フォルダ分類(&F)..."
        '
        'tsmiRename
        '
        Me.tsmiRename.Image = My.Resources.Resources.Rename
        Me.tsmiRename.Name = "tsmiRename"
        Me.tsmiRename.Size = New System.Drawing.Size(177, 22)
        Me.tsmiRename.Text = "リネーム(&R)"
        '
        'msSeparator1
        '
        Me.msSeparator1.Name = "msSeparator1"
        Me.msSeparator1.Size = New System.Drawing.Size(174, 6)
        '
        'tsmiLogList
        '
        Me.tsmiLogList.Name = "tsmiLogList"
        Me.tsmiLogList.Size = New System.Drawing.Size(177, 22)
        Me.tsmiLogList.Text = "ログ一覧(&L)..."
        '
        'msSeparator2
        '
        Me.msSeparator2.Name = "msSeparator2"
        Me.msSeparator2.Size = New System.Drawing.Size(174, 6)
        '
        'tsmiExit
        '
        Me.tsmiExit.Name = "tsmiExit"
        Me.tsmiExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsmiExit.Size = New System.Drawing.Size(177, 22)
        Me.tsmiExit.Text = "終了(&X)"
        '
        'miEdit
        '
        Me.miEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCut, Me.tsmiCopy, Me.tsmiPaste, Me.msSeparator3, Me.tsmiUp, Me.tsmiDown})
        Me.miEdit.Name = "miEdit"
        Me.miEdit.Size = New System.Drawing.Size(61, 22)
        Me.miEdit.Text = "編集(&E)"
        '
        'tsmiCut
        '
        Me.tsmiCut.Image = CType(resources.GetObject("tsmiCut.Image"), System.Drawing.Image)
        Me.tsmiCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiCut.Name = "tsmiCut"
        Me.tsmiCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsmiCut.Size = New System.Drawing.Size(189, 22)
        Me.tsmiCut.Text = "切り取り(&T)"
        '
        'tsmiCopy
        '
        Me.tsmiCopy.Image = CType(resources.GetObject("tsmiCopy.Image"), System.Drawing.Image)
        Me.tsmiCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiCopy.Name = "tsmiCopy"
        Me.tsmiCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.tsmiCopy.Size = New System.Drawing.Size(189, 22)
        Me.tsmiCopy.Text = "コピー(&C)"
        '
        'tsmiPaste
        '
        Me.tsmiPaste.Image = CType(resources.GetObject("tsmiPaste.Image"), System.Drawing.Image)
        Me.tsmiPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiPaste.Name = "tsmiPaste"
        Me.tsmiPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.tsmiPaste.Size = New System.Drawing.Size(189, 22)
        Me.tsmiPaste.Text = "貼り付け(&P)"
        '
        'msSeparator3
        '
        Me.msSeparator3.Name = "msSeparator3"
        Me.msSeparator3.Size = New System.Drawing.Size(186, 6)
        '
        'tsmiUp
        '
        Me.tsmiUp.Image = My.Resources.Resources.UpButton
        Me.tsmiUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiUp.Name = "tsmiUp"
        Me.tsmiUp.Size = New System.Drawing.Size(189, 22)
        Me.tsmiUp.Text = "上へ(&U)"
        '
        'tsmiDown
        '
        Me.tsmiDown.Image = My.Resources.Resources.DownButton
        Me.tsmiDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiDown.Name = "tsmiDown"
        Me.tsmiDown.Size = New System.Drawing.Size(189, 22)
        Me.tsmiDown.Text = "下へ(&D)"
        '
        'miSetup
        '
        Me.miSetup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiRenameSetup, Me.msSeparator4, Me.tsmiOption})
        Me.miSetup.Name = "miSetup"
        Me.miSetup.Size = New System.Drawing.Size(62, 22)
        Me.miSetup.Text = "設定(&S)"
        '
        'tsmiRenameSetup
        '
        Me.tsmiRenameSetup.Name = "tsmiRenameSetup"
        Me.tsmiRenameSetup.Size = New System.Drawing.Size(178, 22)
        Me.tsmiRenameSetup.Text = "リネーム設定(&S)..."
        '
        'msSeparator4
        '
        Me.msSeparator4.Name = "msSeparator4"
        Me.msSeparator4.Size = New System.Drawing.Size(175, 6)
        '
        'tsmiOption
        '
        Me.tsmiOption.Name = "tsmiOption"
        Me.tsmiOption.Size = New System.Drawing.Size(178, 22)
        Me.tsmiOption.Text = "オプション(&O)..."
        '
        'miHelp
        '
        Me.miHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHelp, Me.tsmiAbout})
        Me.miHelp.Name = "miHelp"
        Me.miHelp.Size = New System.Drawing.Size(75, 22)
        Me.miHelp.Text = "ヘルプ(&H)"
        '
        'tsmiHelp
        '
        Me.tsmiHelp.Image = CType(resources.GetObject("tsmiHelp.Image"), System.Drawing.Image)
        Me.tsmiHelp.Name = "tsmiHelp"
        Me.tsmiHelp.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.tsmiHelp.Size = New System.Drawing.Size(178, 22)
        Me.tsmiHelp.Text = "ヘルプ(&H)"
        '
        'tsmiAbout
        '
        Me.tsmiAbout.Name = "tsmiAbout"
        Me.tsmiAbout.Size = New System.Drawing.Size(178, 22)
        Me.tsmiAbout.Text = "バージョン情報(&A)"
        '
        'tsMenu
        '
        Me.tsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnClassification, Me.tsbtnRename, Me.tsSeparator1, Me.tsbtnCut, Me.tsbtnCopy, Me.tsbtnPaste, Me.tsSeparator2, Me.tsbtnUp, Me.tsbtnDown, Me.tsSeparator3, Me.tsbtnHelp, Me.tsmiRenamePattern, Me.tslblRenamePattern, Me.tstxtFilter, Me.tslblFilter})
        Me.tsMenu.Location = New System.Drawing.Point(0, 26)
        Me.tsMenu.Name = "tsMenu"
        Me.tsMenu.Size = New System.Drawing.Size(686, 25)
        Me.tsMenu.TabIndex = 17
        Me.tsMenu.Text = "ToolStrip1"
        '
        'tsbtnClassification
        '
        Me.tsbtnClassification.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnClassification.Image = My.Resources.Resources.Classification
        Me.tsbtnClassification.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnClassification.Name = "tsbtnClassification"
        Me.tsbtnClassification.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnClassification.Text = "フォルダ分類(&F)"
        '
        'tsbtnRename
        '
        Me.tsbtnRename.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRename.Image = My.Resources.Resources.Rename
        Me.tsbtnRename.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRename.Name = "tsbtnRename"
        Me.tsbtnRename.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnRename.Text = "リネーム(&R)"
        '
        'tsSeparator1
        '
        Me.tsSeparator1.Name = "tsSeparator1"
        Me.tsSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnCut
        '
        Me.tsbtnCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCut.Image = CType(resources.GetObject("tsbtnCut.Image"), System.Drawing.Image)
        Me.tsbtnCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCut.Name = "tsbtnCut"
        Me.tsbtnCut.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnCut.Text = "切り取り(&T)"
        '
        'tsbtnCopy
        '
        Me.tsbtnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnCopy.Image = CType(resources.GetObject("tsbtnCopy.Image"), System.Drawing.Image)
        Me.tsbtnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCopy.Name = "tsbtnCopy"
        Me.tsbtnCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnCopy.Text = "コピー(&C)"
        '
        'tsbtnPaste
        '
        Me.tsbtnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPaste.Image = CType(resources.GetObject("tsbtnPaste.Image"), System.Drawing.Image)
        Me.tsbtnPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPaste.Name = "tsbtnPaste"
        Me.tsbtnPaste.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPaste.Text = "貼り付け(&P)"
        '
        'tsSeparator2
        '
        Me.tsSeparator2.Name = "tsSeparator2"
        Me.tsSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnUp
        '
        Me.tsbtnUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnUp.Image = My.Resources.Resources.UpButton
        Me.tsbtnUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnUp.Name = "tsbtnUp"
        Me.tsbtnUp.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnUp.Text = "上へ(&U)"
        '
        'tsbtnDown
        '
        Me.tsbtnDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnDown.Image = My.Resources.Resources.DownButton
        Me.tsbtnDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDown.Name = "tsbtnDown"
        Me.tsbtnDown.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnDown.Text = "下へ(&D)"
        '
        'tsSeparator3
        '
        Me.tsSeparator3.Name = "tsSeparator3"
        Me.tsSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnHelp
        '
        Me.tsbtnHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnHelp.Image = CType(resources.GetObject("tsbtnHelp.Image"), System.Drawing.Image)
        Me.tsbtnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnHelp.Name = "tsbtnHelp"
        Me.tsbtnHelp.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnHelp.Text = "ヘルプ(&H)"
        '
        'tsmiRenamePattern
        '
        Me.tsmiRenamePattern.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsmiRenamePattern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiRenamePattern.Image = My.Resources.Resources.RenamePattern
        Me.tsmiRenamePattern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiRenamePattern.Name = "tsmiRenamePattern"
        Me.tsmiRenamePattern.Size = New System.Drawing.Size(23, 22)
        Me.tsmiRenamePattern.Text = "リネームパターン(&P)"
        '
        'tstxtFilter
        '
        Me.tstxtFilter.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tstxtFilter.AutoSize = False
        Me.tstxtFilter.AutoToolTip = True
        Me.tstxtFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tstxtFilter.Name = "tstxtFilter"
        Me.tstxtFilter.Size = New System.Drawing.Size(120, 25)
        Me.tstxtFilter.ToolTipText = "拡張子フィルタ"
        '
        'tslblFilter
        '
        Me.tslblFilter.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tslblFilter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tslblFilter.Name = "tslblFilter"
        Me.tslblFilter.Size = New System.Drawing.Size(92, 22)
        Me.tslblFilter.Text = "拡張子フィルタ"
        '
        'ssStatus
        '
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspbInfo, Me.tsslInfo})
        Me.ssStatus.Location = New System.Drawing.Point(0, 420)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Size = New System.Drawing.Size(686, 22)
        Me.ssStatus.TabIndex = 18
        Me.ssStatus.Text = "StatusStrip1"
        '
        'tspbInfo
        '
        Me.tspbInfo.Name = "tspbInfo"
        Me.tspbInfo.Size = New System.Drawing.Size(160, 16)
        '
        'tsslInfo
        '
        Me.tsslInfo.Name = "tsslInfo"
        Me.tsslInfo.Size = New System.Drawing.Size(0, 17)
        '
        'pnlButton
        '
        Me.pnlButton.Controls.Add(Me.btnFolderClassification)
        Me.pnlButton.Controls.Add(Me.btnExit)
        Me.pnlButton.Controls.Add(Me.btnRename)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 380)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(686, 40)
        Me.pnlButton.TabIndex = 2
        '
        'btnFolderClassification
        '
        Me.btnFolderClassification.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFolderClassification.Image = My.Resources.Resources.Classification
        Me.btnFolderClassification.Location = New System.Drawing.Point(352, 8)
        Me.btnFolderClassification.Name = "btnFolderClassification"
        Me.btnFolderClassification.Size = New System.Drawing.Size(104, 24)
        Me.btnFolderClassification.TabIndex = 2
        Me.btnFolderClassification.Text = "フォルダ分類(&F)"
        Me.btnFolderClassification.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnFolderClassification.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Location = New System.Drawing.Point(576, 8)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(104, 24)
        Me.btnExit.TabIndex = 4
        Me.btnExit.Text = "終了(&X)"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnRename
        '
        Me.btnRename.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRename.Image = My.Resources.Resources.Rename
        Me.btnRename.Location = New System.Drawing.Point(464, 8)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(104, 24)
        Me.btnRename.TabIndex = 3
        Me.btnRename.Text = " リネーム(&R) "
        Me.btnRename.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRename.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRename.UseVisualStyleBackColor = True
        '
        'scView1
        '
        Me.scView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scView1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.scView1.Location = New System.Drawing.Point(0, 51)
        Me.scView1.Name = "scView1"
        '
        'scView1.Panel1
        '
        Me.scView1.Panel1.Controls.Add(Me.scView2)
        Me.scView1.Size = New System.Drawing.Size(686, 329)
        Me.scView1.SplitterDistance = 225
        Me.scView1.TabIndex = 1
        Me.scView1.TabStop = False
        '
        'scView2
        '
        Me.scView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scView2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.scView2.Location = New System.Drawing.Point(0, 0)
        Me.scView2.Name = "scView2"
        Me.scView2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scView2.Panel1
        '
        Me.scView2.Panel1.Controls.Add(Me.tvFolder)
        '
        'scView2.Panel2
        '
        Me.scView2.Panel2.Controls.Add(Me.lblImage)
        Me.scView2.Panel2.Controls.Add(Me.pbImage)
        Me.scView2.Size = New System.Drawing.Size(225, 329)
        Me.scView2.SplitterDistance = 154
        Me.scView2.TabIndex = 1
        Me.scView2.TabStop = False
        '
        'tvFolder
        '
        Me.tvFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvFolder.Location = New System.Drawing.Point(0, 0)
        Me.tvFolder.Name = "tvFolder"
        Me.tvFolder.Size = New System.Drawing.Size(225, 154)
        Me.tvFolder.TabIndex = 0
        '
        'lblImage
        '
        Me.lblImage.BackColor = System.Drawing.Color.Gray
        Me.lblImage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblImage.Location = New System.Drawing.Point(0, 0)
        Me.lblImage.Name = "lblImage"
        Me.lblImage.Size = New System.Drawing.Size(225, 171)
        Me.lblImage.TabIndex = 1
        Me.lblImage.Text = "イメージを選択してください。"
        Me.lblImage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbImage
        '
        Me.pbImage.BackColor = System.Drawing.Color.Gray
        Me.pbImage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pbImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbImage.Location = New System.Drawing.Point(0, 0)
        Me.pbImage.Name = "pbImage"
        Me.pbImage.Size = New System.Drawing.Size(225, 171)
        Me.pbImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbImage.TabIndex = 0
        Me.pbImage.TabStop = False
        '
        'cmsFile
        '
        Me.cmsFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsiOpen, Me.cmsiFileReload, Me.cmsiFileSeparator1, Me.cmsiCut, Me.cmsiCopy, Me.cmsiPaste, Me.cmsiFileSeparator2, Me.cmsiUp, Me.cmsiDown, Me.cmsiFileSeparator3, Me.cmsiFileDelete, Me.cmsiFileChangeName, Me.cmsiFileSeparator4, Me.cmsiFileProperty})
        Me.cmsFile.Name = "cmsMemu"
        Me.cmsFile.Size = New System.Drawing.Size(190, 248)
        '
        'cmsiOpen
        '
        Me.cmsiOpen.Name = "cmsiOpen"
        Me.cmsiOpen.Size = New System.Drawing.Size(189, 22)
        Me.cmsiOpen.Text = "開く(&O)"
        '
        'cmsiFileReload
        '
        Me.cmsiFileReload.Name = "cmsiFileReload"
        Me.cmsiFileReload.Size = New System.Drawing.Size(189, 22)
        Me.cmsiFileReload.Text = "更新(&R)"
        '
        'cmsiFileSeparator1
        '
        Me.cmsiFileSeparator1.Name = "cmsiFileSeparator1"
        Me.cmsiFileSeparator1.Size = New System.Drawing.Size(186, 6)
        '
        'cmsiCut
        '
        Me.cmsiCut.Image = CType(resources.GetObject("cmsiCut.Image"), System.Drawing.Image)
        Me.cmsiCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmsiCut.Name = "cmsiCut"
        Me.cmsiCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.cmsiCut.Size = New System.Drawing.Size(189, 22)
        Me.cmsiCut.Text = "切り取り(&T)"
        '
        'cmsiCopy
        '
        Me.cmsiCopy.Image = CType(resources.GetObject("cmsiCopy.Image"), System.Drawing.Image)
        Me.cmsiCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmsiCopy.Name = "cmsiCopy"
        Me.cmsiCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.cmsiCopy.Size = New System.Drawing.Size(189, 22)
        Me.cmsiCopy.Text = "コピー(&C)"
        '
        'cmsiPaste
        '
        Me.cmsiPaste.Image = CType(resources.GetObject("cmsiPaste.Image"), System.Drawing.Image)
        Me.cmsiPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmsiPaste.Name = "cmsiPaste"
        Me.cmsiPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.cmsiPaste.Size = New System.Drawing.Size(189, 22)
        Me.cmsiPaste.Text = "貼り付け(&P)"
        '
        'cmsiFileSeparator2
        '
        Me.cmsiFileSeparator2.Name = "cmsiFileSeparator2"
        Me.cmsiFileSeparator2.Size = New System.Drawing.Size(186, 6)
        '
        'cmsiUp
        '
        Me.cmsiUp.Image = My.Resources.Resources.UpButton
        Me.cmsiUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmsiUp.Name = "cmsiUp"
        Me.cmsiUp.Size = New System.Drawing.Size(189, 22)
        Me.cmsiUp.Text = "上へ(&U)"
        '
        'cmsiDown
        '
        Me.cmsiDown.Image = My.Resources.Resources.DownButton
        Me.cmsiDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmsiDown.Name = "cmsiDown"
        Me.cmsiDown.Size = New System.Drawing.Size(189, 22)
        Me.cmsiDown.Text = "下へ(&D)"
        '
        'cmsiFileSeparator3
        '
        Me.cmsiFileSeparator3.Name = "cmsiFileSeparator3"
        Me.cmsiFileSeparator3.Size = New System.Drawing.Size(186, 6)
        '
        'cmsiFileDelete
        '
        Me.cmsiFileDelete.Name = "cmsiFileDelete"
        Me.cmsiFileDelete.Size = New System.Drawing.Size(189, 22)
        Me.cmsiFileDelete.Text = "削除(&D)"
        '
        'cmsiFileChangeName
        '
        Me.cmsiFileChangeName.Name = "cmsiFileChangeName"
        Me.cmsiFileChangeName.Size = New System.Drawing.Size(189, 22)
        Me.cmsiFileChangeName.Text = "名前の変更(&M)"
        '
        'cmsiFileSeparator4
        '
        Me.cmsiFileSeparator4.Name = "cmsiFileSeparator4"
        Me.cmsiFileSeparator4.Size = New System.Drawing.Size(186, 6)
        '
        'cmsiFileProperty
        '
        Me.cmsiFileProperty.Name = "cmsiFileProperty"
        Me.cmsiFileProperty.Size = New System.Drawing.Size(189, 22)
        Me.cmsiFileProperty.Text = "プロパティ(&P)"
        '
        'cmsFolder
        '
        Me.cmsFolder.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsiFolderReload, Me.cmsiFolderSeparator1, Me.cmsiFolderDelete, Me.cmsiFolderChangeName, Me.cmsiFolderSeparator2, Me.cmsiFolderProperty})
        Me.cmsFolder.Name = "cmsMemu"
        Me.cmsFolder.Size = New System.Drawing.Size(157, 104)
        '
        'cmsiFolderReload
        '
        Me.cmsiFolderReload.Name = "cmsiFolderReload"
        Me.cmsiFolderReload.Size = New System.Drawing.Size(156, 22)
        Me.cmsiFolderReload.Text = "更新(&R)"
        '
        'cmsiFolderSeparator1
        '
        Me.cmsiFolderSeparator1.Name = "cmsiFolderSeparator1"
        Me.cmsiFolderSeparator1.Size = New System.Drawing.Size(153, 6)
        '
        'cmsiFolderDelete
        '
        Me.cmsiFolderDelete.Name = "cmsiFolderDelete"
        Me.cmsiFolderDelete.Size = New System.Drawing.Size(156, 22)
        Me.cmsiFolderDelete.Text = "削除(&D)"
        '
        'cmsiFolderChangeName
        '
        Me.cmsiFolderChangeName.Name = "cmsiFolderChangeName"
        Me.cmsiFolderChangeName.Size = New System.Drawing.Size(156, 22)
        Me.cmsiFolderChangeName.Text = "名前の変更(&M)"
        '
        'cmsiFolderSeparator2
        '
        Me.cmsiFolderSeparator2.Name = "cmsiFolderSeparator2"
        Me.cmsiFolderSeparator2.Size = New System.Drawing.Size(153, 6)
        '
        'cmsiFolderProperty
        '
        Me.cmsiFolderProperty.Name = "cmsiFolderProperty"
        Me.cmsiFolderProperty.Size = New System.Drawing.Size(156, 22)
        Me.cmsiFolderProperty.Text = "プロパティ(&P)"
        '
        'cmsRenamePattern
        '
        Me.cmsRenamePattern.Name = "cmsMemu"
        Me.cmsRenamePattern.ShowCheckMargin = True
        Me.cmsRenamePattern.ShowImageMargin = False
        Me.cmsRenamePattern.Size = New System.Drawing.Size(61, 4)
        '
        'tslblRenamePattern
        '
        Me.tslblRenamePattern.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tslblRenamePattern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tslblRenamePattern.Name = "tslblRenamePattern"
        Me.tslblRenamePattern.Size = New System.Drawing.Size(104, 22)
        Me.tslblRenamePattern.Text = "リネームパターン"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(686, 442)
        Me.Controls.Add(Me.scView1)
        Me.Controls.Add(Me.pnlButton)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.tsMenu)
        Me.Controls.Add(Me.msMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RENAME EXPLORER"
        Me.msMenu.ResumeLayout(False)
        Me.msMenu.PerformLayout()
        Me.tsMenu.ResumeLayout(False)
        Me.tsMenu.PerformLayout()
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.pnlButton.ResumeLayout(False)
        Me.scView1.Panel1.ResumeLayout(False)
        Me.scView1.ResumeLayout(False)
        Me.scView2.Panel1.ResumeLayout(False)
        Me.scView2.Panel2.ResumeLayout(False)
        Me.scView2.ResumeLayout(False)
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsFile.ResumeLayout(False)
        Me.cmsFolder.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents msMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents miFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRenameSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents ssStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents tspbInfo As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tsslInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents scView1 As System.Windows.Forms.SplitContainer
    Friend WithEvents msSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents tvFolder As RENAME_EXPLORER.TreeViewEX
    Friend WithEvents tsSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents scView2 As System.Windows.Forms.SplitContainer
    Friend WithEvents pbImage As System.Windows.Forms.PictureBox
    Friend WithEvents lblImage As System.Windows.Forms.Label
    Friend WithEvents msSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbtnUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmsFile As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsiCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiFileSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsiFileSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsiFileSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsiOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiFileDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiFileChangeName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiFileSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsiFileProperty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsFolder As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsiFolderSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsiFolderDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiFolderChangeName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiFolderProperty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFolderClassification As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsiFileReload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiFolderReload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsiFolderSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnClassification As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRename As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstxtFilter As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tslblFilter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnFolderClassification As System.Windows.Forms.Button
    Friend WithEvents tsmiLogList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRenamePattern As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmsRenamePattern As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tslblRenamePattern As System.Windows.Forms.ToolStripLabel

End Class

Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("torlemexONE-Projekt")
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.treeViewClasses = New System.Windows.Forms.TreeView()
        Me.tabControlDefinitions = New System.Windows.Forms.TabControl()
        Me.tabComment = New System.Windows.Forms.TabPage()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.AusschneidenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.KopierenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.EinfügenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonAddTimestamp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonSelNewAttribute = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonSelNewValue = New System.Windows.Forms.ToolStripDropDownButton()
        Me.rtbComments = New System.Windows.Forms.RichTextBox()
        Me.tabAttributes = New System.Windows.Forms.TabPage()
        Me.SplitContainerAttributes = New System.Windows.Forms.SplitContainer()
        Me.DataGridViewAttributes = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumnAttributName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumnAttributRelevance = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumnFormat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolStripButtonAddAttribute = New System.Windows.Forms.ToolStripButton()
        Me.toolStripButtonDelAttribute = New System.Windows.Forms.ToolStripButton()
        Me.toolStripLabeAttributeInfo = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabelAttributeInfo = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonAttrSortAZ = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonAttrSortZA = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonAttrMoveUp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonAttrMoveDown = New System.Windows.Forms.ToolStripButton()
        Me.DataGridViewValues = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewColValueInformation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolStripButtonDelValue = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.toolStripLabeValueInfo = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabelValueInfo = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButtonPasteValues = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonCopyValues = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonValSortAZ = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonValSortZA = New System.Windows.Forms.ToolStripButton()
        Me.tabRules = New System.Windows.Forms.TabPage()
        Me.SplitContainerRules = New System.Windows.Forms.SplitContainer()
        Me.dataGridViewRules = New System.Windows.Forms.DataGridView()
        Me.ColeNameRule = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Action = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Information = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.toolStripRules = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolStripButtonRuleAdd = New System.Windows.Forms.ToolStripButton()
        Me.toolStripButtonRuleDelete = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolStripButtonRuleDuplicate = New System.Windows.Forms.ToolStripButton()
        Me.toolStripLabeRuleInfo = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnConsolidate = New System.Windows.Forms.ToolStripButton()
        Me.dataGridViewRuleLines = New System.Windows.Forms.DataGridView()
        Me.DataGridViewComboBoxColumnColOpen = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumncolAttribute = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumncolCompare = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumncolValue = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumncolClose = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumncolConnect = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonRuleLineAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonRuleLineDel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabelRuleName = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabelRuleLinesInfo = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripComboBoxRuleADD = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItemADDAND = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemsAND = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemADDOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemsOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabResult = New System.Windows.Forms.TabPage()
        Me.ToolStripHeaderResult = New System.Windows.Forms.ToolStrip()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripStatusLabelCntFiltered = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonFilterReset = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonFilter2Rule = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripStatusLabelCntAll = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelCntDef = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelUndef = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelCntUndef = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripButtonNext1000 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonLast1000 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabelRange = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel7 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabelRefreshNeeded = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.SplitContainerResult = New System.Windows.Forms.SplitContainer()
        Me.dataGridViewResult = New System.Windows.Forms.DataGridView()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ToolStripMainMenu = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonProjectNew = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonProjectOpen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonSaveAs = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemExportXLSX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.PseudoCodeGenerierenUndAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PerlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.BugzillaTestopiaGenerierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZetaTestfallManagerGenerierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonUndo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonRedo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonGenerateTable = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonHelp = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.statusStripMain = New System.Windows.Forms.StatusStrip()
        Me.toolStripStatusLabelStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.toolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.toolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.toolStripStatusSpecInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripDropDownButtonCancel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelEmpty = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusEDIT = New System.Windows.Forms.ToolStripStatusLabel()
        Me.menuStripMain = New System.Windows.Forms.MenuStrip()
        Me.dateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemNewProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemOpenLastFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportiereToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KlassischeEntscheidungstabellecsvToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.speichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.speichernUnterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolStripComboBoxExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemXLS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemXML = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.TestToolStripMenuItemBugzilla = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItemZeta = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemExamples = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemButtonQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.bearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.klassenUndValueeLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HILFEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.NachUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemUpdateLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemBuyLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuRules = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemAddRules = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.SaveFileDialogONE = New System.Windows.Forms.SaveFileDialog()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.tabControlDefinitions.SuspendLayout()
        Me.tabComment.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.tabAttributes.SuspendLayout()
        CType(Me.SplitContainerAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerAttributes.Panel1.SuspendLayout()
        Me.SplitContainerAttributes.Panel2.SuspendLayout()
        Me.SplitContainerAttributes.SuspendLayout()
        CType(Me.DataGridViewAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridViewValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip5.SuspendLayout()
        Me.tabRules.SuspendLayout()
        CType(Me.SplitContainerRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerRules.Panel1.SuspendLayout()
        Me.SplitContainerRules.Panel2.SuspendLayout()
        Me.SplitContainerRules.SuspendLayout()
        CType(Me.dataGridViewRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.toolStripRules.SuspendLayout()
        CType(Me.dataGridViewRuleLines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip4.SuspendLayout()
        Me.tabResult.SuspendLayout()
        Me.ToolStripHeaderResult.SuspendLayout()
        CType(Me.SplitContainerResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerResult.Panel2.SuspendLayout()
        Me.SplitContainerResult.SuspendLayout()
        CType(Me.dataGridViewResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripContainer1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStripMainMenu.SuspendLayout()
        Me.statusStripMain.SuspendLayout()
        Me.menuStripMain.SuspendLayout()
        Me.ContextMenuRules.SuspendLayout()
        Me.SuspendLayout()
        'SplitContainer2
        Me.SplitContainer2.BackColor = System.Drawing.Color.Gainsboro
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.SplitContainer2.Name = "SplitContainer2"
        'SplitContainer2.Panel1
        Me.SplitContainer2.Panel1.AutoScroll = True
        Me.SplitContainer2.Panel1.Controls.Add(Me.treeViewClasses)
        Me.SplitContainer2.Panel1MinSize = 367
        'SplitContainer2.Panel2
        Me.SplitContainer2.Panel2.Controls.Add(Me.tabControlDefinitions)
        Me.SplitContainer2.Size = New System.Drawing.Size(1348, 503)
        Me.SplitContainer2.SplitterDistance = 367
        Me.SplitContainer2.TabIndex = 7
        Me.SplitContainer2.Visible = False
        'treeViewClasses
        Me.treeViewClasses.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.treeViewClasses.BackColor = System.Drawing.Color.WhiteSmoke
        Me.treeViewClasses.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.treeViewClasses.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
        Me.treeViewClasses.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.treeViewClasses.ForeColor = System.Drawing.Color.Black
        Me.treeViewClasses.HotTracking = True
        Me.treeViewClasses.Location = New System.Drawing.Point(5, 5)
        Me.treeViewClasses.Margin = New System.Windows.Forms.Padding(0)
        Me.treeViewClasses.Name = "treeViewClasses"
        TreeNode19.Name = "NodeMain"
        TreeNode19.NodeFont = New System.Drawing.Font("Segoe UI", 9.0!)
        TreeNode19.Text = "torlemexONE-Projekt"
        Me.treeViewClasses.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode19})
        Me.treeViewClasses.ShowPlusMinus = False
        Me.treeViewClasses.Size = New System.Drawing.Size(358, 491)
        Me.treeViewClasses.TabIndex = 9
        'tabControlDefinitions
        Me.tabControlDefinitions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabControlDefinitions.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tabControlDefinitions.Controls.Add(Me.tabComment)
        Me.tabControlDefinitions.Controls.Add(Me.tabAttributes)
        Me.tabControlDefinitions.Controls.Add(Me.tabRules)
        Me.tabControlDefinitions.Controls.Add(Me.tabResult)
        Me.tabControlDefinitions.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.tabControlDefinitions.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tabControlDefinitions.ItemSize = New System.Drawing.Size(200, 32)
        Me.tabControlDefinitions.Location = New System.Drawing.Point(0, 5)
        Me.tabControlDefinitions.Margin = New System.Windows.Forms.Padding(0)
        Me.tabControlDefinitions.Name = "tabControlDefinitions"
        Me.tabControlDefinitions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tabControlDefinitions.SelectedIndex = 0
        Me.tabControlDefinitions.Size = New System.Drawing.Size(970, 491)
        Me.tabControlDefinitions.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabControlDefinitions.TabIndex = 0
        'tabComment
        Me.tabComment.Controls.Add(Me.ToolStrip2)
        Me.tabComment.Controls.Add(Me.rtbComments)
        Me.tabComment.Location = New System.Drawing.Point(4, 36)
        Me.tabComment.Margin = New System.Windows.Forms.Padding(0)
        Me.tabComment.Name = "tabComment"
        Me.tabComment.Size = New System.Drawing.Size(962, 451)
        Me.tabComment.TabIndex = 4
        Me.tabComment.Text = "Kommentare"
        Me.tabComment.UseVisualStyleBackColor = True
        'ToolStrip2
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AusschneidenToolStripButton, Me.KopierenToolStripButton, Me.EinfügenToolStripButton, Me.toolStripSeparator22, Me.ToolStripButtonAddTimestamp, Me.ToolStripSeparator23, Me.ToolStripButtonSelNewAttribute, Me.ToolStripSeparator24, Me.ToolStripButtonSelNewValue})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(962, 25)
        Me.ToolStrip2.TabIndex = 6
        Me.ToolStrip2.Text = "ToolStrip2"
        'AusschneidenToolStripButton
        Me.AusschneidenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AusschneidenToolStripButton.Image = My.Resources.Resources.cut_26
        Me.AusschneidenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AusschneidenToolStripButton.Name = "AusschneidenToolStripButton"
        Me.AusschneidenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.AusschneidenToolStripButton.Text = "&Ausschneiden"
        'KopierenToolStripButton
        Me.KopierenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.KopierenToolStripButton.Image = My.Resources.Resources.copy_26
        Me.KopierenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.KopierenToolStripButton.Name = "KopierenToolStripButton"
        Me.KopierenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.KopierenToolStripButton.Text = "&Kopieren"
        'EinfügenToolStripButton
        Me.EinfügenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EinfügenToolStripButton.Image = My.Resources.Resources.cllipboard_26
        Me.EinfügenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EinfügenToolStripButton.Name = "EinfügenToolStripButton"
        Me.EinfügenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.EinfügenToolStripButton.Text = "&Einfügen"
        'toolStripSeparator22
        Me.toolStripSeparator22.Name = "toolStripSeparator22"
        Me.toolStripSeparator22.Size = New System.Drawing.Size(6, 25)
        'ToolStripButtonAddTimestamp
        Me.ToolStripButtonAddTimestamp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAddTimestamp.Image = My.Resources.Resources.timestamp_26
        Me.ToolStripButtonAddTimestamp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonAddTimestamp.Name = "ToolStripButtonAddTimestamp"
        Me.ToolStripButtonAddTimestamp.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonAddTimestamp.ToolTipText = "Timestamp einfügen [Datum-Uhrzeit]"
        'ToolStripSeparator23
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(6, 25)
        'ToolStripButtonSelNewAttribute
        Me.ToolStripButtonSelNewAttribute.Enabled = False
        Me.ToolStripButtonSelNewAttribute.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSelNewAttribute.Name = "ToolStripButtonSelNewAttribute"
        Me.ToolStripButtonSelNewAttribute.Size = New System.Drawing.Size(150, 22)
        Me.ToolStripButtonSelNewAttribute.Text = "Auswahl -> neues Attribut"
        'ToolStripSeparator24
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 25)
        'ToolStripButtonSelNewValue
        Me.ToolStripButtonSelNewValue.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButtonSelNewValue.Enabled = False
        Me.ToolStripButtonSelNewValue.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSelNewValue.Name = "ToolStripButtonSelNewValue"
        Me.ToolStripButtonSelNewValue.Size = New System.Drawing.Size(213, 22)
        Me.ToolStripButtonSelNewValue.Text = "Auswahl -> neuer Wert für Attribut..."
        'rtbComments
        Me.rtbComments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbComments.BackColor = System.Drawing.Color.White
        Me.rtbComments.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.rtbComments.Location = New System.Drawing.Point(0, 25)
        Me.rtbComments.Margin = New System.Windows.Forms.Padding(0)
        Me.rtbComments.Name = "rtbComments"
        Me.rtbComments.ShowSelectionMargin = True
        Me.rtbComments.Size = New System.Drawing.Size(878, 430)
        Me.rtbComments.TabIndex = 5
        Me.rtbComments.Text = ""
        'tabAttributes
        Me.tabAttributes.Controls.Add(Me.SplitContainerAttributes)
        Me.tabAttributes.Location = New System.Drawing.Point(4, 36)
        Me.tabAttributes.Name = "tabAttributes"
        Me.tabAttributes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAttributes.Size = New System.Drawing.Size(962, 451)
        Me.tabAttributes.TabIndex = 5
        Me.tabAttributes.Text = "Attribute und Werte"
        Me.tabAttributes.UseVisualStyleBackColor = True
        'SplitContainerAttributes
        Me.SplitContainerAttributes.BackColor = System.Drawing.Color.Gainsboro
        Me.SplitContainerAttributes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAttributes.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainerAttributes.Margin = New System.Windows.Forms.Padding(2)
        Me.SplitContainerAttributes.Name = "SplitContainerAttributes"
        Me.SplitContainerAttributes.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainerAttributes.Panel1
        Me.SplitContainerAttributes.Panel1.Controls.Add(Me.DataGridViewAttributes)
        Me.SplitContainerAttributes.Panel1.Controls.Add(Me.ToolStrip1)
        Me.SplitContainerAttributes.Panel1MinSize = 30
        'SplitContainerAttributes.Panel2
        Me.SplitContainerAttributes.Panel2.Controls.Add(Me.DataGridViewValues)
        Me.SplitContainerAttributes.Panel2.Controls.Add(Me.ToolStrip5)
        Me.SplitContainerAttributes.Size = New System.Drawing.Size(956, 445)
        Me.SplitContainerAttributes.SplitterDistance = 154
        Me.SplitContainerAttributes.TabIndex = 2
        'DataGridViewAttributes
        Me.DataGridViewAttributes.AllowUserToAddRows = False
        Me.DataGridViewAttributes.AllowUserToDeleteRows = False
        Me.DataGridViewAttributes.AllowUserToResizeColumns = False
        Me.DataGridViewAttributes.AllowUserToResizeRows = False
        Me.DataGridViewAttributes.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewAttributes.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DataGridViewAttributes.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.DataGridViewAttributes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewAttributes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumnAttributName, Me.DataGridViewComboBoxColumnAttributRelevance, Me.DataGridViewTextBoxColumnFormat})
        Me.DataGridViewAttributes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewAttributes.Location = New System.Drawing.Point(0, 27)
        Me.DataGridViewAttributes.Margin = New System.Windows.Forms.Padding(0)
        Me.DataGridViewAttributes.MultiSelect = False
        Me.DataGridViewAttributes.Name = "DataGridViewAttributes"
        Me.DataGridViewAttributes.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.CornflowerBlue
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewAttributes.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewAttributes.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridViewAttributes.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewAttributes.RowTemplate.DefaultCellStyle.NullValue = "N"
        Me.DataGridViewAttributes.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.CornflowerBlue
        Me.DataGridViewAttributes.RowTemplate.Height = 23
        Me.DataGridViewAttributes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewAttributes.Size = New System.Drawing.Size(956, 127)
        Me.DataGridViewAttributes.TabIndex = 1
        'DataGridViewTextBoxColumnAttributName
        Me.DataGridViewTextBoxColumnAttributName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumnAttributName.HeaderText = "Name Attribut"
        Me.DataGridViewTextBoxColumnAttributName.MaxInputLength = 100
        Me.DataGridViewTextBoxColumnAttributName.Name = "DataGridViewTextBoxColumnAttributName"
        Me.DataGridViewTextBoxColumnAttributName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumnAttributName.Width = 300
        'DataGridViewComboBoxColumnAttributRelevance
        Me.DataGridViewComboBoxColumnAttributRelevance.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DataGridViewComboBoxColumnAttributRelevance.HeaderText = "Relevanz"
        Me.DataGridViewComboBoxColumnAttributRelevance.Name = "DataGridViewComboBoxColumnAttributRelevance"
        'DataGridViewTextBoxColumnFormat
        Me.DataGridViewTextBoxColumnFormat.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumnFormat.HeaderText = "Anmerkungen"
        Me.DataGridViewTextBoxColumnFormat.MaxInputLength = 255
        Me.DataGridViewTextBoxColumnFormat.Name = "DataGridViewTextBoxColumnFormat"
        Me.DataGridViewTextBoxColumnFormat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumnFormat.ToolTipText = "Platz für Ihre Anmerkungen"
        'ToolStrip1
        Me.ToolStrip1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripSeparator1, Me.toolStripButtonAddAttribute, Me.toolStripButtonDelAttribute, Me.toolStripLabeAttributeInfo, Me.ToolStripLabelAttributeInfo, Me.ToolStripSeparator27, Me.ToolStripButtonAttrSortAZ, Me.ToolStripButtonAttrSortZA, Me.ToolStripSeparator30, Me.ToolStripButtonAttrMoveUp, Me.ToolStripButtonAttrMoveDown})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(956, 27)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "toolStripAddRule"
        'ToolStripLabel2
        Me.ToolStripLabel2.AutoSize = False
        Me.ToolStripLabel2.BackColor = System.Drawing.Color.Gainsboro
        Me.ToolStripLabel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripLabel2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(120, 24)
        Me.ToolStripLabel2.Text = "Attribute"
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        'toolStripButtonAddAttribute
        Me.toolStripButtonAddAttribute.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonAddAttribute.Image = CType(resources.GetObject("toolStripButtonAddAttribute.Image"), System.Drawing.Image)
        Me.toolStripButtonAddAttribute.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonAddAttribute.Name = "toolStripButtonAddAttribute"
        Me.toolStripButtonAddAttribute.Size = New System.Drawing.Size(24, 24)
        Me.toolStripButtonAddAttribute.Text = "Attribut hinzufügen"
        'toolStripButtonDelAttribute
        Me.toolStripButtonDelAttribute.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonDelAttribute.Image = CType(resources.GetObject("toolStripButtonDelAttribute.Image"), System.Drawing.Image)
        Me.toolStripButtonDelAttribute.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonDelAttribute.Name = "toolStripButtonDelAttribute"
        Me.toolStripButtonDelAttribute.Size = New System.Drawing.Size(24, 24)
        Me.toolStripButtonDelAttribute.Text = "Attribut löschen"
        'toolStripLabeAttributeInfo
        Me.toolStripLabeAttributeInfo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.toolStripLabeAttributeInfo.BackColor = System.Drawing.Color.Red
        Me.toolStripLabeAttributeInfo.ForeColor = System.Drawing.Color.White
        Me.toolStripLabeAttributeInfo.Name = "toolStripLabeAttributeInfo"
        Me.toolStripLabeAttributeInfo.Size = New System.Drawing.Size(0, 24)
        'ToolStripLabelAttributeInfo
        Me.ToolStripLabelAttributeInfo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabelAttributeInfo.BackColor = System.Drawing.Color.Red
        Me.ToolStripLabelAttributeInfo.Name = "ToolStripLabelAttributeInfo"
        Me.ToolStripLabelAttributeInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripLabelAttributeInfo.Size = New System.Drawing.Size(0, 24)
        Me.ToolStripLabelAttributeInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'ToolStripSeparator27
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(6, 27)
        'ToolStripButtonAttrSortAZ
        Me.ToolStripButtonAttrSortAZ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAttrSortAZ.Image = My.Resources.Resources.sort_az
        Me.ToolStripButtonAttrSortAZ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonAttrSortAZ.Name = "ToolStripButtonAttrSortAZ"
        Me.ToolStripButtonAttrSortAZ.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButtonAttrSortAZ.Text = "Aufsteigend sortieren"
        Me.ToolStripButtonAttrSortAZ.ToolTipText = "Aufsteigend sortieren"
        'ToolStripButtonAttrSortZA
        Me.ToolStripButtonAttrSortZA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAttrSortZA.Image = My.Resources.Resources.sort_za
        Me.ToolStripButtonAttrSortZA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonAttrSortZA.Name = "ToolStripButtonAttrSortZA"
        Me.ToolStripButtonAttrSortZA.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButtonAttrSortZA.Text = "Absteigend sortieren"
        Me.ToolStripButtonAttrSortZA.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        'ToolStripSeparator30
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(6, 27)
        'ToolStripButtonAttrMoveUp
        Me.ToolStripButtonAttrMoveUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAttrMoveUp.Image = My.Resources.Resources.up_26
        Me.ToolStripButtonAttrMoveUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonAttrMoveUp.Name = "ToolStripButtonAttrMoveUp"
        Me.ToolStripButtonAttrMoveUp.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButtonAttrMoveUp.Text = "ToolStripButtonSortUp"
        Me.ToolStripButtonAttrMoveUp.ToolTipText = "Position nach oben verschieben"
        'ToolStripButtonAttrMoveDown
        Me.ToolStripButtonAttrMoveDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonAttrMoveDown.Image = My.Resources.Resources.down_26
        Me.ToolStripButtonAttrMoveDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonAttrMoveDown.Name = "ToolStripButtonAttrMoveDown"
        Me.ToolStripButtonAttrMoveDown.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButtonAttrMoveDown.ToolTipText = "Position nach unten verschieben"
        'DataGridViewValues
        Me.DataGridViewValues.AllowUserToResizeColumns = False
        Me.DataGridViewValues.AllowUserToResizeRows = False
        Me.DataGridViewValues.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewValues.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.CornflowerBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewValues.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewValues.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewValues.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn6, Me.DataGridViewColValueInformation})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewValues.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewValues.Location = New System.Drawing.Point(0, 27)
        Me.DataGridViewValues.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridViewValues.MultiSelect = False
        Me.DataGridViewValues.Name = "DataGridViewValues"
        Me.DataGridViewValues.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CornflowerBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewValues.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewValues.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewValues.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewValues.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewValues.RowTemplate.Height = 24
        Me.DataGridViewValues.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridViewValues.Size = New System.Drawing.Size(956, 260)
        Me.DataGridViewValues.TabIndex = 23
        'DataGridViewTextBoxColumn6
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.CornflowerBlue
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn6.FillWeight = 50.0!
        Me.DataGridViewTextBoxColumn6.HeaderText = "Wert"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn6.Width = 300
        'DataGridViewColValueInformation
        Me.DataGridViewColValueInformation.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.CornflowerBlue
        Me.DataGridViewColValueInformation.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewColValueInformation.HeaderText = "Anmerkungen"
        Me.DataGridViewColValueInformation.Name = "DataGridViewColValueInformation"
        Me.DataGridViewColValueInformation.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewColValueInformation.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'ToolStrip5
        Me.ToolStrip5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStrip5.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip5.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3, Me.ToolStripSeparator3, Me.toolStripButtonDelValue, Me.ToolStripLabel1, Me.toolStripLabeValueInfo, Me.ToolStripLabelValueInfo, Me.ToolStripButtonPasteValues, Me.ToolStripButtonCopyValues, Me.ToolStripButtonValSortAZ, Me.ToolStripButtonValSortZA})
        Me.ToolStrip5.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip5.Name = "ToolStrip5"
        Me.ToolStrip5.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip5.Size = New System.Drawing.Size(956, 27)
        Me.ToolStrip5.TabIndex = 1
        Me.ToolStrip5.Text = "toolStripAddRule"
        'ToolStripLabel3
        Me.ToolStripLabel3.AutoSize = False
        Me.ToolStripLabel3.BackColor = System.Drawing.Color.Gainsboro
        Me.ToolStripLabel3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripLabel3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(120, 24)
        Me.ToolStripLabel3.Text = "Werte"
        'ToolStripSeparator3
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        'toolStripButtonDelValue
        Me.toolStripButtonDelValue.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonDelValue.Image = CType(resources.GetObject("toolStripButtonDelValue.Image"), System.Drawing.Image)
        Me.toolStripButtonDelValue.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonDelValue.Name = "toolStripButtonDelValue"
        Me.toolStripButtonDelValue.Size = New System.Drawing.Size(24, 24)
        Me.toolStripButtonDelValue.Text = "Wert löschen"
        'ToolStripLabel1
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(0, 24)
        'toolStripLabeValueInfo
        Me.toolStripLabeValueInfo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.toolStripLabeValueInfo.BackColor = System.Drawing.Color.Red
        Me.toolStripLabeValueInfo.ForeColor = System.Drawing.Color.White
        Me.toolStripLabeValueInfo.Name = "toolStripLabeValueInfo"
        Me.toolStripLabeValueInfo.Size = New System.Drawing.Size(0, 24)
        'ToolStripLabelValueInfo
        Me.ToolStripLabelValueInfo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabelValueInfo.BackColor = System.Drawing.Color.Red
        Me.ToolStripLabelValueInfo.Name = "ToolStripLabelValueInfo"
        Me.ToolStripLabelValueInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripLabelValueInfo.Size = New System.Drawing.Size(0, 24)
        Me.ToolStripLabelValueInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'ToolStripButtonPasteValues
        Me.ToolStripButtonPasteValues.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButtonPasteValues.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPasteValues.Image = My.Resources.Resources.cllipboard_26
        Me.ToolStripButtonPasteValues.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPasteValues.Name = "ToolStripButtonPasteValues"
        Me.ToolStripButtonPasteValues.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButtonPasteValues.Text = "Einfügen"
        Me.ToolStripButtonPasteValues.ToolTipText = "Werte aus Zwischenablage einfügen"
        'ToolStripButtonCopyValues
        Me.ToolStripButtonCopyValues.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButtonCopyValues.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCopyValues.Image = My.Resources.Resources.copy_26
        Me.ToolStripButtonCopyValues.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCopyValues.Name = "ToolStripButtonCopyValues"
        Me.ToolStripButtonCopyValues.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButtonCopyValues.Text = "Alle Werte -> Zwischenablage"
        Me.ToolStripButtonCopyValues.ToolTipText = "Alle Werte in die Zwischenablage kopieren"
        'ToolStripButtonValSortAZ
        Me.ToolStripButtonValSortAZ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonValSortAZ.Enabled = False
        Me.ToolStripButtonValSortAZ.Image = My.Resources.Resources.sort_az
        Me.ToolStripButtonValSortAZ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonValSortAZ.Name = "ToolStripButtonValSortAZ"
        Me.ToolStripButtonValSortAZ.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButtonValSortAZ.Text = "Aufsteigend sortieren"
        Me.ToolStripButtonValSortAZ.ToolTipText = "Aufsteigend sortieren"
        Me.ToolStripButtonValSortAZ.Visible = False
        'ToolStripButtonValSortZA
        Me.ToolStripButtonValSortZA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonValSortZA.Enabled = False
        Me.ToolStripButtonValSortZA.Image = My.Resources.Resources.sort_za
        Me.ToolStripButtonValSortZA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonValSortZA.Name = "ToolStripButtonValSortZA"
        Me.ToolStripButtonValSortZA.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButtonValSortZA.Text = "Absteigend sortieren"
        Me.ToolStripButtonValSortZA.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        Me.ToolStripButtonValSortZA.Visible = False
        'tabRules
        Me.tabRules.Controls.Add(Me.SplitContainerRules)
        Me.tabRules.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.tabRules.Location = New System.Drawing.Point(4, 36)
        Me.tabRules.Name = "tabRules"
        Me.tabRules.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRules.Size = New System.Drawing.Size(962, 451)
        Me.tabRules.TabIndex = 0
        Me.tabRules.Text = "Regelwerk Aktionen"
        Me.tabRules.UseVisualStyleBackColor = True
        'SplitContainerRules
        Me.SplitContainerRules.BackColor = System.Drawing.Color.Gainsboro
        Me.SplitContainerRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerRules.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainerRules.Margin = New System.Windows.Forms.Padding(2)
        Me.SplitContainerRules.Name = "SplitContainerRules"
        Me.SplitContainerRules.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainerRules.Panel1
        Me.SplitContainerRules.Panel1.Controls.Add(Me.dataGridViewRules)
        Me.SplitContainerRules.Panel1.Controls.Add(Me.toolStripRules)
        Me.SplitContainerRules.Panel1MinSize = 30
        'SplitContainerRules.Panel2
        Me.SplitContainerRules.Panel2.Controls.Add(Me.dataGridViewRuleLines)
        Me.SplitContainerRules.Panel2.Controls.Add(Me.ToolStrip4)
        Me.SplitContainerRules.Size = New System.Drawing.Size(956, 445)
        Me.SplitContainerRules.SplitterDistance = 155
        Me.SplitContainerRules.TabIndex = 1
        'dataGridViewRules
        Me.dataGridViewRules.AllowUserToAddRows = False
        Me.dataGridViewRules.AllowUserToDeleteRows = False
        Me.dataGridViewRules.AllowUserToResizeColumns = False
        Me.dataGridViewRules.AllowUserToResizeRows = False
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dataGridViewRules.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dataGridViewRules.BackgroundColor = System.Drawing.Color.White
        Me.dataGridViewRules.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.dataGridViewRules.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.dataGridViewRules.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridViewRules.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColeNameRule, Me.Action, Me.Information})
        Me.dataGridViewRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataGridViewRules.Location = New System.Drawing.Point(0, 27)
        Me.dataGridViewRules.Margin = New System.Windows.Forms.Padding(0)
        Me.dataGridViewRules.MultiSelect = False
        Me.dataGridViewRules.Name = "dataGridViewRules"
        Me.dataGridViewRules.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.CornflowerBlue
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataGridViewRules.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dataGridViewRules.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dataGridViewRules.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dataGridViewRules.RowTemplate.DefaultCellStyle.NullValue = "N"
        Me.dataGridViewRules.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.CornflowerBlue
        Me.dataGridViewRules.RowTemplate.Height = 23
        Me.dataGridViewRules.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataGridViewRules.Size = New System.Drawing.Size(956, 128)
        Me.dataGridViewRules.TabIndex = 1
        'ColeNameRule
        Me.ColeNameRule.FillWeight = 200.0!
        Me.ColeNameRule.HeaderText = "Name der Aktion"
        Me.ColeNameRule.MaxInputLength = 100
        Me.ColeNameRule.Name = "ColeNameRule"
        Me.ColeNameRule.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColeNameRule.Width = 200
        'Action
        Me.Action.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.Action.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Action.HeaderText = "Art"
        Me.Action.Name = "Action"
        Me.Action.Width = 80
        'Information
        Me.Information.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Information.FillWeight = 500.0!
        Me.Information.HeaderText = "Information"
        Me.Information.MaxInputLength = 255
        Me.Information.Name = "Information"
        Me.Information.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Information.ToolTipText = "Platz für Ihre Anmerkungen"
        'toolStripRules
        Me.toolStripRules.BackColor = System.Drawing.Color.WhiteSmoke
        Me.toolStripRules.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolStripRules.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolStripRules.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel4, Me.ToolStripSeparator5, Me.toolStripButtonRuleAdd, Me.toolStripButtonRuleDelete, Me.toolStripSeparator4, Me.toolStripButtonRuleDuplicate, Me.toolStripLabeRuleInfo, Me.ToolStripSeparator28, Me.btnConsolidate})
        Me.toolStripRules.Location = New System.Drawing.Point(0, 0)
        Me.toolStripRules.Name = "toolStripRules"
        Me.toolStripRules.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.toolStripRules.Size = New System.Drawing.Size(956, 27)
        Me.toolStripRules.TabIndex = 0
        Me.toolStripRules.Text = "toolStripAddRule"
        'ToolStripLabel4
        Me.ToolStripLabel4.AutoSize = False
        Me.ToolStripLabel4.BackColor = System.Drawing.Color.Gainsboro
        Me.ToolStripLabel4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripLabel4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(120, 24)
        Me.ToolStripLabel4.Text = "Aktionen"
        'ToolStripSeparator5
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 27)
        'toolStripButtonRuleAdd
        Me.toolStripButtonRuleAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonRuleAdd.Image = CType(resources.GetObject("toolStripButtonRuleAdd.Image"), System.Drawing.Image)
        Me.toolStripButtonRuleAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonRuleAdd.Name = "toolStripButtonRuleAdd"
        Me.toolStripButtonRuleAdd.Size = New System.Drawing.Size(24, 24)
        Me.toolStripButtonRuleAdd.Text = "Aktion hinzufügen"
        'toolStripButtonRuleDelete
        Me.toolStripButtonRuleDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButtonRuleDelete.Image = CType(resources.GetObject("toolStripButtonRuleDelete.Image"), System.Drawing.Image)
        Me.toolStripButtonRuleDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonRuleDelete.Name = "toolStripButtonRuleDelete"
        Me.toolStripButtonRuleDelete.Size = New System.Drawing.Size(24, 24)
        Me.toolStripButtonRuleDelete.Text = "Aktion löschen"
        'toolStripSeparator4
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        Me.toolStripSeparator4.Size = New System.Drawing.Size(6, 27)
        'toolStripButtonRuleDuplicate
        Me.toolStripButtonRuleDuplicate.Image = CType(resources.GetObject("toolStripButtonRuleDuplicate.Image"), System.Drawing.Image)
        Me.toolStripButtonRuleDuplicate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButtonRuleDuplicate.Name = "toolStripButtonRuleDuplicate"
        Me.toolStripButtonRuleDuplicate.Size = New System.Drawing.Size(184, 24)
        Me.toolStripButtonRuleDuplicate.Text = "Selektierte Aktion duplizieren"
        Me.toolStripButtonRuleDuplicate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.toolStripButtonRuleDuplicate.ToolTipText = "Aktuelle Aktion inkl. Definition duplizieren"
        'toolStripLabeRuleInfo
        Me.toolStripLabeRuleInfo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.toolStripLabeRuleInfo.BackColor = System.Drawing.Color.Red
        Me.toolStripLabeRuleInfo.Name = "toolStripLabeRuleInfo"
        Me.toolStripLabeRuleInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.toolStripLabeRuleInfo.Size = New System.Drawing.Size(0, 24)
        Me.toolStripLabeRuleInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'ToolStripSeparator28
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(6, 27)
        'btnConsolidate
        Me.btnConsolidate.BackColor = System.Drawing.Color.Transparent
        Me.btnConsolidate.DoubleClickEnabled = True
        Me.btnConsolidate.Image = My.Resources.Resources.rules_add
        Me.btnConsolidate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConsolidate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConsolidate.Name = "btnConsolidate"
        Me.btnConsolidate.Size = New System.Drawing.Size(173, 24)
        Me.btnConsolidate.Text = "Aktionen zusammenfassen"
        Me.btnConsolidate.ToolTipText = "Mehrere Aktionen zu einer neuen Aktion zusammenfassen"
        'dataGridViewRuleLines
        Me.dataGridViewRuleLines.AllowUserToAddRows = False
        Me.dataGridViewRuleLines.AllowUserToDeleteRows = False
        Me.dataGridViewRuleLines.AllowUserToResizeColumns = False
        Me.dataGridViewRuleLines.AllowUserToResizeRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dataGridViewRuleLines.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dataGridViewRuleLines.BackgroundColor = System.Drawing.Color.White
        Me.dataGridViewRuleLines.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataGridViewRuleLines.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dataGridViewRuleLines.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridViewRuleLines.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewComboBoxColumnColOpen, Me.DataGridViewComboBoxColumncolAttribute, Me.DataGridViewComboBoxColumncolCompare, Me.DataGridViewComboBoxColumncolValue, Me.DataGridViewComboBoxColumncolClose, Me.DataGridViewComboBoxColumncolConnect})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dataGridViewRuleLines.DefaultCellStyle = DataGridViewCellStyle12
        Me.dataGridViewRuleLines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataGridViewRuleLines.Location = New System.Drawing.Point(0, 27)
        Me.dataGridViewRuleLines.Margin = New System.Windows.Forms.Padding(2)
        Me.dataGridViewRuleLines.MultiSelect = False
        Me.dataGridViewRuleLines.Name = "dataGridViewRuleLines"
        Me.dataGridViewRuleLines.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataGridViewRuleLines.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dataGridViewRuleLines.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dataGridViewRuleLines.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dataGridViewRuleLines.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.CornflowerBlue
        Me.dataGridViewRuleLines.RowTemplate.Height = 24
        Me.dataGridViewRuleLines.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dataGridViewRuleLines.Size = New System.Drawing.Size(956, 259)
        Me.dataGridViewRuleLines.TabIndex = 23
        'DataGridViewComboBoxColumnColOpen
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewComboBoxColumnColOpen.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridViewComboBoxColumnColOpen.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.DataGridViewComboBoxColumnColOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DataGridViewComboBoxColumnColOpen.HeaderText = "("
        Me.DataGridViewComboBoxColumnColOpen.Items.AddRange(New Object() {"", "(", "((", "(((", "((((", "((((("})
        Me.DataGridViewComboBoxColumnColOpen.Name = "DataGridViewComboBoxColumnColOpen"
        Me.DataGridViewComboBoxColumnColOpen.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewComboBoxColumnColOpen.Width = 60
        'DataGridViewComboBoxColumncolAttribute
        Me.DataGridViewComboBoxColumncolAttribute.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewComboBoxColumncolAttribute.DefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridViewComboBoxColumncolAttribute.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.DataGridViewComboBoxColumncolAttribute.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DataGridViewComboBoxColumncolAttribute.HeaderText = "Attribut"
        Me.DataGridViewComboBoxColumncolAttribute.Items.AddRange(New Object() {""})
        Me.DataGridViewComboBoxColumncolAttribute.Name = "DataGridViewComboBoxColumncolAttribute"
        Me.DataGridViewComboBoxColumncolAttribute.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        'DataGridViewComboBoxColumncolCompare
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewComboBoxColumncolCompare.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewComboBoxColumncolCompare.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.DataGridViewComboBoxColumncolCompare.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DataGridViewComboBoxColumncolCompare.HeaderText = "=?"
        Me.DataGridViewComboBoxColumncolCompare.Items.AddRange(New Object() {"=", "<>"})
        Me.DataGridViewComboBoxColumncolCompare.Name = "DataGridViewComboBoxColumncolCompare"
        Me.DataGridViewComboBoxColumncolCompare.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewComboBoxColumncolCompare.Width = 50
        'DataGridViewComboBoxColumncolValue
        Me.DataGridViewComboBoxColumncolValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewComboBoxColumncolValue.DefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridViewComboBoxColumncolValue.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.DataGridViewComboBoxColumncolValue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DataGridViewComboBoxColumncolValue.HeaderText = "Wert"
        Me.DataGridViewComboBoxColumncolValue.Name = "DataGridViewComboBoxColumncolValue"
        Me.DataGridViewComboBoxColumncolValue.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        'DataGridViewComboBoxColumncolClose
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewComboBoxColumncolClose.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridViewComboBoxColumncolClose.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.DataGridViewComboBoxColumncolClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DataGridViewComboBoxColumncolClose.HeaderText = ")"
        Me.DataGridViewComboBoxColumncolClose.Items.AddRange(New Object() {"", ")", "))", ")))", "))))", ")))))"})
        Me.DataGridViewComboBoxColumncolClose.Name = "DataGridViewComboBoxColumncolClose"
        Me.DataGridViewComboBoxColumncolClose.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewComboBoxColumncolClose.Width = 60
        'DataGridViewComboBoxColumncolConnect
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridViewComboBoxColumncolConnect.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridViewComboBoxColumncolConnect.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.DataGridViewComboBoxColumncolConnect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DataGridViewComboBoxColumncolConnect.HeaderText = "U / O"
        Me.DataGridViewComboBoxColumncolConnect.Items.AddRange(New Object() {"", "UND", "ODER"})
        Me.DataGridViewComboBoxColumncolConnect.Name = "DataGridViewComboBoxColumncolConnect"
        Me.DataGridViewComboBoxColumncolConnect.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewComboBoxColumncolConnect.ToolTipText = "Und / Oder zur Verknüfung wählen"
        Me.DataGridViewComboBoxColumncolConnect.Width = 80
        'ToolStrip4
        Me.ToolStrip4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel5, Me.ToolStripSeparator10, Me.ToolStripButtonRuleLineAdd, Me.ToolStripButtonRuleLineDel, Me.ToolStripLabelRuleName, Me.ToolStripLabelRuleLinesInfo, Me.ToolStripSeparator20, Me.ToolStripComboBoxRuleADD})
        Me.ToolStrip4.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip4.Size = New System.Drawing.Size(956, 27)
        Me.ToolStrip4.TabIndex = 1
        Me.ToolStrip4.Text = "toolStripAddRule"
        'ToolStripLabel5
        Me.ToolStripLabel5.AutoSize = False
        Me.ToolStripLabel5.BackColor = System.Drawing.Color.Gainsboro
        Me.ToolStripLabel5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripLabel5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(120, 24)
        Me.ToolStripLabel5.Text = "Definition"
        'ToolStripSeparator10
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 27)
        'ToolStripButtonRuleLineAdd
        Me.ToolStripButtonRuleLineAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonRuleLineAdd.Image = CType(resources.GetObject("ToolStripButtonRuleLineAdd.Image"), System.Drawing.Image)
        Me.ToolStripButtonRuleLineAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonRuleLineAdd.Name = "ToolStripButtonRuleLineAdd"
        Me.ToolStripButtonRuleLineAdd.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButtonRuleLineAdd.Text = "Regeldefinition für Aktion hinzufügen"
        Me.ToolStripButtonRuleLineAdd.ToolTipText = "Regeldefinition für Aktion hinzufügen"
        'ToolStripButtonRuleLineDel
        Me.ToolStripButtonRuleLineDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonRuleLineDel.Image = CType(resources.GetObject("ToolStripButtonRuleLineDel.Image"), System.Drawing.Image)
        Me.ToolStripButtonRuleLineDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonRuleLineDel.Name = "ToolStripButtonRuleLineDel"
        Me.ToolStripButtonRuleLineDel.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButtonRuleLineDel.Text = "Regeldefinition löschen"
        Me.ToolStripButtonRuleLineDel.ToolTipText = "Regeldefinition löschen"
        'ToolStripLabelRuleName
        Me.ToolStripLabelRuleName.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabelRuleName.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabelRuleName.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.ToolStripLabelRuleName.Name = "ToolStripLabelRuleName"
        Me.ToolStripLabelRuleName.Size = New System.Drawing.Size(0, 24)
        'ToolStripLabelRuleLinesInfo
        Me.ToolStripLabelRuleLinesInfo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabelRuleLinesInfo.BackColor = System.Drawing.Color.Yellow
        Me.ToolStripLabelRuleLinesInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripLabelRuleLinesInfo.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabelRuleLinesInfo.Name = "ToolStripLabelRuleLinesInfo"
        Me.ToolStripLabelRuleLinesInfo.Size = New System.Drawing.Size(0, 24)
        'ToolStripSeparator20
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 27)
        'ToolStripComboBoxRuleADD
        Me.ToolStripComboBoxRuleADD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemADDAND, Me.ToolStripMenuItemADDOR})
        Me.ToolStripComboBoxRuleADD.Image = My.Resources.Resources.Add_Def_32
        Me.ToolStripComboBoxRuleADD.Name = "ToolStripComboBoxRuleADD"
        Me.ToolStripComboBoxRuleADD.Size = New System.Drawing.Size(259, 24)
        Me.ToolStripComboBoxRuleADD.Text = "Definition von anderer Aktion hinzufügen"
        'ToolStripMenuItemADDAND
        Me.ToolStripMenuItemADDAND.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemsAND})
        Me.ToolStripMenuItemADDAND.Name = "ToolStripMenuItemADDAND"
        Me.ToolStripMenuItemADDAND.Size = New System.Drawing.Size(289, 22)
        Me.ToolStripMenuItemADDAND.Text = "'UND'-Hinzufügung der Defintion von..."
        'ToolStripMenuItemsAND
        Me.ToolStripMenuItemsAND.Name = "ToolStripMenuItemsAND"
        Me.ToolStripMenuItemsAND.Size = New System.Drawing.Size(67, 22)
        'ToolStripMenuItemADDOR
        Me.ToolStripMenuItemADDOR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemsOR})
        Me.ToolStripMenuItemADDOR.Name = "ToolStripMenuItemADDOR"
        Me.ToolStripMenuItemADDOR.Size = New System.Drawing.Size(289, 22)
        Me.ToolStripMenuItemADDOR.Text = "'ODER'-Hinzufügung der Defintion von..."
        'ToolStripMenuItemsOR
        Me.ToolStripMenuItemsOR.Name = "ToolStripMenuItemsOR"
        Me.ToolStripMenuItemsOR.Size = New System.Drawing.Size(67, 22)
        'tabResult
        Me.tabResult.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabResult.Controls.Add(Me.ToolStripHeaderResult)
        Me.tabResult.Controls.Add(Me.SplitContainerResult)
        Me.tabResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.tabResult.Location = New System.Drawing.Point(4, 36)
        Me.tabResult.Name = "tabResult"
        Me.tabResult.Padding = New System.Windows.Forms.Padding(3)
        Me.tabResult.Size = New System.Drawing.Size(962, 451)
        Me.tabResult.TabIndex = 1
        Me.tabResult.Text = "Kombinationstabelle"
        Me.tabResult.UseVisualStyleBackColor = True
        'ToolStripHeaderResult
        Me.ToolStripHeaderResult.AutoSize = False
        Me.ToolStripHeaderResult.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripHeaderResult.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStripHeaderResult.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripHeaderResult.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.ToolStripHeaderResult.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel4, Me.ToolStripStatusLabelCntFiltered, Me.ToolStripSeparator15, Me.ToolStripButtonFilterReset, Me.ToolStripSeparator14, Me.ToolStripButtonFilter2Rule, Me.ToolStripSeparator2, Me.ToolStripLabel6, Me.ToolStripStatusLabelCntAll, Me.ToolStripStatusLabel5, Me.ToolStripStatusLabelCntDef, Me.ToolStripStatusLabelUndef, Me.ToolStripStatusLabelCntUndef, Me.ToolStripButtonNext1000, Me.ToolStripButtonLast1000, Me.ToolStripLabelRange, Me.ToolStripSeparator13, Me.ToolStripLabel7, Me.ToolStripLabelRefreshNeeded, Me.ToolStripSeparator25})
        Me.ToolStripHeaderResult.Location = New System.Drawing.Point(3, 3)
        Me.ToolStripHeaderResult.Name = "ToolStripHeaderResult"
        Me.ToolStripHeaderResult.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStripHeaderResult.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStripHeaderResult.Size = New System.Drawing.Size(954, 27)
        Me.ToolStripHeaderResult.TabIndex = 2
        Me.ToolStripHeaderResult.Text = "ToolStrip3"
        'ToolStripStatusLabel4
        Me.ToolStripStatusLabel4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripStatusLabel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolStripStatusLabel4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(52, 24)
        Me.ToolStripStatusLabel4.Text = "Gefiltert:"
        Me.ToolStripStatusLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel4.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        'ToolStripStatusLabelCntFiltered
        Me.ToolStripStatusLabelCntFiltered.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripStatusLabelCntFiltered.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolStripStatusLabelCntFiltered.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabelCntFiltered.Name = "ToolStripStatusLabelCntFiltered"
        Me.ToolStripStatusLabelCntFiltered.Size = New System.Drawing.Size(13, 24)
        Me.ToolStripStatusLabelCntFiltered.Text = "0"
        Me.ToolStripStatusLabelCntFiltered.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabelCntFiltered.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        'ToolStripSeparator15
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 27)
        'ToolStripButtonFilterReset
        Me.ToolStripButtonFilterReset.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripButtonFilterReset.Enabled = False
        Me.ToolStripButtonFilterReset.Image = My.Resources.Resources.filter_reset_26
        Me.ToolStripButtonFilterReset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonFilterReset.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripButtonFilterReset.Name = "ToolStripButtonFilterReset"
        Me.ToolStripButtonFilterReset.Size = New System.Drawing.Size(124, 27)
        Me.ToolStripButtonFilterReset.Text = "Filter zurücksetzen"
        'ToolStripSeparator14
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 27)
        'ToolStripButtonFilter2Rule
        Me.ToolStripButtonFilter2Rule.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripButtonFilter2Rule.Enabled = False
        Me.ToolStripButtonFilter2Rule.ForeColor = System.Drawing.Color.Black
        Me.ToolStripButtonFilter2Rule.Image = My.Resources.Resources.magic_26
        Me.ToolStripButtonFilter2Rule.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripButtonFilter2Rule.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonFilter2Rule.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripButtonFilter2Rule.Name = "ToolStripButtonFilter2Rule"
        Me.ToolStripButtonFilter2Rule.Size = New System.Drawing.Size(160, 27)
        Me.ToolStripButtonFilter2Rule.Text = "Akt. Filter -> neue Aktion"
        Me.ToolStripButtonFilter2Rule.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolStripButtonFilter2Rule.ToolTipText = "Aktuellen Filter als neue Aktionsdefinition dem Projekt hinzufügen"
        'ToolStripSeparator2
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        'ToolStripLabel6
        Me.ToolStripLabel6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Size = New System.Drawing.Size(50, 24)
        Me.ToolStripLabel6.Text = "Gesamt:"
        'ToolStripStatusLabelCntAll
        Me.ToolStripStatusLabelCntAll.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripStatusLabelCntAll.Name = "ToolStripStatusLabelCntAll"
        Me.ToolStripStatusLabelCntAll.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripStatusLabelCntAll.Text = "0"
        Me.ToolStripStatusLabelCntAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ToolStripStatusLabel5
        Me.ToolStripStatusLabel5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(31, 22)
        Me.ToolStripStatusLabel5.Text = "Def.:"
        'ToolStripStatusLabelCntDef
        Me.ToolStripStatusLabelCntDef.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripStatusLabelCntDef.Name = "ToolStripStatusLabelCntDef"
        Me.ToolStripStatusLabelCntDef.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripStatusLabelCntDef.Text = "0"
        Me.ToolStripStatusLabelCntDef.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ToolStripStatusLabelUndef
        Me.ToolStripStatusLabelUndef.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripStatusLabelUndef.ForeColor = System.Drawing.Color.Black
        Me.ToolStripStatusLabelUndef.Name = "ToolStripStatusLabelUndef"
        Me.ToolStripStatusLabelUndef.Size = New System.Drawing.Size(45, 22)
        Me.ToolStripStatusLabelUndef.Text = "Undef.:"
        'ToolStripStatusLabelCntUndef
        Me.ToolStripStatusLabelCntUndef.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripStatusLabelCntUndef.Name = "ToolStripStatusLabelCntUndef"
        Me.ToolStripStatusLabelCntUndef.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripStatusLabelCntUndef.Text = "0"
        'ToolStripButtonNext1000
        Me.ToolStripButtonNext1000.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButtonNext1000.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonNext1000.Image = My.Resources.Resources.down_26
        Me.ToolStripButtonNext1000.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonNext1000.Name = "ToolStripButtonNext1000"
        Me.ToolStripButtonNext1000.Size = New System.Drawing.Size(23, 24)
        Me.ToolStripButtonNext1000.ToolTipText = "Vorwärts blättern"
        Me.ToolStripButtonNext1000.Visible = False
        'ToolStripButtonLast1000
        Me.ToolStripButtonLast1000.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButtonLast1000.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonLast1000.Image = My.Resources.Resources.up_26
        Me.ToolStripButtonLast1000.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonLast1000.Name = "ToolStripButtonLast1000"
        Me.ToolStripButtonLast1000.Size = New System.Drawing.Size(23, 24)
        Me.ToolStripButtonLast1000.ToolTipText = "Zurück blättern"
        Me.ToolStripButtonLast1000.Visible = False
        'ToolStripLabelRange
        Me.ToolStripLabelRange.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabelRange.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripLabelRange.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabelRange.Name = "ToolStripLabelRange"
        Me.ToolStripLabelRange.Size = New System.Drawing.Size(53, 24)
        Me.ToolStripLabelRange.Text = "1 - 1000"
        Me.ToolStripLabelRange.ToolTipText = "Anzeige der Kombinationen von... bis..."
        Me.ToolStripLabelRange.Visible = False
        'ToolStripSeparator13
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 27)
        'ToolStripLabel7
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Size = New System.Drawing.Size(61, 24)
        Me.ToolStripLabel7.Text = "KT-Status:"
        'ToolStripLabelRefreshNeeded
        Me.ToolStripLabelRefreshNeeded.ActiveLinkColor = System.Drawing.Color.DarkRed
        Me.ToolStripLabelRefreshNeeded.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripLabelRefreshNeeded.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripLabelRefreshNeeded.ForeColor = System.Drawing.Color.DarkRed
        Me.ToolStripLabelRefreshNeeded.Name = "ToolStripLabelRefreshNeeded"
        Me.ToolStripLabelRefreshNeeded.Size = New System.Drawing.Size(74, 24)
        Me.ToolStripLabelRefreshNeeded.Text = "Nicht aktuell"
        Me.ToolStripLabelRefreshNeeded.ToolTipText = "Wenn es Änderungen an Regeln/Attributen gab, dann ist die Kombinationstabelle nic" & _
    "ht mehr aktuell. Lassen Sie ggf. eine neue Berechnung durchführen (""Berechnung s" & _
    "tarten"")."
        'ToolStripSeparator25
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 27)
        'SplitContainerResult
        Me.SplitContainerResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerResult.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerResult.IsSplitterFixed = True
        Me.SplitContainerResult.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainerResult.Name = "SplitContainerResult"
        Me.SplitContainerResult.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainerResult.Panel1
        Me.SplitContainerResult.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainerResult.Panel1MinSize = 30
        'SplitContainerResult.Panel2
        Me.SplitContainerResult.Panel2.AutoScroll = True
        Me.SplitContainerResult.Panel2.Controls.Add(Me.dataGridViewResult)
        Me.SplitContainerResult.Size = New System.Drawing.Size(954, 443)
        Me.SplitContainerResult.SplitterDistance = 101
        Me.SplitContainerResult.TabIndex = 1
        Me.SplitContainerResult.Visible = False
        'dataGridViewResult
        Me.dataGridViewResult.AllowUserToAddRows = False
        Me.dataGridViewResult.AllowUserToDeleteRows = False
        Me.dataGridViewResult.AllowUserToResizeColumns = False
        Me.dataGridViewResult.AllowUserToResizeRows = False
        Me.dataGridViewResult.BackgroundColor = System.Drawing.Color.White
        Me.dataGridViewResult.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dataGridViewResult.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataGridViewResult.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.dataGridViewResult.ColumnHeadersHeight = 50
        Me.dataGridViewResult.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dataGridViewResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataGridViewResult.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dataGridViewResult.EnableHeadersVisualStyles = False
        Me.dataGridViewResult.Location = New System.Drawing.Point(0, 0)
        Me.dataGridViewResult.Margin = New System.Windows.Forms.Padding(0, 60, 0, 0)
        Me.dataGridViewResult.Name = "dataGridViewResult"
        Me.dataGridViewResult.ReadOnly = True
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle21.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataGridViewResult.RowHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.dataGridViewResult.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle22.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dataGridViewResult.RowsDefaultCellStyle = DataGridViewCellStyle22
        Me.dataGridViewResult.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dataGridViewResult.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.CornflowerBlue
        Me.dataGridViewResult.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.White
        Me.dataGridViewResult.RowTemplate.Height = 24
        Me.dataGridViewResult.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataGridViewResult.Size = New System.Drawing.Size(954, 338)
        Me.dataGridViewResult.TabIndex = 0
        'ToolStripContainer1
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1348, 593)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Margin = New System.Windows.Forms.Padding(2)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1348, 618)
        Me.ToolStripContainer1.TabIndex = 7
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        'SplitContainer1
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(2)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainer1.Panel1
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStripMainMenu)
        Me.SplitContainer1.Panel1MinSize = 90
        'SplitContainer1.Panel2
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1348, 596)
        Me.SplitContainer1.SplitterDistance = 90
        Me.SplitContainer1.SplitterWidth = 3
        Me.SplitContainer1.TabIndex = 4
        'ToolStripMainMenu
        Me.ToolStripMainMenu.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripMainMenu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolStripMainMenu.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStripMainMenu.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripMainMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMainMenu.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripMainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonProjectNew, Me.ToolStripButtonProjectOpen, Me.ToolStripSeparator9, Me.ToolStripButtonSave, Me.ToolStripButtonSaveAs, Me.ToolStripSeparator19, Me.ToolStripMenuItemExport, Me.ToolStripSeparator7, Me.ToolStripButtonUndo, Me.ToolStripButtonRedo, Me.ToolStripSeparator8, Me.ToolStripButtonGenerateTable, Me.ToolStripButtonHelp, Me.ToolStripSeparator18})
        Me.ToolStripMainMenu.Location = New System.Drawing.Point(0, 36)
        Me.ToolStripMainMenu.Name = "ToolStripMainMenu"
        Me.ToolStripMainMenu.Size = New System.Drawing.Size(1348, 54)
        Me.ToolStripMainMenu.TabIndex = 4
        Me.ToolStripMainMenu.Text = "ToolStrip2"
        'ToolStripButtonProjectNew
        Me.ToolStripButtonProjectNew.Image = My.Resources.Resources.file_32
        Me.ToolStripButtonProjectNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonProjectNew.Name = "ToolStripButtonProjectNew"
        Me.ToolStripButtonProjectNew.Size = New System.Drawing.Size(84, 51)
        Me.ToolStripButtonProjectNew.Text = "Neues Projekt"
        Me.ToolStripButtonProjectNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        'ToolStripButtonProjectOpen
        Me.ToolStripButtonProjectOpen.Image = My.Resources.Resources.folder_32
        Me.ToolStripButtonProjectOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonProjectOpen.Name = "ToolStripButtonProjectOpen"
        Me.ToolStripButtonProjectOpen.Size = New System.Drawing.Size(86, 51)
        Me.ToolStripButtonProjectOpen.Text = "Projekt öffnen"
        Me.ToolStripButtonProjectOpen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        'ToolStripSeparator9
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 54)
        'ToolStripButtonSave
        Me.ToolStripButtonSave.Image = My.Resources.Resources.save_32
        Me.ToolStripButtonSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSave.Name = "ToolStripButtonSave"
        Me.ToolStripButtonSave.Size = New System.Drawing.Size(63, 51)
        Me.ToolStripButtonSave.Text = "Speichern"
        Me.ToolStripButtonSave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripButtonSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        'ToolStripButtonSaveAs
        Me.ToolStripButtonSaveAs.Image = My.Resources.Resources.save_as_32
        Me.ToolStripButtonSaveAs.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolStripButtonSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSaveAs.Name = "ToolStripButtonSaveAs"
        Me.ToolStripButtonSaveAs.Size = New System.Drawing.Size(103, 51)
        Me.ToolStripButtonSaveAs.Text = "Speichern unter..."
        Me.ToolStripButtonSaveAs.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripButtonSaveAs.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        'ToolStripSeparator19
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 54)
        'ToolStripMenuItemExport
        Me.ToolStripMenuItemExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemExportXLSX, Me.ToolStripMenuItem9, Me.ToolStripSeparator16, Me.PseudoCodeGenerierenUndAnzeigenToolStripMenuItem, Me.ToolStripSeparator26, Me.BugzillaTestopiaGenerierenToolStripMenuItem, Me.ZetaTestfallManagerGenerierenToolStripMenuItem})
        Me.ToolStripMenuItemExport.Image = My.Resources.Resources.export_26
        Me.ToolStripMenuItemExport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolStripMenuItemExport.Name = "ToolStripMenuItemExport"
        Me.ToolStripMenuItemExport.Size = New System.Drawing.Size(87, 54)
        Me.ToolStripMenuItemExport.Text = "Exportieren..."
        Me.ToolStripMenuItemExport.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripMenuItemExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripMenuItemExport.ToolTipText = "Export der aktuellen Ergebnisse unter Berücksichtigung des Filters"
        'ToolStripMenuItemExportXLSX
        Me.ToolStripMenuItemExportXLSX.Image = My.Resources.Resources.excel_26
        Me.ToolStripMenuItemExportXLSX.Name = "ToolStripMenuItemExportXLSX"
        Me.ToolStripMenuItemExportXLSX.Size = New System.Drawing.Size(372, 38)
        Me.ToolStripMenuItemExportXLSX.Text = "In XLSX-Datei speichern (Ergebnisse)"
        'ToolStripMenuItem9
        Me.ToolStripMenuItem9.Image = My.Resources.Resources.xml_48
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(372, 38)
        Me.ToolStripMenuItem9.Text = "In XML-Datei speichern (Definitionen und Ergebnisse)"
        'ToolStripSeparator16
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(369, 6)
        'PseudoCodeGenerierenUndAnzeigenToolStripMenuItem
        Me.PseudoCodeGenerierenUndAnzeigenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CToolStripMenuItem, Me.VBToolStripMenuItem, Me.PerlToolStripMenuItem})
        Me.PseudoCodeGenerierenUndAnzeigenToolStripMenuItem.Name = "PseudoCodeGenerierenUndAnzeigenToolStripMenuItem"
        Me.PseudoCodeGenerierenUndAnzeigenToolStripMenuItem.Size = New System.Drawing.Size(372, 38)
        Me.PseudoCodeGenerierenUndAnzeigenToolStripMenuItem.Text = "Pseudo-Code generieren und anzeigen"
        Me.PseudoCodeGenerierenUndAnzeigenToolStripMenuItem.Visible = False
        'CToolStripMenuItem
        Me.CToolStripMenuItem.Name = "CToolStripMenuItem"
        Me.CToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.CToolStripMenuItem.Text = "C#"
        'VBToolStripMenuItem
        Me.VBToolStripMenuItem.Name = "VBToolStripMenuItem"
        Me.VBToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.VBToolStripMenuItem.Text = "VB"
        'PerlToolStripMenuItem
        Me.PerlToolStripMenuItem.Name = "PerlToolStripMenuItem"
        Me.PerlToolStripMenuItem.Size = New System.Drawing.Size(94, 22)
        Me.PerlToolStripMenuItem.Text = "Perl"
        'ToolStripSeparator26
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(369, 6)
        Me.ToolStripSeparator26.Visible = False
        'BugzillaTestopiaGenerierenToolStripMenuItem
        Me.BugzillaTestopiaGenerierenToolStripMenuItem.Name = "BugzillaTestopiaGenerierenToolStripMenuItem"
        Me.BugzillaTestopiaGenerierenToolStripMenuItem.Size = New System.Drawing.Size(372, 38)
        Me.BugzillaTestopiaGenerierenToolStripMenuItem.Text = "Testfall-Datei für ""Bugzilla-Testopia"" generieren"
        'ZetaTestfallManagerGenerierenToolStripMenuItem
        Me.ZetaTestfallManagerGenerierenToolStripMenuItem.Name = "ZetaTestfallManagerGenerierenToolStripMenuItem"
        Me.ZetaTestfallManagerGenerierenToolStripMenuItem.Size = New System.Drawing.Size(372, 38)
        Me.ZetaTestfallManagerGenerierenToolStripMenuItem.Text = "Testfall-Datei für ""Zeta Test Management"" generieren"
        'ToolStripSeparator7
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 54)
        'ToolStripButtonUndo
        Me.ToolStripButtonUndo.Enabled = False
        Me.ToolStripButtonUndo.Image = My.Resources.Resources.undo_32
        Me.ToolStripButtonUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonUndo.Name = "ToolStripButtonUndo"
        Me.ToolStripButtonUndo.Size = New System.Drawing.Size(40, 51)
        Me.ToolStripButtonUndo.Text = "Undo"
        Me.ToolStripButtonUndo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonUndo.ToolTipText = "Rückgängig"
        'ToolStripButtonRedo
        Me.ToolStripButtonRedo.Enabled = False
        Me.ToolStripButtonRedo.Image = My.Resources.Resources.redo_32
        Me.ToolStripButtonRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonRedo.Name = "ToolStripButtonRedo"
        Me.ToolStripButtonRedo.Size = New System.Drawing.Size(38, 51)
        Me.ToolStripButtonRedo.Text = "Redo"
        Me.ToolStripButtonRedo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButtonRedo.ToolTipText = "Wiederherstellen"
        'ToolStripSeparator8
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 54)
        'ToolStripButtonGenerateTable
        Me.ToolStripButtonGenerateTable.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripButtonGenerateTable.Image = My.Resources.Resources.calculate_32
        Me.ToolStripButtonGenerateTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonGenerateTable.Name = "ToolStripButtonGenerateTable"
        Me.ToolStripButtonGenerateTable.Size = New System.Drawing.Size(114, 51)
        Me.ToolStripButtonGenerateTable.Text = "Berechnung starten"
        Me.ToolStripButtonGenerateTable.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        'ToolStripButtonHelp
        Me.ToolStripButtonHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButtonHelp.Image = My.Resources.Resources.help_32
        Me.ToolStripButtonHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonHelp.Name = "ToolStripButtonHelp"
        Me.ToolStripButtonHelp.Size = New System.Drawing.Size(95, 51)
        Me.ToolStripButtonHelp.Text = "Hilfe anzeigen"
        Me.ToolStripButtonHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        'ToolStripSeparator18
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 54)
        'statusStripMain
        Me.statusStripMain.BackColor = System.Drawing.Color.WhiteSmoke
        Me.statusStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripStatusLabelStatus, Me.toolStripProgressBar1, Me.toolStripStatusLabel1, Me.toolStripStatusSpecInfo, Me.ToolStripDropDownButtonCancel, Me.ToolStripStatusLabelEmpty, Me.ToolStripStatusEDIT})
        Me.statusStripMain.Location = New System.Drawing.Point(0, 596)
        Me.statusStripMain.Name = "statusStripMain"
        Me.statusStripMain.Size = New System.Drawing.Size(1348, 22)
        Me.statusStripMain.TabIndex = 2
        Me.statusStripMain.Text = "statusStripMain"
        'toolStripStatusLabelStatus
        Me.toolStripStatusLabelStatus.ForeColor = System.Drawing.Color.Black
        Me.toolStripStatusLabelStatus.Name = "toolStripStatusLabelStatus"
        Me.toolStripStatusLabelStatus.Size = New System.Drawing.Size(37, 17)
        Me.toolStripStatusLabelStatus.Text = "Bereit"
        'toolStripProgressBar1
        Me.toolStripProgressBar1.Name = "toolStripProgressBar1"
        Me.toolStripProgressBar1.Size = New System.Drawing.Size(150, 16)
        Me.toolStripProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.toolStripProgressBar1.Visible = False
        'toolStripStatusLabel1
        Me.toolStripStatusLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.toolStripStatusLabel1.ForeColor = System.Drawing.Color.Red
        Me.toolStripStatusLabel1.Name = "toolStripStatusLabel1"
        Me.toolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        'toolStripStatusSpecInfo
        Me.toolStripStatusSpecInfo.Name = "toolStripStatusSpecInfo"
        Me.toolStripStatusSpecInfo.Size = New System.Drawing.Size(0, 17)
        'ToolStripDropDownButtonCancel
        Me.ToolStripDropDownButtonCancel.Image = My.Resources.Resources.stop_32
        Me.ToolStripDropDownButtonCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButtonCancel.Name = "ToolStripDropDownButtonCancel"
        Me.ToolStripDropDownButtonCancel.Size = New System.Drawing.Size(81, 17)
        Me.ToolStripDropDownButtonCancel.Text = "Abbrechen"
        Me.ToolStripDropDownButtonCancel.Visible = False
        'ToolStripStatusLabelEmpty
        Me.ToolStripStatusLabelEmpty.Name = "ToolStripStatusLabelEmpty"
        Me.ToolStripStatusLabelEmpty.Size = New System.Drawing.Size(1296, 17)
        Me.ToolStripStatusLabelEmpty.Spring = True
        Me.ToolStripStatusLabelEmpty.Text = " "
        'ToolStripStatusEDIT
        Me.ToolStripStatusEDIT.BackColor = System.Drawing.Color.Black
        Me.ToolStripStatusEDIT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusEDIT.ForeColor = System.Drawing.Color.White
        Me.ToolStripStatusEDIT.Name = "ToolStripStatusEDIT"
        Me.ToolStripStatusEDIT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripStatusEDIT.Size = New System.Drawing.Size(31, 17)
        Me.ToolStripStatusEDIT.Text = "EDIT"
        Me.ToolStripStatusEDIT.Visible = False
        'menuStripMain
        Me.menuStripMain.BackColor = System.Drawing.Color.WhiteSmoke
        Me.menuStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.dateiToolStripMenuItem, Me.bearbeitenToolStripMenuItem, Me.HILFEToolStripMenuItem})
        Me.menuStripMain.Location = New System.Drawing.Point(0, 0)
        Me.menuStripMain.MinimumSize = New System.Drawing.Size(0, 20)
        Me.menuStripMain.Name = "menuStripMain"
        Me.menuStripMain.Size = New System.Drawing.Size(1348, 20)
        Me.menuStripMain.TabIndex = 3
        Me.menuStripMain.Text = "menuStrip1"
        'dateiToolStripMenuItem
        Me.dateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemNewProject, Me.ToolStripMenuItemOpen, Me.ToolStripMenuItemOpenLastFiles, Me.toolStripMenuItem1, Me.ImportiereToolStripMenuItem, Me.ToolStripMenuItem4, Me.speichernToolStripMenuItem, Me.speichernUnterToolStripMenuItem, Me.toolStripMenuItem2, Me.toolStripComboBoxExport, Me.ToolStripSeparator21, Me.ToolStripMenuItemExamples, Me.toolStripMenuItem5, Me.ToolStripMenuItemButtonQuit})
        Me.dateiToolStripMenuItem.Name = "dateiToolStripMenuItem"
        Me.dateiToolStripMenuItem.Size = New System.Drawing.Size(50, 16)
        Me.dateiToolStripMenuItem.Text = "DATEI"
        'ToolStripMenuItemNewProject
        Me.ToolStripMenuItemNewProject.Image = My.Resources.Resources.file_32
        Me.ToolStripMenuItemNewProject.Name = "ToolStripMenuItemNewProject"
        Me.ToolStripMenuItemNewProject.Size = New System.Drawing.Size(175, 22)
        Me.ToolStripMenuItemNewProject.Text = "Neu"
        'ToolStripMenuItemOpen
        Me.ToolStripMenuItemOpen.Image = My.Resources.Resources.folder_32
        Me.ToolStripMenuItemOpen.Name = "ToolStripMenuItemOpen"
        Me.ToolStripMenuItemOpen.Size = New System.Drawing.Size(175, 22)
        Me.ToolStripMenuItemOpen.Text = "Öffnen"
        'ToolStripMenuItemOpenLastFiles
        Me.ToolStripMenuItemOpenLastFiles.Name = "ToolStripMenuItemOpenLastFiles"
        Me.ToolStripMenuItemOpenLastFiles.Size = New System.Drawing.Size(175, 22)
        Me.ToolStripMenuItemOpenLastFiles.Text = "Zuletzt bearbeitet..."
        'toolStripMenuItem1
        Me.toolStripMenuItem1.Name = "toolStripMenuItem1"
        Me.toolStripMenuItem1.Size = New System.Drawing.Size(172, 6)
        Me.toolStripMenuItem1.Visible = False
        'ImportiereToolStripMenuItem
        Me.ImportiereToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KlassischeEntscheidungstabellecsvToolStripMenuItem})
        Me.ImportiereToolStripMenuItem.Name = "ImportiereToolStripMenuItem"
        Me.ImportiereToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ImportiereToolStripMenuItem.Text = "Importieren"
        Me.ImportiereToolStripMenuItem.Visible = False
        'KlassischeEntscheidungstabellecsvToolStripMenuItem
        Me.KlassischeEntscheidungstabellecsvToolStripMenuItem.Name = "KlassischeEntscheidungstabellecsvToolStripMenuItem"
        Me.KlassischeEntscheidungstabellecsvToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.KlassischeEntscheidungstabellecsvToolStripMenuItem.Text = "Klassische Entscheidungstabelle (csv)"
        'ToolStripMenuItem4
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(172, 6)
        'speichernToolStripMenuItem
        Me.speichernToolStripMenuItem.Image = My.Resources.Resources.save_32
        Me.speichernToolStripMenuItem.Name = "speichernToolStripMenuItem"
        Me.speichernToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.speichernToolStripMenuItem.Text = "Speichern"
        'speichernUnterToolStripMenuItem
        Me.speichernUnterToolStripMenuItem.Image = My.Resources.Resources.save_as_32
        Me.speichernUnterToolStripMenuItem.Name = "speichernUnterToolStripMenuItem"
        Me.speichernUnterToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.speichernUnterToolStripMenuItem.Text = "Speichern unter..."
        'toolStripMenuItem2
        Me.toolStripMenuItem2.Name = "toolStripMenuItem2"
        Me.toolStripMenuItem2.Size = New System.Drawing.Size(172, 6)
        'toolStripComboBoxExport
        Me.toolStripComboBoxExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemXLS, Me.ToolStripMenuItemXML, Me.ToolStripSeparator12, Me.TestToolStripMenuItemBugzilla, Me.TestToolStripMenuItemZeta})
        Me.toolStripComboBoxExport.Enabled = False
        Me.toolStripComboBoxExport.Image = My.Resources.Resources.export_26
        Me.toolStripComboBoxExport.Name = "toolStripComboBoxExport"
        Me.toolStripComboBoxExport.Size = New System.Drawing.Size(175, 22)
        Me.toolStripComboBoxExport.Text = "Exportieren..."
        'ToolStripMenuItemXLS
        Me.ToolStripMenuItemXLS.Image = My.Resources.Resources.excel_26
        Me.ToolStripMenuItemXLS.Name = "ToolStripMenuItemXLS"
        Me.ToolStripMenuItemXLS.Size = New System.Drawing.Size(356, 22)
        Me.ToolStripMenuItemXLS.Text = "In XLSX-Datei speichern (Ergebnisse)"
        'ToolStripMenuItemXML
        Me.ToolStripMenuItemXML.Image = My.Resources.Resources.xml_26
        Me.ToolStripMenuItemXML.Name = "ToolStripMenuItemXML"
        Me.ToolStripMenuItemXML.Size = New System.Drawing.Size(356, 22)
        Me.ToolStripMenuItemXML.Text = "In XML-Datei speichern (Definitionen und Ergebnisse)"
        'ToolStripSeparator12
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(353, 6)
        'TestToolStripMenuItemBugzilla
        Me.TestToolStripMenuItemBugzilla.Name = "TestToolStripMenuItemBugzilla"
        Me.TestToolStripMenuItemBugzilla.Size = New System.Drawing.Size(356, 22)
        Me.TestToolStripMenuItemBugzilla.Text = "Testfall-Datei für ""Bugzilla-Testopia"" generieren"
        'TestToolStripMenuItemZeta
        Me.TestToolStripMenuItemZeta.Name = "TestToolStripMenuItemZeta"
        Me.TestToolStripMenuItemZeta.Size = New System.Drawing.Size(356, 22)
        Me.TestToolStripMenuItemZeta.Text = "Testfall-Datei für ""Zeta Test Management"" generieren"
        'ToolStripSeparator21
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(172, 6)
        'ToolStripMenuItemExamples
        Me.ToolStripMenuItemExamples.Name = "ToolStripMenuItemExamples"
        Me.ToolStripMenuItemExamples.Size = New System.Drawing.Size(175, 22)
        Me.ToolStripMenuItemExamples.Text = "Beispiele"
        'toolStripMenuItem5
        Me.toolStripMenuItem5.Name = "toolStripMenuItem5"
        Me.toolStripMenuItem5.Size = New System.Drawing.Size(172, 6)
        'ToolStripMenuItemButtonQuit
        Me.ToolStripMenuItemButtonQuit.Image = My.Resources.Resources.close_16
        Me.ToolStripMenuItemButtonQuit.Name = "ToolStripMenuItemButtonQuit"
        Me.ToolStripMenuItemButtonQuit.Size = New System.Drawing.Size(175, 22)
        Me.ToolStripMenuItemButtonQuit.Text = "Beenden"
        'bearbeitenToolStripMenuItem
        Me.bearbeitenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.klassenUndValueeLöschenToolStripMenuItem, Me.ToolStripSeparator6, Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem})
        Me.bearbeitenToolStripMenuItem.Name = "bearbeitenToolStripMenuItem"
        Me.bearbeitenToolStripMenuItem.Size = New System.Drawing.Size(85, 16)
        Me.bearbeitenToolStripMenuItem.Text = "BEARBEITEN"
        'klassenUndValueeLöschenToolStripMenuItem
        Me.klassenUndValueeLöschenToolStripMenuItem.Image = CType(resources.GetObject("klassenUndValueeLöschenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.klassenUndValueeLöschenToolStripMenuItem.Name = "klassenUndValueeLöschenToolStripMenuItem"
        Me.klassenUndValueeLöschenToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.klassenUndValueeLöschenToolStripMenuItem.Text = "Berechnung starten"
        'ToolStripSeparator6
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(197, 6)
        'UndoToolStripMenuItem
        Me.UndoToolStripMenuItem.Enabled = False
        Me.UndoToolStripMenuItem.Image = CType(resources.GetObject("UndoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.UndoToolStripMenuItem.Text = "Undo (Rückgängig)"
        'RedoToolStripMenuItem
        Me.RedoToolStripMenuItem.Enabled = False
        Me.RedoToolStripMenuItem.Image = My.Resources.Resources.redo_32
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.RedoToolStripMenuItem.Text = "Redo (Wiederherstellen)"
        'HILFEToolStripMenuItem
        Me.HILFEToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemHelp, Me.ToolStripMenuItem6, Me.ToolStripMenuItemInfo, Me.NachUpdateToolStripMenuItem, Me.ToolStripSeparator17, Me.ToolStripMenuItemUpdateLicense, Me.ToolStripMenuItemBuyLicense})
        Me.HILFEToolStripMenuItem.Name = "HILFEToolStripMenuItem"
        Me.HILFEToolStripMenuItem.Size = New System.Drawing.Size(49, 16)
        Me.HILFEToolStripMenuItem.Text = "HILFE"
        'ToolStripMenuItemHelp
        Me.ToolStripMenuItemHelp.Image = My.Resources.Resources.help_32
        Me.ToolStripMenuItemHelp.Name = "ToolStripMenuItemHelp"
        Me.ToolStripMenuItemHelp.Size = New System.Drawing.Size(244, 22)
        Me.ToolStripMenuItemHelp.Text = "Hilfe anzeigen"
        'ToolStripMenuItem6
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(241, 6)
        'ToolStripMenuItemInfo
        Me.ToolStripMenuItemInfo.Image = My.Resources.Resources.info_26
        Me.ToolStripMenuItemInfo.Name = "ToolStripMenuItemInfo"
        Me.ToolStripMenuItemInfo.Size = New System.Drawing.Size(244, 22)
        Me.ToolStripMenuItemInfo.Text = "Info über TORLEMEX ONE anzeigen"
        'NachUpdateToolStripMenuItem
        Me.NachUpdateToolStripMenuItem.Image = My.Resources.Resources.folder_32
        Me.NachUpdateToolStripMenuItem.Name = "NachUpdateToolStripMenuItem"
        Me.NachUpdateToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.NachUpdateToolStripMenuItem.Text = "Auf Produktupdate prüfen"
        'ToolStripSeparator17
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(241, 6)
        'ToolStripMenuItemUpdateLicense
        Me.ToolStripMenuItemUpdateLicense.Image = My.Resources.Resources.key_26
        Me.ToolStripMenuItemUpdateLicense.Name = "ToolStripMenuItemUpdateLicense"
        Me.ToolStripMenuItemUpdateLicense.Size = New System.Drawing.Size(244, 22)
        Me.ToolStripMenuItemUpdateLicense.Text = "Lizenz aktivieren"
        'ToolStripMenuItemBuyLicense
        Me.ToolStripMenuItemBuyLicense.Name = "ToolStripMenuItemBuyLicense"
        Me.ToolStripMenuItemBuyLicense.Size = New System.Drawing.Size(244, 22)
        Me.ToolStripMenuItemBuyLicense.Text = "Lizenz kaufen"
        'ContextMenuRules
        Me.ContextMenuRules.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemAddRules})
        Me.ContextMenuRules.Name = "ContextMenuRules"
        Me.ContextMenuRules.Size = New System.Drawing.Size(167, 26)
        'ToolStripMenuItemAddRules
        Me.ToolStripMenuItemAddRules.Image = CType(resources.GetObject("ToolStripMenuItemAddRules.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemAddRules.Name = "ToolStripMenuItemAddRules"
        Me.ToolStripMenuItemAddRules.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItemAddRules.Text = "Regel hinzufügen"
        'NotifyIcon1
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        'SaveFileDialogONE
        Me.SaveFileDialogONE.DefaultExt = "qon"
        Me.SaveFileDialogONE.Filter = "torlemexONE-Dateien|*.qon"
        'FrmMain
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1348, 618)
        Me.Controls.Add(Me.menuStripMain)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.statusStripMain)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menuStripMain
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "torlemexONE"
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.tabControlDefinitions.ResumeLayout(False)
        Me.tabComment.ResumeLayout(False)
        Me.tabComment.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.tabAttributes.ResumeLayout(False)
        Me.SplitContainerAttributes.Panel1.ResumeLayout(False)
        Me.SplitContainerAttributes.Panel1.PerformLayout()
        Me.SplitContainerAttributes.Panel2.ResumeLayout(False)
        Me.SplitContainerAttributes.Panel2.PerformLayout()
        CType(Me.SplitContainerAttributes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerAttributes.ResumeLayout(False)
        CType(Me.DataGridViewAttributes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridViewValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        Me.tabRules.ResumeLayout(False)
        Me.SplitContainerRules.Panel1.ResumeLayout(False)
        Me.SplitContainerRules.Panel1.PerformLayout()
        Me.SplitContainerRules.Panel2.ResumeLayout(False)
        Me.SplitContainerRules.Panel2.PerformLayout()
        CType(Me.SplitContainerRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerRules.ResumeLayout(False)
        CType(Me.dataGridViewRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.toolStripRules.ResumeLayout(False)
        Me.toolStripRules.PerformLayout()
        CType(Me.dataGridViewRuleLines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.tabResult.ResumeLayout(False)
        Me.ToolStripHeaderResult.ResumeLayout(False)
        Me.ToolStripHeaderResult.PerformLayout()
        Me.SplitContainerResult.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerResult.ResumeLayout(False)
        CType(Me.dataGridViewResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStripMainMenu.ResumeLayout(False)
        Me.ToolStripMainMenu.PerformLayout()
        Me.statusStripMain.ResumeLayout(False)
        Me.statusStripMain.PerformLayout()
        Me.menuStripMain.ResumeLayout(False)
        Me.menuStripMain.PerformLayout()
        Me.ContextMenuRules.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

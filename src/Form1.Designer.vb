Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutVelneToRadiusFinderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TechnicalSupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DemoVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PurchaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HowToVideoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutTheDemoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cbShowBusiness = New System.Windows.Forms.CheckBox
        Me.cbShowDemographics = New System.Windows.Forms.CheckBox
        Me.cbShowPopulation = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSearch = New System.Windows.Forms.Button
        Me.fldMilesLow = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.fldZipCode = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.fldMilesHigh = New System.Windows.Forms.TextBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.btnCopy = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.cbShowBusiness2 = New System.Windows.Forms.CheckBox
        Me.cbShowDemographics2 = New System.Windows.Forms.CheckBox
        Me.cbShowPopulation2 = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.fldmPopulationLow = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.fldmPopulationHigh = New System.Windows.Forms.TextBox
        Me.fldmHeadingsColumn = New System.Windows.Forms.CheckBox
        Me.fldmHeadingsDocument = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.StatusBox = New System.Windows.Forms.TextBox
        Me.btnmBrowse = New System.Windows.Forms.Button
        Me.fldmExportDir = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.fldmZIPOnly = New System.Windows.Forms.CheckBox
        Me.fldmDedup = New System.Windows.Forms.CheckBox
        Me.fldmExportMultiple = New System.Windows.Forms.RadioButton
        Me.fldmExportSingle = New System.Windows.Forms.RadioButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnmGenerate = New System.Windows.Forms.Button
        Me.fldmZipCodes = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.fldmMilesLow = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.fldmMilesHigh = New System.Windows.Forms.TextBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.btnDistanceCopy = New System.Windows.Forms.Button
        Me.DataGridView2 = New System.Windows.Forms.DataGridView
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnDistanceMulti = New System.Windows.Forms.Button
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.dcZips = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnDistanceSingle = New System.Windows.Forms.Button
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.dcZip2 = New System.Windows.Forms.TextBox
        Me.dcZip1 = New System.Windows.Forms.TextBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnSaveSettings = New System.Windows.Forms.Button
        Me.btnCADatabase = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtCADatabase = New System.Windows.Forms.TextBox
        Me.btnUSDatabase = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtUSDatabase = New System.Windows.Forms.TextBox
        Me.BackgroundWorkerMultiple = New System.ComponentModel.BackgroundWorker
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.DemoLabel = New System.Windows.Forms.LinkLabel
        Me.MenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.HelpToolStripMenuItem, Me.DemoVersionToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(587, 24)
        Me.MenuStrip1.TabIndex = 10
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripSeparator1, Me.CloseToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = My.Resources.Resources.Open
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(124, 22)
        Me.ToolStripMenuItem2.Text = "Settings"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(121, 6)
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.CloseToolStripMenuItem.Text = "Exit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.Copy
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(110, 22)
        Me.ToolStripMenuItem1.Text = "Copy"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutVelneToRadiusFinderToolStripMenuItem, Me.ToolStripSeparator2, Me.TechnicalSupportToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutVelneToRadiusFinderToolStripMenuItem
        '
        Me.AboutVelneToRadiusFinderToolStripMenuItem.Image = CType(resources.GetObject("AboutVelneToRadiusFinderToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AboutVelneToRadiusFinderToolStripMenuItem.Name = "AboutVelneToRadiusFinderToolStripMenuItem"
        Me.AboutVelneToRadiusFinderToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.AboutVelneToRadiusFinderToolStripMenuItem.Text = "About Contoso Radius Finder"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(255, 6)
        '
        'TechnicalSupportToolStripMenuItem
        '
        Me.TechnicalSupportToolStripMenuItem.Image = CType(resources.GetObject("TechnicalSupportToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TechnicalSupportToolStripMenuItem.Name = "TechnicalSupportToolStripMenuItem"
        Me.TechnicalSupportToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.TechnicalSupportToolStripMenuItem.Text = "Technical Support"
        '
        'DemoVersionToolStripMenuItem
        '
        Me.DemoVersionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PurchaseToolStripMenuItem, Me.HowToVideoToolStripMenuItem, Me.AboutTheDemoToolStripMenuItem})
        Me.DemoVersionToolStripMenuItem.Name = "DemoVersionToolStripMenuItem"
        Me.DemoVersionToolStripMenuItem.Size = New System.Drawing.Size(84, 20)
        Me.DemoVersionToolStripMenuItem.Text = "Demo Version"
        '
        'PurchaseToolStripMenuItem
        '
        Me.PurchaseToolStripMenuItem.Name = "PurchaseToolStripMenuItem"
        Me.PurchaseToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.PurchaseToolStripMenuItem.Text = "Purchase Database"
        '
        'HowToVideoToolStripMenuItem
        '
        Me.HowToVideoToolStripMenuItem.Name = "HowToVideoToolStripMenuItem"
        Me.HowToVideoToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.HowToVideoToolStripMenuItem.Text = "How To Video"
        '
        'AboutTheDemoToolStripMenuItem
        '
        Me.AboutTheDemoToolStripMenuItem.Name = "AboutTheDemoToolStripMenuItem"
        Me.AboutTheDemoToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.AboutTheDemoToolStripMenuItem.Text = "About The Demo"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 27)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(563, 591)
        Me.TabControl1.TabIndex = 15
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.DataGridView1)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.LinkLabel1)
        Me.TabPage1.Controls.Add(Me.btnCopy)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(555, 565)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Single ZIP Code"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Location = New System.Drawing.Point(6, 112)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.Size = New System.Drawing.Size(543, 415)
        Me.DataGridView1.TabIndex = 17
        Me.DataGridView1.Text = "DataGridView2"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(111, 26)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cbShowBusiness)
        Me.GroupBox1.Controls.Add(Me.cbShowDemographics)
        Me.GroupBox1.Controls.Add(Me.cbShowPopulation)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnSearch)
        Me.GroupBox1.Controls.Add(Me.fldMilesLow)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.fldZipCode)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.fldMilesHigh)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(543, 100)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "US and Canadian Radius Search"
        '
        'cbShowBusiness
        '
        Me.cbShowBusiness.AutoSize = True
        Me.cbShowBusiness.Location = New System.Drawing.Point(252, 71)
        Me.cbShowBusiness.Name = "cbShowBusiness"
        Me.cbShowBusiness.Size = New System.Drawing.Size(124, 17)
        Me.cbShowBusiness.TabIndex = 14
        Me.cbShowBusiness.Text = "Show Business Data"
        Me.cbShowBusiness.UseVisualStyleBackColor = True
        '
        'cbShowDemographics
        '
        Me.cbShowDemographics.AutoSize = True
        Me.cbShowDemographics.Location = New System.Drawing.Point(122, 71)
        Me.cbShowDemographics.Name = "cbShowDemographics"
        Me.cbShowDemographics.Size = New System.Drawing.Size(124, 17)
        Me.cbShowDemographics.TabIndex = 13
        Me.cbShowDemographics.Text = "Show Demographics"
        Me.cbShowDemographics.UseVisualStyleBackColor = True
        '
        'cbShowPopulation
        '
        Me.cbShowPopulation.AutoSize = True
        Me.cbShowPopulation.Location = New System.Drawing.Point(10, 71)
        Me.cbShowPopulation.Name = "cbShowPopulation"
        Me.cbShowPopulation.Size = New System.Drawing.Size(106, 17)
        Me.cbShowPopulation.TabIndex = 12
        Me.cbShowPopulation.Text = "Show Population"
        Me.cbShowPopulation.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Find all ZIP/Postal Codes within "
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Location = New System.Drawing.Point(462, 71)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'fldMilesLow
        '
        Me.fldMilesLow.Location = New System.Drawing.Point(170, 33)
        Me.fldMilesLow.Name = "fldMilesLow"
        Me.fldMilesLow.Size = New System.Drawing.Size(32, 20)
        Me.fldMilesLow.TabIndex = 7
        Me.fldMilesLow.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(304, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Miles of this ZIP/Postal Code"
        '
        'fldZipCode
        '
        Me.fldZipCode.AllowDrop = True
        Me.fldZipCode.Location = New System.Drawing.Point(452, 33)
        Me.fldZipCode.Name = "fldZipCode"
        Me.fldZipCode.Size = New System.Drawing.Size(69, 20)
        Me.fldZipCode.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(208, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Miles and"
        '
        'fldMilesHigh
        '
        Me.fldMilesHigh.Location = New System.Drawing.Point(266, 33)
        Me.fldMilesHigh.Name = "fldMilesHigh"
        Me.fldMilesHigh.Size = New System.Drawing.Size(32, 20)
        Me.fldMilesHigh.TabIndex = 4
        Me.fldMilesHigh.Text = "35"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(109, 538)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(247, 13)
        Me.LinkLabel1.TabIndex = 14
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Get a Custom ZIP Code Radius Map of this Search"
        '
        'btnCopy
        '
        Me.btnCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCopy.Location = New System.Drawing.Point(11, 533)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(88, 23)
        Me.btnCopy.TabIndex = 15
        Me.btnCopy.Text = "Copy"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.cbShowBusiness2)
        Me.TabPage2.Controls.Add(Me.cbShowDemographics2)
        Me.TabPage2.Controls.Add(Me.cbShowPopulation2)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.fldmPopulationLow)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.fldmPopulationHigh)
        Me.TabPage2.Controls.Add(Me.fldmHeadingsColumn)
        Me.TabPage2.Controls.Add(Me.fldmHeadingsDocument)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.ProgressBar1)
        Me.TabPage2.Controls.Add(Me.StatusBox)
        Me.TabPage2.Controls.Add(Me.btnmBrowse)
        Me.TabPage2.Controls.Add(Me.fldmExportDir)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.fldmZIPOnly)
        Me.TabPage2.Controls.Add(Me.fldmDedup)
        Me.TabPage2.Controls.Add(Me.fldmExportMultiple)
        Me.TabPage2.Controls.Add(Me.fldmExportSingle)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.btnmGenerate)
        Me.TabPage2.Controls.Add(Me.fldmZipCodes)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.fldmMilesLow)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.fldmMilesHigh)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(555, 565)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Multiple ZIP Codes & Export"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'cbShowBusiness2
        '
        Me.cbShowBusiness2.AutoSize = True
        Me.cbShowBusiness2.Location = New System.Drawing.Point(440, 189)
        Me.cbShowBusiness2.Name = "cbShowBusiness2"
        Me.cbShowBusiness2.Size = New System.Drawing.Size(94, 17)
        Me.cbShowBusiness2.TabIndex = 40
        Me.cbShowBusiness2.Text = "Business Data"
        Me.cbShowBusiness2.UseVisualStyleBackColor = True
        '
        'cbShowDemographics2
        '
        Me.cbShowDemographics2.AutoSize = True
        Me.cbShowDemographics2.Location = New System.Drawing.Point(340, 189)
        Me.cbShowDemographics2.Name = "cbShowDemographics2"
        Me.cbShowDemographics2.Size = New System.Drawing.Size(94, 17)
        Me.cbShowDemographics2.TabIndex = 39
        Me.cbShowDemographics2.Text = "Demographics"
        Me.cbShowDemographics2.UseVisualStyleBackColor = True
        '
        'cbShowPopulation2
        '
        Me.cbShowPopulation2.AutoSize = True
        Me.cbShowPopulation2.Location = New System.Drawing.Point(258, 189)
        Me.cbShowPopulation2.Name = "cbShowPopulation2"
        Me.cbShowPopulation2.Size = New System.Drawing.Size(76, 17)
        Me.cbShowPopulation2.TabIndex = 38
        Me.cbShowPopulation2.Text = "Population"
        Me.cbShowPopulation2.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(255, 162)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(101, 13)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "Population between"
        '
        'fldmPopulationLow
        '
        Me.fldmPopulationLow.Location = New System.Drawing.Point(362, 159)
        Me.fldmPopulationLow.Name = "fldmPopulationLow"
        Me.fldmPopulationLow.Size = New System.Drawing.Size(36, 20)
        Me.fldmPopulationLow.TabIndex = 10
        Me.fldmPopulationLow.Text = "0"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(488, 162)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 13)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "People"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(400, 162)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(25, 13)
        Me.Label12.TabIndex = 35
        Me.Label12.Text = "and"
        '
        'fldmPopulationHigh
        '
        Me.fldmPopulationHigh.Location = New System.Drawing.Point(428, 159)
        Me.fldmPopulationHigh.Name = "fldmPopulationHigh"
        Me.fldmPopulationHigh.Size = New System.Drawing.Size(59, 20)
        Me.fldmPopulationHigh.TabIndex = 11
        Me.fldmPopulationHigh.Text = "1000000"
        '
        'fldmHeadingsColumn
        '
        Me.fldmHeadingsColumn.AutoSize = True
        Me.fldmHeadingsColumn.Location = New System.Drawing.Point(400, 107)
        Me.fldmHeadingsColumn.Name = "fldmHeadingsColumn"
        Me.fldmHeadingsColumn.Size = New System.Drawing.Size(139, 17)
        Me.fldmHeadingsColumn.TabIndex = 8
        Me.fldmHeadingsColumn.Text = "Show Column Headings"
        Me.fldmHeadingsColumn.UseVisualStyleBackColor = True
        '
        'fldmHeadingsDocument
        '
        Me.fldmHeadingsDocument.AutoSize = True
        Me.fldmHeadingsDocument.Location = New System.Drawing.Point(400, 83)
        Me.fldmHeadingsDocument.Name = "fldmHeadingsDocument"
        Me.fldmHeadingsDocument.Size = New System.Drawing.Size(133, 17)
        Me.fldmHeadingsDocument.TabIndex = 6
        Me.fldmHeadingsDocument.Text = "Show Document Titles"
        Me.fldmHeadingsDocument.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(255, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(256, 13)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "NOTE: This version exports all data to CSV files only."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(9, 536)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(540, 23)
        Me.ProgressBar1.TabIndex = 29
        '
        'StatusBox
        '
        Me.StatusBox.AcceptsReturn = True
        Me.StatusBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusBox.Location = New System.Drawing.Point(9, 265)
        Me.StatusBox.Multiline = True
        Me.StatusBox.Name = "StatusBox"
        Me.StatusBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.StatusBox.Size = New System.Drawing.Size(540, 267)
        Me.StatusBox.TabIndex = 28
        Me.StatusBox.TabStop = False
        '
        'btnmBrowse
        '
        Me.btnmBrowse.Location = New System.Drawing.Point(465, 230)
        Me.btnmBrowse.Name = "btnmBrowse"
        Me.btnmBrowse.Size = New System.Drawing.Size(74, 23)
        Me.btnmBrowse.TabIndex = 14
        Me.btnmBrowse.Text = "Browse"
        Me.btnmBrowse.UseVisualStyleBackColor = True
        '
        'fldmExportDir
        '
        Me.fldmExportDir.Location = New System.Drawing.Point(258, 232)
        Me.fldmExportDir.Name = "fldmExportDir"
        Me.fldmExportDir.Size = New System.Drawing.Size(201, 20)
        Me.fldmExportDir.TabIndex = 13
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(258, 216)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 13)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Export Directory:"
        '
        'fldmZIPOnly
        '
        Me.fldmZIPOnly.AutoSize = True
        Me.fldmZIPOnly.Location = New System.Drawing.Point(290, 107)
        Me.fldmZIPOnly.Name = "fldmZIPOnly"
        Me.fldmZIPOnly.Size = New System.Drawing.Size(100, 17)
        Me.fldmZIPOnly.TabIndex = 7
        Me.fldmZIPOnly.Text = "ZIP Codes Only"
        Me.fldmZIPOnly.UseVisualStyleBackColor = True
        '
        'fldmDedup
        '
        Me.fldmDedup.AutoSize = True
        Me.fldmDedup.Location = New System.Drawing.Point(290, 83)
        Me.fldmDedup.Name = "fldmDedup"
        Me.fldmDedup.Size = New System.Drawing.Size(77, 17)
        Me.fldmDedup.TabIndex = 5
        Me.fldmDedup.Text = "Dedup List"
        Me.fldmDedup.UseVisualStyleBackColor = True
        '
        'fldmExportMultiple
        '
        Me.fldmExportMultiple.AutoSize = True
        Me.fldmExportMultiple.Location = New System.Drawing.Point(282, 131)
        Me.fldmExportMultiple.Name = "fldmExportMultiple"
        Me.fldmExportMultiple.Size = New System.Drawing.Size(85, 17)
        Me.fldmExportMultiple.TabIndex = 9
        Me.fldmExportMultiple.TabStop = True
        Me.fldmExportMultiple.Text = "Multiple Files"
        Me.fldmExportMultiple.UseVisualStyleBackColor = True
        '
        'fldmExportSingle
        '
        Me.fldmExportSingle.AutoSize = True
        Me.fldmExportSingle.Location = New System.Drawing.Point(282, 62)
        Me.fldmExportSingle.Name = "fldmExportSingle"
        Me.fldmExportSingle.Size = New System.Drawing.Size(73, 17)
        Me.fldmExportSingle.TabIndex = 4
        Me.fldmExportSingle.TabStop = True
        Me.fldmExportSingle.Text = "Single File"
        Me.fldmExportSingle.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(255, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 13)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Export Type:"
        '
        'btnmGenerate
        '
        Me.btnmGenerate.Location = New System.Drawing.Point(9, 229)
        Me.btnmGenerate.Name = "btnmGenerate"
        Me.btnmGenerate.Size = New System.Drawing.Size(85, 23)
        Me.btnmGenerate.TabIndex = 12
        Me.btnmGenerate.Text = "Generate"
        Me.btnmGenerate.UseVisualStyleBackColor = True
        '
        'fldmZipCodes
        '
        Me.fldmZipCodes.Location = New System.Drawing.Point(9, 58)
        Me.fldmZipCodes.MaxLength = 100000
        Me.fldmZipCodes.Multiline = True
        Me.fldmZipCodes.Name = "fldmZipCodes"
        Me.fldmZipCodes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fldmZipCodes.Size = New System.Drawing.Size(235, 165)
        Me.fldmZipCodes.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(205, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Of these ZIP Codes (Separate By Comma)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Find ZIP Codes within "
        '
        'fldmMilesLow
        '
        Me.fldmMilesLow.Location = New System.Drawing.Point(119, 14)
        Me.fldmMilesLow.Name = "fldmMilesLow"
        Me.fldmMilesLow.Size = New System.Drawing.Size(32, 20)
        Me.fldmMilesLow.TabIndex = 1
        Me.fldmMilesLow.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(213, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Miles"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(151, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(25, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "and"
        '
        'fldmMilesHigh
        '
        Me.fldmMilesHigh.Location = New System.Drawing.Point(179, 14)
        Me.fldmMilesHigh.Name = "fldmMilesHigh"
        Me.fldmMilesHigh.Size = New System.Drawing.Size(32, 20)
        Me.fldmMilesHigh.TabIndex = 2
        Me.fldmMilesHigh.Text = "35"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnDistanceCopy)
        Me.TabPage4.Controls.Add(Me.DataGridView2)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(555, 565)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Distance Calculator"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'btnDistanceCopy
        '
        Me.btnDistanceCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDistanceCopy.Location = New System.Drawing.Point(6, 539)
        Me.btnDistanceCopy.Name = "btnDistanceCopy"
        Me.btnDistanceCopy.Size = New System.Drawing.Size(75, 23)
        Me.btnDistanceCopy.TabIndex = 19
        Me.btnDistanceCopy.Text = "Copy"
        Me.btnDistanceCopy.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToOrderColumns = True
        Me.DataGridView2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DataGridView2.Location = New System.Drawing.Point(-4, 158)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.Size = New System.Drawing.Size(543, 375)
        Me.DataGridView2.TabIndex = 18
        Me.DataGridView2.Text = "DataGridView2"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.btnDistanceMulti)
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.dcZips)
        Me.GroupBox4.Location = New System.Drawing.Point(218, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(331, 146)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Multi Distance Calculator"
        '
        'btnDistanceMulti
        '
        Me.btnDistanceMulti.Location = New System.Drawing.Point(161, 107)
        Me.btnDistanceMulti.Name = "btnDistanceMulti"
        Me.btnDistanceMulti.Size = New System.Drawing.Size(153, 23)
        Me.btnDistanceMulti.TabIndex = 6
        Me.btnDistanceMulti.Text = "Calculate Distance"
        Me.btnDistanceMulti.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoEllipsis = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label24.Location = New System.Drawing.Point(8, 37)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label24.Size = New System.Drawing.Size(147, 93)
        Me.Label24.TabIndex = 13
        Me.Label24.Text = "Enter each ZIP Code combination on a new line with a comma seperating the ZIP Cod" & _
            "es. Example:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   32504,12533" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   90210,12533" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   32504,9" & _
            "0210" & ""
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(93, 23)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(60, 13)
        Me.Label23.TabIndex = 12
        Me.Label23.Text = "ZIP Codes:"
        '
        'dcZips
        '
        Me.dcZips.Location = New System.Drawing.Point(161, 21)
        Me.dcZips.Multiline = True
        Me.dcZips.Name = "dcZips"
        Me.dcZips.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dcZips.Size = New System.Drawing.Size(153, 80)
        Me.dcZips.TabIndex = 11
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnDistanceSingle)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.dcZip2)
        Me.GroupBox3.Controls.Add(Me.dcZip1)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(206, 146)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Single Distance Calculator"
        '
        'btnDistanceSingle
        '
        Me.btnDistanceSingle.Location = New System.Drawing.Point(14, 75)
        Me.btnDistanceSingle.Name = "btnDistanceSingle"
        Me.btnDistanceSingle.Size = New System.Drawing.Size(180, 23)
        Me.btnDistanceSingle.TabIndex = 5
        Me.btnDistanceSingle.Text = "Calculate Distance"
        Me.btnDistanceSingle.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(18, 49)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(71, 13)
        Me.Label21.TabIndex = 4
        Me.Label21.Text = "To ZIP Code:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(11, 26)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(81, 13)
        Me.Label20.TabIndex = 3
        Me.Label20.Text = "From ZIP Code:"
        '
        'dcZip2
        '
        Me.dcZip2.Location = New System.Drawing.Point(94, 49)
        Me.dcZip2.Name = "dcZip2"
        Me.dcZip2.Size = New System.Drawing.Size(100, 20)
        Me.dcZip2.TabIndex = 2
        '
        'dcZip1
        '
        Me.dcZip1.Location = New System.Drawing.Point(94, 23)
        Me.dcZip1.Name = "dcZip1"
        Me.dcZip1.Size = New System.Drawing.Size(100, 20)
        Me.dcZip1.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(555, 565)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Settings"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.btnSaveSettings)
        Me.GroupBox2.Controls.Add(Me.btnCADatabase)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txtCADatabase)
        Me.GroupBox2.Controls.Add(Me.btnUSDatabase)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txtUSDatabase)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(543, 123)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Database Settings"
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.Location = New System.Drawing.Point(433, 90)
        Me.btnSaveSettings.Name = "btnSaveSettings"
        Me.btnSaveSettings.Size = New System.Drawing.Size(99, 23)
        Me.btnSaveSettings.TabIndex = 6
        Me.btnSaveSettings.Text = "Save Settings"
        Me.btnSaveSettings.UseVisualStyleBackColor = True
        '
        'btnCADatabase
        '
        Me.btnCADatabase.Location = New System.Drawing.Point(454, 51)
        Me.btnCADatabase.Name = "btnCADatabase"
        Me.btnCADatabase.Size = New System.Drawing.Size(78, 23)
        Me.btnCADatabase.TabIndex = 5
        Me.btnCADatabase.Text = "Browse"
        Me.btnCADatabase.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(13, 56)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 13)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "CA Database Path"
        '
        'txtCADatabase
        '
        Me.txtCADatabase.Location = New System.Drawing.Point(112, 53)
        Me.txtCADatabase.Name = "txtCADatabase"
        Me.txtCADatabase.Size = New System.Drawing.Size(336, 20)
        Me.txtCADatabase.TabIndex = 3
        '
        'btnUSDatabase
        '
        Me.btnUSDatabase.Location = New System.Drawing.Point(454, 25)
        Me.btnUSDatabase.Name = "btnUSDatabase"
        Me.btnUSDatabase.Size = New System.Drawing.Size(78, 23)
        Me.btnUSDatabase.TabIndex = 2
        Me.btnUSDatabase.Text = "Browse"
        Me.btnUSDatabase.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(13, 30)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 13)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "US Database Path"
        '
        'txtUSDatabase
        '
        Me.txtUSDatabase.Location = New System.Drawing.Point(112, 27)
        Me.txtUSDatabase.Name = "txtUSDatabase"
        Me.txtUSDatabase.Size = New System.Drawing.Size(336, 20)
        Me.txtUSDatabase.TabIndex = 0
        '
        'BackgroundWorkerMultiple
        '
        Me.BackgroundWorkerMultiple.WorkerReportsProgress = True
        Me.BackgroundWorkerMultiple.WorkerSupportsCancellation = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(252, 71)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(124, 17)
        Me.CheckBox1.TabIndex = 14
        Me.CheckBox1.Text = "Show Business Data"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(122, 71)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(124, 17)
        Me.CheckBox2.TabIndex = 13
        Me.CheckBox2.Text = "Show Demographics"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(10, 71)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(106, 17)
        Me.CheckBox3.TabIndex = 12
        Me.CheckBox3.Text = "Show Population"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 36)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(160, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Find all ZIP/Postal Codes within "
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(462, 71)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Search"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(170, 33)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(32, 20)
        Me.TextBox2.TabIndex = 7
        Me.TextBox2.Text = "0"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(304, 36)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(144, 13)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "Miles of this ZIP/Postal Code"
        '
        'TextBox3
        '
        Me.TextBox3.AllowDrop = True
        Me.TextBox3.Location = New System.Drawing.Point(452, 33)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(69, 20)
        Me.TextBox3.TabIndex = 6
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(208, 36)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(52, 13)
        Me.Label18.TabIndex = 9
        Me.Label18.Text = "Miles and"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(266, 33)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(32, 20)
        Me.TextBox4.TabIndex = 4
        Me.TextBox4.Text = "35"
        '
        'DemoLabel
        '
        Me.DemoLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DemoLabel.AutoSize = True
        Me.DemoLabel.Location = New System.Drawing.Point(502, 9)
        Me.DemoLabel.Name = "DemoLabel"
        Me.DemoLabel.Size = New System.Drawing.Size(73, 13)
        Me.DemoLabel.TabIndex = 38
        Me.DemoLabel.TabStop = True
        Me.DemoLabel.Text = "Demo Version"
        Me.DemoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(587, 631)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.DemoLabel)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Contoso Radius Finder"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager((GetType(frmMain)))
        Me.tabsMain = New System.Windows.Forms.TabControl
        Me.tabWelcome = New System.Windows.Forms.TabPage
        Me.btnAbout = New System.Windows.Forms.Button
        Me.tabIndicatorsSetup = New System.Windows.Forms.TabPage
        Me.pnlIndicatorsSetupHelp = New System.Windows.Forms.Panel
        Me.lblIndicatorsSetupHelp = New System.Windows.Forms.Label
        Me.btnRemoveIndicator = New System.Windows.Forms.Button
        Me.btnAddIndicator = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lstSelectedIndicators = New System.Windows.Forms.ListView
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.lstAvailableIndicators = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.tabSystemLogics = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lstCloseLogics = New System.Windows.Forms.ListView
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btnAddCloseLogic = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.lstSellLogics = New System.Windows.Forms.ListView
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnAddSellLogic = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.lstBuyLogics = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnAddBuyLogic = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.pnlSysLogicsHelp = New System.Windows.Forms.Panel
        Me.btnMoveDownLogic = New System.Windows.Forms.Button
        Me.btnRemLogic = New System.Windows.Forms.Button
        Me.btnMoveUpLogic = New System.Windows.Forms.Button
        Me.lblSysLogicsHelp = New System.Windows.Forms.Label
        Me.tabOutput = New System.Windows.Forms.TabPage
        Me.pnlOutputHelp = New System.Windows.Forms.Panel
        Me.lblOutputHelp = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtAuthor = New System.Windows.Forms.TextBox
        Me.txtSL = New System.Windows.Forms.TextBox
        Me.txtTP = New System.Windows.Forms.TextBox
        Me.txtTS = New System.Windows.Forms.TextBox
        Me.txtLots = New System.Windows.Forms.TextBox
        Me.txtSysName = New System.Windows.Forms.TextBox
        Me.lblAuthor = New System.Windows.Forms.Label
        Me.lblSL = New System.Windows.Forms.Label
        Me.lblTP = New System.Windows.Forms.Label
        Me.lblTS = New System.Windows.Forms.Label
        Me.lblLots = New System.Windows.Forms.Label
        Me.lblSysName = New System.Windows.Forms.Label
        Me.btnCompile = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.tabsMain.SuspendLayout()
        Me.tabWelcome.SuspendLayout()
        Me.tabIndicatorsSetup.SuspendLayout()
        Me.pnlIndicatorsSetupHelp.SuspendLayout()
        Me.tabSystemLogics.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlSysLogicsHelp.SuspendLayout()
        Me.tabOutput.SuspendLayout()
        Me.pnlOutputHelp.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabsMain
        '
        Me.tabsMain.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tabsMain.Controls.Add(Me.tabWelcome)
        Me.tabsMain.Controls.Add(Me.tabIndicatorsSetup)
        Me.tabsMain.Controls.Add(Me.tabSystemLogics)
        Me.tabsMain.Controls.Add(Me.tabOutput)
        Me.tabsMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabsMain.Location = New System.Drawing.Point(5, 5)
        Me.tabsMain.Name = "tabsMain"
        Me.tabsMain.SelectedIndex = 0
        Me.tabsMain.Size = New System.Drawing.Size(624, 432)
        Me.tabsMain.TabIndex = 3
        '
        'tabWelcome
        '
        Me.tabWelcome.BackgroundImage = CType(resources.GetObject("tabWelcome.BackgroundImage"), System.Drawing.Image)
        Me.tabWelcome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabWelcome.Controls.Add(Me.btnAbout)
        Me.tabWelcome.Location = New System.Drawing.Point(4, 25)
        Me.tabWelcome.Name = "tabWelcome"
        Me.tabWelcome.Size = New System.Drawing.Size(616, 403)
        Me.tabWelcome.TabIndex = 4
        Me.tabWelcome.Text = "Welcome"
        '
        'btnAbout
        '
        Me.btnAbout.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAbout.Location = New System.Drawing.Point(32, 256)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(80, 24)
        Me.btnAbout.TabIndex = 11
        Me.btnAbout.Text = "&About"
        '
        'tabIndicatorsSetup
        '
        Me.tabIndicatorsSetup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabIndicatorsSetup.Controls.Add(Me.pnlIndicatorsSetupHelp)
        Me.tabIndicatorsSetup.Controls.Add(Me.btnRemoveIndicator)
        Me.tabIndicatorsSetup.Controls.Add(Me.btnAddIndicator)
        Me.tabIndicatorsSetup.Controls.Add(Me.Label11)
        Me.tabIndicatorsSetup.Controls.Add(Me.Label7)
        Me.tabIndicatorsSetup.Controls.Add(Me.lstSelectedIndicators)
        Me.tabIndicatorsSetup.Controls.Add(Me.lstAvailableIndicators)
        Me.tabIndicatorsSetup.Location = New System.Drawing.Point(4, 25)
        Me.tabIndicatorsSetup.Name = "tabIndicatorsSetup"
        Me.tabIndicatorsSetup.Size = New System.Drawing.Size(616, 403)
        Me.tabIndicatorsSetup.TabIndex = 1
        Me.tabIndicatorsSetup.Text = "1. Indicators Setup"
        Me.tabIndicatorsSetup.Visible = False
        '
        'pnlIndicatorsSetupHelp
        '
        Me.pnlIndicatorsSetupHelp.Controls.Add(Me.lblIndicatorsSetupHelp)
        Me.pnlIndicatorsSetupHelp.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIndicatorsSetupHelp.DockPadding.All = 8
        Me.pnlIndicatorsSetupHelp.Location = New System.Drawing.Point(0, 0)
        Me.pnlIndicatorsSetupHelp.Name = "pnlIndicatorsSetupHelp"
        Me.pnlIndicatorsSetupHelp.Size = New System.Drawing.Size(614, 48)
        Me.pnlIndicatorsSetupHelp.TabIndex = 22
        '
        'lblIndicatorsSetupHelp
        '
        Me.lblIndicatorsSetupHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIndicatorsSetupHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblIndicatorsSetupHelp.Location = New System.Drawing.Point(8, 8)
        Me.lblIndicatorsSetupHelp.Name = "lblIndicatorsSetupHelp"
        Me.lblIndicatorsSetupHelp.Size = New System.Drawing.Size(598, 32)
        Me.lblIndicatorsSetupHelp.TabIndex = 0
        Me.lblIndicatorsSetupHelp.Text = "Setup all indicators related to your system. Select the indicator in left-side l" & _
            "ist and click "">"" button to add to right-side list. The added indicators can be" & _
            " removed by clicking ""<"" button. Also, you may reconfigure selected indicator by" & _
            " double-click it."
        '
        'btnRemoveIndicator
        '
        Me.btnRemoveIndicator.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRemoveIndicator.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnRemoveIndicator.Location = New System.Drawing.Point(288, 240)
        Me.btnRemoveIndicator.Name = "btnRemoveIndicator"
        Me.btnRemoveIndicator.Size = New System.Drawing.Size(32, 24)
        Me.btnRemoveIndicator.TabIndex = 3
        Me.btnRemoveIndicator.Text = "×"
        Me.ToolTip1.SetToolTip(Me.btnRemoveIndicator, "Remove indicator")
        '
        'btnAddIndicator
        '
        Me.btnAddIndicator.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddIndicator.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnAddIndicator.Location = New System.Drawing.Point(288, 204)
        Me.btnAddIndicator.Name = "btnAddIndicator"
        Me.btnAddIndicator.Size = New System.Drawing.Size(32, 24)
        Me.btnAddIndicator.TabIndex = 2
        Me.btnAddIndicator.Text = "Ø"
        Me.ToolTip1.SetToolTip(Me.btnAddIndicator, "Add indicator")
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(328, 52)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 16)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "&Selected:"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(12, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "&Available:"
        '
        'lstSelectedIndicators
        '
        Me.lstSelectedIndicators.AutoArrange = False
        Me.lstSelectedIndicators.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.lstSelectedIndicators.FullRowSelect = True
        Me.lstSelectedIndicators.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstSelectedIndicators.HideSelection = False
        Me.lstSelectedIndicators.Location = New System.Drawing.Point(328, 68)
        Me.lstSelectedIndicators.Name = "lstSelectedIndicators"
        Me.lstSelectedIndicators.Size = New System.Drawing.Size(272, 324)
        Me.lstSelectedIndicators.TabIndex = 1
        Me.lstSelectedIndicators.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 268
        '
        'lstAvailableIndicators
        '
        Me.lstAvailableIndicators.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lstAvailableIndicators.FullRowSelect = True
        Me.lstAvailableIndicators.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstAvailableIndicators.HideSelection = False
        Me.lstAvailableIndicators.Location = New System.Drawing.Point(8, 68)
        Me.lstAvailableIndicators.MultiSelect = False
        Me.lstAvailableIndicators.Name = "lstAvailableIndicators"
        Me.lstAvailableIndicators.Size = New System.Drawing.Size(272, 324)
        Me.lstAvailableIndicators.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstAvailableIndicators.TabIndex = 0
        Me.lstAvailableIndicators.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 268
        '
        'tabSystemLogics
        '
        Me.tabSystemLogics.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabSystemLogics.Controls.Add(Me.Panel1)
        Me.tabSystemLogics.Controls.Add(Me.pnlSysLogicsHelp)
        Me.tabSystemLogics.Location = New System.Drawing.Point(4, 25)
        Me.tabSystemLogics.Name = "tabSystemLogics"
        Me.tabSystemLogics.Size = New System.Drawing.Size(616, 403)
        Me.tabSystemLogics.TabIndex = 2
        Me.tabSystemLogics.Text = "2. System Logics"
        Me.tabSystemLogics.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lstCloseLogics)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Splitter3)
        Me.Panel1.Controls.Add(Me.lstSellLogics)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.lstBuyLogics)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(4, 52)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(604, 344)
        Me.Panel1.TabIndex = 22
        '
        'lstCloseLogics
        '
        Me.lstCloseLogics.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5})
        Me.lstCloseLogics.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCloseLogics.FullRowSelect = True
        Me.lstCloseLogics.GridLines = True
        Me.lstCloseLogics.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstCloseLogics.Location = New System.Drawing.Point(0, 301)
        Me.lstCloseLogics.MultiSelect = False
        Me.lstCloseLogics.Name = "lstCloseLogics"
        Me.lstCloseLogics.Size = New System.Drawing.Size(604, 43)
        Me.lstCloseLogics.TabIndex = 2
        Me.lstCloseLogics.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Width = 600
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnAddCloseLogic)
        Me.Panel4.Controls.Add(Me.Label14)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 273)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(604, 28)
        Me.Panel4.TabIndex = 29
        '
        'btnAddCloseLogic
        '
        Me.btnAddCloseLogic.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddCloseLogic.Font = New System.Drawing.Font("Wingdings 2", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnAddCloseLogic.Location = New System.Drawing.Point(4, 4)
        Me.btnAddCloseLogic.Name = "btnAddCloseLogic"
        Me.btnAddCloseLogic.Size = New System.Drawing.Size(20, 20)
        Me.btnAddCloseLogic.TabIndex = 0
        Me.btnAddCloseLogic.Text = "Ë"
        Me.ToolTip1.SetToolTip(Me.btnAddCloseLogic, "Add Close Logic")
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(604, 28)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "          Close logics (optional):"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Splitter3
        '
        Me.Splitter3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Splitter3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter3.Location = New System.Drawing.Point(0, 268)
        Me.Splitter3.MinExtra = 10
        Me.Splitter3.MinSize = 20
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(604, 5)
        Me.Splitter3.TabIndex = 26
        Me.Splitter3.TabStop = False
        '
        'lstSellLogics
        '
        Me.lstSellLogics.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4})
        Me.lstSellLogics.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstSellLogics.FullRowSelect = True
        Me.lstSellLogics.GridLines = True
        Me.lstSellLogics.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstSellLogics.Location = New System.Drawing.Point(0, 165)
        Me.lstSellLogics.MultiSelect = False
        Me.lstSellLogics.Name = "lstSellLogics"
        Me.lstSellLogics.Size = New System.Drawing.Size(604, 103)
        Me.lstSellLogics.TabIndex = 1
        Me.lstSellLogics.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Width = 600
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnAddSellLogic)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 137)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(604, 28)
        Me.Panel3.TabIndex = 24
        '
        'btnAddSellLogic
        '
        Me.btnAddSellLogic.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddSellLogic.Font = New System.Drawing.Font("Wingdings 2", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnAddSellLogic.Location = New System.Drawing.Point(4, 4)
        Me.btnAddSellLogic.Name = "btnAddSellLogic"
        Me.btnAddSellLogic.Size = New System.Drawing.Size(20, 20)
        Me.btnAddSellLogic.TabIndex = 0
        Me.btnAddSellLogic.Text = "Ë"
        Me.ToolTip1.SetToolTip(Me.btnAddSellLogic, "Add Sell Logic")
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(604, 27)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "          Sell logics:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 132)
        Me.Splitter1.MinExtra = 10
        Me.Splitter1.MinSize = 20
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(604, 5)
        Me.Splitter1.TabIndex = 0
        Me.Splitter1.TabStop = False
        '
        'lstBuyLogics
        '
        Me.lstBuyLogics.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3})
        Me.lstBuyLogics.Dock = System.Windows.Forms.DockStyle.Top
        Me.lstBuyLogics.FullRowSelect = True
        Me.lstBuyLogics.GridLines = True
        Me.lstBuyLogics.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstBuyLogics.Location = New System.Drawing.Point(0, 28)
        Me.lstBuyLogics.MultiSelect = False
        Me.lstBuyLogics.Name = "lstBuyLogics"
        Me.lstBuyLogics.Size = New System.Drawing.Size(604, 104)
        Me.lstBuyLogics.TabIndex = 0
        Me.lstBuyLogics.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Width = 600
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnAddBuyLogic)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(604, 28)
        Me.Panel2.TabIndex = 23
        '
        'btnAddBuyLogic
        '
        Me.btnAddBuyLogic.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddBuyLogic.Font = New System.Drawing.Font("Wingdings 2", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnAddBuyLogic.Location = New System.Drawing.Point(4, 4)
        Me.btnAddBuyLogic.Name = "btnAddBuyLogic"
        Me.btnAddBuyLogic.Size = New System.Drawing.Size(20, 20)
        Me.btnAddBuyLogic.TabIndex = 0
        Me.btnAddBuyLogic.Text = "Ë"
        Me.ToolTip1.SetToolTip(Me.btnAddBuyLogic, "Add Buy Logic")
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(604, 28)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "          Buy logics:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'pnlSysLogicsHelp
        '
        Me.pnlSysLogicsHelp.Controls.Add(Me.btnMoveDownLogic)
        Me.pnlSysLogicsHelp.Controls.Add(Me.btnRemLogic)
        Me.pnlSysLogicsHelp.Controls.Add(Me.btnMoveUpLogic)
        Me.pnlSysLogicsHelp.Controls.Add(Me.lblSysLogicsHelp)
        Me.pnlSysLogicsHelp.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSysLogicsHelp.DockPadding.All = 8
        Me.pnlSysLogicsHelp.Location = New System.Drawing.Point(0, 0)
        Me.pnlSysLogicsHelp.Name = "pnlSysLogicsHelp"
        Me.pnlSysLogicsHelp.Size = New System.Drawing.Size(614, 48)
        Me.pnlSysLogicsHelp.TabIndex = 21
        '
        'btnMoveDownLogic
        '
        Me.btnMoveDownLogic.Enabled = False
        Me.btnMoveDownLogic.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveDownLogic.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnMoveDownLogic.Location = New System.Drawing.Point(544, 24)
        Me.btnMoveDownLogic.Name = "btnMoveDownLogic"
        Me.btnMoveDownLogic.Size = New System.Drawing.Size(24, 24)
        Me.btnMoveDownLogic.TabIndex = 1
        Me.btnMoveDownLogic.Text = "Ú"
        Me.ToolTip1.SetToolTip(Me.btnMoveDownLogic, "Move Selected Logic Down")
        '
        'btnRemLogic
        '
        Me.btnRemLogic.Enabled = False
        Me.btnRemLogic.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemLogic.Font = New System.Drawing.Font("Wingdings 2", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnRemLogic.Location = New System.Drawing.Point(576, 24)
        Me.btnRemLogic.Name = "btnRemLogic"
        Me.btnRemLogic.Size = New System.Drawing.Size(24, 24)
        Me.btnRemLogic.TabIndex = 2
        Me.btnRemLogic.Text = "Ò"
        Me.ToolTip1.SetToolTip(Me.btnRemLogic, "Remove Selected Logic")
        '
        'btnMoveUpLogic
        '
        Me.btnMoveUpLogic.Enabled = False
        Me.btnMoveUpLogic.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveUpLogic.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnMoveUpLogic.Location = New System.Drawing.Point(512, 24)
        Me.btnMoveUpLogic.Name = "btnMoveUpLogic"
        Me.btnMoveUpLogic.Size = New System.Drawing.Size(24, 24)
        Me.btnMoveUpLogic.TabIndex = 0
        Me.btnMoveUpLogic.Text = "Ù"
        Me.ToolTip1.SetToolTip(Me.btnMoveUpLogic, "Move Selected Logic Up")
        '
        'lblSysLogicsHelp
        '
        Me.lblSysLogicsHelp.BackColor = System.Drawing.SystemColors.Control
        Me.lblSysLogicsHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSysLogicsHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblSysLogicsHelp.Location = New System.Drawing.Point(8, 8)
        Me.lblSysLogicsHelp.Name = "lblSysLogicsHelp"
        Me.lblSysLogicsHelp.Size = New System.Drawing.Size(598, 32)
        Me.lblSysLogicsHelp.TabIndex = 0
        Me.lblSysLogicsHelp.Text = "Define the system trading logics."
        '
        'tabOutput
        '
        Me.tabOutput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabOutput.Controls.Add(Me.pnlOutputHelp)
        Me.tabOutput.Controls.Add(Me.Label10)
        Me.tabOutput.Controls.Add(Me.Label9)
        Me.tabOutput.Controls.Add(Me.Label8)
        Me.tabOutput.Controls.Add(Me.txtAuthor)
        Me.tabOutput.Controls.Add(Me.txtSL)
        Me.tabOutput.Controls.Add(Me.txtTP)
        Me.tabOutput.Controls.Add(Me.txtTS)
        Me.tabOutput.Controls.Add(Me.txtLots)
        Me.tabOutput.Controls.Add(Me.txtSysName)
        Me.tabOutput.Controls.Add(Me.lblAuthor)
        Me.tabOutput.Controls.Add(Me.lblSL)
        Me.tabOutput.Controls.Add(Me.lblTP)
        Me.tabOutput.Controls.Add(Me.lblTS)
        Me.tabOutput.Controls.Add(Me.lblLots)
        Me.tabOutput.Controls.Add(Me.lblSysName)
        Me.tabOutput.Controls.Add(Me.btnCompile)
        Me.tabOutput.Location = New System.Drawing.Point(4, 25)
        Me.tabOutput.Name = "tabOutput"
        Me.tabOutput.Size = New System.Drawing.Size(616, 403)
        Me.tabOutput.TabIndex = 3
        Me.tabOutput.Text = "3. Output"
        '
        'pnlOutputHelp
        '
        Me.pnlOutputHelp.Controls.Add(Me.lblOutputHelp)
        Me.pnlOutputHelp.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOutputHelp.DockPadding.All = 8
        Me.pnlOutputHelp.Location = New System.Drawing.Point(0, 0)
        Me.pnlOutputHelp.Name = "pnlOutputHelp"
        Me.pnlOutputHelp.Size = New System.Drawing.Size(614, 48)
        Me.pnlOutputHelp.TabIndex = 31
        '
        'lblOutputHelp
        '
        Me.lblOutputHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOutputHelp.Location = New System.Drawing.Point(8, 8)
        Me.lblOutputHelp.Name = "lblOutputHelp"
        Me.lblOutputHelp.Size = New System.Drawing.Size(598, 32)
        Me.lblOutputHelp.TabIndex = 0
        Me.lblOutputHelp.Text = "To compile this system into code, please fill out all required information and cl" & _
            "ick Compile button below."
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(164, 156)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 16)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "pips"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(164, 220)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 16)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "pips"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(164, 188)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "pips"
        '
        'txtAuthor
        '
        Me.txtAuthor.Location = New System.Drawing.Point(104, 88)
        Me.txtAuthor.MaxLength = 100
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.Size = New System.Drawing.Size(208, 20)
        Me.txtAuthor.TabIndex = 1
        Me.txtAuthor.Text = ""
        '
        'txtSL
        '
        Me.txtSL.Location = New System.Drawing.Point(104, 152)
        Me.txtSL.MaxLength = 4
        Me.txtSL.Name = "txtSL"
        Me.txtSL.Size = New System.Drawing.Size(56, 20)
        Me.txtSL.TabIndex = 3
        Me.txtSL.Text = "0"
        '
        'txtTP
        '
        Me.txtTP.Location = New System.Drawing.Point(104, 184)
        Me.txtTP.MaxLength = 6
        Me.txtTP.Name = "txtTP"
        Me.txtTP.Size = New System.Drawing.Size(56, 20)
        Me.txtTP.TabIndex = 4
        Me.txtTP.Text = "0"
        '
        'txtTS
        '
        Me.txtTS.Location = New System.Drawing.Point(104, 216)
        Me.txtTS.MaxLength = 4
        Me.txtTS.Name = "txtTS"
        Me.txtTS.Size = New System.Drawing.Size(56, 20)
        Me.txtTS.TabIndex = 5
        Me.txtTS.Text = "0"
        '
        'txtLots
        '
        Me.txtLots.Location = New System.Drawing.Point(104, 120)
        Me.txtLots.MaxLength = 4
        Me.txtLots.Name = "txtLots"
        Me.txtLots.Size = New System.Drawing.Size(56, 20)
        Me.txtLots.TabIndex = 2
        Me.txtLots.Text = "1"
        '
        'txtSysName
        '
        Me.txtSysName.Location = New System.Drawing.Point(104, 56)
        Me.txtSysName.MaxLength = 100
        Me.txtSysName.Name = "txtSysName"
        Me.txtSysName.Size = New System.Drawing.Size(208, 20)
        Me.txtSysName.TabIndex = 0
        Me.txtSysName.Text = ""
        '
        'lblAuthor
        '
        Me.lblAuthor.Location = New System.Drawing.Point(16, 88)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(80, 16)
        Me.lblAuthor.TabIndex = 27
        Me.lblAuthor.Text = "Author:"
        Me.lblAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSL
        '
        Me.lblSL.Location = New System.Drawing.Point(16, 152)
        Me.lblSL.Name = "lblSL"
        Me.lblSL.Size = New System.Drawing.Size(80, 16)
        Me.lblSL.TabIndex = 26
        Me.lblSL.Text = "Stop Loss:"
        Me.lblSL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTP
        '
        Me.lblTP.Location = New System.Drawing.Point(16, 184)
        Me.lblTP.Name = "lblTP"
        Me.lblTP.Size = New System.Drawing.Size(80, 16)
        Me.lblTP.TabIndex = 25
        Me.lblTP.Text = "Take Profit:"
        Me.lblTP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTS
        '
        Me.lblTS.Location = New System.Drawing.Point(16, 216)
        Me.lblTS.Name = "lblTS"
        Me.lblTS.Size = New System.Drawing.Size(80, 16)
        Me.lblTS.TabIndex = 24
        Me.lblTS.Text = "Trailing Stop:"
        Me.lblTS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLots
        '
        Me.lblLots.Location = New System.Drawing.Point(16, 120)
        Me.lblLots.Name = "lblLots"
        Me.lblLots.Size = New System.Drawing.Size(80, 16)
        Me.lblLots.TabIndex = 23
        Me.lblLots.Text = "Lots:"
        Me.lblLots.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSysName
        '
        Me.lblSysName.Location = New System.Drawing.Point(16, 56)
        Me.lblSysName.Name = "lblSysName"
        Me.lblSysName.Size = New System.Drawing.Size(80, 16)
        Me.lblSysName.TabIndex = 22
        Me.lblSysName.Text = "System Name:"
        Me.lblSysName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCompile
        '
        Me.btnCompile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCompile.Location = New System.Drawing.Point(104, 268)
        Me.btnCompile.Name = "btnCompile"
        Me.btnCompile.Size = New System.Drawing.Size(92, 24)
        Me.btnCompile.TabIndex = 6
        Me.btnCompile.Text = "&Compile"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "mql"
        Me.SaveFileDialog1.Filter = "MQL files|*.mql"
        Me.SaveFileDialog1.Title = "Save"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(634, 442)
        Me.Controls.Add(Me.tabsMain)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DockPadding.All = 5
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "FX-Fisherman ZeroCode"
        Me.tabsMain.ResumeLayout(False)
        Me.tabWelcome.ResumeLayout(False)
        Me.tabIndicatorsSetup.ResumeLayout(False)
        Me.pnlIndicatorsSetupHelp.ResumeLayout(False)
        Me.tabSystemLogics.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlSysLogicsHelp.ResumeLayout(False)
        Me.tabOutput.ResumeLayout(False)
        Me.pnlOutputHelp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlSysLogicsHelp As System.Windows.Forms.Panel
    Friend WithEvents pnlIndicatorsSetupHelp As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnCompile As System.Windows.Forms.Button
    Friend WithEvents tabsMain As System.Windows.Forms.TabControl
    Friend WithEvents lblOutputHelp As System.Windows.Forms.Label
    Friend WithEvents tabIndicatorsSetup As System.Windows.Forms.TabPage
    Friend WithEvents lstSelectedIndicators As System.Windows.Forms.ListView
    Friend WithEvents lstAvailableIndicators As System.Windows.Forms.ListView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tabSystemLogics As System.Windows.Forms.TabPage
    Friend WithEvents tabOutput As System.Windows.Forms.TabPage
    Friend WithEvents tabWelcome As System.Windows.Forms.TabPage
    Friend WithEvents btnRemoveIndicator As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnAddIndicator As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnAddBuyLogic As System.Windows.Forms.Button
    Friend WithEvents btnAddSellLogic As System.Windows.Forms.Button
    Friend WithEvents pnlOutputHelp As System.Windows.Forms.Panel
    Friend WithEvents btnAddCloseLogic As System.Windows.Forms.Button
    Friend WithEvents txtAuthor As System.Windows.Forms.TextBox
    Friend WithEvents txtSL As System.Windows.Forms.TextBox
    Friend WithEvents txtTP As System.Windows.Forms.TextBox
    Friend WithEvents txtTS As System.Windows.Forms.TextBox
    Friend WithEvents txtLots As System.Windows.Forms.TextBox
    Friend WithEvents txtSysName As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents lblSL As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblTP As System.Windows.Forms.Label
    Friend WithEvents lblTS As System.Windows.Forms.Label
    Friend WithEvents lblLots As System.Windows.Forms.Label
    Friend WithEvents lblSysLogicsHelp As System.Windows.Forms.Label
    Friend WithEvents lblSysName As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstBuyLogics As System.Windows.Forms.ListView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents lblIndicatorsSetupHelp As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lstCloseLogics As System.Windows.Forms.ListView
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents lstSellLogics As System.Windows.Forms.ListView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnMoveDownLogic As System.Windows.Forms.Button
    Friend WithEvents btnRemLogic As System.Windows.Forms.Button
    Friend WithEvents btnMoveUpLogic As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnAbout As System.Windows.Forms.Button
End Class

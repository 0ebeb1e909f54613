<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits BaseForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraDataColumn1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("TypeNo")
        Dim UltraDataColumn2 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Hidden")
        Dim UltraDataColumn3 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Extension")
        Dim UltraDataColumn4 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("MimeType")
        Dim GridBagConstraint1 As Infragistics.Win.Layout.GridBagConstraint = New Infragistics.Win.Layout.GridBagConstraint
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenuBar")
        Dim menuFile As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("menuFile")
        Dim menuView As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("menuView")
        Dim menuHelp As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("menuHelp")
        Dim menuFile1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("menuFile")
        Dim menuConfigure As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuConfigure")
        Dim menuExit As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuExit")
        Dim menuView1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("menuView")
        Dim menuShowHidden As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("menuShowHidden", "")
        Dim menuHelp1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("menuHelp")
        Dim mniHelp As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mniHelp")
        Dim menuAbout As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuAbout")
        Dim menuCurrentStatus As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuCurrentStatus")
        Dim menuChangeEnvironment As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuChangeEnvironment")
        Dim menuChangeUser As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuChangeUser")
        Dim menuChangeLanguage As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuChangeLanguage")
        Dim menuConfigure1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuConfigure")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim menuExit1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuExit")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim menuAbout1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuAbout")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim menuShowHidden1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("menuShowHidden", "")
        Dim menuChangeEnvironment1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuChangeEnvironment")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim menuChangeUser1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuChangeUser")
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim menuChangePassword1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuChangePassword")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim menuChangeLanguage1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuChangeLanguage")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim menuCurrentStatus1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("menuCurrentStatus")
        Dim mniHelp1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mniHelp")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TypeNo")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Hidden", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Descending, False)
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Extension")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MimeType")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim GridBagConstraint2 As Infragistics.Win.Layout.GridBagConstraint = New Infragistics.Win.Layout.GridBagConstraint
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel
        Me.UltraDataSource1 = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
        Me.gbAddNewType = New Infragistics.Win.Misc.UltraGroupBox
        Me.lbExtension = New Infragistics.Win.Misc.UltraLabel
        Me.AddButton = New Infragistics.Win.Misc.UltraButton
        Me.MimeTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lbMimeType = New Infragistics.Win.Misc.UltraLabel
        Me.ExtensionTextBox = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me._MainForm_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.TmrMenu = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._MainForm_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._MainForm_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._MainForm_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.UltraGridBagLayoutPanel1 = New Infragistics.Win.Misc.UltraGridBagLayoutPanel
        Me.UltraGrid1 = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.UltraGridBagLayoutPanel2 = New Infragistics.Win.Misc.UltraGridBagLayoutPanel
        Me.BMSGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.sbBLOBTypeManager = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar
        CType(Me.UltraDataSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbAddNewType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbAddNewType.SuspendLayout()
        CType(Me.MimeTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExtensionTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TmrMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGridBagLayoutPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGridBagLayoutPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGridBagLayoutPanel2.SuspendLayout()
        CType(Me.BMSGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraDataColumn2
        '
        UltraDataColumn2.DataType = GetType(Boolean)
        '
        'UltraDataSource1
        '
        Me.UltraDataSource1.Band.Columns.AddRange(New Object() {UltraDataColumn1, UltraDataColumn2, UltraDataColumn3, UltraDataColumn4})
        '
        'gbAddNewType
        '
        Me.gbAddNewType.Controls.Add(Me.lbExtension)
        Me.gbAddNewType.Controls.Add(Me.AddButton)
        Me.gbAddNewType.Controls.Add(Me.MimeTextBox)
        Me.gbAddNewType.Controls.Add(Me.lbMimeType)
        Me.gbAddNewType.Controls.Add(Me.ExtensionTextBox)
        Me.gbAddNewType.Dock = System.Windows.Forms.DockStyle.Top
        GridBagConstraint1.Fill = Infragistics.Win.Layout.FillType.Both
        Me.UltraGridBagLayoutPanel2.SetGridBagConstraint(Me.gbAddNewType, GridBagConstraint1)
        Me.gbAddNewType.Location = New System.Drawing.Point(0, 0)
        Me.gbAddNewType.Name = "gbAddNewType"
        Me.UltraGridBagLayoutPanel2.SetPreferredSize(Me.gbAddNewType, New System.Drawing.Size(675, 65))
        Me.gbAddNewType.Size = New System.Drawing.Size(675, 65)
        Me.gbAddNewType.TabIndex = 0
        Me.gbAddNewType.Text = "Add New Type"
        '
        'lbExtension
        '
        Me.lbExtension.Location = New System.Drawing.Point(6, 20)
        Me.lbExtension.Name = "lbExtension"
        Me.lbExtension.Size = New System.Drawing.Size(72, 14)
        Me.lbExtension.TabIndex = 5
        Me.lbExtension.Text = "Extension"
        '
        'AddButton
        '
        Me.AddButton.Enabled = False
        Me.AddButton.Location = New System.Drawing.Point(594, 34)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(75, 23)
        Me.AddButton.TabIndex = 4
        Me.AddButton.Text = "&Add"
        '
        'MimeTextBox
        '
        Me.MimeTextBox.Location = New System.Drawing.Point(90, 36)
        Me.MimeTextBox.MaxLength = 255
        Me.MimeTextBox.Name = "MimeTextBox"
        Me.MimeTextBox.Size = New System.Drawing.Size(498, 21)
        Me.MimeTextBox.TabIndex = 3
        '
        'lbMimeType
        '
        Me.lbMimeType.Location = New System.Drawing.Point(90, 20)
        Me.lbMimeType.Name = "lbMimeType"
        Me.lbMimeType.Size = New System.Drawing.Size(72, 14)
        Me.lbMimeType.TabIndex = 2
        Me.lbMimeType.Text = "Mime Type"
        '
        'ExtensionTextBox
        '
        Me.ExtensionTextBox.Location = New System.Drawing.Point(6, 36)
        Me.ExtensionTextBox.MaxLength = 63
        Me.ExtensionTextBox.Name = "ExtensionTextBox"
        Me.ExtensionTextBox.Size = New System.Drawing.Size(78, 21)
        Me.ExtensionTextBox.TabIndex = 1
        '
        '_MainForm_Toolbars_Dock_Area_Left
        '
        Me._MainForm_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._MainForm_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._MainForm_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 21)
        Me._MainForm_Toolbars_Dock_Area_Left.Name = "_MainForm_Toolbars_Dock_Area_Left"
        Me._MainForm_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 328)
        Me._MainForm_Toolbars_Dock_Area_Left.ToolbarsManager = Me.TmrMenu
        '
        'TmrMenu
        '
        Me.TmrMenu.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[False]
        Me.TmrMenu.DesignerFlags = 1
        Me.TmrMenu.DockWithinContainer = Me
        Me.TmrMenu.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.TmrMenu.LockToolbars = True
        Me.TmrMenu.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.TmrMenu.ShowQuickCustomizeButton = False
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.IsMainMenuBar = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {menuFile, menuView, menuHelp})
        UltraToolbar1.Text = "MainMenuBar"
        Me.TmrMenu.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Me.TmrMenu.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        Me.TmrMenu.ToolbarSettings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        Me.TmrMenu.ToolbarSettings.GrabHandleStyle = Infragistics.Win.UltraWinToolbars.GrabHandleStyle.Hidden
        menuFile1.SharedPropsInternal.Caption = "&File"
        menuFile1.SharedPropsInternal.CustomizerCaption = "&File"
        menuFile1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {menuConfigure, menuExit})
        menuView1.SharedPropsInternal.Caption = "&View"
        menuView1.SharedPropsInternal.CustomizerCaption = "&View"
        menuView1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {menuShowHidden})
        menuHelp1.SharedPropsInternal.Caption = "&Help"
        menuHelp1.SharedPropsInternal.CustomizerCaption = "&Help"
        menuHelp1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {mniHelp, menuAbout, menuCurrentStatus, menuChangeEnvironment, menuChangeUser, menuChangeLanguage})
        Appearance36.Image = CType(resources.GetObject("Appearance36.Image"), Object)
        menuConfigure1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance36
        menuConfigure1.SharedPropsInternal.Caption = "&Configure"
        menuConfigure1.SharedPropsInternal.CustomizerCaption = "&Configure"
        menuConfigure1.SharedPropsInternal.Visible = False
        Appearance37.Image = CType(resources.GetObject("Appearance37.Image"), Object)
        menuExit1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance37
        menuExit1.SharedPropsInternal.Caption = "E&xit"
        menuExit1.SharedPropsInternal.CustomizerCaption = "E&xit"
        Appearance35.Image = CType(resources.GetObject("Appearance35.Image"), Object)
        menuAbout1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance35
        menuAbout1.SharedPropsInternal.Caption = "&About"
        menuAbout1.SharedPropsInternal.CustomizerCaption = "&About"
        menuShowHidden1.SharedPropsInternal.Caption = "&Show hidden entries"
        menuShowHidden1.SharedPropsInternal.CustomizerCaption = "&Show hidden entries"
        Appearance38.Image = CType(resources.GetObject("Appearance38.Image"), Object)
        menuChangeEnvironment1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance38
        menuChangeEnvironment1.SharedPropsInternal.Caption = "Change Environment"
        menuChangeEnvironment1.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance39.Image = CType(resources.GetObject("Appearance39.Image"), Object)
        menuChangeUser1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance39
        menuChangeUser1.SharedPropsInternal.Caption = "Change User"
        menuChangeUser1.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance40.Image = CType(resources.GetObject("Appearance40.Image"), Object)
        menuChangePassword1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance40
        menuChangePassword1.SharedPropsInternal.Caption = "Change Password"
        menuChangePassword1.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance41.Image = CType(resources.GetObject("Appearance41.Image"), Object)
        menuChangeLanguage1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance41
        menuChangeLanguage1.SharedPropsInternal.Caption = "Change Language"
        menuChangeLanguage1.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        menuCurrentStatus1.SharedPropsInternal.Caption = "Current Status"
        mniHelp1.SharedPropsInternal.Caption = "BLOB Type Manager Help"
        mniHelp1.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.TmrMenu.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {menuFile1, menuView1, menuHelp1, menuConfigure1, menuExit1, menuAbout1, menuShowHidden1, menuChangeEnvironment1, menuChangeUser1, menuChangePassword1, menuChangeLanguage1, menuCurrentStatus1, mniHelp1})
        '
        '_MainForm_Toolbars_Dock_Area_Right
        '
        Me._MainForm_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._MainForm_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._MainForm_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(675, 21)
        Me._MainForm_Toolbars_Dock_Area_Right.Name = "_MainForm_Toolbars_Dock_Area_Right"
        Me._MainForm_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 328)
        Me._MainForm_Toolbars_Dock_Area_Right.ToolbarsManager = Me.TmrMenu
        '
        '_MainForm_Toolbars_Dock_Area_Top
        '
        Me._MainForm_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._MainForm_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._MainForm_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._MainForm_Toolbars_Dock_Area_Top.Name = "_MainForm_Toolbars_Dock_Area_Top"
        Me._MainForm_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(675, 21)
        Me._MainForm_Toolbars_Dock_Area_Top.ToolbarsManager = Me.TmrMenu
        '
        '_MainForm_Toolbars_Dock_Area_Bottom
        '
        Me._MainForm_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._MainForm_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._MainForm_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._MainForm_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._MainForm_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 349)
        Me._MainForm_Toolbars_Dock_Area_Bottom.Name = "_MainForm_Toolbars_Dock_Area_Bottom"
        Me._MainForm_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(675, 0)
        Me._MainForm_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.TmrMenu
        '
        'UltraGridBagLayoutPanel1
        '
        Me.UltraGridBagLayoutPanel1.BackColor = System.Drawing.Color.AliceBlue
        Me.UltraGridBagLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraGridBagLayoutPanel1.Name = "UltraGridBagLayoutPanel1"
        Me.UltraGridBagLayoutPanel1.Size = New System.Drawing.Size(200, 100)
        Me.UltraGridBagLayoutPanel1.TabIndex = 0
        '
        'UltraGrid1
        '
        Me.UltraGrid1.DataSource = Me.UltraDataSource1
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.UltraGrid1.DisplayLayout.Appearance = Appearance1
        Me.UltraGrid1.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraGrid1.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.UltraGrid1.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.UltraGrid1.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.UltraGrid1.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.UltraGrid1.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.UltraGrid1.DisplayLayout.MaxColScrollRegions = 1
        Me.UltraGrid1.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UltraGrid1.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.UltraGrid1.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.UltraGrid1.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.UltraGrid1.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.UltraGrid1.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.UltraGrid1.DisplayLayout.Override.CellAppearance = Appearance8
        Me.UltraGrid1.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.UltraGrid1.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.UltraGrid1.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.UltraGrid1.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.UltraGrid1.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.UltraGrid1.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.UltraGrid1.DisplayLayout.Override.RowAppearance = Appearance11
        Me.UltraGrid1.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UltraGrid1.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.UltraGrid1.DisplayLayout.Override.WrapHeaderText = Infragistics.Win.DefaultableBoolean.[True]
        Me.UltraGrid1.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.UltraGrid1.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.UltraGrid1.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.UltraGrid1.Location = New System.Drawing.Point(133, 67)
        Me.UltraGrid1.Name = "UltraGrid1"
        Me.UltraGrid1.Size = New System.Drawing.Size(362, 221)
        Me.UltraGrid1.TabIndex = 0
        Me.UltraGrid1.Text = "UltraGrid1"
        '
        'UltraGridBagLayoutPanel2
        '
        Me.UltraGridBagLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.UltraGridBagLayoutPanel2.BackColor = System.Drawing.SystemColors.Control
        Me.UltraGridBagLayoutPanel2.Controls.Add(Me.BMSGrid)
        Me.UltraGridBagLayoutPanel2.Controls.Add(Me.sbBLOBTypeManager)
        Me.UltraGridBagLayoutPanel2.Controls.Add(Me.gbAddNewType)
        Me.UltraGridBagLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraGridBagLayoutPanel2.Location = New System.Drawing.Point(0, 21)
        Me.UltraGridBagLayoutPanel2.Name = "UltraGridBagLayoutPanel2"
        Me.UltraGridBagLayoutPanel2.Size = New System.Drawing.Size(675, 328)
        Me.UltraGridBagLayoutPanel2.TabIndex = 1
        '
        'BMSGrid
        '
        Me.BMSGrid.DataSource = Me.UltraDataSource1
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BMSGrid.DisplayLayout.Appearance = Appearance13
        Me.BMSGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn1.AutoSizeMode = Infragistics.Win.UltraWinGrid.ColumnAutoSizeMode.AllRowsInBand
        UltraGridColumn1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        UltraGridColumn1.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Value
        UltraGridColumn1.Header.Caption = "Type No."
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 27
        UltraGridColumn2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn2.AutoSizeMode = Infragistics.Win.UltraWinGrid.ColumnAutoSizeMode.AllRowsInBand
        UltraGridColumn2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        UltraGridColumn2.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Value
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 190
        UltraGridColumn3.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn3.AutoSizeMode = Infragistics.Win.UltraWinGrid.ColumnAutoSizeMode.AllRowsInBand
        UltraGridColumn3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        UltraGridColumn3.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Text
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 88
        UltraGridColumn4.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        UltraGridColumn4.AutoSizeMode = Infragistics.Win.UltraWinGrid.ColumnAutoSizeMode.AllRowsInBand
        UltraGridColumn4.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        UltraGridColumn4.GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Text
        UltraGridColumn4.Header.Caption = "Mime Type"
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Width = 368
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4})
        UltraGridBand1.Header.FixOnRight = Infragistics.Win.DefaultableBoolean.[True]
        Me.BMSGrid.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.BMSGrid.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BMSGrid.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.BMSGrid.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BMSGrid.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.BMSGrid.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BMSGrid.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.BMSGrid.DisplayLayout.MaxColScrollRegions = 1
        Me.BMSGrid.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BMSGrid.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BMSGrid.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.BMSGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.BMSGrid.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Me.BMSGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.BMSGrid.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.BMSGrid.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BMSGrid.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.BMSGrid.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BMSGrid.DisplayLayout.Override.CellAppearance = Appearance20
        Me.BMSGrid.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BMSGrid.DisplayLayout.Override.CellPadding = 0
        Me.BMSGrid.DisplayLayout.Override.FilterClearButtonLocation = Infragistics.Win.UltraWinGrid.FilterClearButtonLocation.Cell
        Me.BMSGrid.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.BMSGrid.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.BMSGrid.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.BMSGrid.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BMSGrid.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.BMSGrid.DisplayLayout.Override.RowAppearance = Appearance23
        Me.BMSGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BMSGrid.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.BMSGrid.DisplayLayout.Override.WrapHeaderText = Infragistics.Win.DefaultableBoolean.[True]
        Me.BMSGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BMSGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BMSGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BMSGrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GridBagConstraint2.Fill = Infragistics.Win.Layout.FillType.Both
        Me.UltraGridBagLayoutPanel2.SetGridBagConstraint(Me.BMSGrid, GridBagConstraint2)
        Me.BMSGrid.Location = New System.Drawing.Point(0, 65)
        Me.BMSGrid.Name = "BMSGrid"
        Me.UltraGridBagLayoutPanel2.SetPreferredSize(Me.BMSGrid, New System.Drawing.Size(675, 262))
        Me.BMSGrid.Size = New System.Drawing.Size(675, 235)
        Me.BMSGrid.TabIndex = 4
        Me.BMSGrid.Text = "UltraGrid1"
        '
        'sbBLOBTypeManager
        '
        Me.sbBLOBTypeManager.Location = New System.Drawing.Point(0, 300)
        Me.sbBLOBTypeManager.Name = "sbBLOBTypeManager"
        UltraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        Me.sbBLOBTypeManager.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.sbBLOBTypeManager.Size = New System.Drawing.Size(675, 28)
        Me.sbBLOBTypeManager.TabIndex = 3
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(675, 349)
        Me.Controls.Add(Me.UltraGridBagLayoutPanel2)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._MainForm_Toolbars_Dock_Area_Bottom)
        Me.MinimumSize = New System.Drawing.Size(300, 199)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BLOB Type Manager"
        CType(Me.UltraDataSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbAddNewType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbAddNewType.ResumeLayout(False)
        Me.gbAddNewType.PerformLayout()
        CType(Me.MimeTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExtensionTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TmrMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGridBagLayoutPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGridBagLayoutPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGridBagLayoutPanel2.ResumeLayout(False)
        CType(Me.BMSGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbAddNewType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lbMimeType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ExtensionTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents AddButton As Infragistics.Win.Misc.UltraButton
    Friend WithEvents MimeTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TmrMenu As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _MainForm_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _MainForm_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _MainForm_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _MainForm_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraGridBagLayoutPanel2 As Infragistics.Win.Misc.UltraGridBagLayoutPanel
    Friend WithEvents UltraGridBagLayoutPanel1 As Infragistics.Win.Misc.UltraGridBagLayoutPanel
    Friend WithEvents UltraGrid1 As Infragistics.Win.UltraWinGrid.UltraGrid
    Private WithEvents UltraDataSource1 As Infragistics.Win.UltraWinDataSource.UltraDataSource
    Friend WithEvents lbExtension As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents sbBLOBTypeManager As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents BMSGrid As Infragistics.Win.UltraWinGrid.UltraGrid

End Class

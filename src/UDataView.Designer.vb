<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UDataView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
                If _gameData IsNot Nothing Then
                    _gameData.Dispose()
                End If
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DefaultDialogFormProvider1 As Keyoti.Thesaurus.Windows.DefaultDialogFormProvider = New Keyoti.Thesaurus.Windows.DefaultDialogFormProvider
        Dim DefaultThesaurusControlProvider1 As Keyoti.Thesaurus.Windows.DefaultThesaurusControlProvider = New Keyoti.Thesaurus.Windows.DefaultThesaurusControlProvider
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.PanelPropertyGrid = New DevComponents.DotNetBar.PanelEx
        Me.PanelToolStripOptions = New DevComponents.DotNetBar.PanelEx
        Me.CheckBoxSaveOptions = New System.Windows.Forms.CheckBox
        Me.ToolStripOptions = New System.Windows.Forms.ToolStrip
        Me.ToolStripButtonCollapseAll = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonExpandAll = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButtonGenerate = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.PanelLeftPane = New DevComponents.DotNetBar.PanelEx
        Me.DataGridView1 = New DevComponents.DotNetBar.Controls.DataGridViewX
        Me.PanelToolStrip = New DevComponents.DotNetBar.PanelEx
        Me.ToolStripCardView = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabelTotalItems = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabelActiveItems = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabelRequiredItems = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ContextMenuStripText = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.DotNetBarManager1 = New DevComponents.DotNetBar.DotNetBarManager(Me.components)
        Me.DockSite4 = New DevComponents.DotNetBar.DockSite
        Me.DockSite1 = New DevComponents.DotNetBar.DockSite
        Me.DockSite2 = New DevComponents.DotNetBar.DockSite
        Me.Bar1 = New DevComponents.DotNetBar.Bar
        Me.PanelDockContainer1 = New DevComponents.DotNetBar.PanelDockContainer
        Me.DockContainerItem1 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockSite8 = New DevComponents.DotNetBar.DockSite
        Me.DockSite5 = New DevComponents.DotNetBar.DockSite
        Me.DockSite6 = New DevComponents.DotNetBar.DockSite
        Me.DockSite7 = New DevComponents.DotNetBar.DockSite
        Me.DockSite3 = New DevComponents.DotNetBar.DockSite
        Me.DataGridViewSpellingManager1 = New Keyoti.RapidSpell.Grid.DataGridView_AYT_Manager
        Me.RapidSpellAsYouType1 = New Keyoti.RapidSpell.RapidSpellAsYouType(Me.components)
        Me.CommandCut = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandCopy = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandPaste = New DevComponents.DotNetBar.Command(Me.components)
        Me.Thesaurus1 = New Keyoti.Thesaurus.Windows.Thesaurus(Me.components)
        Me.CommandInsertRowAbove = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandInsertRowBelow = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandDeleteRow = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandSpelling = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandThesaurus = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandItemActivation = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandActivateAll = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandDeactivateAll = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandImportText = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandImportVocabList = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandQuickSymbols = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandCharacterMap = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandSymbols = New DevComponents.DotNetBar.Command(Me.components)
        Me.CommandImport = New DevComponents.DotNetBar.Command(Me.components)
        Me.ColumnIndex = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnActive = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.ColumnAnswer = New Keyoti.RapidSpell.Grid.AYTDataGridViewTextBoxColumn
        Me.ColumnPicture = New System.Windows.Forms.DataGridViewImageColumn
        Me.ColumnClue = New Keyoti.RapidSpell.Grid.AYTDataGridViewTextBoxColumn
        Me.ColumnAssignedColumn = New DevComponents.DotNetBar.Controls.DataGridViewComboBoxExColumn
        Me.ColumnTag = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PanelToolStripOptions.SuspendLayout()
        Me.ToolStripOptions.SuspendLayout()
        Me.PanelLeftPane.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelToolStrip.SuspendLayout()
        Me.ToolStripCardView.SuspendLayout()
        Me.ContextMenuStripText.SuspendLayout()
        Me.DockSite2.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Bar1.SuspendLayout()
        Me.PanelDockContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelPropertyGrid
        '
        Me.PanelPropertyGrid.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelPropertyGrid.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelPropertyGrid.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPropertyGrid.Location = New System.Drawing.Point(0, 27)
        Me.PanelPropertyGrid.Name = "PanelPropertyGrid"
        Me.PanelPropertyGrid.Size = New System.Drawing.Size(241, 847)
        Me.PanelPropertyGrid.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelPropertyGrid.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelPropertyGrid.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelPropertyGrid.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelPropertyGrid.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelPropertyGrid.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelPropertyGrid.Style.GradientAngle = 90
        Me.PanelPropertyGrid.Style.LineAlignment = System.Drawing.StringAlignment.Near
        Me.PanelPropertyGrid.Style.MarginTop = 10
        Me.PanelPropertyGrid.TabIndex = 1
        Me.PanelPropertyGrid.Text = "No data options for this game."
        '
        'PanelToolStripOptions
        '
        Me.PanelToolStripOptions.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelToolStripOptions.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelToolStripOptions.Controls.Add(Me.CheckBoxSaveOptions)
        Me.PanelToolStripOptions.Controls.Add(Me.ToolStripOptions)
        Me.PanelToolStripOptions.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelToolStripOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelToolStripOptions.Location = New System.Drawing.Point(0, 0)
        Me.PanelToolStripOptions.Name = "PanelToolStripOptions"
        Me.PanelToolStripOptions.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.PanelToolStripOptions.Size = New System.Drawing.Size(241, 27)
        Me.PanelToolStripOptions.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelToolStripOptions.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelToolStripOptions.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelToolStripOptions.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelToolStripOptions.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelToolStripOptions.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelToolStripOptions.Style.GradientAngle = 90
        Me.PanelToolStripOptions.TabIndex = 1
        '
        'CheckBoxSaveOptions
        '
        Me.CheckBoxSaveOptions.AutoSize = True
        Me.CheckBoxSaveOptions.BackColor = System.Drawing.Color.Transparent
        Me.CheckBoxSaveOptions.Checked = True
        Me.CheckBoxSaveOptions.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSaveOptions.Location = New System.Drawing.Point(81, 6)
        Me.CheckBoxSaveOptions.Name = "CheckBoxSaveOptions"
        Me.CheckBoxSaveOptions.Size = New System.Drawing.Size(131, 17)
        Me.CheckBoxSaveOptions.TabIndex = 1
        Me.CheckBoxSaveOptions.Text = "Save options on close"
        Me.CheckBoxSaveOptions.UseVisualStyleBackColor = False
        '
        'ToolStripOptions
        '
        Me.ToolStripOptions.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripOptions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonCollapseAll, Me.ToolStripButtonExpandAll, Me.ToolStripSeparator1, Me.ToolStripButtonGenerate, Me.ToolStripSeparator7})
        Me.ToolStripOptions.Location = New System.Drawing.Point(1, 1)
        Me.ToolStripOptions.Name = "ToolStripOptions"
        Me.ToolStripOptions.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStripOptions.Size = New System.Drawing.Size(239, 26)
        Me.ToolStripOptions.TabIndex = 0
        Me.ToolStripOptions.Text = "ToolStrip1"
        '
        'ToolStripButtonCollapseAll
        '
        Me.ToolStripButtonCollapseAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCollapseAll.Image = Global.ZallaLor.RalraBex.My.Resources.Resources.Collapse_All
        Me.ToolStripButtonCollapseAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCollapseAll.Name = "ToolStripButtonCollapseAll"
        Me.ToolStripButtonCollapseAll.Size = New System.Drawing.Size(23, 23)
        Me.ToolStripButtonCollapseAll.Text = "Collapse All"
        '
        'ToolStripButtonExpandAll
        '
        Me.ToolStripButtonExpandAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExpandAll.Image = Global.ZallaLor.RalraBex.My.Resources.Resources.Expand_All
        Me.ToolStripButtonExpandAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExpandAll.Name = "ToolStripButtonExpandAll"
        Me.ToolStripButtonExpandAll.Size = New System.Drawing.Size(23, 23)
        Me.ToolStripButtonExpandAll.Text = "Expand All"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 26)
        '
        'ToolStripButtonGenerate
        '
        Me.ToolStripButtonGenerate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonGenerate.Enabled = False
        Me.ToolStripButtonGenerate.Image = Global.ZallaLor.RalraBex.My.Resources.Resources.Execute16
        Me.ToolStripButtonGenerate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonGenerate.Name = "ToolStripButtonGenerate"
        Me.ToolStripButtonGenerate.Size = New System.Drawing.Size(23, 23)
        Me.ToolStripButtonGenerate.Text = "Generate"
        Me.ToolStripButtonGenerate.ToolTipText = "Generate New Items"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 26)
        '
        'PanelLeftPane
        '
        Me.PanelLeftPane.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelLeftPane.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelLeftPane.Controls.Add(Me.DataGridView1)
        Me.PanelLeftPane.Controls.Add(Me.PanelToolStrip)
        Me.PanelLeftPane.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelLeftPane.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLeftPane.Location = New System.Drawing.Point(0, 0)
        Me.PanelLeftPane.Name = "PanelLeftPane"
        Me.PanelLeftPane.Padding = New System.Windows.Forms.Padding(0, 1, 1, 1)
        Me.PanelLeftPane.Size = New System.Drawing.Size(650, 900)
        Me.PanelLeftPane.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelLeftPane.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelLeftPane.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelLeftPane.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelLeftPane.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelLeftPane.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelLeftPane.Style.GradientAngle = 90
        Me.PanelLeftPane.TabIndex = 5
        '
        'DataGridView1
        '
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnIndex, Me.ColumnActive, Me.ColumnAnswer, Me.ColumnPicture, Me.ColumnClue, Me.ColumnAssignedColumn, Me.ColumnTag})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView1.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.DataGridView1.Location = New System.Drawing.Point(0, 25)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.DataGridView1.RowTemplate.Height = 26
        Me.DataGridView1.Size = New System.Drawing.Size(649, 874)
        Me.DataGridView1.TabIndex = 6
        '
        'PanelToolStrip
        '
        Me.PanelToolStrip.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelToolStrip.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelToolStrip.Controls.Add(Me.ToolStripCardView)
        Me.PanelToolStrip.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelToolStrip.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.PanelToolStrip.Name = "PanelToolStrip"
        Me.PanelToolStrip.Size = New System.Drawing.Size(649, 24)
        Me.PanelToolStrip.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelToolStrip.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelToolStrip.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelToolStrip.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelToolStrip.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelToolStrip.Style.GradientAngle = 90
        Me.PanelToolStrip.TabIndex = 4
        Me.PanelToolStrip.Text = "PanelEx1"
        '
        'ToolStripCardView
        '
        Me.ToolStripCardView.AutoSize = False
        Me.ToolStripCardView.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripCardView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripCardView.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripCardView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelTotalItems, Me.ToolStripSeparator2, Me.ToolStripLabelActiveItems, Me.ToolStripSeparator3, Me.ToolStripLabelRequiredItems, Me.ToolStripSeparator4})
        Me.ToolStripCardView.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripCardView.Name = "ToolStripCardView"
        Me.ToolStripCardView.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStripCardView.Size = New System.Drawing.Size(649, 24)
        Me.ToolStripCardView.TabIndex = 0
        Me.ToolStripCardView.Text = "ToolStrip1"
        '
        'ToolStripLabelTotalItems
        '
        Me.ToolStripLabelTotalItems.Name = "ToolStripLabelTotalItems"
        Me.ToolStripLabelTotalItems.Size = New System.Drawing.Size(75, 21)
        Me.ToolStripLabelTotalItems.Text = "Total Items:  "
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 24)
        '
        'ToolStripLabelActiveItems
        '
        Me.ToolStripLabelActiveItems.Name = "ToolStripLabelActiveItems"
        Me.ToolStripLabelActiveItems.Size = New System.Drawing.Size(81, 21)
        Me.ToolStripLabelActiveItems.Text = "Active Items:  "
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 24)
        '
        'ToolStripLabelRequiredItems
        '
        Me.ToolStripLabelRequiredItems.Name = "ToolStripLabelRequiredItems"
        Me.ToolStripLabelRequiredItems.Size = New System.Drawing.Size(151, 21)
        Me.ToolStripLabelRequiredItems.Text = "Minimum Required Items:  "
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 24)
        '
        'ContextMenuStripText
        '
        Me.ContextMenuStripText.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.ToolStripSeparator6, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator5})
        Me.ContextMenuStripText.Name = "ContextMenuStripText"
        Me.ContextMenuStripText.Size = New System.Drawing.Size(145, 104)
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Enabled = False
        Me.UndoToolStripMenuItem.Image = Global.ZallaLor.RalraBex.My.Resources.Resources.Undo16
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.UndoToolStripMenuItem.Text = "Undo"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(141, 6)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = Global.ZallaLor.RalraBex.My.Resources.Resources.Cut16
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = Global.ZallaLor.RalraBex.My.Resources.Resources.Copy16
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = Global.ZallaLor.RalraBex.My.Resources.Resources.Paste16
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(141, 6)
        '
        'DotNetBarManager1
        '
        Me.DotNetBarManager1.AllowUserBarCustomize = False
        Me.DotNetBarManager1.ApplyDocumentBarStyle = False
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.F1)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlC)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlA)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlV)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlX)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlZ)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlY)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Del)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Ins)
        Me.DotNetBarManager1.BottomDockSite = Me.DockSite4
        Me.DotNetBarManager1.EnableFullSizeDock = False
        Me.DotNetBarManager1.LeftDockSite = Me.DockSite1
        Me.DotNetBarManager1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.DotNetBarManager1.ParentForm = Nothing
        Me.DotNetBarManager1.ParentUserControl = Me
        Me.DotNetBarManager1.RightDockSite = Me.DockSite2
        Me.DotNetBarManager1.ShowCustomizeContextMenu = False
        Me.DotNetBarManager1.ShowFullMenusOnHover = False
        Me.DotNetBarManager1.ShowToolTips = False
        Me.DotNetBarManager1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.DotNetBarManager1.ToolbarBottomDockSite = Me.DockSite8
        Me.DotNetBarManager1.ToolbarLeftDockSite = Me.DockSite5
        Me.DotNetBarManager1.ToolbarRightDockSite = Me.DockSite6
        Me.DotNetBarManager1.ToolbarTopDockSite = Me.DockSite7
        Me.DotNetBarManager1.TopDockSite = Me.DockSite3
        '
        'DockSite4
        '
        Me.DockSite4.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockSite4.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite4.Location = New System.Drawing.Point(0, 900)
        Me.DockSite4.Name = "DockSite4"
        Me.DockSite4.Size = New System.Drawing.Size(900, 0)
        Me.DockSite4.TabIndex = 9
        Me.DockSite4.TabStop = False
        '
        'DockSite1
        '
        Me.DockSite1.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSite1.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite1.Location = New System.Drawing.Point(0, 0)
        Me.DockSite1.Name = "DockSite1"
        Me.DockSite1.Size = New System.Drawing.Size(0, 900)
        Me.DockSite1.TabIndex = 6
        Me.DockSite1.TabStop = False
        '
        'DockSite2
        '
        Me.DockSite2.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite2.Controls.Add(Me.Bar1)
        Me.DockSite2.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite2.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer(New DevComponents.DotNetBar.DocumentBaseContainer() {New DevComponents.DotNetBar.DocumentBarContainer(Me.Bar1, 247, 900)}, DevComponents.DotNetBar.eOrientation.Horizontal)
        Me.DockSite2.Location = New System.Drawing.Point(650, 0)
        Me.DockSite2.Name = "DockSite2"
        Me.DockSite2.Size = New System.Drawing.Size(250, 900)
        Me.DockSite2.TabIndex = 7
        Me.DockSite2.TabStop = False
        '
        'Bar1
        '
        Me.Bar1.AccessibleDescription = "DotNetBar Bar (Bar1)"
        Me.Bar1.AccessibleName = "DotNetBar Bar"
        Me.Bar1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.Bar1.AutoCreateCaptionMenu = False
        Me.Bar1.AutoSyncBarCaption = True
        Me.Bar1.CanCustomize = False
        Me.Bar1.CanDockBottom = False
        Me.Bar1.CanDockLeft = False
        Me.Bar1.CanDockRight = False
        Me.Bar1.CanDockTab = False
        Me.Bar1.CanDockTop = False
        Me.Bar1.CanReorderTabs = False
        Me.Bar1.CanUndock = False
        Me.Bar1.Controls.Add(Me.PanelDockContainer1)
        Me.Bar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bar1.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.Caption
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DockContainerItem1})
        Me.Bar1.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.Bar1.Location = New System.Drawing.Point(3, 0)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(247, 900)
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar1.TabIndex = 0
        Me.Bar1.TabStop = False
        Me.Bar1.Text = "Data Options"
        '
        'PanelDockContainer1
        '
        Me.PanelDockContainer1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelDockContainer1.Controls.Add(Me.PanelPropertyGrid)
        Me.PanelDockContainer1.Controls.Add(Me.PanelToolStripOptions)
        Me.PanelDockContainer1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelDockContainer1.Location = New System.Drawing.Point(3, 23)
        Me.PanelDockContainer1.Name = "PanelDockContainer1"
        Me.PanelDockContainer1.Size = New System.Drawing.Size(241, 874)
        Me.PanelDockContainer1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelDockContainer1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.PanelDockContainer1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelDockContainer1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedText
        Me.PanelDockContainer1.Style.GradientAngle = 90
        Me.PanelDockContainer1.TabIndex = 0
        '
        'DockContainerItem1
        '
        Me.DockContainerItem1.Control = Me.PanelDockContainer1
        Me.DockContainerItem1.Cursor = System.Windows.Forms.Cursors.Default
        Me.DockContainerItem1.Name = "DockContainerItem1"
        Me.DockContainerItem1.Text = "Data Options"
        '
        'DockSite8
        '
        Me.DockSite8.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockSite8.Location = New System.Drawing.Point(0, 900)
        Me.DockSite8.Name = "DockSite8"
        Me.DockSite8.Size = New System.Drawing.Size(900, 0)
        Me.DockSite8.TabIndex = 13
        Me.DockSite8.TabStop = False
        '
        'DockSite5
        '
        Me.DockSite5.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite5.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSite5.Location = New System.Drawing.Point(0, 0)
        Me.DockSite5.Name = "DockSite5"
        Me.DockSite5.Size = New System.Drawing.Size(0, 900)
        Me.DockSite5.TabIndex = 10
        Me.DockSite5.TabStop = False
        '
        'DockSite6
        '
        Me.DockSite6.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite6.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite6.Location = New System.Drawing.Point(900, 0)
        Me.DockSite6.Name = "DockSite6"
        Me.DockSite6.Size = New System.Drawing.Size(0, 900)
        Me.DockSite6.TabIndex = 11
        Me.DockSite6.TabStop = False
        '
        'DockSite7
        '
        Me.DockSite7.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite7.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockSite7.Location = New System.Drawing.Point(0, 0)
        Me.DockSite7.Name = "DockSite7"
        Me.DockSite7.Size = New System.Drawing.Size(900, 0)
        Me.DockSite7.TabIndex = 12
        Me.DockSite7.TabStop = False
        '
        'DockSite3
        '
        Me.DockSite3.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite3.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockSite3.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite3.Location = New System.Drawing.Point(0, 0)
        Me.DockSite3.Name = "DockSite3"
        Me.DockSite3.Size = New System.Drawing.Size(900, 0)
        Me.DockSite3.TabIndex = 8
        Me.DockSite3.TabStop = False
        '
        'DataGridViewSpellingManager1
        '
        Me.DataGridViewSpellingManager1.DataGridView = Me.DataGridView1
        Me.DataGridViewSpellingManager1.RapidSpellAsYouType = Me.RapidSpellAsYouType1
        '
        'RapidSpellAsYouType1
        '
        Me.RapidSpellAsYouType1.AddMenuText = "Add"
        Me.RapidSpellAsYouType1.AllowAnyCase = False
        Me.RapidSpellAsYouType1.AllowMixedCase = False
        Me.RapidSpellAsYouType1.AutoCorrectEnabled = False
        Me.RapidSpellAsYouType1.CheckAsYouType = True
        Me.RapidSpellAsYouType1.CheckCompoundWords = False
        Me.RapidSpellAsYouType1.CheckDisabledTextBoxes = False
        Me.RapidSpellAsYouType1.CheckReadOnlyTextBoxes = False
        Me.RapidSpellAsYouType1.ConsiderationRange = 500
        Me.RapidSpellAsYouType1.ContextMenuStripEnabled = True
        Me.RapidSpellAsYouType1.DictFilePath = Nothing
        Me.RapidSpellAsYouType1.FindCapitalizedSuggestions = False
        Me.RapidSpellAsYouType1.GUILanguage = Keyoti.RapidSpell.LanguageType.EnglishUS
        Me.RapidSpellAsYouType1.IgnoreAllMenuText = "Ignore All"
        Me.RapidSpellAsYouType1.IgnoreCapitalizedWords = False
        Me.RapidSpellAsYouType1.IgnoreIncorrectSentenceCapitalization = True
        Me.RapidSpellAsYouType1.IgnoreInEnglishLowerCaseI = False
        Me.RapidSpellAsYouType1.IgnoreMenuText = "Ignore"
        Me.RapidSpellAsYouType1.IgnoreURLsAndEmailAddresses = True
        Me.RapidSpellAsYouType1.IgnoreWordsWithDigits = True
        Me.RapidSpellAsYouType1.IgnoreXML = False
        Me.RapidSpellAsYouType1.IncludeUserDictionaryInSuggestions = False
        Me.RapidSpellAsYouType1.LanguageParser = Keyoti.RapidSpell.LanguageType.EnglishUS
        Me.RapidSpellAsYouType1.LookIntoHyphenatedText = True
        Me.RapidSpellAsYouType1.OptionsEnabled = True
        Me.RapidSpellAsYouType1.OptionsFileName = "RapidSpell_UserSettings.xml"
        Me.RapidSpellAsYouType1.OptionsStorageLocation = Keyoti.RapidSpell.Options.UserOptions.StorageType.AlwaysAppDataFolder
        Me.RapidSpellAsYouType1.RemoveDuplicateWordText = "Remove duplicate word"
        Me.RapidSpellAsYouType1.SeparateHyphenWords = False
        Me.RapidSpellAsYouType1.ShowAddMenuOption = True
        Me.RapidSpellAsYouType1.ShowCutCopyPasteMenuOnTextBoxBase = True
        Me.RapidSpellAsYouType1.ShowSuggestionsContextMenu = True
        Me.RapidSpellAsYouType1.ShowSuggestionsWhenTextIsSelected = False
        Me.RapidSpellAsYouType1.SuggestionsMethod = Keyoti.RapidSpell.SuggestionsMethodType.HashingSuggestions
        Me.RapidSpellAsYouType1.SuggestSplitWords = True
        Me.RapidSpellAsYouType1.TextBoxBase = Nothing
        Me.RapidSpellAsYouType1.TextComponent = Nothing
        Me.RapidSpellAsYouType1.UnderlineColor = System.Drawing.Color.Red
        Me.RapidSpellAsYouType1.UnderlineStyle = Keyoti.RapidSpell.UnderlineStyle.Squiggle
        Me.RapidSpellAsYouType1.UpdateAllTextBoxes = True
        Me.RapidSpellAsYouType1.UserDictionaryFile = Nothing
        Me.RapidSpellAsYouType1.V2Parser = True
        Me.RapidSpellAsYouType1.WarnDuplicates = True
        '
        'CommandCut
        '
        Me.CommandCut.Name = "CommandCut"
        '
        'CommandCopy
        '
        Me.CommandCopy.Name = "CommandCopy"
        '
        'CommandPaste
        '
        Me.CommandPaste.Name = "CommandPaste"
        '
        'Thesaurus1
        '
        Me.Thesaurus1.DialogFormProvider = DefaultDialogFormProvider1
        Me.Thesaurus1.TextBoxBase = Nothing
        Me.Thesaurus1.TextBoxBases = Nothing
        Me.Thesaurus1.ThesaurusControlProvider = DefaultThesaurusControlProvider1
        Me.Thesaurus1.ThirdPartyTextComponent = Nothing
        Me.Thesaurus1.ThirdPartyTextComponents = Nothing
        '
        'CommandInsertRowAbove
        '
        Me.CommandInsertRowAbove.Name = "CommandInsertRowAbove"
        '
        'CommandInsertRowBelow
        '
        Me.CommandInsertRowBelow.Name = "CommandInsertRowBelow"
        '
        'CommandDeleteRow
        '
        Me.CommandDeleteRow.Name = "CommandDeleteRow"
        '
        'CommandSpelling
        '
        Me.CommandSpelling.Name = "CommandSpelling"
        '
        'CommandThesaurus
        '
        Me.CommandThesaurus.Name = "CommandThesaurus"
        '
        'CommandItemActivation
        '
        Me.CommandItemActivation.Name = "CommandItemActivation"
        '
        'CommandActivateAll
        '
        Me.CommandActivateAll.Name = "CommandActivateAll"
        '
        'CommandDeactivateAll
        '
        Me.CommandDeactivateAll.Name = "CommandDeactivateAll"
        '
        'CommandImportText
        '
        Me.CommandImportText.Name = "CommandImportText"
        '
        'CommandImportVocabList
        '
        Me.CommandImportVocabList.Name = "CommandImportVocabList"
        '
        'CommandQuickSymbols
        '
        Me.CommandQuickSymbols.Name = "CommandQuickSymbols"
        '
        'CommandCharacterMap
        '
        Me.CommandCharacterMap.Name = "CommandCharacterMap"
        '
        'CommandSymbols
        '
        Me.CommandSymbols.Name = "CommandSymbols"
        '
        'CommandImport
        '
        Me.CommandImport.Name = "CommandImport"
        '
        'ColumnIndex
        '
        Me.ColumnIndex.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColumnIndex.HeaderText = "Index"
        Me.ColumnIndex.Name = "ColumnIndex"
        Me.ColumnIndex.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnIndex.Width = 60
        '
        'ColumnActive
        '
        Me.ColumnActive.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.NullValue = False
        Me.ColumnActive.DefaultCellStyle = DataGridViewCellStyle3
        Me.ColumnActive.HeaderText = "Active"
        Me.ColumnActive.Name = "ColumnActive"
        Me.ColumnActive.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnActive.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColumnActive.Width = 60
        '
        'ColumnAnswer
        '
        Me.ColumnAnswer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnAnswer.HeaderText = "Answer"
        Me.ColumnAnswer.Name = "ColumnAnswer"
        '
        'ColumnPicture
        '
        Me.ColumnPicture.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColumnPicture.HeaderText = "Picture"
        Me.ColumnPicture.Image = Global.ZallaLor.RalraBex.My.Resources.Resources.Image16
        Me.ColumnPicture.Name = "ColumnPicture"
        Me.ColumnPicture.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnPicture.Width = 150
        '
        'ColumnClue
        '
        Me.ColumnClue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnClue.HeaderText = "Clue"
        Me.ColumnClue.Name = "ColumnClue"
        '
        'ColumnAssignedColumn
        '
        Me.ColumnAssignedColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColumnAssignedColumn.DisplayMember = "Text"
        Me.ColumnAssignedColumn.DropDownHeight = 106
        Me.ColumnAssignedColumn.DropDownWidth = 121
        Me.ColumnAssignedColumn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ColumnAssignedColumn.HeaderText = "Column"
        Me.ColumnAssignedColumn.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ColumnAssignedColumn.IntegralHeight = False
        Me.ColumnAssignedColumn.ItemHeight = 13
        Me.ColumnAssignedColumn.Name = "ColumnAssignedColumn"
        Me.ColumnAssignedColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnAssignedColumn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ColumnAssignedColumn.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ColumnAssignedColumn.Width = 70
        '
        'ColumnTag
        '
        Me.ColumnTag.HeaderText = "Tag"
        Me.ColumnTag.Name = "ColumnTag"
        Me.ColumnTag.Visible = False
        '
        'UDataView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelLeftPane)
        Me.Controls.Add(Me.DockSite2)
        Me.Controls.Add(Me.DockSite1)
        Me.Controls.Add(Me.DockSite3)
        Me.Controls.Add(Me.DockSite4)
        Me.Controls.Add(Me.DockSite5)
        Me.Controls.Add(Me.DockSite6)
        Me.Controls.Add(Me.DockSite7)
        Me.Controls.Add(Me.DockSite8)
        Me.DoubleBuffered = True
        Me.Name = "UDataView"
        Me.Size = New System.Drawing.Size(900, 900)
        Me.PanelToolStripOptions.ResumeLayout(False)
        Me.PanelToolStripOptions.PerformLayout()
        Me.ToolStripOptions.ResumeLayout(False)
        Me.ToolStripOptions.PerformLayout()
        Me.PanelLeftPane.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelToolStrip.ResumeLayout(False)
        Me.ToolStripCardView.ResumeLayout(False)
        Me.ToolStripCardView.PerformLayout()
        Me.ContextMenuStripText.ResumeLayout(False)
        Me.DockSite2.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Bar1.ResumeLayout(False)
        Me.PanelDockContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelPropertyGrid As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelLeftPane As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ToolStripOptions As System.Windows.Forms.ToolStrip
    Friend WithEvents PanelToolStripOptions As DevComponents.DotNetBar.PanelEx
    Friend WithEvents DotNetBarManager1 As DevComponents.DotNetBar.DotNetBarManager
    Friend WithEvents DockSite4 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite1 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite2 As DevComponents.DotNetBar.DockSite
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents PanelDockContainer1 As DevComponents.DotNetBar.PanelDockContainer
    Friend WithEvents DockContainerItem1 As DevComponents.DotNetBar.DockContainerItem
    Friend WithEvents DockSite3 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite5 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite6 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite7 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite8 As DevComponents.DotNetBar.DockSite
    Friend WithEvents ToolStripButtonCollapseAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonExpandAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents CheckBoxSaveOptions As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PanelToolStrip As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ToolStripCardView As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabelTotalItems As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabelActiveItems As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabelRequiredItems As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DataGridViewSpellingManager1 As Keyoti.RapidSpell.Grid.DataGridView_AYT_Manager
    Friend WithEvents RapidSpellAsYouType1 As Keyoti.RapidSpell.RapidSpellAsYouType
    Friend WithEvents ContextMenuStripText As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommandCut As DevComponents.DotNetBar.Command
    Friend WithEvents CommandCopy As DevComponents.DotNetBar.Command
    Friend WithEvents CommandPaste As DevComponents.DotNetBar.Command
    Friend WithEvents Thesaurus1 As Keyoti.Thesaurus.Windows.Thesaurus
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CommandInsertRowAbove As DevComponents.DotNetBar.Command
    Friend WithEvents CommandInsertRowBelow As DevComponents.DotNetBar.Command
    Friend WithEvents CommandDeleteRow As DevComponents.DotNetBar.Command
    Friend WithEvents ToolStripButtonGenerate As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CommandSpelling As DevComponents.DotNetBar.Command
    Friend WithEvents CommandThesaurus As DevComponents.DotNetBar.Command
    Friend WithEvents CommandItemActivation As DevComponents.DotNetBar.Command
    Friend WithEvents CommandActivateAll As DevComponents.DotNetBar.Command
    Friend WithEvents CommandDeactivateAll As DevComponents.DotNetBar.Command
    Friend WithEvents CommandImportText As DevComponents.DotNetBar.Command
    Friend WithEvents CommandImportVocabList As DevComponents.DotNetBar.Command
    Friend WithEvents CommandQuickSymbols As DevComponents.DotNetBar.Command
    Friend WithEvents CommandCharacterMap As DevComponents.DotNetBar.Command
    Friend WithEvents CommandSymbols As DevComponents.DotNetBar.Command
    Friend WithEvents CommandImport As DevComponents.DotNetBar.Command
    Friend WithEvents DataGridView1 As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents ColumnIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnActive As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnAnswer As Keyoti.RapidSpell.Grid.AYTDataGridViewTextBoxColumn
    Friend WithEvents ColumnPicture As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ColumnClue As Keyoti.RapidSpell.Grid.AYTDataGridViewTextBoxColumn
    Friend WithEvents ColumnAssignedColumn As DevComponents.DotNetBar.Controls.DataGridViewComboBoxExColumn
    Friend WithEvents ColumnTag As System.Windows.Forms.DataGridViewTextBoxColumn
End Class

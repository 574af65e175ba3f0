<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master))
        Me.SourceGroupBox = New System.Windows.Forms.GroupBox()
        Me.TargetGroupBox = New System.Windows.Forms.GroupBox()
        Me.MasterMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveProjectAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenOldFormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AutosaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportDrOligoReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveWorklistToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewCommandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewSourcePlateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.New96wellSource = New System.Windows.Forms.ToolStripMenuItem()
        Me.New384wellSource = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewTargetPlateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.New96wellTarget = New System.Windows.Forms.ToolStripMenuItem()
        Me.New384wellTarget = New System.Windows.Forms.ToolStripMenuItem()
        Me.MasterToolStrip = New System.Windows.Forms.ToolStrip()
        Me.UpdateToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SourceToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.TotalVolumeTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.SetTotalVolumeButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetTargetWellsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TestButton = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.NoNameCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DestinationPlateNameTextBox = New System.Windows.Forms.TextBox()
        Me.SourcePlateNameTextBox = New System.Windows.Forms.TextBox()
        Me.IDTextBox = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DTextBox = New System.Windows.Forms.TextBox()
        Me.ValTextBox = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.VTextBox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.WTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ReportTextBox = New System.Windows.Forms.TextBox()
        Me.CommandDataGridView = New System.Windows.Forms.DataGridView()
        Me.NameCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SourcePlateCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SourceWellCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DestinationPlateCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DestinationWellCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VolumeCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColorSelectionDialog = New System.Windows.Forms.ColorDialog()
        Me.CommandBox = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupToolStrip = New System.Windows.Forms.ToolStrip()
        Me.RenameGroupToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GroupColorToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SetGroupVolToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DelGroupToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteAllButton = New System.Windows.Forms.ToolStripButton()
        Me.MainOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.MainSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.AutosaveTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MasterMenuStrip.SuspendLayout()
        Me.MasterToolStrip.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.CommandDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'SourceGroupBox
        '
        Me.SourceGroupBox.Location = New System.Drawing.Point(12, 52)
        Me.SourceGroupBox.Name = "SourceGroupBox"
        Me.SourceGroupBox.Size = New System.Drawing.Size(660, 460)
        Me.SourceGroupBox.TabIndex = 2
        Me.SourceGroupBox.TabStop = False
        Me.SourceGroupBox.Text = "Source"
        '
        'TargetGroupBox
        '
        Me.TargetGroupBox.Location = New System.Drawing.Point(678, 52)
        Me.TargetGroupBox.Name = "TargetGroupBox"
        Me.TargetGroupBox.Size = New System.Drawing.Size(660, 460)
        Me.TargetGroupBox.TabIndex = 3
        Me.TargetGroupBox.TabStop = False
        Me.TargetGroupBox.Text = "Destination"
        '
        'MasterMenuStrip
        '
        Me.MasterMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.PlateToolStripMenuItem})
        Me.MasterMenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MasterMenuStrip.Name = "MasterMenuStrip"
        Me.MasterMenuStrip.Size = New System.Drawing.Size(1342, 24)
        Me.MasterMenuStrip.TabIndex = 4
        Me.MasterMenuStrip.Text = "MainStrip"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveProjectAsToolStripMenuItem, Me.LoadProjectToolStripMenuItem, Me.OpenOldFormatToolStripMenuItem, Me.ToolStripSeparator3, Me.AutosaveToolStripMenuItem, Me.ToolStripSeparator1, Me.ImportDrOligoReportToolStripMenuItem, Me.ToolStripSeparator6, Me.SaveWorklistToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'SaveProjectAsToolStripMenuItem
        '
        Me.SaveProjectAsToolStripMenuItem.Name = "SaveProjectAsToolStripMenuItem"
        Me.SaveProjectAsToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.SaveProjectAsToolStripMenuItem.Text = "Save project"
        '
        'LoadProjectToolStripMenuItem
        '
        Me.LoadProjectToolStripMenuItem.Image = CType(resources.GetObject("LoadProjectToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LoadProjectToolStripMenuItem.Name = "LoadProjectToolStripMenuItem"
        Me.LoadProjectToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.LoadProjectToolStripMenuItem.Text = "Open project"
        '
        'OpenOldFormatToolStripMenuItem
        '
        Me.OpenOldFormatToolStripMenuItem.Name = "OpenOldFormatToolStripMenuItem"
        Me.OpenOldFormatToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.OpenOldFormatToolStripMenuItem.Text = "Open old format"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(201, 6)
        '
        'AutosaveToolStripMenuItem
        '
        Me.AutosaveToolStripMenuItem.CheckOnClick = True
        Me.AutosaveToolStripMenuItem.Name = "AutosaveToolStripMenuItem"
        Me.AutosaveToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.AutosaveToolStripMenuItem.Text = "Project autosave"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(201, 6)
        '
        'ImportDrOligoReportToolStripMenuItem
        '
        Me.ImportDrOligoReportToolStripMenuItem.Image = CType(resources.GetObject("ImportDrOligoReportToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ImportDrOligoReportToolStripMenuItem.Name = "ImportDrOligoReportToolStripMenuItem"
        Me.ImportDrOligoReportToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ImportDrOligoReportToolStripMenuItem.Text = "Import DrOligo 384 plate"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(201, 6)
        '
        'SaveWorklistToolStripMenuItem
        '
        Me.SaveWorklistToolStripMenuItem.Image = CType(resources.GetObject("SaveWorklistToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveWorklistToolStripMenuItem.Name = "SaveWorklistToolStripMenuItem"
        Me.SaveWorklistToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.SaveWorklistToolStripMenuItem.Text = "Save worklist"
        '
        'PlateToolStripMenuItem
        '
        Me.PlateToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewCommandToolStripMenuItem, Me.NewSourcePlateToolStripMenuItem, Me.NewTargetPlateToolStripMenuItem})
        Me.PlateToolStripMenuItem.Name = "PlateToolStripMenuItem"
        Me.PlateToolStripMenuItem.Size = New System.Drawing.Size(45, 20)
        Me.PlateToolStripMenuItem.Text = "Plate"
        '
        'NewCommandToolStripMenuItem
        '
        Me.NewCommandToolStripMenuItem.Image = CType(resources.GetObject("NewCommandToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewCommandToolStripMenuItem.Name = "NewCommandToolStripMenuItem"
        Me.NewCommandToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.NewCommandToolStripMenuItem.Text = "New command"
        '
        'NewSourcePlateToolStripMenuItem
        '
        Me.NewSourcePlateToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.New96wellSource, Me.New384wellSource})
        Me.NewSourcePlateToolStripMenuItem.Name = "NewSourcePlateToolStripMenuItem"
        Me.NewSourcePlateToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.NewSourcePlateToolStripMenuItem.Text = "New source plate"
        '
        'New96wellSource
        '
        Me.New96wellSource.Name = "New96wellSource"
        Me.New96wellSource.Size = New System.Drawing.Size(118, 22)
        Me.New96wellSource.Text = "96-well"
        '
        'New384wellSource
        '
        Me.New384wellSource.Name = "New384wellSource"
        Me.New384wellSource.Size = New System.Drawing.Size(118, 22)
        Me.New384wellSource.Text = "384-well"
        '
        'NewTargetPlateToolStripMenuItem
        '
        Me.NewTargetPlateToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.New96wellTarget, Me.New384wellTarget})
        Me.NewTargetPlateToolStripMenuItem.Name = "NewTargetPlateToolStripMenuItem"
        Me.NewTargetPlateToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.NewTargetPlateToolStripMenuItem.Text = "New target plate"
        '
        'New96wellTarget
        '
        Me.New96wellTarget.Name = "New96wellTarget"
        Me.New96wellTarget.Size = New System.Drawing.Size(118, 22)
        Me.New96wellTarget.Text = "96-well"
        '
        'New384wellTarget
        '
        Me.New384wellTarget.Name = "New384wellTarget"
        Me.New384wellTarget.Size = New System.Drawing.Size(118, 22)
        Me.New384wellTarget.Text = "384-well"
        '
        'MasterToolStrip
        '
        Me.MasterToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdateToolStripButton, Me.SourceToolStripComboBox, Me.ToolStripLabel1, Me.TotalVolumeTextBox, Me.SetTotalVolumeButton, Me.ToolStripSeparator4, Me.SetTargetWellsToolStripButton, Me.ToolStripSeparator5, Me.TestButton})
        Me.MasterToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.MasterToolStrip.Name = "MasterToolStrip"
        Me.MasterToolStrip.Size = New System.Drawing.Size(1342, 25)
        Me.MasterToolStrip.TabIndex = 5
        Me.MasterToolStrip.Text = "ToolStrip1"
        '
        'UpdateToolStripButton
        '
        Me.UpdateToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UpdateToolStripButton.Image = CType(resources.GetObject("UpdateToolStripButton.Image"), System.Drawing.Image)
        Me.UpdateToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UpdateToolStripButton.Name = "UpdateToolStripButton"
        Me.UpdateToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.UpdateToolStripButton.Text = "Refresh view"
        '
        'SourceToolStripComboBox
        '
        Me.SourceToolStripComboBox.Items.AddRange(New Object() {"Index/Volume", "Sample name"})
        Me.SourceToolStripComboBox.Name = "SourceToolStripComboBox"
        Me.SourceToolStripComboBox.Size = New System.Drawing.Size(121, 25)
        Me.SourceToolStripComboBox.Text = "Index/Volume"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripLabel1.Text = "Set volume to plate:"
        '
        'TotalVolumeTextBox
        '
        Me.TotalVolumeTextBox.Name = "TotalVolumeTextBox"
        Me.TotalVolumeTextBox.Size = New System.Drawing.Size(25, 25)
        Me.TotalVolumeTextBox.Text = "7"
        '
        'SetTotalVolumeButton
        '
        Me.SetTotalVolumeButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SetTotalVolumeButton.Image = CType(resources.GetObject("SetTotalVolumeButton.Image"), System.Drawing.Image)
        Me.SetTotalVolumeButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SetTotalVolumeButton.Name = "SetTotalVolumeButton"
        Me.SetTotalVolumeButton.Size = New System.Drawing.Size(23, 22)
        Me.SetTotalVolumeButton.Text = "Set volume to plate"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'SetTargetWellsToolStripButton
        '
        Me.SetTargetWellsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SetTargetWellsToolStripButton.Image = CType(resources.GetObject("SetTargetWellsToolStripButton.Image"), System.Drawing.Image)
        Me.SetTargetWellsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SetTargetWellsToolStripButton.Name = "SetTargetWellsToolStripButton"
        Me.SetTargetWellsToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SetTargetWellsToolStripButton.Text = "Create new command"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'TestButton
        '
        Me.TestButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TestButton.Image = CType(resources.GetObject("TestButton.Image"), System.Drawing.Image)
        Me.TestButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TestButton.Name = "TestButton"
        Me.TestButton.Size = New System.Drawing.Size(23, 22)
        Me.TestButton.Text = "ToolStripButton1"
        Me.TestButton.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.NoNameCheckBox)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.DestinationPlateNameTextBox)
        Me.GroupBox1.Controls.Add(Me.SourcePlateNameTextBox)
        Me.GroupBox1.Controls.Add(Me.IDTextBox)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.DTextBox)
        Me.GroupBox1.Controls.Add(Me.ValTextBox)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.VTextBox)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.GTextBox)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.PTextBox)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.WTextBox)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 518)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 192)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Plates and Wells"
        '
        'NoNameCheckBox
        '
        Me.NoNameCheckBox.AutoSize = True
        Me.NoNameCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NoNameCheckBox.Checked = True
        Me.NoNameCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NoNameCheckBox.Location = New System.Drawing.Point(320, 99)
        Me.NoNameCheckBox.Name = "NoNameCheckBox"
        Me.NoNameCheckBox.Size = New System.Drawing.Size(71, 17)
        Me.NoNameCheckBox.TabIndex = 24
        Me.NoNameCheckBox.Text = "No Name"
        Me.NoNameCheckBox.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Destination name:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(31, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Source name:"
        '
        'DestinationPlateNameTextBox
        '
        Me.DestinationPlateNameTextBox.Location = New System.Drawing.Point(110, 45)
        Me.DestinationPlateNameTextBox.Name = "DestinationPlateNameTextBox"
        Me.DestinationPlateNameTextBox.Size = New System.Drawing.Size(170, 20)
        Me.DestinationPlateNameTextBox.TabIndex = 21
        '
        'SourcePlateNameTextBox
        '
        Me.SourcePlateNameTextBox.Location = New System.Drawing.Point(110, 19)
        Me.SourcePlateNameTextBox.Name = "SourcePlateNameTextBox"
        Me.SourcePlateNameTextBox.Size = New System.Drawing.Size(170, 20)
        Me.SourcePlateNameTextBox.TabIndex = 20
        '
        'IDTextBox
        '
        Me.IDTextBox.Location = New System.Drawing.Point(110, 123)
        Me.IDTextBox.Name = "IDTextBox"
        Me.IDTextBox.Size = New System.Drawing.Size(170, 20)
        Me.IDTextBox.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(45, 126)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Sample ID:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(70, 74)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Plate:"
        '
        'DTextBox
        '
        Me.DTextBox.Location = New System.Drawing.Point(110, 71)
        Me.DTextBox.Name = "DTextBox"
        Me.DTextBox.ReadOnly = True
        Me.DTextBox.Size = New System.Drawing.Size(170, 20)
        Me.DTextBox.TabIndex = 15
        '
        'ValTextBox
        '
        Me.ValTextBox.Location = New System.Drawing.Point(341, 71)
        Me.ValTextBox.Name = "ValTextBox"
        Me.ValTextBox.ReadOnly = True
        Me.ValTextBox.Size = New System.Drawing.Size(50, 20)
        Me.ValTextBox.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(298, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Value:"
        '
        'VTextBox
        '
        Me.VTextBox.Location = New System.Drawing.Point(341, 123)
        Me.VTextBox.Name = "VTextBox"
        Me.VTextBox.Size = New System.Drawing.Size(50, 20)
        Me.VTextBox.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(290, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Volume:"
        '
        'GTextBox
        '
        Me.GTextBox.Location = New System.Drawing.Point(110, 97)
        Me.GTextBox.Name = "GTextBox"
        Me.GTextBox.ReadOnly = True
        Me.GTextBox.Size = New System.Drawing.Size(170, 20)
        Me.GTextBox.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(47, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Command:"
        '
        'PTextBox
        '
        Me.PTextBox.Location = New System.Drawing.Point(341, 45)
        Me.PTextBox.Name = "PTextBox"
        Me.PTextBox.ReadOnly = True
        Me.PTextBox.Size = New System.Drawing.Size(50, 20)
        Me.PTextBox.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(288, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Position:"
        '
        'WTextBox
        '
        Me.WTextBox.Location = New System.Drawing.Point(341, 19)
        Me.WTextBox.Name = "WTextBox"
        Me.WTextBox.ReadOnly = True
        Me.WTextBox.Size = New System.Drawing.Size(50, 20)
        Me.WTextBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(304, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Well:"
        '
        'ReportTextBox
        '
        Me.ReportTextBox.Location = New System.Drawing.Point(678, 690)
        Me.ReportTextBox.Name = "ReportTextBox"
        Me.ReportTextBox.ReadOnly = True
        Me.ReportTextBox.Size = New System.Drawing.Size(660, 20)
        Me.ReportTextBox.TabIndex = 16
        '
        'CommandDataGridView
        '
        Me.CommandDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CommandDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameCol, Me.SourcePlateCol, Me.SourceWellCol, Me.DestinationPlateCol, Me.DestinationWellCol, Me.VolumeCol})
        Me.CommandDataGridView.Location = New System.Drawing.Point(678, 518)
        Me.CommandDataGridView.Name = "CommandDataGridView"
        Me.CommandDataGridView.Size = New System.Drawing.Size(660, 166)
        Me.CommandDataGridView.TabIndex = 8
        '
        'NameCol
        '
        Me.NameCol.HeaderText = "Name"
        Me.NameCol.Name = "NameCol"
        '
        'SourcePlateCol
        '
        Me.SourcePlateCol.HeaderText = "Source plate"
        Me.SourcePlateCol.Name = "SourcePlateCol"
        '
        'SourceWellCol
        '
        Me.SourceWellCol.HeaderText = "Source well"
        Me.SourceWellCol.Name = "SourceWellCol"
        Me.SourceWellCol.Width = 75
        '
        'DestinationPlateCol
        '
        Me.DestinationPlateCol.HeaderText = "Destination plate"
        Me.DestinationPlateCol.Name = "DestinationPlateCol"
        '
        'DestinationWellCol
        '
        Me.DestinationWellCol.HeaderText = "Destination well"
        Me.DestinationWellCol.Name = "DestinationWellCol"
        Me.DestinationWellCol.Width = 75
        '
        'VolumeCol
        '
        Me.VolumeCol.HeaderText = "Volume"
        Me.VolumeCol.Name = "VolumeCol"
        Me.VolumeCol.Width = 75
        '
        'ColorSelectionDialog
        '
        Me.ColorSelectionDialog.Color = System.Drawing.Color.Red
        '
        'CommandBox
        '
        Me.CommandBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CommandBox.FormattingEnabled = True
        Me.CommandBox.Location = New System.Drawing.Point(3, 41)
        Me.CommandBox.Name = "CommandBox"
        Me.CommandBox.Size = New System.Drawing.Size(240, 139)
        Me.CommandBox.Sorted = True
        Me.CommandBox.TabIndex = 20
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CommandBox)
        Me.GroupBox2.Controls.Add(Me.GroupToolStrip)
        Me.GroupBox2.Location = New System.Drawing.Point(426, 518)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(246, 192)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Commands"
        '
        'GroupToolStrip
        '
        Me.GroupToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenameGroupToolStripButton, Me.GroupColorToolStripButton, Me.ToolStripSeparator7, Me.SetGroupVolToolStripButton, Me.DelGroupToolStripButton, Me.ToolStripSeparator2, Me.DeleteAllButton})
        Me.GroupToolStrip.Location = New System.Drawing.Point(3, 16)
        Me.GroupToolStrip.Name = "GroupToolStrip"
        Me.GroupToolStrip.Size = New System.Drawing.Size(240, 25)
        Me.GroupToolStrip.TabIndex = 21
        Me.GroupToolStrip.Text = "ToolStrip1"
        '
        'RenameGroupToolStripButton
        '
        Me.RenameGroupToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RenameGroupToolStripButton.Image = CType(resources.GetObject("RenameGroupToolStripButton.Image"), System.Drawing.Image)
        Me.RenameGroupToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RenameGroupToolStripButton.Name = "RenameGroupToolStripButton"
        Me.RenameGroupToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.RenameGroupToolStripButton.Text = "Rename selected group"
        '
        'GroupColorToolStripButton
        '
        Me.GroupColorToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GroupColorToolStripButton.Image = CType(resources.GetObject("GroupColorToolStripButton.Image"), System.Drawing.Image)
        Me.GroupColorToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupColorToolStripButton.Name = "GroupColorToolStripButton"
        Me.GroupColorToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.GroupColorToolStripButton.Text = "Change color for selected group"
        '
        'SetGroupVolToolStripButton
        '
        Me.SetGroupVolToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SetGroupVolToolStripButton.Image = CType(resources.GetObject("SetGroupVolToolStripButton.Image"), System.Drawing.Image)
        Me.SetGroupVolToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SetGroupVolToolStripButton.Name = "SetGroupVolToolStripButton"
        Me.SetGroupVolToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SetGroupVolToolStripButton.Text = "Set volume to checked groups"
        '
        'DelGroupToolStripButton
        '
        Me.DelGroupToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DelGroupToolStripButton.Image = CType(resources.GetObject("DelGroupToolStripButton.Image"), System.Drawing.Image)
        Me.DelGroupToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DelGroupToolStripButton.Name = "DelGroupToolStripButton"
        Me.DelGroupToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.DelGroupToolStripButton.Text = "Delete checked command"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'DeleteAllButton
        '
        Me.DeleteAllButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteAllButton.Image = CType(resources.GetObject("DeleteAllButton.Image"), System.Drawing.Image)
        Me.DeleteAllButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteAllButton.Name = "DeleteAllButton"
        Me.DeleteAllButton.Size = New System.Drawing.Size(23, 22)
        Me.DeleteAllButton.Text = "Delete all commands"
        '
        'MainOpenFileDialog
        '
        Me.MainOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'MainSaveFileDialog
        '
        Me.MainSaveFileDialog.FileName = "*.csv"
        Me.MainSaveFileDialog.Filter = "|*.csv"
        '
        'AutosaveTimer
        '
        Me.AutosaveTimer.Interval = 30000
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'Master
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1342, 719)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.CommandDataGridView)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.MasterToolStrip)
        Me.Controls.Add(Me.ReportTextBox)
        Me.Controls.Add(Me.TargetGroupBox)
        Me.Controls.Add(Me.SourceGroupBox)
        Me.Controls.Add(Me.MasterMenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MasterMenuStrip
        Me.Name = "Master"
        Me.Text = "TecanCommander v1.2"
        Me.MasterMenuStrip.ResumeLayout(False)
        Me.MasterMenuStrip.PerformLayout()
        Me.MasterToolStrip.ResumeLayout(False)
        Me.MasterToolStrip.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.CommandDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupToolStrip.ResumeLayout(False)
        Me.GroupToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SourceGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TargetGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents MasterMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents MasterToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SetTargetWellsToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SourceToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents VTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents WTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ValTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CommandDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents NameCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SourcePlateCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SourceWellCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DestinationPlateCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DestinationWellCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VolumeCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReportTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ColorSelectionDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents IDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CommandBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TestButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MainOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DestinationPlateNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SourcePlateNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DelGroupToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupColorToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RenameGroupToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveProjectAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportDrOligoReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveWorklistToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MainSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SetGroupVolToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteAllButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UpdateToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NoNameCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PlateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewCommandToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewSourcePlateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents New96wellSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents New384wellSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewTargetPlateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents New96wellTarget As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents New384wellTarget As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTotalVolumeButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TotalVolumeTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents AutosaveTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AutosaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenOldFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator

End Class

Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTA: La procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("select log directory")
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadGPXFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitWithoutSavingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowGridViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenOSDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowMapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenPlayerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenStatusFlagsGraphToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenNewGraphViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemGW1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemGW2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemGW3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemGW4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemGW5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemGW6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemGW7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemGW8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemGW9 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemGW10 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MinimizeAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RestoreAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutoMoveNewLogsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BorderlessGraphViewsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ImportConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TVLog = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.FBDlog = New System.Windows.Forms.FolderBrowserDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblLogsStat = New System.Windows.Forms.Label
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtStats = New System.Windows.Forms.RichTextBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tslblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsPb = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbOpenGridView = New System.Windows.Forms.ToolStripButton
        Me.tsbOSD = New System.Windows.Forms.ToolStripButton
        Me.tsbOpenCourse = New System.Windows.Forms.ToolStripButton
        Me.tsbPlayer = New System.Windows.Forms.ToolStripButton
        Me.tsbStatusFlagsGraph = New System.Windows.Forms.ToolStripButton
        Me.tsbOpenGraphView = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsddbConfig = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsbmConfig1 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbmConfig2 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbmConfig3 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbmConfig4 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbmConfig5 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsddbUnits = New System.Windows.Forms.ToolStripDropDownButton
        Me.RAWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.METRICToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.INCHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GraphViewsMst = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenGPXFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.TimerResetStatusText = New System.Windows.Forms.Timer(Me.components)
        Me.ImportSettingsFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.MenuStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GraphViewsMst.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ViewsToolStripMenuItem, Me.SettingsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(555, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadGPXFileToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitWithoutSavingToolStripMenuItem, Me.ExitToolStripMenuItem, Me.ToolStripSeparator4, Me.AboutToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.FileToolStripMenuItem.Text = "&Program"
        '
        'LoadGPXFileToolStripMenuItem
        '
        Me.LoadGPXFileToolStripMenuItem.Name = "LoadGPXFileToolStripMenuItem"
        Me.LoadGPXFileToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.LoadGPXFileToolStripMenuItem.Text = "&Load GPX file..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(173, 6)
        '
        'ExitWithoutSavingToolStripMenuItem
        '
        Me.ExitWithoutSavingToolStripMenuItem.Name = "ExitWithoutSavingToolStripMenuItem"
        Me.ExitWithoutSavingToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ExitWithoutSavingToolStripMenuItem.Text = "Exit &without saving"
        Me.ExitWithoutSavingToolStripMenuItem.ToolTipText = "Exit and don't save anything!"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ExitToolStripMenuItem.Text = "&Exit"
        Me.ExitToolStripMenuItem.ToolTipText = "Exit program"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(173, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.AboutToolStripMenuItem.Text = "&About"
        Me.AboutToolStripMenuItem.ToolTipText = "About program"
        '
        'ViewsToolStripMenuItem
        '
        Me.ViewsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowGridViewToolStripMenuItem, Me.OpenOSDToolStripMenuItem, Me.ShowMapToolStripMenuItem, Me.OpenPlayerToolStripMenuItem, Me.OpenStatusFlagsGraphToolStripMenuItem, Me.OpenNewGraphViewToolStripMenuItem, Me.ToolStripSeparator2, Me.CloseAllToolStripMenuItem, Me.MinimizeAllToolStripMenuItem, Me.RestoreAllToolStripMenuItem})
        Me.ViewsToolStripMenuItem.Name = "ViewsToolStripMenuItem"
        Me.ViewsToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.ViewsToolStripMenuItem.Text = "&Windows"
        '
        'ShowGridViewToolStripMenuItem
        '
        Me.ShowGridViewToolStripMenuItem.Image = My.Resources.Resources.GridView
        Me.ShowGridViewToolStripMenuItem.Name = "ShowGridViewToolStripMenuItem"
        Me.ShowGridViewToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ShowGridViewToolStripMenuItem.Text = "Open &GridView"
        '
        'OpenOSDToolStripMenuItem
        '
        Me.OpenOSDToolStripMenuItem.Image = My.Resources.Resources.OSD
        Me.OpenOSDToolStripMenuItem.Name = "OpenOSDToolStripMenuItem"
        Me.OpenOSDToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.OpenOSDToolStripMenuItem.Text = "Open &VirtualOSD"
        '
        'ShowMapToolStripMenuItem
        '
        Me.ShowMapToolStripMenuItem.Image = My.Resources.Resources.Earth
        Me.ShowMapToolStripMenuItem.Name = "ShowMapToolStripMenuItem"
        Me.ShowMapToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ShowMapToolStripMenuItem.Text = "Open &Map"
        '
        'OpenPlayerToolStripMenuItem
        '
        Me.OpenPlayerToolStripMenuItem.Image = My.Resources.Resources.PlayerIcon
        Me.OpenPlayerToolStripMenuItem.Name = "OpenPlayerToolStripMenuItem"
        Me.OpenPlayerToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.OpenPlayerToolStripMenuItem.Text = "Open &Player"
        '
        'OpenStatusFlagsGraphToolStripMenuItem
        '
        Me.OpenStatusFlagsGraphToolStripMenuItem.Image = My.Resources.Resources.Flags
        Me.OpenStatusFlagsGraphToolStripMenuItem.Name = "OpenStatusFlagsGraphToolStripMenuItem"
        Me.OpenStatusFlagsGraphToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.OpenStatusFlagsGraphToolStripMenuItem.Text = "Open &Status Flags Graph"
        '
        'OpenNewGraphViewToolStripMenuItem
        '
        Me.OpenNewGraphViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemGW1, Me.ToolStripMenuItemGW2, Me.ToolStripMenuItemGW3, Me.ToolStripMenuItemGW4, Me.ToolStripMenuItemGW5, Me.ToolStripMenuItemGW6, Me.ToolStripMenuItemGW7, Me.ToolStripMenuItemGW8, Me.ToolStripMenuItemGW9, Me.ToolStripMenuItemGW10})
        Me.OpenNewGraphViewToolStripMenuItem.Image = My.Resources.Resources.Graph
        Me.OpenNewGraphViewToolStripMenuItem.Name = "OpenNewGraphViewToolStripMenuItem"
        Me.OpenNewGraphViewToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.OpenNewGraphViewToolStripMenuItem.Text = "&Open new GraphView"
        '
        'ToolStripMenuItemGW1
        '
        Me.ToolStripMenuItemGW1.Image = CType(resources.GetObject("ToolStripMenuItemGW1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemGW1.Name = "ToolStripMenuItemGW1"
        Me.ToolStripMenuItemGW1.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItemGW1.Tag = "0"
        Me.ToolStripMenuItemGW1.Text = "&1"
        '
        'ToolStripMenuItemGW2
        '
        Me.ToolStripMenuItemGW2.Image = CType(resources.GetObject("ToolStripMenuItemGW2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemGW2.Name = "ToolStripMenuItemGW2"
        Me.ToolStripMenuItemGW2.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItemGW2.Tag = "1"
        Me.ToolStripMenuItemGW2.Text = "&2"
        '
        'ToolStripMenuItemGW3
        '
        Me.ToolStripMenuItemGW3.Image = CType(resources.GetObject("ToolStripMenuItemGW3.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemGW3.Name = "ToolStripMenuItemGW3"
        Me.ToolStripMenuItemGW3.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItemGW3.Tag = "2"
        Me.ToolStripMenuItemGW3.Text = "&3"
        '
        'ToolStripMenuItemGW4
        '
        Me.ToolStripMenuItemGW4.Image = CType(resources.GetObject("ToolStripMenuItemGW4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemGW4.Name = "ToolStripMenuItemGW4"
        Me.ToolStripMenuItemGW4.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItemGW4.Tag = "3"
        Me.ToolStripMenuItemGW4.Text = "&4"
        '
        'ToolStripMenuItemGW5
        '
        Me.ToolStripMenuItemGW5.Image = CType(resources.GetObject("ToolStripMenuItemGW5.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemGW5.Name = "ToolStripMenuItemGW5"
        Me.ToolStripMenuItemGW5.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItemGW5.Tag = "4"
        Me.ToolStripMenuItemGW5.Text = "&5"
        '
        'ToolStripMenuItemGW6
        '
        Me.ToolStripMenuItemGW6.Image = CType(resources.GetObject("ToolStripMenuItemGW6.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemGW6.Name = "ToolStripMenuItemGW6"
        Me.ToolStripMenuItemGW6.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItemGW6.Tag = "5"
        Me.ToolStripMenuItemGW6.Text = "&6"
        '
        'ToolStripMenuItemGW7
        '
        Me.ToolStripMenuItemGW7.Image = CType(resources.GetObject("ToolStripMenuItemGW7.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemGW7.Name = "ToolStripMenuItemGW7"
        Me.ToolStripMenuItemGW7.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItemGW7.Tag = "6"
        Me.ToolStripMenuItemGW7.Text = "&7"
        '
        'ToolStripMenuItemGW8
        '
        Me.ToolStripMenuItemGW8.Image = CType(resources.GetObject("ToolStripMenuItemGW8.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemGW8.Name = "ToolStripMenuItemGW8"
        Me.ToolStripMenuItemGW8.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItemGW8.Tag = "7"
        Me.ToolStripMenuItemGW8.Text = "&8"
        '
        'ToolStripMenuItemGW9
        '
        Me.ToolStripMenuItemGW9.Image = CType(resources.GetObject("ToolStripMenuItemGW9.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemGW9.Name = "ToolStripMenuItemGW9"
        Me.ToolStripMenuItemGW9.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItemGW9.Tag = "8"
        Me.ToolStripMenuItemGW9.Text = "&9"
        '
        'ToolStripMenuItemGW10
        '
        Me.ToolStripMenuItemGW10.Image = CType(resources.GetObject("ToolStripMenuItemGW10.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemGW10.Name = "ToolStripMenuItemGW10"
        Me.ToolStripMenuItemGW10.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItemGW10.Tag = "9"
        Me.ToolStripMenuItemGW10.Text = "1&0"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(202, 6)
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Image = My.Resources.Resources.StopSgn
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.CloseAllToolStripMenuItem.Text = "&Close all"
        Me.CloseAllToolStripMenuItem.ToolTipText = "Close all windows"
        '
        'MinimizeAllToolStripMenuItem
        '
        Me.MinimizeAllToolStripMenuItem.Name = "MinimizeAllToolStripMenuItem"
        Me.MinimizeAllToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.MinimizeAllToolStripMenuItem.Text = "M&inimize all"
        Me.MinimizeAllToolStripMenuItem.ToolTipText = "Minimize all windows"
        '
        'RestoreAllToolStripMenuItem
        '
        Me.RestoreAllToolStripMenuItem.Name = "RestoreAllToolStripMenuItem"
        Me.RestoreAllToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.RestoreAllToolStripMenuItem.Text = "&Restore all"
        Me.RestoreAllToolStripMenuItem.ToolTipText = "Restore all windows"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoMoveNewLogsToolStripMenuItem, Me.BorderlessGraphViewsToolStripMenuItem, Me.ToolStripSeparator5, Me.ImportConfigToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.SettingsToolStripMenuItem.Text = "&Settings"
        '
        'AutoMoveNewLogsToolStripMenuItem
        '
        Me.AutoMoveNewLogsToolStripMenuItem.Name = "AutoMoveNewLogsToolStripMenuItem"
        Me.AutoMoveNewLogsToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.AutoMoveNewLogsToolStripMenuItem.Text = "&Auto &move new logs"
        Me.AutoMoveNewLogsToolStripMenuItem.ToolTipText = "Move new logs automatically if SD Card is detected"
        '
        'BorderlessGraphViewsToolStripMenuItem
        '
        Me.BorderlessGraphViewsToolStripMenuItem.Checked = True
        Me.BorderlessGraphViewsToolStripMenuItem.CheckOnClick = True
        Me.BorderlessGraphViewsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BorderlessGraphViewsToolStripMenuItem.Name = "BorderlessGraphViewsToolStripMenuItem"
        Me.BorderlessGraphViewsToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.BorderlessGraphViewsToolStripMenuItem.Text = "&Borderless GraphViews"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(191, 6)
        '
        'ImportConfigToolStripMenuItem
        '
        Me.ImportConfigToolStripMenuItem.Name = "ImportConfigToolStripMenuItem"
        Me.ImportConfigToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ImportConfigToolStripMenuItem.Text = "&Import config..."
        Me.ImportConfigToolStripMenuItem.ToolTipText = "Import and overwrite current configuration"
        '
        'TVLog
        '
        Me.TVLog.AllowDrop = True
        Me.TVLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TVLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TVLog.HideSelection = False
        Me.TVLog.ImageIndex = 0
        Me.TVLog.ImageList = Me.ImageList1
        Me.TVLog.Location = New System.Drawing.Point(0, 22)
        Me.TVLog.Name = "TVLog"
        TreeNode1.Name = "LogDir"
        TreeNode1.Text = "select log directory"
        TreeNode1.ToolTipText = "set log root directory"
        Me.TVLog.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.TVLog.SelectedImageIndex = 0
        Me.TVLog.ShowLines = False
        Me.TVLog.Size = New System.Drawing.Size(164, 344)
        Me.TVLog.TabIndex = 2
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Open.png")
        Me.ImageList1.Images.SetKeyName(1, "Folder.bmp")
        Me.ImageList1.Images.SetKeyName(2, "MKLogo.png")
        Me.ImageList1.Images.SetKeyName(3, "MKLogoSel.png")
        '
        'FBDlog
        '
        Me.FBDlog.Description = "Please select your root 'log' directory"
        Me.FBDlog.ShowNewFolderButton = False
        '
        'lblLogsStat
        '
        Me.lblLogsStat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLogsStat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogsStat.Location = New System.Drawing.Point(6, 4)
        Me.lblLogsStat.Name = "lblLogsStat"
        Me.lblLogsStat.Size = New System.Drawing.Size(157, 18)
        Me.lblLogsStat.TabIndex = 4
        Me.lblLogsStat.Text = "0 dirs / 0 logs"
        Me.ToolTip1.SetToolTip(Me.lblLogsStat, "(Click to open last node)")
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Cursor = System.Windows.Forms.Cursors.VSplit
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 52)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TVLog)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtStats)
        Me.SplitContainer1.Size = New System.Drawing.Size(555, 366)
        Me.SplitContainer1.SplitterDistance = 164
        Me.SplitContainer1.SplitterWidth = 3
        Me.SplitContainer1.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.lblLogsStat)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Panel1.Location = New System.Drawing.Point(1, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(163, 22)
        Me.Panel1.TabIndex = 5
        '
        'txtStats
        '
        Me.txtStats.AcceptsTab = True
        Me.txtStats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtStats.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStats.Location = New System.Drawing.Point(0, 0)
        Me.txtStats.Margin = New System.Windows.Forms.Padding(10)
        Me.txtStats.Name = "txtStats"
        Me.txtStats.ReadOnly = True
        Me.txtStats.Size = New System.Drawing.Size(388, 366)
        Me.txtStats.TabIndex = 0
        Me.txtStats.Text = ""
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblStatus, Me.tsPb})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 418)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(555, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tslblStatus
        '
        Me.tslblStatus.BackColor = System.Drawing.SystemColors.Control
        Me.tslblStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tslblStatus.Name = "tslblStatus"
        Me.tslblStatus.Size = New System.Drawing.Size(0, 17)
        '
        'tsPb
        '
        Me.tsPb.Name = "tsPb"
        Me.tsPb.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsPb.Size = New System.Drawing.Size(300, 16)
        Me.tsPb.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.tsPb.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOpenGridView, Me.tsbOSD, Me.tsbOpenCourse, Me.tsbPlayer, Me.tsbStatusFlagsGraph, Me.tsbOpenGraphView, Me.ToolStripSeparator3, Me.tsddbConfig, Me.tsddbUnits})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(555, 25)
        Me.ToolStrip1.TabIndex = 5
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbOpenGridView
        '
        Me.tsbOpenGridView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOpenGridView.Image = CType(resources.GetObject("tsbOpenGridView.Image"), System.Drawing.Image)
        Me.tsbOpenGridView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenGridView.Name = "tsbOpenGridView"
        Me.tsbOpenGridView.Size = New System.Drawing.Size(23, 22)
        Me.tsbOpenGridView.Text = "Open GridView"
        '
        'tsbOSD
        '
        Me.tsbOSD.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOSD.Image = My.Resources.Resources.OSD
        Me.tsbOSD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOSD.Name = "tsbOSD"
        Me.tsbOSD.Size = New System.Drawing.Size(23, 22)
        Me.tsbOSD.Text = "Open VirtualOSD"
        '
        'tsbOpenCourse
        '
        Me.tsbOpenCourse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOpenCourse.Image = My.Resources.Resources.Earth
        Me.tsbOpenCourse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenCourse.Name = "tsbOpenCourse"
        Me.tsbOpenCourse.Size = New System.Drawing.Size(23, 22)
        Me.tsbOpenCourse.ToolTipText = "Open Map"
        '
        'tsbPlayer
        '
        Me.tsbPlayer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPlayer.Image = My.Resources.Resources.PlayerIcon
        Me.tsbPlayer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPlayer.Name = "tsbPlayer"
        Me.tsbPlayer.Size = New System.Drawing.Size(23, 22)
        Me.tsbPlayer.Text = "Player"
        Me.tsbPlayer.ToolTipText = "Open Player"
        '
        'tsbStatusFlagsGraph
        '
        Me.tsbStatusFlagsGraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbStatusFlagsGraph.Image = My.Resources.Resources.Flags
        Me.tsbStatusFlagsGraph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStatusFlagsGraph.Name = "tsbStatusFlagsGraph"
        Me.tsbStatusFlagsGraph.Size = New System.Drawing.Size(23, 22)
        Me.tsbStatusFlagsGraph.ToolTipText = "Open Status Flags Graph"
        '
        'tsbOpenGraphView
        '
        Me.tsbOpenGraphView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOpenGraphView.Image = My.Resources.Resources.Graph
        Me.tsbOpenGraphView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenGraphView.Name = "tsbOpenGraphView"
        Me.tsbOpenGraphView.Size = New System.Drawing.Size(23, 22)
        Me.tsbOpenGraphView.Text = "Open new GraphView"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsddbConfig
        '
        Me.tsddbConfig.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsddbConfig.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbmConfig1, Me.tsbmConfig2, Me.tsbmConfig3, Me.tsbmConfig4, Me.tsbmConfig5})
        Me.tsddbConfig.Image = CType(resources.GetObject("tsddbConfig.Image"), System.Drawing.Image)
        Me.tsddbConfig.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbConfig.Name = "tsddbConfig"
        Me.tsddbConfig.Size = New System.Drawing.Size(60, 22)
        Me.tsddbConfig.Text = "Config 1"
        Me.tsddbConfig.ToolTipText = "Select Configuration"
        '
        'tsbmConfig1
        '
        Me.tsbmConfig1.Checked = True
        Me.tsbmConfig1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbmConfig1.Name = "tsbmConfig1"
        Me.tsbmConfig1.Size = New System.Drawing.Size(125, 22)
        Me.tsbmConfig1.Tag = "0"
        Me.tsbmConfig1.Text = "Config 1"
        '
        'tsbmConfig2
        '
        Me.tsbmConfig2.Name = "tsbmConfig2"
        Me.tsbmConfig2.Size = New System.Drawing.Size(125, 22)
        Me.tsbmConfig2.Tag = "1"
        Me.tsbmConfig2.Text = "Config 2"
        '
        'tsbmConfig3
        '
        Me.tsbmConfig3.Name = "tsbmConfig3"
        Me.tsbmConfig3.Size = New System.Drawing.Size(125, 22)
        Me.tsbmConfig3.Tag = "2"
        Me.tsbmConfig3.Text = "Config 3"
        '
        'tsbmConfig4
        '
        Me.tsbmConfig4.Name = "tsbmConfig4"
        Me.tsbmConfig4.Size = New System.Drawing.Size(125, 22)
        Me.tsbmConfig4.Tag = "3"
        Me.tsbmConfig4.Text = "Config 4"
        '
        'tsbmConfig5
        '
        Me.tsbmConfig5.Name = "tsbmConfig5"
        Me.tsbmConfig5.Size = New System.Drawing.Size(125, 22)
        Me.tsbmConfig5.Tag = "4"
        Me.tsbmConfig5.Text = "Config 5"
        '
        'tsddbUnits
        '
        Me.tsddbUnits.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsddbUnits.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RAWToolStripMenuItem, Me.METRICToolStripMenuItem, Me.INCHToolStripMenuItem})
        Me.tsddbUnits.Image = CType(resources.GetObject("tsddbUnits.Image"), System.Drawing.Image)
        Me.tsddbUnits.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbUnits.Name = "tsddbUnits"
        Me.tsddbUnits.Size = New System.Drawing.Size(90, 22)
        Me.tsddbUnits.Text = "Units(METRIC)"
        Me.tsddbUnits.ToolTipText = "Select Units"
        '
        'RAWToolStripMenuItem
        '
        Me.RAWToolStripMenuItem.Name = "RAWToolStripMenuItem"
        Me.RAWToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.RAWToolStripMenuItem.Text = "&RAW"
        '
        'METRICToolStripMenuItem
        '
        Me.METRICToolStripMenuItem.Checked = True
        Me.METRICToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.METRICToolStripMenuItem.Name = "METRICToolStripMenuItem"
        Me.METRICToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.METRICToolStripMenuItem.Text = "&METRIC"
        '
        'INCHToolStripMenuItem
        '
        Me.INCHToolStripMenuItem.Name = "INCHToolStripMenuItem"
        Me.INCHToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.INCHToolStripMenuItem.Text = "&INCH"
        '
        'GraphViewsMst
        '
        Me.GraphViewsMst.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9, Me.ToolStripMenuItem10})
        Me.GraphViewsMst.Name = "GraphViewsMst"
        Me.GraphViewsMst.Size = New System.Drawing.Size(98, 224)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem1.Tag = "0"
        Me.ToolStripMenuItem1.Text = "&1"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = CType(resources.GetObject("ToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem2.Tag = "1"
        Me.ToolStripMenuItem2.Text = "&2"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = CType(resources.GetObject("ToolStripMenuItem3.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem3.Tag = "2"
        Me.ToolStripMenuItem3.Text = "&3"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = CType(resources.GetObject("ToolStripMenuItem4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem4.Tag = "3"
        Me.ToolStripMenuItem4.Text = "&4"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Image = CType(resources.GetObject("ToolStripMenuItem5.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem5.Tag = "4"
        Me.ToolStripMenuItem5.Text = "&5"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Image = CType(resources.GetObject("ToolStripMenuItem6.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem6.Tag = "5"
        Me.ToolStripMenuItem6.Text = "&6"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Image = CType(resources.GetObject("ToolStripMenuItem7.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem7.Tag = "6"
        Me.ToolStripMenuItem7.Text = "&7"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Image = CType(resources.GetObject("ToolStripMenuItem8.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem8.Tag = "7"
        Me.ToolStripMenuItem8.Text = "&8"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Image = CType(resources.GetObject("ToolStripMenuItem9.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem9.Tag = "8"
        Me.ToolStripMenuItem9.Text = "&9"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Image = CType(resources.GetObject("ToolStripMenuItem10.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem10.Tag = "9"
        Me.ToolStripMenuItem10.Text = "1&0"
        '
        'OpenGPXFileDialog
        '
        Me.OpenGPXFileDialog.Filter = "GPX-files|*.gpx|All files|*.*"
        Me.OpenGPXFileDialog.Title = "Please select a .gpx file"
        '
        'TimerResetStatusText
        '
        Me.TimerResetStatusText.Interval = 200
        '
        'ImportSettingsFileDialog
        '
        Me.ImportSettingsFileDialog.Filter = "INI-files|*.ini|All files|*.*"
        Me.ImportSettingsFileDialog.Title = "Please select a MK GPXTool Settings file"
        '
        'Main
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(555, 440)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(450, 200)
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GraphViewsMst.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

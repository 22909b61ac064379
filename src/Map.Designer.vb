<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Map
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Map))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnSettings = New System.Windows.Forms.ToolStripButton()
        Me.tsdbCopterIcon = New System.Windows.Forms.ToolStripDropDownButton()
        Me.QuadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuadXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Y6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HexaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OctoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsdbPath = New System.Windows.Forms.ToolStripDropDownButton()
        Me.NoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PaintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TrailLengthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscbTrailLength = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsdbMapStyle = New System.Windows.Forms.ToolStripDropDownButton()
        Me.HybrideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerrainToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.NoMapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbZoom = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsbDrawWaypoints = New System.Windows.Forms.ToolStripButton()
        Me.tsbReload = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbOpenInBrowser = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tslblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsLoadProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.TimerResize = New System.Windows.Forms.Timer(Me.components)
        Me.TimerCopterTurn = New System.Windows.Forms.Timer(Me.components)
        Me.pbCopterPos = New System.Windows.Forms.PictureBox()
        Me.pbCourse = New System.Windows.Forms.PictureBox()
        Me.TimerHideTs = New System.Windows.Forms.Timer(Me.components)
        Me.TimerMove = New System.Windows.Forms.Timer(Me.components)
        Me.TimerReloadMap = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.pbCopterPos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCourse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSettings, Me.tsdbCopterIcon, Me.tsdbPath, Me.ToolStripSeparator1, Me.tsdbMapStyle, Me.tsbZoom, Me.tsbDrawWaypoints, Me.tsbReload, Me.ToolStripSeparator2, Me.tsbOpenInBrowser})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(527, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'btnSettings
        '
        Me.btnSettings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSettings.Image = My.Resources.Resources.Properties
        Me.btnSettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(23, 22)
        Me.btnSettings.ToolTipText = "Path settings"
        '
        'tsdbCopterIcon
        '
        Me.tsdbCopterIcon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsdbCopterIcon.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuadToolStripMenuItem, Me.QuadXToolStripMenuItem, Me.Y6ToolStripMenuItem, Me.HexaToolStripMenuItem, Me.OctoToolStripMenuItem, Me.CustomToolStripMenuItem})
        Me.tsdbCopterIcon.Image = My.Resources.Resources.Q4_
        Me.tsdbCopterIcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdbCopterIcon.Name = "tsdbCopterIcon"
        Me.tsdbCopterIcon.Size = New System.Drawing.Size(29, 22)
        Me.tsdbCopterIcon.ToolTipText = "Select Icon"
        '
        'QuadToolStripMenuItem
        '
        Me.QuadToolStripMenuItem.Checked = True
        Me.QuadToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.QuadToolStripMenuItem.Name = "QuadToolStripMenuItem"
        Me.QuadToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.QuadToolStripMenuItem.Text = "Q&uad +"
        '
        'QuadXToolStripMenuItem
        '
        Me.QuadXToolStripMenuItem.Name = "QuadXToolStripMenuItem"
        Me.QuadXToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.QuadXToolStripMenuItem.Text = "&Quad X"
        '
        'Y6ToolStripMenuItem
        '
        Me.Y6ToolStripMenuItem.Name = "Y6ToolStripMenuItem"
        Me.Y6ToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.Y6ToolStripMenuItem.Text = "&Y6"
        '
        'HexaToolStripMenuItem
        '
        Me.HexaToolStripMenuItem.Name = "HexaToolStripMenuItem"
        Me.HexaToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.HexaToolStripMenuItem.Text = "&Hexa"
        '
        'OctoToolStripMenuItem
        '
        Me.OctoToolStripMenuItem.Name = "OctoToolStripMenuItem"
        Me.OctoToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.OctoToolStripMenuItem.Text = "&Octo"
        '
        'CustomToolStripMenuItem
        '
        Me.CustomToolStripMenuItem.Enabled = False
        Me.CustomToolStripMenuItem.Name = "CustomToolStripMenuItem"
        Me.CustomToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.CustomToolStripMenuItem.Text = "&Custom"
        '
        'tsdbPath
        '
        Me.tsdbPath.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsdbPath.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoneToolStripMenuItem, Me.FullToolStripMenuItem, Me.TrailToolStripMenuItem, Me.PaintToolStripMenuItem, Me.ToolStripSeparator3, Me.TrailLengthToolStripMenuItem})
        Me.tsdbPath.Image = CType(resources.GetObject("tsdbPath.Image"), System.Drawing.Image)
        Me.tsdbPath.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdbPath.Name = "tsdbPath"
        Me.tsdbPath.Size = New System.Drawing.Size(36, 22)
        Me.tsdbPath.Text = "&Full"
        Me.tsdbPath.ToolTipText = "Select path style"
        '
        'NoneToolStripMenuItem
        '
        Me.NoneToolStripMenuItem.Name = "NoneToolStripMenuItem"
        Me.NoneToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.NoneToolStripMenuItem.Text = "&None"
        '
        'FullToolStripMenuItem
        '
        Me.FullToolStripMenuItem.Checked = True
        Me.FullToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FullToolStripMenuItem.Name = "FullToolStripMenuItem"
        Me.FullToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.FullToolStripMenuItem.Text = "&Full"
        '
        'TrailToolStripMenuItem
        '
        Me.TrailToolStripMenuItem.Name = "TrailToolStripMenuItem"
        Me.TrailToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.TrailToolStripMenuItem.Text = "&Trail"
        '
        'PaintToolStripMenuItem
        '
        Me.PaintToolStripMenuItem.Name = "PaintToolStripMenuItem"
        Me.PaintToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.PaintToolStripMenuItem.Text = "&Paint"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(150, 6)
        '
        'TrailLengthToolStripMenuItem
        '
        Me.TrailLengthToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscbTrailLength})
        Me.TrailLengthToolStripMenuItem.Name = "TrailLengthToolStripMenuItem"
        Me.TrailLengthToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.TrailLengthToolStripMenuItem.Text = "Trail &Length..."
        '
        'tscbTrailLength
        '
        Me.tscbTrailLength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbTrailLength.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "30", "40", "50", "60"})
        Me.tscbTrailLength.Name = "tscbTrailLength"
        Me.tscbTrailLength.Size = New System.Drawing.Size(121, 21)
        Me.tscbTrailLength.ToolTipText = "Select trail length"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsdbMapStyle
        '
        Me.tsdbMapStyle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsdbMapStyle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HybrideToolStripMenuItem, Me.SatToolStripMenuItem, Me.MapToolStripMenuItem, Me.TerrainToolStripMenuItem, Me.ToolStripSeparator4, Me.NoMapToolStripMenuItem})
        Me.tsdbMapStyle.Image = CType(resources.GetObject("tsdbMapStyle.Image"), System.Drawing.Image)
        Me.tsdbMapStyle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdbMapStyle.Name = "tsdbMapStyle"
        Me.tsdbMapStyle.Size = New System.Drawing.Size(51, 22)
        Me.tsdbMapStyle.Text = "&Hybrid"
        Me.tsdbMapStyle.ToolTipText = "Select Google map style"
        '
        'HybrideToolStripMenuItem
        '
        Me.HybrideToolStripMenuItem.Checked = True
        Me.HybrideToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HybrideToolStripMenuItem.Name = "HybrideToolStripMenuItem"
        Me.HybrideToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.HybrideToolStripMenuItem.Text = "&Hybrid"
        '
        'SatToolStripMenuItem
        '
        Me.SatToolStripMenuItem.Name = "SatToolStripMenuItem"
        Me.SatToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.SatToolStripMenuItem.Text = "&Satellite"
        '
        'MapToolStripMenuItem
        '
        Me.MapToolStripMenuItem.Name = "MapToolStripMenuItem"
        Me.MapToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.MapToolStripMenuItem.Text = "&Roadmap"
        '
        'TerrainToolStripMenuItem
        '
        Me.TerrainToolStripMenuItem.Name = "TerrainToolStripMenuItem"
        Me.TerrainToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.TerrainToolStripMenuItem.Text = "&Terrain"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(127, 6)
        '
        'NoMapToolStripMenuItem
        '
        Me.NoMapToolStripMenuItem.Name = "NoMapToolStripMenuItem"
        Me.NoMapToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.NoMapToolStripMenuItem.Text = "&No map"
        '
        'tsbZoom
        '
        Me.tsbZoom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbZoom.Image = CType(resources.GetObject("tsbZoom.Image"), System.Drawing.Image)
        Me.tsbZoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoom.Name = "tsbZoom"
        Me.tsbZoom.Size = New System.Drawing.Size(66, 22)
        Me.tsbZoom.Text = "&Zoom(17)"
        Me.tsbZoom.ToolTipText = "Select Map zoom"
        '
        'tsbDrawWaypoints
        '
        Me.tsbDrawWaypoints.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbDrawWaypoints.Image = CType(resources.GetObject("tsbDrawWaypoints.Image"), System.Drawing.Image)
        Me.tsbDrawWaypoints.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrawWaypoints.Name = "tsbDrawWaypoints"
        Me.tsbDrawWaypoints.Size = New System.Drawing.Size(62, 22)
        Me.tsbDrawWaypoints.Text = "Waypoints"
        Me.tsbDrawWaypoints.ToolTipText = "Draw Waypoints"
        '
        'tsbReload
        '
        Me.tsbReload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbReload.Image = CType(resources.GetObject("tsbReload.Image"), System.Drawing.Image)
        Me.tsbReload.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReload.Name = "tsbReload"
        Me.tsbReload.Size = New System.Drawing.Size(67, 22)
        Me.tsbReload.Text = "&Reload map"
        Me.tsbReload.ToolTipText = "Reload map (Google offers you 1000 map loads a day!)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbOpenInBrowser
        '
        Me.tsbOpenInBrowser.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbOpenInBrowser.Image = CType(resources.GetObject("tsbOpenInBrowser.Image"), System.Drawing.Image)
        Me.tsbOpenInBrowser.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenInBrowser.Name = "tsbOpenInBrowser"
        Me.tsbOpenInBrowser.Size = New System.Drawing.Size(90, 22)
        Me.tsbOpenInBrowser.Text = "&Open in Browser"
        Me.tsbOpenInBrowser.ToolTipText = "Open current location in Browser"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblStatus, Me.tsLoadProgress})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 338)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(527, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tslblStatus
        '
        Me.tslblStatus.BackColor = System.Drawing.SystemColors.Control
        Me.tslblStatus.Name = "tslblStatus"
        Me.tslblStatus.Size = New System.Drawing.Size(0, 17)
        '
        'tsLoadProgress
        '
        Me.tsLoadProgress.Name = "tsLoadProgress"
        Me.tsLoadProgress.Size = New System.Drawing.Size(100, 16)
        Me.tsLoadProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.tsLoadProgress.Visible = False
        '
        'TimerResize
        '
        Me.TimerResize.Interval = 500
        '
        'TimerCopterTurn
        '
        Me.TimerCopterTurn.Interval = 50
        '
        'pbCopterPos
        '
        Me.pbCopterPos.BackColor = System.Drawing.Color.Transparent
        Me.pbCopterPos.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pbCopterPos.Cursor = System.Windows.Forms.Cursors.Cross
        Me.pbCopterPos.Location = New System.Drawing.Point(254, 164)
        Me.pbCopterPos.Name = "pbCopterPos"
        Me.pbCopterPos.Size = New System.Drawing.Size(24, 24)
        Me.pbCopterPos.TabIndex = 4
        Me.pbCopterPos.TabStop = False
        Me.pbCopterPos.Visible = False
        '
        'pbCourse
        '
        Me.pbCourse.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbCourse.BackColor = System.Drawing.Color.FromArgb(CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.pbCourse.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pbCourse.Cursor = System.Windows.Forms.Cursors.Cross
        Me.pbCourse.Location = New System.Drawing.Point(0, 0)
        Me.pbCourse.MaximumSize = New System.Drawing.Size(640, 640)
        Me.pbCourse.Name = "pbCourse"
        Me.pbCourse.Size = New System.Drawing.Size(527, 339)
        Me.pbCourse.TabIndex = 2
        Me.pbCourse.TabStop = False
        '
        'TimerHideTs
        '
        Me.TimerHideTs.Interval = 1000
        '
        'TimerMove
        '
        Me.TimerMove.Interval = 50
        '
        'TimerReloadMap
        '
        Me.TimerReloadMap.Interval = 1000
        '
        'Map
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(527, 360)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.pbCopterPos)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.pbCourse)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(360, 145)
        Me.Name = "Map"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Map"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.pbCopterPos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCourse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbReload As System.Windows.Forms.ToolStripButton
    Friend WithEvents pbCourse As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tslblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsLoadProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tsbZoom As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsbOpenInBrowser As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsdbMapStyle As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TerrainToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HybrideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerResize As System.Windows.Forms.Timer
    Friend WithEvents tsdbPath As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents FullToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PaintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsdbCopterIcon As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents QuadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuadXToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Y6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HexaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OctoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pbCopterPos As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TrailLengthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscbTrailLength As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents btnSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NoMapToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerCopterTurn As System.Windows.Forms.Timer
    Friend WithEvents TimerHideTs As System.Windows.Forms.Timer
    Friend WithEvents tsbDrawWaypoints As System.Windows.Forms.ToolStripButton
    Friend WithEvents TimerMove As System.Windows.Forms.Timer
    Friend WithEvents TimerReloadMap As System.Windows.Forms.Timer
End Class

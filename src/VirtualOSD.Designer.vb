<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VirtualOSD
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VirtualOSD))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbOpenVideo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPlay = New System.Windows.Forms.ToolStripButton()
        Me.tsbStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPlayFromSync = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveSync = New System.Windows.Forms.ToolStripButton()
        Me.tsddbSyncFrom = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmVideo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTimeCode = New System.Windows.Forms.Label()
        Me.btnSyncEnd = New System.Windows.Forms.Button()
        Me.tbTime = New System.Windows.Forms.TrackBar()
        Me.btnSyncStart = New System.Windows.Forms.Button()
        Me.AxWMP = New AxWMPLib.AxWindowsMediaPlayer()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.tbTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxWMP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOpenVideo, Me.ToolStripSeparator1, Me.tsbPlay, Me.tsbStop, Me.ToolStripSeparator2, Me.tsbPlayFromSync, Me.tsbSaveSync, Me.tsddbSyncFrom})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(320, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbOpenVideo
        '
        Me.tsbOpenVideo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbOpenVideo.Image = CType(resources.GetObject("tsbOpenVideo.Image"), System.Drawing.Image)
        Me.tsbOpenVideo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenVideo.Name = "tsbOpenVideo"
        Me.tsbOpenVideo.Size = New System.Drawing.Size(66, 22)
        Me.tsbOpenVideo.Text = "Open Video"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbPlay
        '
        Me.tsbPlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPlay.Image = CType(resources.GetObject("tsbPlay.Image"), System.Drawing.Image)
        Me.tsbPlay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPlay.Name = "tsbPlay"
        Me.tsbPlay.Size = New System.Drawing.Size(31, 22)
        Me.tsbPlay.Text = "Play"
        '
        'tsbStop
        '
        Me.tsbStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbStop.Image = CType(resources.GetObject("tsbStop.Image"), System.Drawing.Image)
        Me.tsbStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStop.Name = "tsbStop"
        Me.tsbStop.Size = New System.Drawing.Size(33, 22)
        Me.tsbStop.Text = "Stop"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbPlayFromSync
        '
        Me.tsbPlayFromSync.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPlayFromSync.Enabled = False
        Me.tsbPlayFromSync.Image = CType(resources.GetObject("tsbPlayFromSync.Image"), System.Drawing.Image)
        Me.tsbPlayFromSync.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPlayFromSync.Name = "tsbPlayFromSync"
        Me.tsbPlayFromSync.Size = New System.Drawing.Size(81, 22)
        Me.tsbPlayFromSync.Text = "Play SyncStart"
        Me.tsbPlayFromSync.ToolTipText = "Play from SyncStart pos."
        '
        'tsbSaveSync
        '
        Me.tsbSaveSync.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSaveSync.Enabled = False
        Me.tsbSaveSync.Image = CType(resources.GetObject("tsbSaveSync.Image"), System.Drawing.Image)
        Me.tsbSaveSync.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveSync.Name = "tsbSaveSync"
        Me.tsbSaveSync.Size = New System.Drawing.Size(60, 22)
        Me.tsbSaveSync.Text = "Save sync"
        '
        'tsddbSyncFrom
        '
        Me.tsddbSyncFrom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsddbSyncFrom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmVideo, Me.tsmLog})
        Me.tsddbSyncFrom.Image = CType(resources.GetObject("tsddbSyncFrom.Image"), System.Drawing.Image)
        Me.tsddbSyncFrom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbSyncFrom.Name = "tsddbSyncFrom"
        Me.tsddbSyncFrom.Size = New System.Drawing.Size(43, 17)
        Me.tsddbSyncFrom.Text = "Sync"
        Me.tsddbSyncFrom.ToolTipText = "Select sync source"
        '
        'tsmVideo
        '
        Me.tsmVideo.Checked = True
        Me.tsmVideo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmVideo.Name = "tsmVideo"
        Me.tsmVideo.Size = New System.Drawing.Size(162, 22)
        Me.tsmVideo.Tag = "Video"
        Me.tsmVideo.Text = "Sync from Video"
        Me.tsmVideo.ToolTipText = "If your Video starts before the Log and ends after the Log"
        '
        'tsmLog
        '
        Me.tsmLog.Name = "tsmLog"
        Me.tsmLog.Size = New System.Drawing.Size(162, 22)
        Me.tsmLog.Tag = "Log"
        Me.tsmLog.Text = "Sync from Log"
        Me.tsmLog.ToolTipText = "If your Log  starts before the Video and ends after the Video"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.lblTimeCode)
        Me.Panel1.Controls.Add(Me.btnSyncEnd)
        Me.Panel1.Controls.Add(Me.tbTime)
        Me.Panel1.Controls.Add(Me.btnSyncStart)
        Me.Panel1.Location = New System.Drawing.Point(0, 271)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(320, 28)
        Me.Panel1.TabIndex = 2
        '
        'lblTimeCode
        '
        Me.lblTimeCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTimeCode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTimeCode.Location = New System.Drawing.Point(238, 8)
        Me.lblTimeCode.Name = "lblTimeCode"
        Me.lblTimeCode.Size = New System.Drawing.Size(79, 20)
        Me.lblTimeCode.TabIndex = 6
        Me.lblTimeCode.Text = "00:00/00:00"
        Me.lblTimeCode.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblTimeCode, "Open Sync detail window")
        '
        'btnSyncEnd
        '
        Me.btnSyncEnd.Enabled = False
        Me.btnSyncEnd.Location = New System.Drawing.Point(71, 3)
        Me.btnSyncEnd.Name = "btnSyncEnd"
        Me.btnSyncEnd.Size = New System.Drawing.Size(62, 21)
        Me.btnSyncEnd.TabIndex = 4
        Me.btnSyncEnd.Text = "SyncEnd"
        Me.btnSyncEnd.UseVisualStyleBackColor = True
        '
        'tbTime
        '
        Me.tbTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbTime.Enabled = False
        Me.tbTime.LargeChange = 1
        Me.tbTime.Location = New System.Drawing.Point(136, 3)
        Me.tbTime.Name = "tbTime"
        Me.tbTime.Size = New System.Drawing.Size(96, 45)
        Me.tbTime.TabIndex = 3
        Me.tbTime.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'btnSyncStart
        '
        Me.btnSyncStart.Enabled = False
        Me.btnSyncStart.Location = New System.Drawing.Point(3, 3)
        Me.btnSyncStart.Name = "btnSyncStart"
        Me.btnSyncStart.Size = New System.Drawing.Size(67, 21)
        Me.btnSyncStart.TabIndex = 2
        Me.btnSyncStart.Text = "SyncStart"
        Me.btnSyncStart.UseVisualStyleBackColor = True
        '
        'AxWMP
        '
        Me.AxWMP.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AxWMP.Enabled = True
        Me.AxWMP.Location = New System.Drawing.Point(0, 28)
        Me.AxWMP.Name = "AxWMP"
        Me.AxWMP.OcxState = CType(resources.GetObject("AxWMP.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWMP.Size = New System.Drawing.Size(320, 240)
        Me.AxWMP.TabIndex = 3
        '
        'Timer1
        '
        '
        'VirtualOSD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(320, 299)
        Me.Controls.Add(Me.AxWMP)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(328, 333)
        Me.Name = "VirtualOSD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "VirtualOSD"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.tbTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxWMP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbOpenVideo As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnSyncStart As System.Windows.Forms.Button
    Friend WithEvents tbTime As System.Windows.Forms.TrackBar
    Friend WithEvents tsbPlay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSyncEnd As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AxWMP As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents lblTimeCode As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSaveSync As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPlayFromSync As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tsddbSyncFrom As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmVideo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLog As System.Windows.Forms.ToolStripMenuItem
End Class

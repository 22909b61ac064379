<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraphViewFlags
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GraphViewFlags))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbSelectValues = New System.Windows.Forms.ToolStripButton
        Me.tsbReset = New System.Windows.Forms.ToolStripButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pbGraph = New System.Windows.Forms.PictureBox
        Me.pTime = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblErrorCode = New System.Windows.Forms.Label
        Me.pbT = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TimerUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.pbV = New System.Windows.Forms.PictureBox
        Me.TimerToolsTripHide = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        CType(Me.pbGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pbGraph.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pbT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSelectValues, Me.tsbReset})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(531, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'tsbSelectValues
        '
        Me.tsbSelectValues.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSelectValues.Image = My.Resources.Resources.Properties
        Me.tsbSelectValues.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSelectValues.Name = "tsbSelectValues"
        Me.tsbSelectValues.Size = New System.Drawing.Size(23, 22)
        Me.tsbSelectValues.Text = "Select values"
        '
        'tsbReset
        '
        Me.tsbReset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbReset.Image = CType(resources.GetObject("tsbReset.Image"), System.Drawing.Image)
        Me.tsbReset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReset.Name = "tsbReset"
        Me.tsbReset.Size = New System.Drawing.Size(39, 22)
        Me.tsbReset.Text = "&Reset"
        Me.tsbReset.ToolTipText = "Reset and fit to window"
        '
        'pbGraph
        '
        Me.pbGraph.BackColor = System.Drawing.Color.FromArgb(CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.pbGraph.Controls.Add(Me.pTime)
        Me.pbGraph.Cursor = System.Windows.Forms.Cursors.Cross
        Me.pbGraph.Location = New System.Drawing.Point(0, 0)
        Me.pbGraph.Margin = New System.Windows.Forms.Padding(0)
        Me.pbGraph.Name = "pbGraph"
        Me.pbGraph.Size = New System.Drawing.Size(417, 179)
        Me.pbGraph.TabIndex = 0
        Me.pbGraph.TabStop = False
        Me.pbGraph.Tag = ""
        Me.ToolTip1.SetToolTip(Me.pbGraph, "Click and move left/right to zoom graph / right click to reset")
        '
        'pTime
        '
        Me.pTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pTime.BackColor = System.Drawing.Color.Salmon
        Me.pTime.Cursor = System.Windows.Forms.Cursors.Cross
        Me.pTime.Location = New System.Drawing.Point(1, -23)
        Me.pTime.Name = "pTime"
        Me.pTime.Size = New System.Drawing.Size(1, 191)
        Me.pTime.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.lblErrorCode)
        Me.Panel1.Controls.Add(Me.pbT)
        Me.Panel1.Controls.Add(Me.pbGraph)
        Me.Panel1.Location = New System.Drawing.Point(114, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(417, 192)
        Me.Panel1.TabIndex = 8
        '
        'lblErrorCode
        '
        Me.lblErrorCode.AutoSize = True
        Me.lblErrorCode.BackColor = System.Drawing.SystemColors.Info
        Me.lblErrorCode.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblErrorCode.Location = New System.Drawing.Point(155, 126)
        Me.lblErrorCode.Name = "lblErrorCode"
        Me.lblErrorCode.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblErrorCode.Size = New System.Drawing.Size(0, 15)
        Me.lblErrorCode.TabIndex = 7
        '
        'pbT
        '
        Me.pbT.BackColor = System.Drawing.Color.Black
        Me.pbT.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.pbT.Location = New System.Drawing.Point(0, 182)
        Me.pbT.Name = "pbT"
        Me.pbT.Size = New System.Drawing.Size(417, 10)
        Me.pbT.TabIndex = 6
        Me.pbT.TabStop = False
        Me.pbT.Tag = ""
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Location = New System.Drawing.Point(0, 157)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(112, 60)
        Me.Panel2.TabIndex = 9
        '
        'pbV
        '
        Me.pbV.BackColor = System.Drawing.Color.Black
        Me.pbV.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.pbV.Location = New System.Drawing.Point(0, 2)
        Me.pbV.Name = "pbV"
        Me.pbV.Size = New System.Drawing.Size(112, 179)
        Me.pbV.TabIndex = 5
        Me.pbV.TabStop = False
        '
        'TimerToolsTripHide
        '
        Me.TimerToolsTripHide.Interval = 500
        '
        'GraphViewFlags
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(531, 195)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pbV)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(9999, 305)
        Me.MinimumSize = New System.Drawing.Size(239, 140)
        Me.Name = "GraphViewFlags"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "GraphView Status Flags"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.pbGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pbGraph.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pbT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbGraph As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSelectValues As System.Windows.Forms.ToolStripButton
    Friend WithEvents pbV As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tsbReset As System.Windows.Forms.ToolStripButton
    Friend WithEvents pTime As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pbT As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TimerUpdate As System.Windows.Forms.Timer
    Friend WithEvents TimerToolsTripHide As System.Windows.Forms.Timer
    Friend WithEvents lblErrorCode As System.Windows.Forms.Label
End Class

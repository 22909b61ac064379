Imports System.Drawing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraphView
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GraphView))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSelectValues = New System.Windows.Forms.ToolStripButton()
        Me.tsbFitX = New System.Windows.Forms.ToolStripButton()
        Me.tsbReset = New System.Windows.Forms.ToolStripButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pbT = New System.Windows.Forms.PictureBox()
        Me.pbV = New System.Windows.Forms.PictureBox()
        Me.pbGraph = New System.Windows.Forms.PictureBox()
        Me.TimerWinSizeChanged = New System.Windows.Forms.Timer(Me.components)
        Me.pTime = New System.Windows.Forms.Panel()
        Me.TimerUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.TimerWindowBoarderOut = New System.Windows.Forms.Timer(Me.components)
        Me.TimerWindowBoarderIn = New System.Windows.Forms.Timer(Me.components)
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.pbT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSelectValues, Me.tsbFitX, Me.tsbReset})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(438, 25)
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
        'tsbFitX
        '
        Me.tsbFitX.CheckOnClick = True
        Me.tsbFitX.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbFitX.Image = CType(resources.GetObject("tsbFitX.Image"), System.Drawing.Image)
        Me.tsbFitX.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFitX.Name = "tsbFitX"
        Me.tsbFitX.Size = New System.Drawing.Size(32, 22)
        Me.tsbFitX.Text = "Fit x"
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
        'pbT
        '
        Me.pbT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbT.BackColor = System.Drawing.Color.Black
        Me.pbT.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.pbT.Location = New System.Drawing.Point(35, 238)
        Me.pbT.Name = "pbT"
        Me.pbT.Size = New System.Drawing.Size(402, 33)
        Me.pbT.TabIndex = 6
        Me.pbT.TabStop = False
        Me.pbT.Tag = ""
        Me.ToolTip1.SetToolTip(Me.pbT, "Click and move left/right to zoom time / right click to reset")
        '
        'pbV
        '
        Me.pbV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbV.BackColor = System.Drawing.Color.Black
        Me.pbV.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.pbV.Location = New System.Drawing.Point(0, 0)
        Me.pbV.Name = "pbV"
        Me.pbV.Size = New System.Drawing.Size(33, 237)
        Me.pbV.TabIndex = 5
        Me.pbV.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbV, "Click and move up/down to zoom value / right click to reset")
        '
        'pbGraph
        '
        Me.pbGraph.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbGraph.BackColor = System.Drawing.Color.FromArgb(CType(CType(14, Byte), Integer), CType(CType(14, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.pbGraph.Cursor = System.Windows.Forms.Cursors.Cross
        Me.pbGraph.Location = New System.Drawing.Point(34, 0)
        Me.pbGraph.Margin = New System.Windows.Forms.Padding(0)
        Me.pbGraph.Name = "pbGraph"
        Me.pbGraph.Size = New System.Drawing.Size(403, 237)
        Me.pbGraph.TabIndex = 0
        Me.pbGraph.TabStop = False
        Me.pbGraph.Tag = ""
        Me.ToolTip1.SetToolTip(Me.pbGraph, "Click and move left/right/up/down to move graph / right click to reset")
        Me.pbGraph.Controls.Add(Me.lblInfo)
        '
        'TimerWinSizeChanged
        '
        '
        'pTime
        '
        Me.pTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pTime.BackColor = System.Drawing.Color.Salmon
        Me.pTime.Cursor = System.Windows.Forms.Cursors.Cross
        Me.pTime.Location = New System.Drawing.Point(35, 0)
        Me.pTime.Name = "pTime"
        Me.pTime.Size = New System.Drawing.Size(1, 237)
        Me.pTime.TabIndex = 7
        '
        'TimerUpdate
        '
        Me.TimerUpdate.Interval = 50
        '
        'TimerWindowBoarderOut
        '
        Me.TimerWindowBoarderOut.Interval = 1500
        '
        'TimerWindowBoarderIn
        '
        Me.TimerWindowBoarderIn.Interval = 200
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.BackColor = System.Drawing.SystemColors.Info
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblInfo.Location = New System.Drawing.Point(91, 182)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblInfo.Size = New System.Drawing.Size(0, 15)
        Me.lblInfo.TabIndex = 8
        '
        'GraphView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(438, 271)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.pTime)
        Me.Controls.Add(Me.pbT)
        Me.Controls.Add(Me.pbV)
        Me.Controls.Add(Me.pbGraph)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(150, 50)
        Me.Name = "GraphView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "GraphView"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.pbT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbGraph As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSelectValues As System.Windows.Forms.ToolStripButton
    Friend WithEvents pbV As System.Windows.Forms.PictureBox
    Friend WithEvents pbT As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tsbReset As System.Windows.Forms.ToolStripButton
    Friend WithEvents TimerWinSizeChanged As System.Windows.Forms.Timer
    Friend WithEvents tsbFitX As System.Windows.Forms.ToolStripButton
    Friend WithEvents pTime As System.Windows.Forms.Panel
    Friend WithEvents TimerUpdate As System.Windows.Forms.Timer
    Friend WithEvents TimerWindowBoarderOut As System.Windows.Forms.Timer
    Friend WithEvents TimerWindowBoarderIn As System.Windows.Forms.Timer
    Friend WithEvents lblInfo As System.Windows.Forms.Label
End Class

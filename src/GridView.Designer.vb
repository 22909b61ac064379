<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridView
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSelectValues = New System.Windows.Forms.ToolStripButton()
        Me.tsbExportCSV = New System.Windows.Forms.ToolStripButton()
        Me.gView = New System.Windows.Forms.DataGridView()
        Me.SaveCSVFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.gView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSelectValues, Me.tsbExportCSV})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(600, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'tsbSelectValues
        '
        Me.tsbSelectValues.Image = My.Resources.Resources.Properties
        Me.tsbSelectValues.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSelectValues.Name = "tsbSelectValues"
        Me.tsbSelectValues.Size = New System.Drawing.Size(100, 22)
        Me.tsbSelectValues.Text = "Select values"
        '
        'tsbExportCSV
        '
        Me.tsbExportCSV.Enabled = False
        Me.tsbExportCSV.Name = "tsbExportCSV"
        Me.tsbExportCSV.Size = New System.Drawing.Size(75, 22)
        Me.tsbExportCSV.Text = "Export CSV"
        '
        'gView
        '
        Me.gView.AllowUserToAddRows = False
        Me.gView.AllowUserToDeleteRows = False
        Me.gView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gView.Location = New System.Drawing.Point(0, 25)
        Me.gView.MultiSelect = True
        Me.gView.Name = "gView"
        Me.gView.ReadOnly = True
        Me.gView.RowHeadersWidth = 20
        Me.gView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gView.Size = New System.Drawing.Size(600, 375)
        Me.gView.TabIndex = 1
        '
        'SaveCSVFileDialog
        '
        Me.SaveCSVFileDialog.DefaultExt = "csv"
        Me.SaveCSVFileDialog.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"
        '
        'GridView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.Controls.Add(Me.gView)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "GridView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "GridView"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.gView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSelectValues As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbExportCSV As System.Windows.Forms.ToolStripButton
    Friend WithEvents gView As System.Windows.Forms.DataGridView
    Friend WithEvents SaveCSVFileDialog As System.Windows.Forms.SaveFileDialog
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OSD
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
        Me.pbOSD = New System.Windows.Forms.PictureBox
        CType(Me.pbOSD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbOSD
        '
        Me.pbOSD.BackColor = System.Drawing.Color.Transparent
        Me.pbOSD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbOSD.Enabled = False
        Me.pbOSD.Location = New System.Drawing.Point(0, 0)
        Me.pbOSD.Margin = New System.Windows.Forms.Padding(0)
        Me.pbOSD.Name = "pbOSD"
        Me.pbOSD.Size = New System.Drawing.Size(320, 240)
        Me.pbOSD.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbOSD.TabIndex = 0
        Me.pbOSD.TabStop = False
        '
        'OSD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.pbOSD)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "OSD"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "OSD"
        Me.TransparencyKey = System.Drawing.Color.Black
        CType(Me.pbOSD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbOSD As System.Windows.Forms.PictureBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MapSettings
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
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.lblPathSize = New System.Windows.Forms.Label
        Me.tbSize = New System.Windows.Forms.TrackBar
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnOpenColorDialog = New System.Windows.Forms.Button
        Me.cbBrightness = New System.Windows.Forms.CheckBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.tbAlpha = New System.Windows.Forms.TrackBar
        Me.lblAlpha = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cbSwapAltSpeed = New System.Windows.Forms.CheckBox
        Me.cbInvertBrightness = New System.Windows.Forms.CheckBox
        Me.btnApply = New System.Windows.Forms.Button
        Me.btnOpenColorDialogBackgr = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.ColorDialog2 = New System.Windows.Forms.ColorDialog
        CType(Me.tbSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbAlpha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AnyColor = True
        Me.ColorDialog1.FullOpen = True
        '
        'lblPathSize
        '
        Me.lblPathSize.AutoSize = True
        Me.lblPathSize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPathSize.Location = New System.Drawing.Point(12, 48)
        Me.lblPathSize.Name = "lblPathSize"
        Me.lblPathSize.Size = New System.Drawing.Size(182, 13)
        Me.lblPathSize.TabIndex = 0
        Me.lblPathSize.Text = "Use speed=path size (0=off): 6"
        '
        'tbSize
        '
        Me.tbSize.Location = New System.Drawing.Point(217, 44)
        Me.tbSize.Maximum = 50
        Me.tbSize.Name = "tbSize"
        Me.tbSize.Size = New System.Drawing.Size(154, 45)
        Me.tbSize.TabIndex = 1
        Me.tbSize.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbSize.Value = 6
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Location = New System.Drawing.Point(84, 130)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(34, 21)
        Me.Panel1.TabIndex = 2
        '
        'btnOpenColorDialog
        '
        Me.btnOpenColorDialog.Location = New System.Drawing.Point(12, 130)
        Me.btnOpenColorDialog.Name = "btnOpenColorDialog"
        Me.btnOpenColorDialog.Size = New System.Drawing.Size(66, 21)
        Me.btnOpenColorDialog.TabIndex = 4
        Me.btnOpenColorDialog.Text = "Path color"
        Me.btnOpenColorDialog.UseVisualStyleBackColor = True
        '
        'cbBrightness
        '
        Me.cbBrightness.AutoSize = True
        Me.cbBrightness.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbBrightness.Location = New System.Drawing.Point(15, 78)
        Me.cbBrightness.Name = "cbBrightness"
        Me.cbBrightness.Size = New System.Drawing.Size(192, 17)
        Me.cbBrightness.TabIndex = 5
        Me.cbBrightness.Text = "Use altitude=path brightness"
        Me.cbBrightness.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(206, 193)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(72, 26)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'tbAlpha
        '
        Me.tbAlpha.Location = New System.Drawing.Point(217, 129)
        Me.tbAlpha.Maximum = 255
        Me.tbAlpha.Name = "tbAlpha"
        Me.tbAlpha.Size = New System.Drawing.Size(154, 45)
        Me.tbAlpha.TabIndex = 7
        Me.tbAlpha.TickFrequency = 10
        Me.tbAlpha.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbAlpha.Value = 180
        '
        'lblAlpha
        '
        Me.lblAlpha.AutoSize = True
        Me.lblAlpha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlpha.Location = New System.Drawing.Point(136, 134)
        Me.lblAlpha.Name = "lblAlpha"
        Me.lblAlpha.Size = New System.Drawing.Size(66, 13)
        Me.lblAlpha.TabIndex = 8
        Me.lblAlpha.Text = "Alpha: 180"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(283, 193)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 26)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cbSwapAltSpeed
        '
        Me.cbSwapAltSpeed.AutoSize = True
        Me.cbSwapAltSpeed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSwapAltSpeed.Location = New System.Drawing.Point(15, 12)
        Me.cbSwapAltSpeed.Name = "cbSwapAltSpeed"
        Me.cbSwapAltSpeed.Size = New System.Drawing.Size(143, 17)
        Me.cbSwapAltSpeed.TabIndex = 10
        Me.cbSwapAltSpeed.Text = "Swap altitude/speed"
        Me.cbSwapAltSpeed.UseVisualStyleBackColor = True
        '
        'cbInvertBrightness
        '
        Me.cbInvertBrightness.AutoSize = True
        Me.cbInvertBrightness.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbInvertBrightness.Location = New System.Drawing.Point(15, 101)
        Me.cbInvertBrightness.Name = "cbInvertBrightness"
        Me.cbInvertBrightness.Size = New System.Drawing.Size(306, 17)
        Me.cbInvertBrightness.TabIndex = 11
        Me.cbInvertBrightness.Text = "Invert brightness direction (Max. height = bright)"
        Me.cbInvertBrightness.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(128, 193)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(72, 26)
        Me.btnApply.TabIndex = 12
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnOpenColorDialogBackgr
        '
        Me.btnOpenColorDialogBackgr.Location = New System.Drawing.Point(12, 163)
        Me.btnOpenColorDialogBackgr.Name = "btnOpenColorDialogBackgr"
        Me.btnOpenColorDialogBackgr.Size = New System.Drawing.Size(66, 21)
        Me.btnOpenColorDialogBackgr.TabIndex = 14
        Me.btnOpenColorDialogBackgr.Text = "Back color"
        Me.btnOpenColorDialogBackgr.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.Location = New System.Drawing.Point(84, 163)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(34, 21)
        Me.Panel2.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(120, 167)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "(only for ""no map"")"
        '
        'ColorDialog2
        '
        Me.ColorDialog2.AnyColor = True
        Me.ColorDialog2.FullOpen = True
        '
        'MapSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 228)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOpenColorDialogBackgr)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.cbInvertBrightness)
        Me.Controls.Add(Me.cbSwapAltSpeed)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblAlpha)
        Me.Controls.Add(Me.tbAlpha)
        Me.Controls.Add(Me.cbBrightness)
        Me.Controls.Add(Me.btnOpenColorDialog)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tbSize)
        Me.Controls.Add(Me.lblPathSize)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MapSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Path settings"
        CType(Me.tbSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbAlpha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents lblPathSize As System.Windows.Forms.Label
    Friend WithEvents tbSize As System.Windows.Forms.TrackBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOpenColorDialog As System.Windows.Forms.Button
    Friend WithEvents cbBrightness As System.Windows.Forms.CheckBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents tbAlpha As System.Windows.Forms.TrackBar
    Friend WithEvents lblAlpha As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cbSwapAltSpeed As System.Windows.Forms.CheckBox
    Friend WithEvents cbInvertBrightness As System.Windows.Forms.CheckBox
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnOpenColorDialogBackgr As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog2 As System.Windows.Forms.ColorDialog
End Class

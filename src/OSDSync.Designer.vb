<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OSDSync
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OSDSync))
        Me.btnSynStartUp100 = New System.Windows.Forms.Button()
        Me.lblSyncStart = New System.Windows.Forms.Label()
        Me.lblSyncEnd = New System.Windows.Forms.Label()
        Me.btnSynEndUp100 = New System.Windows.Forms.Button()
        Me.btnSynStartDown100 = New System.Windows.Forms.Button()
        Me.btnSynEndDown100 = New System.Windows.Forms.Button()
        Me.lblSyncDiff = New System.Windows.Forms.Label()
        Me.btnSeekPlus = New System.Windows.Forms.Button()
        Me.btnSeekMinus = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnSynStartUp100
        '
        Me.btnSynStartUp100.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSynStartUp100.Location = New System.Drawing.Point(26, 9)
        Me.btnSynStartUp100.Name = "btnSynStartUp100"
        Me.btnSynStartUp100.Size = New System.Drawing.Size(64, 23)
        Me.btnSynStartUp100.TabIndex = 0
        Me.btnSynStartUp100.Text = "+100ms"
        Me.btnSynStartUp100.UseVisualStyleBackColor = True
        '
        'lblSyncStart
        '
        Me.lblSyncStart.AutoSize = True
        Me.lblSyncStart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSyncStart.Location = New System.Drawing.Point(4, 35)
        Me.lblSyncStart.Name = "lblSyncStart"
        Me.lblSyncStart.Size = New System.Drawing.Size(76, 13)
        Me.lblSyncStart.TabIndex = 1
        Me.lblSyncStart.Text = "SyncStart: 0"
        '
        'lblSyncEnd
        '
        Me.lblSyncEnd.AutoSize = True
        Me.lblSyncEnd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSyncEnd.Location = New System.Drawing.Point(144, 35)
        Me.lblSyncEnd.Name = "lblSyncEnd"
        Me.lblSyncEnd.Size = New System.Drawing.Size(67, 13)
        Me.lblSyncEnd.TabIndex = 2
        Me.lblSyncEnd.Text = "SyncEnd: 0"
        '
        'btnSynEndUp100
        '
        Me.btnSynEndUp100.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSynEndUp100.Location = New System.Drawing.Point(164, 9)
        Me.btnSynEndUp100.Name = "btnSynEndUp100"
        Me.btnSynEndUp100.Size = New System.Drawing.Size(64, 23)
        Me.btnSynEndUp100.TabIndex = 3
        Me.btnSynEndUp100.Text = "+100ms"
        Me.btnSynEndUp100.UseVisualStyleBackColor = True
        '
        'btnSynStartDown100
        '
        Me.btnSynStartDown100.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSynStartDown100.Location = New System.Drawing.Point(26, 51)
        Me.btnSynStartDown100.Name = "btnSynStartDown100"
        Me.btnSynStartDown100.Size = New System.Drawing.Size(64, 23)
        Me.btnSynStartDown100.TabIndex = 4
        Me.btnSynStartDown100.Text = "-100ms"
        Me.btnSynStartDown100.UseVisualStyleBackColor = True
        '
        'btnSynEndDown100
        '
        Me.btnSynEndDown100.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSynEndDown100.Location = New System.Drawing.Point(164, 51)
        Me.btnSynEndDown100.Name = "btnSynEndDown100"
        Me.btnSynEndDown100.Size = New System.Drawing.Size(64, 23)
        Me.btnSynEndDown100.TabIndex = 5
        Me.btnSynEndDown100.Text = "-100ms"
        Me.btnSynEndDown100.UseVisualStyleBackColor = True
        '
        'lblSyncDiff
        '
        Me.lblSyncDiff.AutoSize = True
        Me.lblSyncDiff.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSyncDiff.Location = New System.Drawing.Point(26, 81)
        Me.lblSyncDiff.Name = "lblSyncDiff"
        Me.lblSyncDiff.Size = New System.Drawing.Size(107, 13)
        Me.lblSyncDiff.TabIndex = 6
        Me.lblSyncDiff.Text = "Sync difference: 0"
        '
        'btnSeekPlus
        '
        Me.btnSeekPlus.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSeekPlus.Location = New System.Drawing.Point(276, 74)
        Me.btnSeekPlus.Name = "btnSeekPlus"
        Me.btnSeekPlus.Size = New System.Drawing.Size(31, 26)
        Me.btnSeekPlus.TabIndex = 7
        Me.btnSeekPlus.Text = "+"
        Me.btnSeekPlus.UseCompatibleTextRendering = True
        Me.btnSeekPlus.UseVisualStyleBackColor = True
        '
        'btnSeekMinus
        '
        Me.btnSeekMinus.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSeekMinus.Location = New System.Drawing.Point(239, 74)
        Me.btnSeekMinus.Name = "btnSeekMinus"
        Me.btnSeekMinus.Size = New System.Drawing.Size(31, 26)
        Me.btnSeekMinus.TabIndex = 8
        Me.btnSeekMinus.Text = "-"
        Me.btnSeekMinus.UseCompatibleTextRendering = True
        Me.btnSeekMinus.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(240, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Video seek"
        '
        'OSDSync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(313, 105)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSeekMinus)
        Me.Controls.Add(Me.btnSeekPlus)
        Me.Controls.Add(Me.lblSyncDiff)
        Me.Controls.Add(Me.btnSynEndDown100)
        Me.Controls.Add(Me.btnSynStartDown100)
        Me.Controls.Add(Me.btnSynEndUp100)
        Me.Controls.Add(Me.lblSyncEnd)
        Me.Controls.Add(Me.lblSyncStart)
        Me.Controls.Add(Me.btnSynStartUp100)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "OSDSync"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "OSD Sync detail"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSynStartUp100 As System.Windows.Forms.Button
    Friend WithEvents lblSyncStart As System.Windows.Forms.Label
    Friend WithEvents lblSyncEnd As System.Windows.Forms.Label
    Friend WithEvents btnSynEndUp100 As System.Windows.Forms.Button
    Friend WithEvents btnSynStartDown100 As System.Windows.Forms.Button
    Friend WithEvents btnSynEndDown100 As System.Windows.Forms.Button
    Friend WithEvents lblSyncDiff As System.Windows.Forms.Label
    Friend WithEvents btnSeekPlus As System.Windows.Forms.Button
    Friend WithEvents btnSeekMinus As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class

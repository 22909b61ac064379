<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraphValues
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
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.btnNone = New System.Windows.Forms.Button()
        Me.btnDefault = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lwSel = New System.Windows.Forms.ListView()
        Me.lwAvail = New System.Windows.Forms.ListView()
        Me.cbSmoothing = New System.Windows.Forms.CheckBox()
        Me.txtGraphName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(216, 272)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(72, 26)
        Me.OK_Button.TabIndex = 11
        Me.OK_Button.Text = "OK"
        '
        'btnNone
        '
        Me.btnNone.Location = New System.Drawing.Point(73, 272)
        Me.btnNone.Name = "btnNone"
        Me.btnNone.Size = New System.Drawing.Size(43, 26)
        Me.btnNone.TabIndex = 19
        Me.btnNone.Text = "None"
        Me.btnNone.UseVisualStyleBackColor = True
        '
        'btnDefault
        '
        Me.btnDefault.Location = New System.Drawing.Point(14, 272)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(57, 26)
        Me.btnDefault.TabIndex = 18
        Me.btnDefault.Text = "Default"
        Me.btnDefault.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(174, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Selected values"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Available values"
        '
        'btnRemove
        '
        Me.btnRemove.Font = New System.Drawing.Font("Wingdings", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnRemove.Location = New System.Drawing.Point(133, 154)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(36, 34)
        Me.btnRemove.TabIndex = 15
        Me.btnRemove.Text = "ç"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Wingdings", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnAdd.Location = New System.Drawing.Point(133, 109)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(36, 34)
        Me.btnAdd.TabIndex = 14
        Me.btnAdd.Text = "è"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lwSel
        '
        Me.lwSel.Location = New System.Drawing.Point(177, 50)
        Me.lwSel.Name = "lwSel"
        Me.lwSel.Size = New System.Drawing.Size(111, 216)
        Me.lwSel.TabIndex = 13
        Me.lwSel.UseCompatibleStateImageBehavior = False
        Me.lwSel.View = System.Windows.Forms.View.List
        '
        'lwAvail
        '
        Me.lwAvail.Location = New System.Drawing.Point(14, 50)
        Me.lwAvail.Name = "lwAvail"
        Me.lwAvail.Size = New System.Drawing.Size(111, 216)
        Me.lwAvail.TabIndex = 12
        Me.lwAvail.UseCompatibleStateImageBehavior = False
        Me.lwAvail.View = System.Windows.Forms.View.List
        '
        'cbSmoothing
        '
        Me.cbSmoothing.AutoSize = True
        Me.cbSmoothing.Checked = True
        Me.cbSmoothing.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbSmoothing.Location = New System.Drawing.Point(122, 279)
        Me.cbSmoothing.Name = "cbSmoothing"
        Me.cbSmoothing.Size = New System.Drawing.Size(89, 17)
        Me.cbSmoothing.TabIndex = 20
        Me.cbSmoothing.Text = "Smooth draw"
        Me.cbSmoothing.UseVisualStyleBackColor = True
        '
        'txtGraphName
        '
        Me.txtGraphName.Location = New System.Drawing.Point(122, 10)
        Me.txtGraphName.Name = "txtGraphName"
        Me.txtGraphName.Size = New System.Drawing.Size(166, 21)
        Me.txtGraphName.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "GraphView name:"
        '
        'GraphValues
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(298, 304)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtGraphName)
        Me.Controls.Add(Me.cbSmoothing)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.btnNone)
        Me.Controls.Add(Me.btnDefault)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.lwSel)
        Me.Controls.Add(Me.lwAvail)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GraphValues"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "GraphValues"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents btnNone As System.Windows.Forms.Button
    Friend WithEvents btnDefault As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lwSel As System.Windows.Forms.ListView
    Friend WithEvents lwAvail As System.Windows.Forms.ListView
    Friend WithEvents cbSmoothing As System.Windows.Forms.CheckBox
    Friend WithEvents txtGraphName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class

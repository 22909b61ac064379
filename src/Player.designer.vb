<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Player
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Player))
        Me.TimerPlayer = New System.Windows.Forms.Timer(Me.components)
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.btn10min = New System.Windows.Forms.Button()
        Me.btn10plus = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.lblSpd = New System.Windows.Forms.Label()
        Me.btnMinus = New System.Windows.Forms.Button()
        Me.btnPlus = New System.Windows.Forms.Button()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.cbLoop = New System.Windows.Forms.CheckBox()
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.btn1plus = New System.Windows.Forms.Button()
        Me.btn1minus = New System.Windows.Forms.Button()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.btn5 = New System.Windows.Forms.Button()
        Me.btn10 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'TimerPlayer
        '
        Me.TimerPlayer.Interval = 1000
        '
        'btnFirst
        '
        Me.btnFirst.Image = My.Resources.RR_n
        Me.btnFirst.Location = New System.Drawing.Point(12, 12)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(54, 42)
        Me.btnFirst.TabIndex = 1
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btn10min
        '
        Me.btn10min.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn10min.Location = New System.Drawing.Point(72, 11)
        Me.btn10min.Name = "btn10min"
        Me.btn10min.Size = New System.Drawing.Size(44, 23)
        Me.btn10min.TabIndex = 2
        Me.btn10min.Text = "-10"
        Me.ToolTip1.SetToolTip(Me.btn10min, "Press PageDown or - to go to next log (-10 with Shift or Caps Lock)")
        Me.btn10min.UseVisualStyleBackColor = True
        '
        'btn10plus
        '
        Me.btn10plus.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn10plus.Location = New System.Drawing.Point(247, 11)
        Me.btn10plus.Name = "btn10plus"
        Me.btn10plus.Size = New System.Drawing.Size(44, 23)
        Me.btn10plus.TabIndex = 6
        Me.btn10plus.Text = "+10"
        Me.ToolTip1.SetToolTip(Me.btn10plus, "Press PageUP or + to go to next log (+10 with Shift or Caps Lock)")
        Me.btn10plus.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Image = My.Resources.FF_n
        Me.btnLast.Location = New System.Drawing.Point(297, 12)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(54, 42)
        Me.btnLast.TabIndex = 8
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'lblSpd
        '
        Me.lblSpd.AutoSize = True
        Me.lblSpd.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpd.Location = New System.Drawing.Point(12, 65)
        Me.lblSpd.Name = "lblSpd"
        Me.lblSpd.Size = New System.Drawing.Size(115, 16)
        Me.lblSpd.TabIndex = 5
        Me.lblSpd.Text = "Speed: 1.0 / sec"
        '
        'btnMinus
        '
        Me.btnMinus.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMinus.Location = New System.Drawing.Point(146, 63)
        Me.btnMinus.Name = "btnMinus"
        Me.btnMinus.Size = New System.Drawing.Size(22, 21)
        Me.btnMinus.TabIndex = 9
        Me.btnMinus.Text = "-"
        Me.ToolTip1.SetToolTip(Me.btnMinus, "Decrease speed by 100ms")
        Me.btnMinus.UseCompatibleTextRendering = True
        Me.btnMinus.UseVisualStyleBackColor = True
        '
        'btnPlus
        '
        Me.btnPlus.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPlus.Location = New System.Drawing.Point(171, 63)
        Me.btnPlus.Name = "btnPlus"
        Me.btnPlus.Size = New System.Drawing.Size(24, 21)
        Me.btnPlus.TabIndex = 10
        Me.btnPlus.Text = "+"
        Me.ToolTip1.SetToolTip(Me.btnPlus, "Increas speed by 100ms")
        Me.btnPlus.UseCompatibleTextRendering = True
        Me.btnPlus.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.Image = My.Resources.Stop_n
        Me.btnStop.Location = New System.Drawing.Point(194, 12)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(47, 42)
        Me.btnStop.TabIndex = 5
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'cbLoop
        '
        Me.cbLoop.AutoSize = True
        Me.cbLoop.Checked = True
        Me.cbLoop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLoop.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbLoop.Location = New System.Drawing.Point(300, 64)
        Me.cbLoop.Name = "cbLoop"
        Me.cbLoop.Size = New System.Drawing.Size(58, 20)
        Me.cbLoop.TabIndex = 14
        Me.cbLoop.Text = "Loop"
        Me.cbLoop.UseVisualStyleBackColor = True
        '
        'btnPlay
        '
        Me.btnPlay.Image = My.Resources.Play_n
        Me.btnPlay.Location = New System.Drawing.Point(122, 12)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(66, 42)
        Me.btnPlay.TabIndex = 4
        Me.btnPlay.UseVisualStyleBackColor = False
        '
        'btn1plus
        '
        Me.btn1plus.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1plus.Location = New System.Drawing.Point(247, 33)
        Me.btn1plus.Name = "btn1plus"
        Me.btn1plus.Size = New System.Drawing.Size(44, 23)
        Me.btn1plus.TabIndex = 7
        Me.btn1plus.Text = "+1"
        Me.ToolTip1.SetToolTip(Me.btn1plus, "Press PageUP or + to go to next log (+10 with Shift or Caps Lock)")
        Me.btn1plus.UseVisualStyleBackColor = True
        '
        'btn1minus
        '
        Me.btn1minus.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1minus.Location = New System.Drawing.Point(72, 33)
        Me.btn1minus.Name = "btn1minus"
        Me.btn1minus.Size = New System.Drawing.Size(44, 23)
        Me.btn1minus.TabIndex = 3
        Me.btn1minus.Text = "-1"
        Me.ToolTip1.SetToolTip(Me.btn1minus, "Press PageDown or - to go to next log (-10 with Shift or Caps Lock)")
        Me.btn1minus.UseVisualStyleBackColor = True
        '
        'btn1
        '
        Me.btn1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1.Location = New System.Drawing.Point(201, 63)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(24, 21)
        Me.btn1.TabIndex = 11
        Me.btn1.Text = "1"
        Me.btn1.UseCompatibleTextRendering = True
        Me.btn1.UseVisualStyleBackColor = True
        '
        'btn5
        '
        Me.btn5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn5.Location = New System.Drawing.Point(228, 63)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(24, 21)
        Me.btn5.TabIndex = 12
        Me.btn5.Text = "5"
        Me.btn5.UseCompatibleTextRendering = True
        Me.btn5.UseVisualStyleBackColor = True
        '
        'btn10
        '
        Me.btn10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn10.Location = New System.Drawing.Point(255, 63)
        Me.btn10.Name = "btn10"
        Me.btn10.Size = New System.Drawing.Size(36, 21)
        Me.btn10.TabIndex = 13
        Me.btn10.Text = "10"
        Me.btn10.UseCompatibleTextRendering = True
        Me.btn10.UseVisualStyleBackColor = True
        '
        'Player
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(363, 94)
        Me.Controls.Add(Me.btn10)
        Me.Controls.Add(Me.btn5)
        Me.Controls.Add(Me.btn1)
        Me.Controls.Add(Me.btn1plus)
        Me.Controls.Add(Me.btn1minus)
        Me.Controls.Add(Me.cbLoop)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnPlus)
        Me.Controls.Add(Me.btnMinus)
        Me.Controls.Add(Me.lblSpd)
        Me.Controls.Add(Me.btnLast)
        Me.Controls.Add(Me.btn10plus)
        Me.Controls.Add(Me.btn10min)
        Me.Controls.Add(Me.btnFirst)
        Me.Controls.Add(Me.btnPlay)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Player"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Player"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TimerPlayer As System.Windows.Forms.Timer
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btn10min As System.Windows.Forms.Button
    Friend WithEvents btn10plus As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents lblSpd As System.Windows.Forms.Label
    Friend WithEvents btnMinus As System.Windows.Forms.Button
    Friend WithEvents btnPlus As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents cbLoop As System.Windows.Forms.CheckBox
    Friend WithEvents btn1plus As System.Windows.Forms.Button
    Friend WithEvents btn1minus As System.Windows.Forms.Button
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents btn10 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class

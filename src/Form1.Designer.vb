<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnRight = New System.Windows.Forms.Button()
        Me.btnLeft = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.lblNeses = New System.Windows.Forms.Label()
        Me.lblScore = New System.Windows.Forms.Label()
        Me.lblTahy = New System.Windows.Forms.Label()
        Me.btnAutopilot = New System.Windows.Forms.Button()
        Me.autopilotAll = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Server:"
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(59, 6)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(251, 20)
        Me.txtServer.TabIndex = 1
        Me.txtServer.Text = "http://localhost:8000"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(12, 32)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(300, 300)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'btnUp
        '
        Me.btnUp.Location = New System.Drawing.Point(49, 342)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(31, 31)
        Me.btnUp.TabIndex = 4
        Me.btnUp.Tag = "N"
        Me.btnUp.Text = "/\"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Location = New System.Drawing.Point(49, 416)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(31, 31)
        Me.btnDown.TabIndex = 6
        Me.btnDown.Tag = "D"
        Me.btnDown.Text = "\/"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnRight
        '
        Me.btnRight.Location = New System.Drawing.Point(86, 379)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(31, 31)
        Me.btnRight.TabIndex = 7
        Me.btnRight.Tag = "P"
        Me.btnRight.Text = ">"
        Me.btnRight.UseVisualStyleBackColor = True
        '
        'btnLeft
        '
        Me.btnLeft.Location = New System.Drawing.Point(12, 379)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(31, 31)
        Me.btnLeft.TabIndex = 8
        Me.btnLeft.Tag = "L"
        Me.btnLeft.Text = "<"
        Me.btnLeft.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(235, 420)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(75, 23)
        Me.btnStart.TabIndex = 10
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'lblNeses
        '
        Me.lblNeses.AutoSize = True
        Me.lblNeses.Location = New System.Drawing.Point(255, 342)
        Me.lblNeses.Name = "lblNeses"
        Me.lblNeses.Size = New System.Drawing.Size(55, 13)
        Me.lblNeses.TabIndex = 11
        Me.lblNeses.Text = "Neseš = 0"
        Me.lblNeses.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblScore
        '
        Me.lblScore.AutoSize = True
        Me.lblScore.Location = New System.Drawing.Point(257, 360)
        Me.lblScore.Name = "lblScore"
        Me.lblScore.Size = New System.Drawing.Size(53, 13)
        Me.lblScore.TabIndex = 12
        Me.lblScore.Text = "Score = 0"
        Me.lblScore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTahy
        '
        Me.lblTahy.AutoSize = True
        Me.lblTahy.Location = New System.Drawing.Point(231, 379)
        Me.lblTahy.Name = "lblTahy"
        Me.lblTahy.Size = New System.Drawing.Size(79, 13)
        Me.lblTahy.TabIndex = 13
        Me.lblTahy.Text = "Zbývá tahů = 0"
        Me.lblTahy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAutopilot
        '
        Me.btnAutopilot.Location = New System.Drawing.Point(123, 420)
        Me.btnAutopilot.Name = "btnAutopilot"
        Me.btnAutopilot.Size = New System.Drawing.Size(106, 23)
        Me.btnAutopilot.TabIndex = 14
        Me.btnAutopilot.Text = "Autopilot 1 tah"
        Me.btnAutopilot.UseVisualStyleBackColor = True
        '
        'autopilotAll
        '
        Me.autopilotAll.Location = New System.Drawing.Point(123, 391)
        Me.autopilotAll.Name = "autopilotAll"
        Me.autopilotAll.Size = New System.Drawing.Size(106, 23)
        Me.autopilotAll.TabIndex = 15
        Me.autopilotAll.Text = "Vše"
        Me.autopilotAll.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(322, 454)
        Me.Controls.Add(Me.autopilotAll)
        Me.Controls.Add(Me.btnAutopilot)
        Me.Controls.Add(Me.lblTahy)
        Me.Controls.Add(Me.lblScore)
        Me.Controls.Add(Me.lblNeses)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnLeft)
        Me.Controls.Add(Me.btnRight)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.txtServer)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Form1"
        Me.Text = "Lovci pokladů (autor TALMEZO)"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnRight As System.Windows.Forms.Button
    Friend WithEvents btnLeft As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents lblNeses As System.Windows.Forms.Label
    Friend WithEvents lblScore As System.Windows.Forms.Label
    Friend WithEvents lblTahy As System.Windows.Forms.Label
    Friend WithEvents btnAutopilot As System.Windows.Forms.Button
    Friend WithEvents autopilotAll As System.Windows.Forms.Button

End Class

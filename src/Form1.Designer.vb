<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
	''' <summary>
	''' Required designer variable.
	''' </summary>
	Private components As System.ComponentModel.IContainer = Nothing

	''' <summary>
	''' Clean up any resources being used.
	''' </summary>
	''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso (components IsNot Nothing) Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

    #Region "Windows Forms Designer generated code"

	''' <summary>
	''' Required method for Designer support - do not modify
	''' the contents of this method with the code editor.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.textBox_C3 = New System.Windows.Forms.TextBox()
        Me.textBox_C2 = New System.Windows.Forms.TextBox()
        Me.groupBox4 = New System.Windows.Forms.GroupBox()
        Me.groupBox5 = New System.Windows.Forms.GroupBox()
        Me.groupBox7 = New System.Windows.Forms.GroupBox()
        Me.comboBox_format = New System.Windows.Forms.ComboBox()
        Me.pictureBox2 = New System.Windows.Forms.PictureBox()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.button_stop = New System.Windows.Forms.Button()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.button_start = New System.Windows.Forms.Button()
        Me.groupBox6 = New System.Windows.Forms.GroupBox()
        Me.radioButton_callback = New System.Windows.Forms.RadioButton()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.textBox_C0 = New System.Windows.Forms.TextBox()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.textBox_C1 = New System.Windows.Forms.TextBox()
        Me.pictureBox3 = New System.Windows.Forms.PictureBox()
        Me.pictureBox4 = New System.Windows.Forms.PictureBox()
        Me.groupBox4.SuspendLayout()
        Me.groupBox5.SuspendLayout()
        Me.groupBox7.SuspendLayout()
        CType(Me.pictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox1.SuspendLayout()
        Me.groupBox6.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        CType(Me.pictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'textBox_C3
        '
        Me.textBox_C3.Location = New System.Drawing.Point(8, 16)
        Me.textBox_C3.Name = "textBox_C3"
        Me.textBox_C3.Size = New System.Drawing.Size(80, 22)
        Me.textBox_C3.TabIndex = 0
        '
        'textBox_C2
        '
        Me.textBox_C2.Location = New System.Drawing.Point(8, 16)
        Me.textBox_C2.Name = "textBox_C2"
        Me.textBox_C2.Size = New System.Drawing.Size(80, 22)
        Me.textBox_C2.TabIndex = 0
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me.textBox_C2)
        Me.groupBox4.Location = New System.Drawing.Point(216, 16)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Size = New System.Drawing.Size(96, 47)
        Me.groupBox4.TabIndex = 0
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "Port 2 Interrupt"
        '
        'groupBox5
        '
        Me.groupBox5.Controls.Add(Me.textBox_C3)
        Me.groupBox5.Location = New System.Drawing.Point(320, 16)
        Me.groupBox5.Name = "groupBox5"
        Me.groupBox5.Size = New System.Drawing.Size(96, 47)
        Me.groupBox5.TabIndex = 0
        Me.groupBox5.TabStop = False
        Me.groupBox5.Text = "Port 3 Interrupt"
        '
        'groupBox7
        '
        Me.groupBox7.Controls.Add(Me.comboBox_format)
        Me.groupBox7.Location = New System.Drawing.Point(512, 16)
        Me.groupBox7.Name = "groupBox7"
        Me.groupBox7.Size = New System.Drawing.Size(96, 47)
        Me.groupBox7.TabIndex = 0
        Me.groupBox7.TabStop = False
        Me.groupBox7.Text = "Video Format"
        '
        'comboBox_format
        '
        Me.comboBox_format.Items.AddRange(New Object() {"NTSC", "PAL"})
        Me.comboBox_format.Location = New System.Drawing.Point(8, 18)
        Me.comboBox_format.Name = "comboBox_format"
        Me.comboBox_format.Size = New System.Drawing.Size(80, 20)
        Me.comboBox_format.TabIndex = 0
        '
        'pictureBox2
        '
        Me.pictureBox2.Location = New System.Drawing.Point(400, 4)
        Me.pictureBox2.Name = "pictureBox2"
        Me.pictureBox2.Size = New System.Drawing.Size(384, 289)
        Me.pictureBox2.TabIndex = 7
        Me.pictureBox2.TabStop = False
        '
        'pictureBox1
        '
        Me.pictureBox1.Location = New System.Drawing.Point(8, 4)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(384, 289)
        Me.pictureBox1.TabIndex = 5
        Me.pictureBox1.TabStop = False
        '
        'button_stop
        '
        Me.button_stop.Location = New System.Drawing.Point(704, 32)
        Me.button_stop.Name = "button_stop"
        Me.button_stop.Size = New System.Drawing.Size(64, 25)
        Me.button_stop.TabIndex = 2
        Me.button_stop.Text = "Stop"
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.button_start)
        Me.groupBox1.Controls.Add(Me.groupBox6)
        Me.groupBox1.Controls.Add(Me.groupBox2)
        Me.groupBox1.Controls.Add(Me.groupBox3)
        Me.groupBox1.Controls.Add(Me.groupBox4)
        Me.groupBox1.Controls.Add(Me.groupBox5)
        Me.groupBox1.Controls.Add(Me.groupBox7)
        Me.groupBox1.Controls.Add(Me.button_stop)
        Me.groupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.groupBox1.Location = New System.Drawing.Point(0, 591)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(793, 73)
        Me.groupBox1.TabIndex = 3
        Me.groupBox1.TabStop = False
        '
        'button_start
        '
        Me.button_start.Location = New System.Drawing.Point(624, 32)
        Me.button_start.Name = "button_start"
        Me.button_start.Size = New System.Drawing.Size(64, 25)
        Me.button_start.TabIndex = 2
        Me.button_start.Text = "Start"
        '
        'groupBox6
        '
        Me.groupBox6.Controls.Add(Me.radioButton_callback)
        Me.groupBox6.Location = New System.Drawing.Point(424, 8)
        Me.groupBox6.Name = "groupBox6"
        Me.groupBox6.Size = New System.Drawing.Size(80, 55)
        Me.groupBox6.TabIndex = 1
        Me.groupBox6.TabStop = False
        Me.groupBox6.Text = "Type"
        '
        'radioButton_callback
        '
        Me.radioButton_callback.Location = New System.Drawing.Point(8, 16)
        Me.radioButton_callback.Name = "radioButton_callback"
        Me.radioButton_callback.Size = New System.Drawing.Size(66, 16)
        Me.radioButton_callback.TabIndex = 0
        Me.radioButton_callback.Text = "Callback"
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.textBox_C0)
        Me.groupBox2.Location = New System.Drawing.Point(8, 16)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(96, 47)
        Me.groupBox2.TabIndex = 0
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Port 0 Interrupt"
        '
        'textBox_C0
        '
        Me.textBox_C0.Location = New System.Drawing.Point(8, 16)
        Me.textBox_C0.Name = "textBox_C0"
        Me.textBox_C0.Size = New System.Drawing.Size(80, 22)
        Me.textBox_C0.TabIndex = 0
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.textBox_C1)
        Me.groupBox3.Location = New System.Drawing.Point(112, 16)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(96, 47)
        Me.groupBox3.TabIndex = 0
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Port 1 Interrupt"
        '
        'textBox_C1
        '
        Me.textBox_C1.Location = New System.Drawing.Point(8, 16)
        Me.textBox_C1.Name = "textBox_C1"
        Me.textBox_C1.Size = New System.Drawing.Size(80, 22)
        Me.textBox_C1.TabIndex = 0
        '
        'pictureBox3
        '
        Me.pictureBox3.Location = New System.Drawing.Point(8, 299)
        Me.pictureBox3.Name = "pictureBox3"
        Me.pictureBox3.Size = New System.Drawing.Size(384, 289)
        Me.pictureBox3.TabIndex = 4
        Me.pictureBox3.TabStop = False
        '
        'pictureBox4
        '
        Me.pictureBox4.Location = New System.Drawing.Point(400, 299)
        Me.pictureBox4.Name = "pictureBox4"
        Me.pictureBox4.Size = New System.Drawing.Size(384, 289)
        Me.pictureBox4.TabIndex = 6
        Me.pictureBox4.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(793, 664)
        Me.Controls.Add(Me.pictureBox2)
        Me.Controls.Add(Me.pictureBox1)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.pictureBox3)
        Me.Controls.Add(Me.pictureBox4)
        Me.Name = "Form1"
        Me.Text = "4Ports"
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox4.PerformLayout()
        Me.groupBox5.ResumeLayout(False)
        Me.groupBox5.PerformLayout()
        Me.groupBox7.ResumeLayout(False)
        CType(Me.pictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox6.ResumeLayout(False)
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        CType(Me.pictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    #End Region

    Private WithEvents textBox_C3 As System.Windows.Forms.TextBox
    Private WithEvents textBox_C2 As System.Windows.Forms.TextBox
    Private WithEvents groupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents groupBox5 As System.Windows.Forms.GroupBox
    Private WithEvents groupBox7 As System.Windows.Forms.GroupBox
    Private WithEvents comboBox_format As System.Windows.Forms.ComboBox
    Private WithEvents pictureBox2 As System.Windows.Forms.PictureBox
    Private WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents button_stop As System.Windows.Forms.Button
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents button_start As System.Windows.Forms.Button
    Private WithEvents groupBox6 As System.Windows.Forms.GroupBox
    Private WithEvents radioButton_callback As System.Windows.Forms.RadioButton
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents textBox_C0 As System.Windows.Forms.TextBox
    Private WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents textBox_C1 As System.Windows.Forms.TextBox
    Private WithEvents pictureBox3 As System.Windows.Forms.PictureBox
    Private WithEvents pictureBox4 As System.Windows.Forms.PictureBox

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RichTextBox_Display = New System.Windows.Forms.RichTextBox
        Me.groupBox_LIN_Mode = New System.Windows.Forms.GroupBox
        Me.radioButton_Display_All = New System.Windows.Forms.RadioButton
        Me.radioButton_LIN_Transmit = New System.Windows.Forms.RadioButton
        Me.radioButton_LIN_Listen = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TextBox_Baud = New System.Windows.Forms.TextBox
        Me.Button_Set_Baud = New System.Windows.Forms.Button
        Me.Button_Get_Baud = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TextBox_Timeout = New System.Windows.Forms.TextBox
        Me.Button_Set_Timeout = New System.Windows.Forms.Button
        Me.Button_Get_Timeout = New System.Windows.Forms.Button
        Me.Button_Timeout_Mode = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TextBox_Master_ID = New System.Windows.Forms.TextBox
        Me.Button_Send = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.groupBox_LIN_Mode.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'RichTextBox_Display
        '
        Me.RichTextBox_Display.Location = New System.Drawing.Point(51, 307)
        Me.RichTextBox_Display.Name = "RichTextBox_Display"
        Me.RichTextBox_Display.Size = New System.Drawing.Size(274, 109)
        Me.RichTextBox_Display.TabIndex = 5
        Me.RichTextBox_Display.Text = ""
        '
        'groupBox_LIN_Mode
        '
        Me.groupBox_LIN_Mode.Controls.Add(Me.radioButton_Display_All)
        Me.groupBox_LIN_Mode.Controls.Add(Me.radioButton_LIN_Transmit)
        Me.groupBox_LIN_Mode.Controls.Add(Me.radioButton_LIN_Listen)
        Me.groupBox_LIN_Mode.Location = New System.Drawing.Point(51, 12)
        Me.groupBox_LIN_Mode.Name = "groupBox_LIN_Mode"
        Me.groupBox_LIN_Mode.Size = New System.Drawing.Size(274, 52)
        Me.groupBox_LIN_Mode.TabIndex = 23
        Me.groupBox_LIN_Mode.TabStop = False
        Me.groupBox_LIN_Mode.Text = "Mode"
        '
        'radioButton_Display_All
        '
        Me.radioButton_Display_All.AutoSize = True
        Me.radioButton_Display_All.Location = New System.Drawing.Point(140, 20)
        Me.radioButton_Display_All.Name = "radioButton_Display_All"
        Me.radioButton_Display_All.Size = New System.Drawing.Size(130, 17)
        Me.radioButton_Display_All.TabIndex = 24
        Me.radioButton_Display_All.TabStop = True
        Me.radioButton_Display_All.Text = "Display All OnReceive"
        Me.radioButton_Display_All.UseVisualStyleBackColor = True
        '
        'radioButton_LIN_Transmit
        '
        Me.radioButton_LIN_Transmit.AutoSize = True
        Me.radioButton_LIN_Transmit.Location = New System.Drawing.Point(65, 20)
        Me.radioButton_LIN_Transmit.Name = "radioButton_LIN_Transmit"
        Me.radioButton_LIN_Transmit.Size = New System.Drawing.Size(65, 17)
        Me.radioButton_LIN_Transmit.TabIndex = 23
        Me.radioButton_LIN_Transmit.TabStop = True
        Me.radioButton_LIN_Transmit.Text = "Transmit"
        Me.radioButton_LIN_Transmit.UseVisualStyleBackColor = True
        '
        'radioButton_LIN_Listen
        '
        Me.radioButton_LIN_Listen.AutoSize = True
        Me.radioButton_LIN_Listen.Location = New System.Drawing.Point(6, 20)
        Me.radioButton_LIN_Listen.Name = "radioButton_LIN_Listen"
        Me.radioButton_LIN_Listen.Size = New System.Drawing.Size(53, 17)
        Me.radioButton_LIN_Listen.TabIndex = 22
        Me.radioButton_LIN_Listen.TabStop = True
        Me.radioButton_LIN_Listen.Text = "Listen"
        Me.radioButton_LIN_Listen.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBox_Baud)
        Me.GroupBox4.Controls.Add(Me.Button_Set_Baud)
        Me.GroupBox4.Controls.Add(Me.Button_Get_Baud)
        Me.GroupBox4.Location = New System.Drawing.Point(88, 76)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(200, 57)
        Me.GroupBox4.TabIndex = 24
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Baud Rate"
        '
        'TextBox_Baud
        '
        Me.TextBox_Baud.Location = New System.Drawing.Point(86, 22)
        Me.TextBox_Baud.Name = "TextBox_Baud"
        Me.TextBox_Baud.Size = New System.Drawing.Size(42, 20)
        Me.TextBox_Baud.TabIndex = 3
        '
        'Button_Set_Baud
        '
        Me.Button_Set_Baud.Location = New System.Drawing.Point(131, 21)
        Me.Button_Set_Baud.Name = "Button_Set_Baud"
        Me.Button_Set_Baud.Size = New System.Drawing.Size(54, 23)
        Me.Button_Set_Baud.TabIndex = 7
        Me.Button_Set_Baud.Text = "Set"
        Me.Button_Set_Baud.UseVisualStyleBackColor = True
        '
        'Button_Get_Baud
        '
        Me.Button_Get_Baud.Location = New System.Drawing.Point(11, 21)
        Me.Button_Get_Baud.Name = "Button_Get_Baud"
        Me.Button_Get_Baud.Size = New System.Drawing.Size(54, 23)
        Me.Button_Get_Baud.TabIndex = 6
        Me.Button_Get_Baud.Text = "Get"
        Me.Button_Get_Baud.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button_Timeout_Mode)
        Me.GroupBox1.Controls.Add(Me.TextBox_Timeout)
        Me.GroupBox1.Controls.Add(Me.Button_Set_Timeout)
        Me.GroupBox1.Controls.Add(Me.Button_Get_Timeout)
        Me.GroupBox1.Location = New System.Drawing.Point(88, 143)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 81)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "OnReceive Timeout"
        '
        'TextBox_Timeout
        '
        Me.TextBox_Timeout.Location = New System.Drawing.Point(86, 22)
        Me.TextBox_Timeout.Name = "TextBox_Timeout"
        Me.TextBox_Timeout.Size = New System.Drawing.Size(42, 20)
        Me.TextBox_Timeout.TabIndex = 3
        '
        'Button_Set_Timeout
        '
        Me.Button_Set_Timeout.Location = New System.Drawing.Point(131, 21)
        Me.Button_Set_Timeout.Name = "Button_Set_Timeout"
        Me.Button_Set_Timeout.Size = New System.Drawing.Size(54, 23)
        Me.Button_Set_Timeout.TabIndex = 7
        Me.Button_Set_Timeout.Text = "Set"
        Me.Button_Set_Timeout.UseVisualStyleBackColor = True
        '
        'Button_Get_Timeout
        '
        Me.Button_Get_Timeout.Location = New System.Drawing.Point(11, 21)
        Me.Button_Get_Timeout.Name = "Button_Get_Timeout"
        Me.Button_Get_Timeout.Size = New System.Drawing.Size(54, 23)
        Me.Button_Get_Timeout.TabIndex = 6
        Me.Button_Get_Timeout.Text = "Get"
        Me.Button_Get_Timeout.UseVisualStyleBackColor = True
        '
        'Button_Timeout_Mode
        '
        Me.Button_Timeout_Mode.Location = New System.Drawing.Point(11, 50)
        Me.Button_Timeout_Mode.Name = "Button_Timeout_Mode"
        Me.Button_Timeout_Mode.Size = New System.Drawing.Size(54, 23)
        Me.Button_Timeout_Mode.TabIndex = 8
        Me.Button_Timeout_Mode.Text = "Mode"
        Me.Button_Timeout_Mode.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TextBox_Master_ID)
        Me.GroupBox2.Controls.Add(Me.Button_Send)
        Me.GroupBox2.Location = New System.Drawing.Point(88, 234)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 57)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Transmit"
        '
        'TextBox_Master_ID
        '
        Me.TextBox_Master_ID.Location = New System.Drawing.Point(86, 21)
        Me.TextBox_Master_ID.Name = "TextBox_Master_ID"
        Me.TextBox_Master_ID.Size = New System.Drawing.Size(42, 20)
        Me.TextBox_Master_ID.TabIndex = 3
        '
        'Button_Send
        '
        Me.Button_Send.Location = New System.Drawing.Point(131, 20)
        Me.Button_Send.Name = "Button_Send"
        Me.Button_Send.Size = New System.Drawing.Size(54, 23)
        Me.Button_Send.TabIndex = 7
        Me.Button_Send.Text = "Send"
        Me.Button_Send.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Master ID"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(377, 432)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.groupBox_LIN_Mode)
        Me.Controls.Add(Me.RichTextBox_Display)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.groupBox_LIN_Mode.ResumeLayout(False)
        Me.groupBox_LIN_Mode.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RichTextBox_Display As System.Windows.Forms.RichTextBox
    Private WithEvents groupBox_LIN_Mode As System.Windows.Forms.GroupBox
    Private WithEvents radioButton_Display_All As System.Windows.Forms.RadioButton
    Private WithEvents radioButton_LIN_Transmit As System.Windows.Forms.RadioButton
    Private WithEvents radioButton_LIN_Listen As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_Baud As System.Windows.Forms.TextBox
    Friend WithEvents Button_Set_Baud As System.Windows.Forms.Button
    Friend WithEvents Button_Get_Baud As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_Timeout As System.Windows.Forms.TextBox
    Friend WithEvents Button_Set_Timeout As System.Windows.Forms.Button
    Friend WithEvents Button_Get_Timeout As System.Windows.Forms.Button
    Friend WithEvents Button_Timeout_Mode As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_Master_ID As System.Windows.Forms.TextBox
    Friend WithEvents Button_Send As System.Windows.Forms.Button

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DotnetTermControl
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
        Me.components = New System.ComponentModel.Container()
        Me.CommPortComboBox = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PortOpenCloseButton = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Terminal = New System.Windows.Forms.Button()
        Me.BitRateComboBox = New System.Windows.Forms.ComboBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.btnWE0 = New System.Windows.Forms.Button()
        Me.tbNewNumber = New System.Windows.Forms.TextBox()
        Me.btnRE0 = New System.Windows.Forms.Button()
        Me.cbWantNewLine = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CommPortComboBox
        '
        Me.CommPortComboBox.FormattingEnabled = True
        Me.CommPortComboBox.Location = New System.Drawing.Point(55, 12)
        Me.CommPortComboBox.Name = "CommPortComboBox"
        Me.CommPortComboBox.Size = New System.Drawing.Size(84, 21)
        Me.CommPortComboBox.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "PORT"
        '
        'PortOpenCloseButton
        '
        Me.PortOpenCloseButton.Location = New System.Drawing.Point(235, 10)
        Me.PortOpenCloseButton.Name = "PortOpenCloseButton"
        Me.PortOpenCloseButton.Size = New System.Drawing.Size(75, 23)
        Me.PortOpenCloseButton.TabIndex = 3
        Me.PortOpenCloseButton.Text = "Open"
        Me.PortOpenCloseButton.UseVisualStyleBackColor = True
        '
        'Terminal
        '
        Me.Terminal.Location = New System.Drawing.Point(235, 39)
        Me.Terminal.Name = "Terminal"
        Me.Terminal.Size = New System.Drawing.Size(75, 23)
        Me.Terminal.TabIndex = 51
        Me.Terminal.Text = "Terminal"
        Me.Terminal.UseVisualStyleBackColor = True
        '
        'BitRateComboBox
        '
        Me.BitRateComboBox.FormattingEnabled = True
        Me.BitRateComboBox.Items.AddRange(New Object() {"9600", "19200", "56000", "115200"})
        Me.BitRateComboBox.Location = New System.Drawing.Point(145, 12)
        Me.BitRateComboBox.Name = "BitRateComboBox"
        Me.BitRateComboBox.Size = New System.Drawing.Size(84, 21)
        Me.BitRateComboBox.TabIndex = 63
        Me.BitRateComboBox.Text = "9600"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton1.TabIndex = 65
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "None"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 39)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(214, 120)
        Me.GroupBox1.TabIndex = 66
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Handshaking"
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(6, 88)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(140, 17)
        Me.RadioButton4.TabIndex = 68
        Me.RadioButton4.Text = "XON/XOFF + RTS/CTS"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(6, 65)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(80, 17)
        Me.RadioButton3.TabIndex = 67
        Me.RadioButton3.Text = "XON/XOFF"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(6, 42)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(73, 17)
        Me.RadioButton2.TabIndex = 66
        Me.RadioButton2.Text = "RTS/CTS"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'btnWE0
        '
        Me.btnWE0.Location = New System.Drawing.Point(12, 165)
        Me.btnWE0.Name = "btnWE0"
        Me.btnWE0.Size = New System.Drawing.Size(115, 23)
        Me.btnWE0.TabIndex = 67
        Me.btnWE0.Text = "Write Board Address"
        Me.btnWE0.UseVisualStyleBackColor = True
        '
        'tbNewNumber
        '
        Me.tbNewNumber.Location = New System.Drawing.Point(133, 167)
        Me.tbNewNumber.Name = "tbNewNumber"
        Me.tbNewNumber.Size = New System.Drawing.Size(68, 20)
        Me.tbNewNumber.TabIndex = 68
        '
        'btnRE0
        '
        Me.btnRE0.Location = New System.Drawing.Point(12, 197)
        Me.btnRE0.Name = "btnRE0"
        Me.btnRE0.Size = New System.Drawing.Size(115, 23)
        Me.btnRE0.TabIndex = 69
        Me.btnRE0.Text = "Read Board Address"
        Me.btnRE0.UseVisualStyleBackColor = True
        '
        'cbWantNewLine
        '
        Me.cbWantNewLine.AutoSize = True
        Me.cbWantNewLine.Location = New System.Drawing.Point(12, 226)
        Me.cbWantNewLine.Name = "cbWantNewLine"
        Me.cbWantNewLine.Size = New System.Drawing.Size(129, 17)
        Me.cbWantNewLine.TabIndex = 71
        Me.cbWantNewLine.Text = "Send NewLine (0x0A)"
        Me.cbWantNewLine.UseVisualStyleBackColor = True
        Me.cbWantNewLine.Visible = False
        '
        'DotnetTermControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 256)
        Me.Controls.Add(Me.cbWantNewLine)
        Me.Controls.Add(Me.btnRE0)
        Me.Controls.Add(Me.tbNewNumber)
        Me.Controls.Add(Me.btnWE0)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BitRateComboBox)
        Me.Controls.Add(Me.Terminal)
        Me.Controls.Add(Me.PortOpenCloseButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CommPortComboBox)
        Me.Name = "DotnetTermControl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ALTAVO Term"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CommPortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PortOpenCloseButton As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Terminal As System.Windows.Forms.Button
    Friend WithEvents BitRateComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents btnWE0 As System.Windows.Forms.Button
    Friend WithEvents tbNewNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnRE0 As System.Windows.Forms.Button
    Friend WithEvents cbWantNewLine As System.Windows.Forms.CheckBox

End Class

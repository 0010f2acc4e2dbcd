<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class serial_terminal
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
        Me.CopyOutput = New System.Windows.Forms.Button()
        Me.ClearTermButton = New System.Windows.Forms.Button()
        Me.TerminalBox = New System.Windows.Forms.TextBox()
        Me.TerminalCommand = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'CopyOutput
        '
        Me.CopyOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CopyOutput.Location = New System.Drawing.Point(258, 219)
        Me.CopyOutput.Name = "CopyOutput"
        Me.CopyOutput.Size = New System.Drawing.Size(75, 23)
        Me.CopyOutput.TabIndex = 34
        Me.CopyOutput.Text = "Copy"
        Me.CopyOutput.UseVisualStyleBackColor = True
        '
        'ClearTermButton
        '
        Me.ClearTermButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClearTermButton.Location = New System.Drawing.Point(177, 219)
        Me.ClearTermButton.Name = "ClearTermButton"
        Me.ClearTermButton.Size = New System.Drawing.Size(75, 23)
        Me.ClearTermButton.TabIndex = 33
        Me.ClearTermButton.Text = "Clear"
        Me.ClearTermButton.UseVisualStyleBackColor = True
        '
        'TerminalBox
        '
        Me.TerminalBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TerminalBox.Location = New System.Drawing.Point(12, 12)
        Me.TerminalBox.Multiline = True
        Me.TerminalBox.Name = "TerminalBox"
        Me.TerminalBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TerminalBox.Size = New System.Drawing.Size(321, 201)
        Me.TerminalBox.TabIndex = 32
        '
        'TerminalCommand
        '
        Me.TerminalCommand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TerminalCommand.Location = New System.Drawing.Point(12, 219)
        Me.TerminalCommand.Name = "TerminalCommand"
        Me.TerminalCommand.Size = New System.Drawing.Size(159, 20)
        Me.TerminalCommand.TabIndex = 31
        '
        'serial_terminal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(346, 251)
        Me.Controls.Add(Me.CopyOutput)
        Me.Controls.Add(Me.ClearTermButton)
        Me.Controls.Add(Me.TerminalBox)
        Me.Controls.Add(Me.TerminalCommand)
        Me.Name = "serial_terminal"
        Me.Text = "serial_terminal"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CopyOutput As System.Windows.Forms.Button
    Friend WithEvents ClearTermButton As System.Windows.Forms.Button
    Friend WithEvents TerminalBox As System.Windows.Forms.TextBox
    Friend WithEvents TerminalCommand As System.Windows.Forms.TextBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Donate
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
        Me.Label_Text = New System.Windows.Forms.Label()
        Me.Button_Donate = New System.Windows.Forms.Button()
        Me.Label_Email = New System.Windows.Forms.Label()
        Me.TextBox_Email = New System.Windows.Forms.TextBox()
        Me.Button_Verify = New System.Windows.Forms.Button()
        Me.Label_Result = New System.Windows.Forms.Label()
        Me.Button_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label_Text
        '
        Me.Label_Text.Location = New System.Drawing.Point(8, 7)
        Me.Label_Text.Name = "Label_Text"
        Me.Label_Text.Size = New System.Drawing.Size(255, 40)
        Me.Label_Text.TabIndex = 0
        Me.Label_Text.Text = "This program is free. If you like it, please make a donation to support its development."
        '
        'Button_Donate
        '
        Me.Button_Donate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Donate.Location = New System.Drawing.Point(8, 52)
        Me.Button_Donate.Name = "Button_Donate"
        Me.Button_Donate.Size = New System.Drawing.Size(313, 23)
        Me.Button_Donate.TabIndex = 1
        Me.Button_Donate.Text = "Donate"
        Me.Button_Donate.UseVisualStyleBackColor = True
        '
        'Label_Email
        '
        Me.Label_Email.AutoSize = True
        Me.Label_Email.Location = New System.Drawing.Point(8, 88)
        Me.Label_Email.Name = "Label_Email"
        Me.Label_Email.Size = New System.Drawing.Size(73, 13)
        Me.Label_Email.TabIndex = 2
        Me.Label_Email.Text = "Donor e-mail:"
        '
        'TextBox_Email
        '
        Me.TextBox_Email.Location = New System.Drawing.Point(87, 85)
        Me.TextBox_Email.Name = "TextBox_Email"
        Me.TextBox_Email.Size = New System.Drawing.Size(176, 20)
        Me.TextBox_Email.TabIndex = 3
        '
        'Button_Verify
        '
        Me.Button_Verify.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Verify.Location = New System.Drawing.Point(269, 83)
        Me.Button_Verify.Name = "Button_Verify"
        Me.Button_Verify.Size = New System.Drawing.Size(52, 23)
        Me.Button_Verify.TabIndex = 4
        Me.Button_Verify.Text = "Verify"
        Me.Button_Verify.UseVisualStyleBackColor = True
        '
        'Label_Result
        '
        Me.Label_Result.Location = New System.Drawing.Point(8, 112)
        Me.Label_Result.Name = "Label_Result"
        Me.Label_Result.Size = New System.Drawing.Size(313, 16)
        Me.Label_Result.TabIndex = 5
        '
        'Button_Close
        '
        Me.Button_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Close.Location = New System.Drawing.Point(269, 7)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(52, 23)
        Me.Button_Close.TabIndex = 6
        Me.Button_Close.Text = "Close"
        Me.Button_Close.UseVisualStyleBackColor = True
        '
        'Form_Donate
        '
        Me.AcceptButton = Me.Button_Verify
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(327, 134)
        Me.Controls.Add(Me.Button_Close)
        Me.Controls.Add(Me.Label_Result)
        Me.Controls.Add(Me.Button_Verify)
        Me.Controls.Add(Me.TextBox_Email)
        Me.Controls.Add(Me.Label_Email)
        Me.Controls.Add(Me.Button_Donate)
        Me.Controls.Add(Me.Label_Text)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_Donate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Donate"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label_Text As System.Windows.Forms.Label
    Friend WithEvents Button_Donate As System.Windows.Forms.Button
    Friend WithEvents Label_Email As System.Windows.Forms.Label
    Friend WithEvents TextBox_Email As System.Windows.Forms.TextBox
    Friend WithEvents Button_Verify As System.Windows.Forms.Button
    Friend WithEvents Label_Result As System.Windows.Forms.Label
    Friend WithEvents Button_Close As System.Windows.Forms.Button
End Class

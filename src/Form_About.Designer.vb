<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_About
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
        Me.Label_Name = New System.Windows.Forms.Label()
        Me.Label_Copyright = New System.Windows.Forms.Label()
        Me.LinkLabel_Site = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel_Icons = New System.Windows.Forms.LinkLabel()
        Me.Button_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label_Name
        '
        Me.Label_Name.AutoSize = True
        Me.Label_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label_Name.Location = New System.Drawing.Point(8, 10)
        Me.Label_Name.Name = "Label_Name"
        Me.Label_Name.Size = New System.Drawing.Size(100, 16)
        Me.Label_Name.TabIndex = 0
        Me.Label_Name.Text = "Name"
        '
        'Label_Copyright
        '
        Me.Label_Copyright.AutoSize = True
        Me.Label_Copyright.Location = New System.Drawing.Point(8, 35)
        Me.Label_Copyright.Name = "Label_Copyright"
        Me.Label_Copyright.Size = New System.Drawing.Size(51, 13)
        Me.Label_Copyright.TabIndex = 1
        Me.Label_Copyright.Text = "Copyright"
        '
        'LinkLabel_Site
        '
        Me.LinkLabel_Site.AutoSize = True
        Me.LinkLabel_Site.Location = New System.Drawing.Point(8, 55)
        Me.LinkLabel_Site.Name = "LinkLabel_Site"
        Me.LinkLabel_Site.Size = New System.Drawing.Size(25, 13)
        Me.LinkLabel_Site.TabIndex = 2
        Me.LinkLabel_Site.TabStop = True
        Me.LinkLabel_Site.Text = "Site"
        '
        'LinkLabel_Icons
        '
        Me.LinkLabel_Icons.AutoSize = True
        Me.LinkLabel_Icons.Location = New System.Drawing.Point(8, 75)
        Me.LinkLabel_Icons.Name = "LinkLabel_Icons"
        Me.LinkLabel_Icons.Size = New System.Drawing.Size(33, 13)
        Me.LinkLabel_Icons.TabIndex = 3
        Me.LinkLabel_Icons.TabStop = True
        Me.LinkLabel_Icons.Text = "Icons"
        '
        'Button_Close
        '
        Me.Button_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Close.Location = New System.Drawing.Point(269, 7)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(52, 23)
        Me.Button_Close.TabIndex = 4
        Me.Button_Close.Text = "Close"
        Me.Button_Close.UseVisualStyleBackColor = True
        '
        'Form_About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(327, 98)
        Me.Controls.Add(Me.Button_Close)
        Me.Controls.Add(Me.LinkLabel_Icons)
        Me.Controls.Add(Me.LinkLabel_Site)
        Me.Controls.Add(Me.Label_Copyright)
        Me.Controls.Add(Me.Label_Name)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_About"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label_Name As System.Windows.Forms.Label
    Friend WithEvents Label_Copyright As System.Windows.Forms.Label
    Friend WithEvents LinkLabel_Site As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel_Icons As System.Windows.Forms.LinkLabel
    Friend WithEvents Button_Close As System.Windows.Forms.Button
End Class

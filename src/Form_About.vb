''' <summary>
''' About window: program name and version, copyright, a link to the site and the icon credits.
''' </summary>
Public Class Form_About

    ''' <summary>
    ''' Each label takes its text from shared values when the window loads, so nothing about the
    ''' program is fixed in the designer.
    ''' </summary>
    Private Sub Form_About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The title starts with a space, as Form_Donate's title does.
        Me.Text = " " & PRG_Name & " - About"
        Label_Name.Text = PRG_Name & " " & PRG_Version
        Label_Copyright.Text = PRG_Copyright
        LinkLabel_Site.Text = DAT_SiteURL
        LinkLabel_Icons.Text = DAT_Icons
    End Sub

    Private Sub LinkLabel_Site_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_Site.LinkClicked
        Try
            ' If the browser cannot be started, the error is swallowed and the click does nothing.
            Process.Start(DAT_SiteURL)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LinkLabel_Icons_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_Icons.LinkClicked
        Try
            ' The label shows DAT_Icons, but the click opens DAT_Icons_URL, a separate value.
            Process.Start(DAT_Icons_URL)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub
End Class

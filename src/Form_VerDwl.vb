''' <summary>
''' Update notice window whose download button works as a two-step switch, driven by
''' PRV_ZIP_Downloaded. showVerDwl fills the version labels and shows the window, and Load puts the
''' program name in the title. The first successful click saves the archive into DAT_Path. The
''' second click explains how to install, opens that folder and closes Form_LED, while a timer keeps
''' raising the window until then.
''' </summary>
Public Class Form_VerDwl

    ' False = DWL newVer page opened | True = DWL newVer Zip downloaded
    Dim PRV_ZIP_Downloaded As Boolean = False

    Private Sub Form_VerDwl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " " & PRG_Name & " - new version found!"
    End Sub

    Private Sub Button_Dwl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dwl.Click
        Button_Dwl.Enabled = False
        If PRV_ZIP_Downloaded Then
            ' ZIP Downloaded, open DIR
            Timer_TM.Enabled = False
            ' The file name is the text after the last slash, so a URL ending in /files/app.zip
            ' gives app.zip.
            MessageBox.Show("To install the new version simply unzip the file " & Mid(WEB_ZIP_URL, InStrRev(WEB_ZIP_URL, "/") + 1), PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Process.Start(DAT_Path)
            Form_LED.Close()
        Else
            Button_Dwl.Text = "Downloading..."
            ' A Nothing result counts as a failed download, so the original caption returns and
            ' the user can click again.
            If WEB_Download(WEB_ZIP_URL, DAT_Path, True, Nothing, True, False) IsNot Nothing Then
                PRV_ZIP_Downloaded = True
                Button_Dwl.Size = New System.Drawing.Point(313, 23)
                Button_Web.Visible = False
                Button_Dwl.Text = "Close program and open download folder"
                Label_NewVer.Text = "ZIP saved in the program directory"
            Else
                Button_Dwl.Text = "Download new version"
            End If
        End If
        Button_Dwl.Enabled = True
    End Sub

    Private Sub Button_Web_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Web.Click
        Try
            Process.Start(WEB_Site_URL)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub showVerDwl(ByVal my_NewVer As String)
        Label_CurVer.Text = "Installed version: " & PRG_Version
        Label_NewVer.Text = "New version available: " & my_NewVer
        Me.Show()
    End Sub

    ''' <summary>
    ''' The first tick comes after 1000 ms and later ones every 5000 ms; switching TopMost on and
    ''' back off raises the window without keeping it pinned above others.
    ''' </summary>
    Private Sub Timer_TM_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_TM.Tick
        Me.TopMost = True
        Application.DoEvents()
        Timer_TM.Interval = 5000
        Me.TopMost = False
    End Sub

    Private Sub Button_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub
End Class

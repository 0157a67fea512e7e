''' <summary>
''' Donation reminder. Donate opens the site; Verify hands the typed e-mail to Donate_Check, which
''' saves it as a donor only when the donate list holds its hash, and shows what came back.
''' </summary>
Public Class Form_Donate

    Private Sub Form_Donate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " " & PRG_Name & " - Donate!"
    End Sub

    Private Sub Button_Donate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Donate.Click
        Try
            Process.Start(DAT_SiteURL)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button_Verify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Verify.Click
        Button_Verify.Enabled = False
        Select Case Donate_Check(TextBox_Email.Text.Trim)
            Case "D" : Label_Result.Text = "Thank you for your donation! No more reminders."
            Case "B" : Label_Result.Text = "This e-mail is blacklisted."
            Case "E" : Label_Result.Text = "Cannot read the donate list. Check your firewall / proxy."
            Case Else : Label_Result.Text = "This e-mail is not on the donate list."
        End Select
        Button_Verify.Enabled = True
    End Sub

    Private Sub Button_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub
End Class

''' <summary>
''' Decides whether to show the donation reminder. Donate_Check(Boolean) shows Form_Donate unless
''' Donate_Verify confirms a donor, and in weekly mode only once the stored lastLaunched day is over
''' 7 days old. Donate_Verify hashes the saved e-mail with MD5 and passes it to
''' Donate_Check(String), which searches an online text list for that hash.
''' </summary>
Module Module_Donate

    Private PRV_DonateList As String = "https://docs.google.com/document/d/DOCUMENT_ID_PLACEHOLDER/export?format=txt"

    ''' <summary>
    ''' Returns False only when the check throws; then today is stored and the reminder is shown
    ''' unless the donor check succeeds.
    ''' </summary>
    Public Function Donate_Check(Optional ByVal my_Week As Boolean = False) As Boolean
        Try
            If Not Donate_Verify() Then
                Dim lastLaunched As String = Config_Read("lastLaunched", "")
                Dim myDateStr As String = Now.Year & "-" & Right("0" & Now.Month, 2) & "-" & Right("0" & Now.Day, 2)
                If lastLaunched = "" Then lastLaunched = myDateStr : Config_Save("lastLaunched", myDateStr, "", False)
                Dim lastLaunchedElem As String() = lastLaunched.Split("-"c)
                Dim lastLaunchedFound As New Date(CInt(lastLaunchedElem(0)), CInt(lastLaunchedElem(1)), CInt(lastLaunchedElem(2)))
                ' The reminder shows when my_Week is False, after more than 7 days, or when the
                ' stored day lies in the future, so a clock set back restarts the count.
                If (my_Week And Now > lastLaunchedFound.AddDays(7)) Or (Not my_Week) Or (lastLaunchedFound > Now) Then
                    Config_Save("lastLaunched", myDateStr, "", False)
                    Form_Donate.Show()
                End If
            End If
            Return True
        Catch ex As Exception
            Try
                Config_Save("lastLaunched", Now.Year & "-" & Right("0" & Now.Month, 2) & "-" & Right("0" & Now.Day, 2), "", False)
                If Not Donate_Verify() Then Form_Donate.Show()
            Catch ex2 As Exception
            End Try
            Return False
        End Try
    End Function

    Public Function Donate_Verify() As Boolean
        Dim objm5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim my_Email As String, my_Code As String
        my_Email = Config_Read("Donate_Email", "") : my_Code = Config_Read("Donate_Code", "")
        If my_Email = "" Or my_Code = "" Then Return False
        ' When the saved code equals the Base64 MD5 of the e-mail, an unreachable list (E) still
        ' counts as a donor; otherwise only a list match (D) does.
        If my_Code = Convert.ToBase64String(objm5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(my_Email))) Then
            Dim cCheck As String = Donate_Check(my_Email)
            If cCheck = "E" Or cCheck = "D" Then Return True Else Return False
        Else
            If Donate_Check(my_Email) = "D" Then Return True Else Return False
        End If
    End Function

    ''' <summary>
    ''' Returns E when the page is empty or lacks either marker, B when the hash appears after
    ''' #Donate_Blacklist, D when it appears elsewhere, and an empty string otherwise.
    ''' </summary>
    Public Function Donate_Check(ByVal my_Email As String) As String
        Dim objm5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim WEB_NS As String, PAGE_CONTENT As String = ""
        Dim PAGE_BlackLIST As String
        WEB_NS = Convert.ToBase64String(objm5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(my_Email)))
        If Config_Read("DEBUG", "") = "Y" Then PAGE_CONTENT = WEB_Get("http://localhost/test/donate.txt", False) Else PAGE_CONTENT = WEB_Get(PRV_DonateList, False)
        PAGE_BlackLIST = ""
        If PAGE_CONTENT Is Nothing Then Return "E"
        If PAGE_CONTENT = "" Then Return "E"
        If InStr(PAGE_CONTENT, "#Donate_List") = 0 Or _
            InStr(PAGE_CONTENT, "#Donate_Blacklist") = 0 Then Return "E"
        ' Everything from the blacklist marker to the end counts as blacklist, so a hash listed
        ' there clears the saved code even though it is also in the page.
        PAGE_BlackLIST = Mid(PAGE_CONTENT, InStr(PAGE_CONTENT, "#Donate_Blacklist"))
        If InStr(PAGE_BlackLIST, WEB_NS) > 0 Then
            Config_Save("Donate_Code", "", "", False)
            Return "B"
        End If
        If InStr(PAGE_CONTENT, WEB_NS) > 0 Then
            Config_Save("Donate_Email", my_Email, "", False) : Config_Save("Donate_Code", WEB_NS, "", False)
            Return "D"
        End If
        Return ""
    End Function

End Module

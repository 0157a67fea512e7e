''' <summary>
''' Checks the update, executable-hash, donation and About paths against lists served by the base
''' class's local listener. Fresh with DEBUG=Y points the lists at that listener, Files supplies
''' mps.txt, donate.txt and new.zip, and Serve starts answering. Message boxes are read from Texts,
''' which the base fills and closes as they open. List builds an update list in its tagged-line
''' layout. Hash gives the Base64 MD5 of an e-mail's UTF-8 bytes, the form used by the donate list
''' and by the saved Donate_Code.
''' </summary>
Public Class UpdateTests
    Inherits UI

    ' An update list as mps.txt holds it, for the given version, with the given MD5 entry.
    Private Function List(ByVal my_Version As String, Optional ByVal my_MD5 As String = "") As String
        ' Entries are key:value pairs between # marks. The download entry points new.zip at the
        ' test listener, and the MD5 entries follow the #MD5_LIST line.
        Return "#fsp.url:http://localhost/#" & vbCrLf & "#freehddled.url:http://localhost/test/new.zip#" & vbCrLf &
               "#freehddled.ver:" & my_Version & "#" & vbCrLf & "#MD5_LIST" & vbCrLf & my_MD5
    End Function

    Private Function Hash(ByVal my_Email As String) As String
        Return Convert.ToBase64String(Security.Cryptography.MD5.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(my_Email)))
    End Function

    <Fact>
    Sub CheckForUpdates_SameVersion_SaysLatest()
        Fresh("DEBUG=Y")
        Files("mps.txt") = List(PRG_Version)
        Serve()
        Dim f = StartLED()
        f.ToolStripMenuItem_CKUPD.PerformClick()
        Assert.Equal("Checking for new versions...", f.HDDLED.BalloonTipTitle)
        Assert.Equal({"You have the latest version!"}, Texts)
    End Sub

    <Fact>
    Sub StartupCheck_NewerVersion_OpensUpdateWindowThatSavesTheZip()
        ' checkUpdate=Y comes before the checkUpdate=N that Fresh appends, and a read takes the
        ' first match, so the start-up check runs.
        Fresh("DEBUG=Y", "checkUpdate=Y")
        Files("mps.txt") = List("9.9")
        Files("new.zip") = "zip data"
        Serve()
        File.Delete(DAT_Path & "new.zip")
        Dim f = StartLED()
        Dim w = Global.Free_HDD_Led.My.MyProject.Forms.Form_VerDwl
        Assert.True(w.Visible)
        Assert.Equal("Installed version: 0.5b", w.Label_CurVer.Text)
        Assert.Equal("New version available: 9.9", w.Label_NewVer.Text)
        ' Download saves the zip under DAT_Path, and the button turns into the
        ' close-and-open-folder action.
        w.Button_Dwl.PerformClick()
        Assert.Equal("zip data", File.ReadAllText(DAT_Path & "new.zip"))
        Assert.Equal("Close program and open download folder", w.Button_Dwl.Text)
        Assert.Empty(Texts)
        ' The start-up item toggles the saved flag off.
        f.ToolStripMenuItem_CKStartup.PerformClick()
        Assert.Equal("N", Config_Read("checkUpdate"))
    End Sub

    <Fact>
    Sub CheckForUpdates_NoServer_ReturnsFalseAndLogs()
        Fresh("DEBUG=Y")
        ' Nothing serves the list here, so the check returns False and logs the web error.
        Assert.False(WEB_CheckUpdate(True, Nothing))
        Assert.Contains("ERROR [WEB_Get]", File.ReadAllText(DAT_LOG))
    End Sub

    <Fact>
    Sub ExecutableCheck_MatchingEntryIsSaved_OtherEntryWarns()
        Fresh("DEBUG=Y")
        ' The list's entry for the installed version holds the Base64 MD5 of the running
        ' executable, so it matches.
        Dim md5 = Convert.ToBase64String(Security.Cryptography.MD5.Create().ComputeHash(File.ReadAllBytes(Application.ExecutablePath)))
        Files("mps.txt") = List(PRG_Version, "#freehddled.md5_0.5b:" & md5 & "#")
        Serve()
        Dim f = StartLED()
        Assert.Equal(md5, Config_Read("MD5_EXE"))
        Assert.Empty(Texts)
        ' Once the saved hash is removed, an entry that doesn't match the executable gives one
        ' warning and leaves nothing saved.
        Config_Save("MD5_EXE", "", "", True)
        Files("mps.txt") = List(PRG_Version, "#freehddled.md5_0.5b:bm90IHRoaXMgZXhl#")
        f = Restart(f)
        Assert.StartsWith("Warning: the application executable has been modified.", Texts.Single())
        Assert.Equal("", Config_Read("MD5_EXE"))
    End Sub

    Private Function DonateShown() As Boolean
        Return Application.OpenForms.OfType(Of Form_Donate).Any(Function(x) x.Visible)
    End Function

    <Fact>
    Sub DonateReminder_AfterAWeekOrAFutureDay_NotForASavedDonor()
        ' Each pair is a day offset from today and whether the reminder shows: eight days ago and
        ' five days ahead show it and store today, and three days ago does not.
        For Each c In {({-8, True}), ({-3, False}), ({5, True})}
            Fresh("lastLaunched=" & Now.AddDays(CInt(c(0))).ToString("yyyy-MM-dd"))
            StartLED()
            Assert.Equal(CBool(c(1)), DonateShown())
            If CBool(c(1)) Then Assert.Equal(Now.ToString("yyyy-MM-dd"), Config_Read("lastLaunched"))
            ' The forms are closed between cases so that DonateShown sees only this start's
            ' window.
            CloseForms()
        Next
        ' a donor whose saved code is the e-mail's hash still counts while the list can't be read
        Fresh("DEBUG=Y", "lastLaunched=2000-01-01", "Donate_Email=donor@example.com", "Donate_Code=" & Hash("donor@example.com"))
        StartLED()
        Assert.False(DonateShown())
    End Sub

    <Fact>
    Sub DonateWindow_VerifySavesOnlyAListedEmail()
        Fresh("DEBUG=Y")
        ' The list holds a donor's hash under #Donate_List and a blocked hash under
        ' #Donate_Blacklist.
        Files("donate.txt") = String.Join(vbCrLf, "#Donate_List", Hash("donor@example.com"), "#Donate_Blacklist", Hash("bad@example.com"))
        Serve()
        Dim f = StartLED()
        f.ToolStripMenuItem_Donate.PerformClick()
        Dim d = Global.Free_HDD_Led.My.MyProject.Forms.Form_Donate
        Assert.True(d.Visible)
        d.TextBox_Email.Text = "someone@example.com"
        d.Button_Verify.PerformClick()
        Assert.Equal("This e-mail is not on the donate list.", d.Label_Result.Text)
        Assert.Equal("", Config_Read("Donate_Email"))
        d.TextBox_Email.Text = "donor@example.com"
        d.Button_Verify.PerformClick()
        Assert.Equal("Thank you for your donation! No more reminders.", d.Label_Result.Text)
        Assert.Equal("donor@example.com", Config_Read("Donate_Email"))
        ' Once saved, the donor passes the stored check as well.
        Assert.True(Donate_Verify())
        d.TextBox_Email.Text = "bad@example.com"
        d.Button_Verify.PerformClick()
        Assert.Equal("This e-mail is blacklisted.", d.Label_Result.Text)
        Assert.Equal("", Config_Read("Donate_Code"))
        ' With Files empty the listener answers 404, which the window reports as an unreadable
        ' list.
        Files.Clear()
        d.Button_Verify.PerformClick()
        Assert.Equal("Cannot read the donate list. Check your firewall / proxy.", d.Label_Result.Text)
    End Sub

    <Fact>
    Sub About_ShowsNameVersionAndLinks()
        Fresh()
        Dim f = StartLED()
        f.ToolStripMenuItem_About.PerformClick()
        Dim a = Global.Free_HDD_Led.My.MyProject.Forms.Form_About
        Assert.True(a.Visible)
        ' The name and the version are joined by a space.
        Assert.Equal("Free HDD LED 0.5b", a.Label_Name.Text)
        Assert.Equal(DAT_SiteURL, a.LinkLabel_Site.Text)
        Assert.Equal(DAT_Icons, a.LinkLabel_Icons.Text)
    End Sub
End Class

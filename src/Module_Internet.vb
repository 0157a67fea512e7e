Option Strict On
Option Explicit On
Option Compare Binary

Imports System
Imports System.IO
Imports System.Net
Imports System.Data
Imports System.Xml

Imports System.Security.Cryptography

Module Module_Internet

#Region "WEB - Settings"

    ''' <summary>
    ''' Holds the proxy settings exactly as entered; an empty ProxyAddress means requests go direct,
    ''' because WEB_Download and WEB_Get only call WEB_SetProxy when the address is not empty.
    ''' </summary>
    Public Structure STR_Proxy
        Dim ProxyAddress As String
        Dim ProxyUser As String
        Dim ProxyPassword As String
    End Structure

    ''' <summary>
    ''' Written only by WEB_InitProxy and read again on every request, so new settings take effect
    ''' on the next download without any other call.
    ''' </summary>
    Public WEB_Proxy_Config As STR_Proxy
    ''' <summary>
    ''' Replaced with a new WebProxy on every WEB_SetProxy call; it holds whichever proxy was
    ''' attached last.
    ''' </summary>
    Private WEB_Proxy As System.Net.WebProxy

    ''' <summary>
    ''' Timeout in seconds, used only by the file-download branch of WEB_Download, where it is
    ''' multiplied by 1000 (10 gives 10000 ms); the WebClient paths keep the client's default
    ''' timeout.
    ''' </summary>
    Public WEB_Timeout As Integer = 10
    ''' <summary>
    ''' Reset to False at the start of WEB_Download and WEB_Get and set to True in their Catch
    ''' blocks when the error text contains "404", so a caller that gets Nothing back can tell "not
    ''' found" from other failures.
    ''' </summary>
    Public WEB_Error_404 As Boolean = False

    ''' <summary>
    ''' Can be overwritten at run time by WEB_CheckUpdate with the address read from the update
    ''' text, and is the address shown and opened by the MD5 warning.
    ''' </summary>
    Public WEB_Site_URL As String = "http://www.site.example"
    ''' <summary>
    ''' Stays empty until WEB_CheckUpdate finds the zip key in the update text.
    ''' </summary>
    Public WEB_ZIP_URL As String = ""
    Public WEB_Site_Updates As String = "https://docs.google.com/document/d/DOCUMENT_ID/export?format=txt"
    Public WEB_Site_Stats As String = "http://www.site.example/googlestats.html"

    ''' <summary>
    ''' Takes the value WEB_Site_Updates has when the module initializes; assigning a new string to
    ''' WEB_Site_Updates later does not change this field.
    ''' </summary>
    Public WEB_MD5_URL As String = WEB_Site_Updates


#End Region

#Region "WEB - Proxy Settings"

    ''' <summary>
    ''' Only stores the settings; no connection is made and the address is not parsed as a Uri until
    ''' WEB_SetProxy runs for the next request.
    ''' </summary>
    Public Function WEB_InitProxy(ByVal my_ProxyURL As String, ByVal my_ProxyUser As String, ByVal my_ProxyPassword As String) As Boolean

        ' An empty address is stored as empty, which switches the proxy off for later requests.
        If my_ProxyURL <> "" Then
            If Left(my_ProxyURL, 7).ToUpper <> "HTTP://" Then my_ProxyURL = "http://" & my_ProxyURL
        End If

        WEB_Proxy_Config.ProxyAddress = my_ProxyURL
        WEB_Proxy_Config.ProxyUser = my_ProxyUser
        WEB_Proxy_Config.ProxyPassword = my_ProxyPassword

        ' Lets the message loop process pending UI events before returning.
        Application.DoEvents()

    End Function

    ''' <summary>
    ''' Builds a fresh WebProxy from WEB_Proxy_Config, adds credentials and attaches it to the
    ''' client; on False a message has already been shown, and the callers then return Nothing
    ''' without downloading.
    ''' </summary>
    Private Function WEB_SetProxy(ByRef my_WebClient As WebClient) As Boolean

        Try

            Try
                'Define the proxy to go through when downloading
                WEB_Proxy = New System.Net.WebProxy
                ' New Uri throws for a malformed address; the inner Catch turns that into a
                ' message with the firewall/proxy hint instead of the generic one below.
                WEB_Proxy.Address = New Uri(WEB_Proxy_Config.ProxyAddress)
            Catch ex As Exception
                MessageBox.Show("Error connecting to proxy [" & WEB_Proxy_Config.ProxyAddress & "]: " & ex.Message & vbCrLf & vbCrLf & "Check your firewall / proxy. If you are behind a proxy, configure it in the options window.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try

            ' Credentials are always attached from the stored user and password, even when those
            ' fields are empty.
            WEB_Proxy.Credentials = New System.Net.NetworkCredential(WEB_Proxy_Config.ProxyUser, WEB_Proxy_Config.ProxyPassword)
            my_WebClient.Proxy = WEB_Proxy
            Application.DoEvents()
            Return True

        Catch ex As Exception

            ' Any other failure while building or attaching the proxy is logged and shown, and the
            ' caller is told to abort.
            Update_LOG("ERROR [WEB_SetProxy.WebClient] [" & ex.Message & "]")
            MessageBox.Show("Error connecting to proxy [" & WEB_Proxy_Config.ProxyAddress & "]: " & ex.Message, PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same steps as the WebClient overload, but for a WebRequest, which WEB_Download uses when
    ''' saving to a file.
    ''' </summary>
    Private Function WEB_SetProxy(ByRef my_WebRequest As WebRequest) As Boolean

        Try

            Try
                'Define the proxy to go through when downloading
                WEB_Proxy = New System.Net.WebProxy
                WEB_Proxy.Address = New Uri(WEB_Proxy_Config.ProxyAddress)
            Catch ex As Exception
                MessageBox.Show("Error connecting to proxy [" & WEB_Proxy_Config.ProxyAddress & "]: " & ex.Message & vbCrLf & vbCrLf & "Check your firewall / proxy. If you are behind a proxy, configure it in the options window.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try

            WEB_Proxy.Credentials = New System.Net.NetworkCredential(WEB_Proxy_Config.ProxyUser, WEB_Proxy_Config.ProxyPassword)
            my_WebRequest.Proxy = WEB_Proxy
            Application.DoEvents()
            Return True

        Catch ex As Exception

            Update_LOG("ERROR [WEB_SetProxy.WebRequest] [" & ex.Message & "]")
            MessageBox.Show("Error connecting to proxy [" & WEB_Proxy_Config.ProxyAddress & "]: " & ex.Message, PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Works in two modes: with a save path it streams the response to that file through a
    ''' WebRequest and returns the one-byte array {0} as a success marker; without one it downloads
    ''' the whole body into memory through a WebClient and returns those bytes. Any failure is
    ''' logged, optionally shown to the user, and gives Nothing.
    ''' </summary>
    Function WEB_Download(ByVal my_URL As String, Optional ByVal my_SavePATH As String = "", Optional ByVal my_UseFilenameUrl As Boolean = False, Optional ByRef my_ProgressBar As ProgressBar = Nothing, Optional ByVal my_ShowError As Boolean = True, Optional ByVal my_StandardTimeout As Boolean = False) As Byte()

        Try

            Dim my_FILEBYTE() As Byte = Nothing
            ' A non-empty one-byte array, so the read loop's condition passes on its first test;
            ' it is also the value returned after a successful save to file.
            Dim my_BYTEBUFF() As Byte = New Byte() {0}

            Application.DoEvents()
            ' Cleared on every call so a 404 from an earlier download does not carry over into
            ' this one.
            WEB_Error_404 = False

            '*************************************************************************************
            '* IF A FILE PATH IS SPECIFIED:  DOWNLOAD THE FILE in 5 KB CHUNKS WITH A PROGRESSBAR *
            '*************************************************************************************

            If my_SavePATH <> "" Then
                'Determine if file path is a filename or a folder
                If my_UseFilenameUrl Then
                    ' In this mode the path is treated as a folder and the file name is the text
                    ' after the last "/" in the URL: folder "C:\Temp" and URL ending in
                    ' "/files/app.zip" give "C:\Temp\app.zip".
                    If Not my_SavePATH.EndsWith("\") Then my_SavePATH &= "\"
                    my_SavePATH &= my_URL.Substring(my_URL.LastIndexOf("/") + 1)
                End If

                ' The bar is reset to 0 and brought to the front before the request starts, so it
                ' is visible while the download runs.
                If Not my_ProgressBar Is Nothing Then
                    my_ProgressBar.Value = 0
                    my_ProgressBar.Visible = True
                    my_ProgressBar.BringToFront()
                End If

                Dim myReq As WebRequest = Nothing
                Dim myResp As WebResponse = Nothing

                'Retry a failed request once (useful in case of slow internet connections)
                Dim my_RETRY As Integer = 0
                ' The loop runs at most twice: the first failure leaves my_RETRY at 1 and loops
                ' again, while a second failure, or any failure when my_StandardTimeout is set, is
                ' rethrown to the outer Catch.
                While True

                    Try
                        my_RETRY += 1

                        myResp = Nothing
                        myReq = Nothing

                        'Create the request to a file and get the reply
                        myReq = System.Net.WebRequest.Create(my_URL)

                        If my_StandardTimeout Then
                            myReq.Timeout = 5000
                        Else
                            ' With the default WEB_Timeout of 10 the request waits up to 10000 ms;
                            ' my_StandardTimeout instead fixes it at 5000 ms.
                            myReq.Timeout = WEB_Timeout * 1000
                        End If

                        If WEB_Proxy_Config.ProxyAddress <> "" Then
                            ' The proxy is attached before GetResponse. If that fails, the method
                            ' returns Nothing straight away: WEB_SetProxy has already shown its
                            ' message, and the outer Catch is not reached.
                            If Not WEB_SetProxy(myReq) Then Return Nothing
                        End If

                        myResp = myReq.GetResponse()

                        'No error: exit from the while loop
                        Exit While

                    Catch ex As Exception

                        'Refresh
                        Application.DoEvents()

                        'Throw an exception after the second attempt:
                        'if MyStandardTimeout is specifed the error must be thrown immediately (for identifying proxy servers without throwing a timeout)
                        If my_RETRY > 1 Or my_StandardTimeout Then
                            ' The new exception keeps only the message text, which is enough for
                            ' the outer Catch, since its 404 detection looks only at ex.Message.
                            Throw New Exception(ex.Message)
                        End If

                    End Try

                End While

                ' ContentLength is -1 when the server sends no length. The percentage is then
                ' negative, setting the bar throws, and the inner Catch shows 100. A length of 0
                ' gives an infinite percentage, which is clamped to 100.
                Dim my_FILESIZE As Long = myResp.ContentLength
                Dim my_PROGRESS As Long = 0
                Dim my_PERC As Double = 0

                'Refresh
                Application.DoEvents()

                Dim myResponseStream As Stream = myResp.GetResponseStream()
                Dim myBinaryReader As New BinaryReader(myResponseStream)

                'Refresh
                Application.DoEvents()

                ' File.Create overwrites any existing file at this path.
                Dim mySaveFileStream As New BinaryWriter(File.Create(my_SavePATH))

                ' Seeds the loop condition with the non-empty placeholder so the first ReadBytes
                ' call happens.
                my_FILEBYTE = my_BYTEBUFF

                Try
                    'Read 5 KB chunks
                    While Not my_FILEBYTE.Length = 0
                        ' Reads up to 5000 bytes; the last chunk can be shorter and an empty array
                        ' marks the end of the stream. For a 12000-byte file, the first chunk
                        ' gives Floor(500000 / 12000) = 41%.
                        my_FILEBYTE = myBinaryReader.ReadBytes(5000)
                        If my_FILEBYTE.Length = 0 Then Exit While

                        'ProgressBar
                        If Not my_ProgressBar Is Nothing Then
                            Try
                                my_PROGRESS += my_FILEBYTE.Length
                                my_PERC = Math.Floor((my_PROGRESS * 100) / my_FILESIZE)
                                If my_PERC > 100 Then my_PERC = 100
                                my_ProgressBar.Value = CInt(my_PERC)
                            Catch ex As Exception
                                my_ProgressBar.Value = 100
                            End Try
                        End If

                        'Write
                        mySaveFileStream.Write(my_FILEBYTE)

                        'Refresh
                        Application.DoEvents()
                    End While
                Catch ex As Exception
                    'Close and remove the partial file, then report the error below
                    myResponseStream.Close()
                    ' Both streams are closed first so the file handle is released before
                    ' File.Delete removes the partial file. The bare Throw then hands the original
                    ' exception to the outer Catch, which logs it and returns Nothing.
                    mySaveFileStream.Close()
                    File.Delete(my_SavePATH)
                    Throw
                End Try

                ' Forced to 100 because a missing or wrong length can leave the bar below full
                ' when the stream ends.
                If Not my_ProgressBar Is Nothing Then
                    my_ProgressBar.Value = 100
                    Application.DoEvents()
                End If

                'Close
                myResponseStream.Close()
                mySaveFileStream.Close()

                ' On success the bar is hidden here; on failure the outer Catch hides it.
                If Not my_ProgressBar Is Nothing Then my_ProgressBar.Visible = False

                'Return a one-byte placeholder (the data has been saved to the file)
                Return my_BYTEBUFF

            End If

            '*************************************************************************************
            '* IF NO FILE PATH IS SPECIFIED: DOWNLOAD THE FILE INTO MEMORY AND RETURN A BYTE ARRAY *
            '*************************************************************************************

            '*************************************************************************************
            '* DOWNLOAD COMMAND
            '*************************************************************************************
            Dim myWC As New WebClient()

            ' The in-memory path uses a WebClient with no timeout change and no retry.
            If WEB_Proxy_Config.ProxyAddress <> "" Then
                If Not WEB_SetProxy(myWC) Then Return Nothing
            End If

            my_FILEBYTE = myWC.DownloadData(my_URL)

            Return my_FILEBYTE

        Catch ex As Exception

            'Hide error details on build
            Dim my_ERRMSG As String
            ' The API key is replaced by "<APIKEY>" in both the message and the URL, so neither
            ' the log nor the message box shows it.
            my_ERRMSG = Replace(ex.Message, PRG_APIKEY, "<APIKEY>")
            my_URL = Replace(my_URL, PRG_APIKEY, "<APIKEY>")

            Update_LOG("ERROR [WEB_Download] [" & my_ERRMSG & "]")

            ' A 404 is recognized only by text search, so any error whose message contains "404"
            ' sets the flag and gets the "not found" message.
            If InStr(ex.Message, "404") > 0 Then
                WEB_Error_404 = True

                If my_ShowError Then MessageBox.Show("Error [" & my_URL & "] not found (404)", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If my_ShowError Then MessageBox.Show("Error connecting to [" & my_URL & "] - error details:" & vbCrLf & vbCrLf & my_ERRMSG & vbCrLf & vbCrLf & "Check your firewall / proxy.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            ' Also covers failures in the file branch after the bar was made visible.
            If Not my_ProgressBar Is Nothing Then my_ProgressBar.Visible = False

            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Downloads the body with a WebClient, through the proxy if one is set, and decodes the bytes
    ''' as UTF-8. It returns Nothing on any failure, with the same masking, logging, 404 flag and
    ''' optional message as WEB_Download; an empty body gives an empty string, not Nothing.
    ''' </summary>
    Function WEB_Get(ByVal my_URL As String, Optional ByVal my_ShowError As Boolean = True) As String

        Try

            Dim my_FILESTR As String = Nothing
            Dim myWC As New WebClient()

            '*************************************************************************************
            '* DOWNLOAD COMMAND
            '*************************************************************************************

            Application.DoEvents()

            If WEB_Proxy_Config.ProxyAddress <> "" Then
                If Not WEB_SetProxy(myWC) Then Return Nothing
            End If

            ' The flag is cleared only after the proxy step, so if proxy setup fails it keeps its
            ' value from the previous call.
            WEB_Error_404 = False

            'Retrieve webserver data
            my_FILESTR = System.Text.Encoding.UTF8.GetString(myWC.DownloadData(my_URL))

            Return my_FILESTR

        Catch ex As Exception

            'Hide error details on build
            Dim my_ERRMSG As String
            my_ERRMSG = Replace(ex.Message, PRG_APIKEY, "<APIKEY>")
            my_URL = Replace(my_URL, PRG_APIKEY, "<APIKEY>")

            Update_LOG("ERROR [WEB_Get] [" & my_ERRMSG & "]")

            If InStr(ex.Message, "404") > 0 Then
                WEB_Error_404 = True

                If my_ShowError Then MessageBox.Show("Error [" & my_URL & "] not found (404)", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If my_ShowError Then MessageBox.Show("Error connecting to [" & my_URL & "] - error details:" & vbCrLf & vbCrLf & my_ERRMSG & vbCrLf & vbCrLf & "Check your firewall / proxy.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fetches text through WEB_Get and loads it as XML into a new DataSet. Nothing means the
    ''' download failed (reported by WEB_Get according to my_ShowError), the reply was empty, or
    ''' ReadXml threw; parse errors are only logged, never shown.
    ''' </summary>
    Function WEB_GetDS(ByVal my_URL As String, Optional ByVal my_ShowError As Boolean = True) As DataSet

        Try

            Dim my_DATAMEM As New DataSet
            Dim StringXML As String
            Dim XmlSR As XmlReader

            StringXML = WEB_Get(my_URL, my_ShowError)
            If StringXML Is Nothing Then
                Return Nothing
            End If

            ' Creating the reader does not read anything yet, so an empty string is harmless here
            ' and is caught by the check below before ReadXml.
            XmlSR = XmlReader.Create(New StringReader(StringXML))

            If StringXML <> "" Then

                my_DATAMEM.ReadXml(XmlSR)

                Return (my_DATAMEM)

            End If

            Return Nothing

        Catch ex As Exception

            Dim my_ERRMSG As String
            my_ERRMSG = Replace(ex.Message, PRG_APIKEY, "<APIKEY>")

            Update_LOG("ERROR [WEB_GetDS] [" & my_ERRMSG & "]")

            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Downloads the update text and reads "key value#" fields from it: site URL, zip URL and
    ''' version. It returns False only when no reply came back or an exception occurred, and True in
    ''' every other case, including text that has no version key.
    ''' </summary>
    Function WEB_CheckUpdate(Optional ByVal my_Silence As Boolean = False, Optional ByRef my_NotifyIcon As NotifyIcon = Nothing) As Boolean

        Try

            Dim DWNURL_TXT As String = ""
            Dim VERCK As String = ""

            Dim VEROUT As String = ""
            Dim URLOUT As String = ""
            Dim ZIPOUT As String = ""

            If Not my_NotifyIcon Is Nothing Then
                'Display the balloon tip
                my_NotifyIcon.BalloonTipTitle = "Checking for new versions..."
                my_NotifyIcon.BalloonTipIcon = ToolTipIcon.Info
                my_NotifyIcon.BalloonTipText = " "
                my_NotifyIcon.ShowBalloonTip(2000)
            End If

            'Debug enabled? - Switch between real and test channel
            If Config_Read("DEBUG", "") = "Y" Then
                DWNURL_TXT = "http://localhost/test/mps.txt"
            Else
                DWNURL_TXT = WEB_Site_Updates
            End If

            'Retrieve webserver data (check version and possible updates)
            VERCK = WEB_Get(DWNURL_TXT, False)

            ' Hiding and showing the tray icon again closes the balloon tip opened above, now that
            ' the download has finished.
            If Not my_NotifyIcon Is Nothing Then
                my_NotifyIcon.Visible = False
                my_NotifyIcon.Visible = True
            End If

            'Check if the server replied - no server error
            If VERCK Is Nothing Then
                Return False
            End If

            'Check if the server replied with version data - no corrupt / wrong data file
            If VERCK <> "" Then
                ' A value starts right after its key and ends before the next "#": for text
                ' "...KEYvalue#..." the result is "value". If no "#" follows, Left gets a length
                ' of -1 and throws, and the Catch below reports that the website cannot be
                ' contacted.
                If InStr(VERCK, PRG_KEY_SITEURL) > 0 Then

                    'Read website and update website address
                    URLOUT = Mid(VERCK, InStr(VERCK, PRG_KEY_SITEURL) + PRG_KEY_SITEURL.Length)
                    ' InStr is 1-based and returns the position of "#", so subtracting 1 keeps
                    ' only the characters before it.
                    URLOUT = Left(URLOUT, InStr(URLOUT, "#") - 1)
                    WEB_Site_URL = URLOUT

                End If

                If InStr(VERCK, PRG_KEY_ZIPURL) > 0 Then

                    ZIPOUT = Mid(VERCK, InStr(VERCK, PRG_KEY_ZIPURL) + PRG_KEY_ZIPURL.Length)
                    ZIPOUT = Left(ZIPOUT, InStr(ZIPOUT, "#") - 1)
                    WEB_ZIP_URL = ZIPOUT

                End If

                'Check for the version key in the file on the server
                If InStr(VERCK, PRG_KEY_Version) > 0 Then

                    VEROUT = Mid(VERCK, InStr(VERCK, PRG_KEY_Version) + PRG_KEY_Version.Length)
                    VEROUT = Left(VEROUT, InStr(VEROUT, "#") - 1)
                    ' Any text difference counts as an update, not only a higher version, so a
                    ' server value that is older than PRG_Version also opens the download form.
                    If VEROUT <> PRG_Version Then
                        'Update available!
                        Form_VerDwl.showVerDwl(VEROUT)

                        ' Both branches return True; my_Silence only suppresses the "latest
                        ' version" message here and the error message in the Catch.
                        Return True

                    Else
                        If Not my_Silence Then MessageBox.Show("You have the latest version!", PRG_Name, MessageBoxButtons.OK)
                        Return True

                    End If

                End If

            End If

            Application.DoEvents()
            Return True

        Catch ex As Exception

            If Not my_NotifyIcon Is Nothing Then
                my_NotifyIcon.Visible = False
                my_NotifyIcon.Visible = True
            End If

            If Not my_Silence Then MessageBox.Show("Cannot contact website. Check your firewall/proxy.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Update_LOG("ERROR [WEB_CheckUpdate] [" & ex.Message & "]")

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Hashes the running executable with MD5 and compares the Base64 result, first with the hash
    ''' cached in the config and then with the server's entry for the current version. It returns
    ''' False only when the server lists a hash for this version and it differs; every other
    ''' outcome, errors included, lets the program continue.
    ''' </summary>
    Function WEB_Verify_MD5_EXE() As Boolean

        Try

            Dim my_MD5 As New MD5CryptoServiceProvider
            ' Opened read-only; the stream is closed right after hashing, before any network call.
            Dim my_FILE As New FileStream(Application.ExecutablePath, FileMode.Open, FileAccess.Read)
            ' Base64 text lets the hash be compared directly with the config value and with the
            ' server text.
            Dim SavedHash As String = Convert.ToBase64String(my_MD5.ComputeHash(my_FILE))
            Dim readMD5 As String = ""
            Dim VERCK As String = ""
            Dim DWNURL_TXT As String = ""
            ' Lookup key for this version: PRG_KEY_MD5, then the version, then ":"; for version
            ' "1.2" the hash is the text after PRG_KEY_MD5 & "1.2:", up to the next "#".
            Dim VER_TEMP As String = PRG_KEY_MD5 & PRG_Version & ":"

            my_FILE.Close()

            '*************************************************************************************
            '* CHECK MD5 FROM THE EXE (used for all the other checks)
            '*************************************************************************************

            'Check revised value
            readMD5 = Config_Read("MD5_EXE", "")

            ' A matching cached hash skips the network. A cache that no longer matches, for
            ' example after the executable changes, falls through to the server check.
            If readMD5 <> "" Then
                If readMD5 = SavedHash Then
                    'MD5 ok
                    Return True
                End If
            End If

            'Debug enabled? - Switch between real and test channel
            If Config_Read("DEBUG", "") = "Y" Then
                DWNURL_TXT = "http://localhost/test/mps.txt"
            Else
                DWNURL_TXT = WEB_Site_Updates
            End If

            'Retrieve webserver data (check version and possible updates)
            VERCK = WEB_Get(DWNURL_TXT, False)

            'Check if the server replied - no server error, do not block the program
            If VERCK Is Nothing Then Return True

            'Check if the server replied with version data - no corrupt / wrong data file
            If VERCK <> "" Then
                ' The "#MD5_LIST" marker only has to appear somewhere in the text; its position is
                ' not checked.
                If InStr(VERCK, "#MD5_LIST") > 0 Then
                    If InStr(VERCK, VER_TEMP) > 0 Then

                        'Read md5
                        readMD5 = Mid(VERCK, InStr(VERCK, VER_TEMP) + VER_TEMP.Length)
                        ' Uses the same "#"-terminated parsing as WEB_CheckUpdate; a missing "#"
                        ' throws and ends in the Catch, which lets the program continue.
                        readMD5 = Left(readMD5, InStr(readMD5, "#") - 1)

                    Else
                        'No entry for this version in the official MD5 file - do not block the program
                        Return True
                    End If
                Else
                    'Error in update file - do not block the program
                    Return True
                End If
            Else
                'Empty reply - do not block the program
                Return True
            End If

            'Save the md5 value for the current version
            'readMD5: for current build version.  SavedHash: for the current build file.

            If SavedHash = readMD5 Then
                'Save version only when confirmed
                Config_Save("MD5_EXE", readMD5, "", False)
                'MD5 ok
                Return True
            Else
                'Alert user that file is unofficial
                If MessageBox.Show("Warning: the application executable has been modified." & vbCrLf & vbCrLf & "Please make sure you have downloaded it from the official site:" & vbCrLf & vbCrLf & WEB_Site_URL & vbCrLf & vbCrLf & "Do you want to visit it now?", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                    ' Passing a URL to Process.Start opens it with the system's default handler,
                    ' normally the browser.
                    System.Diagnostics.Process.Start(WEB_Site_URL)
                End If

                'Block the program
                Return False
            End If

        Catch ex As Exception

            ' Any exception, including failing to open the executable or reading bad server text,
            ' is logged and treated as a pass.
            Update_LOG("ERROR [WEB_Verify_MD5_EXE] [" & ex.Message & "]")

            'Do not block the program if the MD5 check fails
            Return True

        End Try

    End Function

End Module

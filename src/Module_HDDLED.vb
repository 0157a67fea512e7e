''' <summary>
''' Holds program-wide settings and helpers shared by the rest of the program. Init_Data must run
''' first, because it fills DAT_Path, DAT_Config and DAT_LOG. Update_LOG, Config_Save and
''' Config_Read use those paths when no file is given. Settings are key=value lines in a text file
''' that Config_Save rewrites whole and Config_Read scans from the top. The registry helpers show
''' write and delete failures in a message box and return False, while a failed read returns Nothing
''' silently.
''' </summary>
Module Module_HDDLED

    ' ========== CONFIG ==========

    Public PRG_Name As String = "Free HDD LED"
    Public PRG_Version As String = "0.5b"
    Public PRG_Loading As Boolean = False
    Public PRG_Copyright As String = "(C) 2011 Sample Studio"
    Public PRG_APIKEY As String = ""

    ' legenda for version control lines
    Public PRG_KEY_Version As String = "#freehddled.ver:"
    Public PRG_KEY_MD5 As String = "#freehddled.md5_"
    Public PRG_KEY_SITEURL As String = "#fsp.url:"
    Public PRG_KEY_ZIPURL As String = "#freehddled.url:"

    ' links
    Public DAT_SiteURL As String = "http://samplestudio.example"
    Public DAT_Icons As String = "Icons by Oxygens - http://www.oxygen-icons.org"
    Public DAT_Icons_URL As String = "http://www.oxygen-icons.org"


    ''' <summary>
    ''' Empty until Init_Data runs; the config and log paths below are built from it.
    ''' </summary>
    Public DAT_Path As String = ""
    Public DAT_Config As String = ""
    Public DAT_LOG As String = ""

    Sub Init_Data()
        DAT_Path = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
        ' A trailing backslash lets file names be appended directly; a root folder such as C:\
        ' already ends with one.
        If Not DAT_Path.EndsWith("\") Then DAT_Path += "\"
        ' Settings and log share the executable's base name, so C:\Tools\hdd.exe gives
        ' C:\Tools\hdd.ini and C:\Tools\hdd.log.
        DAT_Config = DAT_Path + IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) + ".ini"
        DAT_LOG = DAT_Path + IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath) + ".log"
    End Sub

    Function convert_ToGB(ByVal my_Size As Long, Optional my_Decimal As Integer = 0) As String
        Try
            ' Divides by 1024 three times, so 1610612736 bytes with 1 decimal gives 1.5, using the
            ' current culture's separators; any exception yields ?? instead.
            Return FormatNumber(my_Size / 1024.0 / 1024.0 / 1024.0, my_Decimal)
        Catch ex As System.Exception
            Return "??"
        End Try
    End Function

    ' helper routines
    Sub Update_LOG(ByVal my_Msg As String)
        ' The file is opened and closed on each call, and every failure is swallowed, so logging
        ' never interrupts the caller.
        Try
            Dim myStream As New IO.StreamWriter(DAT_LOG, True)
            ' Each date and time part is padded to two digits and milliseconds to three (2 ms
            ' becomes 002), giving yyyy-MM-dd HH:mm:ss:fff, then a space and the message.
            myStream.WriteLine(String.Concat( _
            Now.Year.ToString, _
            "-", _
            Right("0" + Now.Month.ToString, 2), _
            "-", _
            Right("0" + Now.Day.ToString, 2), _
            " ", _
            Right("0" + Now.Hour.ToString, 2), _
            ":", _
            Right("0" + Now.Minute.ToString, 2), _
            ":", _
            Right("0" + Now.Second.ToString, 2), _
            ":", _
            Right("000" + Now.Millisecond.ToString, 3)) _
            + " " + my_Msg)
            myStream.Close()
        Catch ex As System.Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds the whole file in memory and writes it back: an existing value for my_Key is replaced
    ''' in place, and a new key is appended at the end.
    ''' </summary>
    Sub Config_Save(ByVal my_Key As String, ByVal my_Value As String, Optional ByVal my_ConfigFile As String = "", Optional ByVal my_RemoveKey As Boolean = False)
        Try

            Dim myStream As System.IO.StreamWriter
            Dim b As Boolean = False
            Dim bufferSTR As String = ""
            Dim my_Reader As System.IO.StreamReader
            Dim my_Line As String

            If my_ConfigFile = "" Then my_ConfigFile = DAT_Config
            my_Line = ""
            bufferSTR = ""
            b = False

            ' b marks the key as handled. Setting it up front drops every matching line and
            ' appends nothing, so the key disappears.
            If my_RemoveKey = True Then b = True

            If System.IO.File.Exists(my_ConfigFile) = False Then
                If b = False Then bufferSTR = String.Concat(my_Key, "=", my_Value, vbCrLf)
            Else
                my_Reader = New System.IO.StreamReader(my_ConfigFile, False)
                Do While my_Reader.EndOfStream = False
                    my_Line = my_Reader.ReadLine
                    ' Blank lines are not copied, so every save also compacts the file.
                    If my_Line <> "" Then
                        ' The match includes the equals sign, so key A does not match a line AB=1.
                        ' Only the first matching line is rewritten and any later duplicates are
                        ' dropped.
                        If Left(my_Line, my_Key.Length + 1) = my_Key + "=" Then
                            If b = False Then
                                b = True
                                bufferSTR = String.Concat(bufferSTR, my_Key, "=", my_Value, vbCrLf)
                            End If
                        Else
                            bufferSTR = bufferSTR + my_Line + vbCrLf
                        End If
                    End If
                Loop
                If b = False Then
                    bufferSTR = String.Concat(bufferSTR, my_Key, "=", my_Value, vbCrLf)
                End If
                my_Reader.Close()
            End If

            ' The reader is closed before this point, so the file can be reopened here and
            ' overwritten with the buffer.
            myStream = New System.IO.StreamWriter(my_ConfigFile, False)
            myStream.Write(bufferSTR)
            myStream.Close()

        Catch ex As System.Exception

            MessageBox.Show( _
                    String.Concat( _
                        "Fatal error: cannot save config to [", DAT_Config, "]" + vbCrLf + vbCrLf + _
                        "Reason: ", ex.Message, vbCrLf + vbCrLf + _
                        "Probably your user doesn't have administrator rights." _
                    ), _
                    PRG_Name, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error _
                )
        End Try

    End Sub
    ''' <summary>
    ''' Has no Try block, so an error while opening or reading the file reaches the caller.
    ''' </summary>
    Function Config_Read(ByVal my_Key As String, Optional ByVal my_ConfigFile As String = "") As String
        Dim myStream As System.IO.StreamReader
        Dim myLine As String

        If my_ConfigFile = "" Then my_ConfigFile = DAT_Config
        If System.IO.File.Exists(my_ConfigFile) = False Then Return ""
        myStream = New System.IO.StreamReader(my_ConfigFile, False)

        myLine = ""
        Do While myStream.EndOfStream = False
            myLine = myStream.ReadLine()
            ' Returns everything after the key and its equals sign, so key Drive on line
            ' Drive=C:=x gives C:=x. A missing file, a missing key or an empty value all return an
            ' empty string.
            If Left(myLine, my_Key.Length + 1) = my_Key + "=" Then
                myStream.Close()
                Return (Mid(myLine, my_Key.Length + 2))
            End If
        Loop
        myStream.Close()
        Return ("")
    End Function
    Function Registry_ReadKey(ByVal my_Tree As String, ByVal my_Key As String) As String
        Try
            ' Both a missing key or value and any exception give Nothing, so callers cannot tell
            ' them apart.
            Return CStr(My.Computer.Registry.GetValue(my_Tree, my_Key, Nothing))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Function Registry_CreateKey(ByVal my_Tree As String, ByVal my_Key As String, ByVal my_Value As String) As Boolean
        Try
            ' my_Tree must be a full path that starts with a root name such as HKEY_CURRENT_USER,
            ' and the value is stored as a string.
            My.Computer.Registry.SetValue(my_Tree, my_Key, my_Value)
            Return True
        Catch ex As Exception
            MessageBox.Show("Fatal error: cannot create registry key. Probably your user does not have administrator rights." + vbCrLf + vbCrLf + "Error details:" + vbCrLf + ex.Message, PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Function Registry_DeleteKey(ByVal my_Registry As Microsoft.Win32.RegistryKey, ByVal my_Tree As String, ByVal my_Key As String) As Boolean
        Try
            ' Opens my_Tree under the given root for writing and removes the value; a missing
            ' subkey or value also ends in the Catch branch and its message box.
            Using my_SubKey As Microsoft.Win32.RegistryKey = my_Registry.OpenSubKey(my_Tree, True)
                my_SubKey.DeleteValue(my_Key)
            End Using
            Return True
        Catch ex As Exception
            MessageBox.Show("Fatal error: cannot delete registry key. Probably your user does not have administrator rights." + vbCrLf + vbCrLf + "Error details:" + vbCrLf + ex.Message, PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Module

Public Class Form_LED
    ''' <summary>
    ''' One entry per monitored drive: the two-letter drive name such as "C:", its read and write
    ''' byte-rate counters, and the three controls that draw it on the strip (letter label, LED
    ''' picture, white separator line).
    ''' </summary>
    Private Structure str_Counter
        Public pDisk As String
        Public pCounterR As System.Diagnostics.PerformanceCounter
        Public pCounterW As System.Diagnostics.PerformanceCounter
        Public pImage As System.Windows.Forms.PictureBox
        Public pLabelHDD As System.Windows.Forms.Label
        Public pLabelLine As System.Windows.Forms.Label
    End Structure

    ''' <summary>
    ''' Nine slots, but only indices 1, 3, 5 and 7 are ever filled. The LED tick computes 1 + 2 for
    ''' read + 4 for write, so it only ever asks for those four values.
    ''' </summary>
    Private HDD_Icons(8) As Icon
    Private HDD_IconsBMP(8) As Drawing.Bitmap
    ''' <summary>
    ''' True while initDrives is rebuilding or checking drives. The LED tick and the hover tooltip
    ''' return at once while it is set, so they never touch PRV_PCounter entries that are being
    ''' disposed or replaced.
    ''' </summary>
    Private HDD_Rescan As Boolean = False
    ''' <summary>
    ''' Drive count seen at the last rebuild. Starting at -1 means the first initDrives call always
    ''' rebuilds, whatever the count is.
    ''' </summary>
    Private HDD_RescanLenght As Integer = -1
    Private HDD_FDS As Boolean = False
    ''' <summary>
    ''' Low-space threshold in bytes: 1 * 1000 * 1000 * 100 = 100,000,000, the same as the 100 MB
    ''' menu choice. It keeps this value until setFreeDiskSpace_Check sets it from a menu Tag.
    ''' </summary>
    Private HDD_FDS_Space As Double = 1 * 1000 * 1000 * 100
    ''' <summary>
    ''' Concatenated drive names from the last balloon shown, such as "C:D:". A balloon appears only
    ''' when the current set differs from this.
    ''' </summary>
    Private HDD_FDS_LastWarning As String = ""
    Private HDD_ToolTip As New System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Latch for the hover tooltip. While True, the tooltip text is rebuilt only when the mouse
    ''' reaches a control other than HDD_ToolTip_Object.
    ''' </summary>
    Private HDD_ToolTip_Show As Boolean = False
    Private HDD_ToolTip_Object As Object
    ''' <summary>
    ''' These two flags mirror whether the strip and the tray icon are shown. The LED tick skips
    ''' whichever is hidden, and the disk-space check runs only while the tray icon is visible.
    ''' </summary>
    Private FRM_Visible As Boolean
    Private TRAY_Visible As Boolean


    ''' <summary>
    ''' Rebuilt by initDrives. After a rebuild with no usable drive it still holds one empty
    ''' element, left by ReDim (0).
    ''' </summary>
    Private PRV_PCounter() As str_Counter

    '*************************************************************************
    '**                               EVENTS
    '*************************************************************************

    Private Sub Form_LED_Load(ByVal sender As Object, _
                              ByVal e As System.EventArgs) _
                              Handles Me.Load
        ' Stays True until the very end of Load, so the transparency handlers called below do not
        ' move or show the form while settings are still being applied.
        PRG_Loading = True

        Init_Data()

        ' Index = 1 + 2 (read) + 4 (write): 1 idle, 3 read, 5 write, 7 both. The tray uses the
        ' Icon set and the strip's PictureBoxes use the Bitmap copies.
        HDD_Icons(1) = HDDLED_Idle.Icon         ' Idle
        HDD_Icons(3) = HDDLED_R.Icon            ' read
        HDD_Icons(5) = HDDLED_W.Icon            ' write
        HDD_Icons(7) = HDDLED_RW.Icon           ' read/write
        HDD_IconsBMP(1) = HDDLED_Idle.Icon.ToBitmap()   ' Idle
        HDD_IconsBMP(3) = HDDLED_R.Icon.ToBitmap()      ' read
        HDD_IconsBMP(5) = HDDLED_W.Icon.ToBitmap()      ' write
        HDD_IconsBMP(7) = HDDLED_RW.Icon.ToBitmap()     ' read/write

        ' Probes whether DAT_Path is writable by creating and removing a scratch directory. Any
        ' failure only shows the message, and loading continues.
        Try
            ' check if we are in Admin mode by creating a directory...

            If IO.Directory.Exists(DAT_Path & "tmpTestAdmRht") = True Then
                IO.Directory.Delete(DAT_Path & "tmpTestAdmRht")
            End If

            IO.Directory.CreateDirectory(DAT_Path & "tmpTestAdmRht")

            If IO.Directory.Exists(DAT_Path & "tmpTestAdmRht") = True Then
                IO.Directory.Delete(DAT_Path & "tmpTestAdmRht")
            End If
        Catch ex As Exception
            ' if we cannot access some files, pop an alert to the user

            MessageBox.Show("ERROR: to run " & PRG_Name & " in this directory, your user must have administrator rights." & vbCrLf & vbCrLf & _
                            "To use " & PRG_Name & " with your account, you can copy it to another directory." & vbCrLf & vbCrLf & _
                            "Otherwise if you want to use it in this directory, you should start " & PRG_Name & " using 'run as administrator'.", _
                            PRG_Name, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        ' Must run before Show and setFormLocation, because it creates the drive controls and sets
        ' MaximumSize, which setFormLocation copies into Size.
        initDrives()    ' Check all drives

        Me.Show()       ' display form
        Application.DoEvents()

        ' Check lock position
        If (Config_Read("lockPosition", "") = "Y") Then
            ToolStripMenuItem_Lock.Checked = True
        Else
            ToolStripMenuItem_Lock.Checked = False
        End If

        ' Check update startup    
        If (Config_Read("checkUpdate", "") <> "N") Then
            ToolStripMenuItem_CKStartup.Checked = True
            Call WEB_CheckUpdate(True, Nothing)
        Else
            ToolStripMenuItem_CKStartup.Checked = False
        End If

        ' Check Autostart with Windows
        Dim tmpKeyName As String = Registry_ReadKey("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run", _
                                                    "Free HDD LED")
        ' A missing Run value means autostart is off. When the value exists but points to another
        ' path, it is rewritten to the current executable (unless DEBUG is "Y"), so a moved
        ' program still starts with Windows.
        If tmpKeyName Is Nothing Then
            ToolStripMenuItem_Autostart.Checked = False
            ' no action
        Else
            If (tmpKeyName <> Application.ExecutablePath) And (Config_Read("DEBUG", "") <> "Y") Then
                ' update the key value if not empty and different
                ' only if the DEBUG flag is not set to Y
                Registry_CreateKey("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run", _
                                   "Free HDD LED", _
                                   Application.ExecutablePath)
            End If
            ToolStripMenuItem_Autostart.Checked = True
        End If

        ' Check LED Refresh
        If Config_Read("refreshLED", "") <> "" Then
            ' An unknown stored value falls back to 50 ms, the same as no value. setLEDinterval
            ' also writes the chosen value back to the config.
            Select Case Config_Read("refreshLED", "")
                Case "25" : setLEDinterval(ToolStripMenuItem_UpdFastest, 25)
                Case "100" : setLEDinterval(ToolStripMenuItem_UpdNormal, 100)
                Case "250" : setLEDinterval(ToolStripMenuItem_UpdSlow, 250)
                Case "500" : setLEDinterval(ToolStripMenuItem_UpdSlowest, 500)
                Case Else : setLEDinterval(ToolStripMenuItem_UpdFast, 50)
            End Select
        Else
            setLEDinterval(ToolStripMenuItem_UpdFast, 50)
        End If

        ' Check free disk space warning
        If Config_Read("enableFreeDiskSpace", "") = "Y" Then
            ' When the check is enabled, any unrecognised size falls back to the 100 MB item.
            ' setFreeDiskSpace_Check writes enableFreeDiskSpace and freeDiskSpace back, so a bad
            ' value gets normalised.
            Select Case Config_Read("freeDiskSpace", "")
                Case "100" : setFreeDiskSpace_Check(ToolStripMenuItem_FDS_100)
                Case "250" : setFreeDiskSpace_Check(ToolStripMenuItem_FDS_250)
                Case "500" : setFreeDiskSpace_Check(ToolStripMenuItem_FDS_500)
                Case "1000" : setFreeDiskSpace_Check(ToolStripMenuItem_FDS_1000)
                Case "5000" : setFreeDiskSpace_Check(ToolStripMenuItem_FDS_5000)
                Case "10000" : setFreeDiskSpace_Check(ToolStripMenuItem_FDS_10000)
                Case Else : setFreeDiskSpace_Check(ToolStripMenuItem_FDS_100)
            End Select
        Else
            setFreeDiskSpace_Check(ToolStripMenuItem_FDS_Disabled)
        End If


        ' Check Minimized to system tray
        Me.ContextMenuStrip = ContextMenuStrip_HDD
        ' setFormLocation(True) hides the strip and forces the tray icon on. The hideTray step
        ' below may then switch the tray off, and in that case ShowHide_TrayIcon shows the strip
        ' again.
        If (Config_Read("minimizedTray", "") = "Y") Then
            ToolStripMenuItem_Hide.Checked = True
            Call setFormLocation(True)
        Else
            ToolStripMenuItem_Hide.Checked = False
            Call setFormLocation(False)
        End If

        ' Website stats...
        Try
            ' Failures of the hidden browser's request are swallowed, so startup does not depend
            ' on network access.
            WebBrowser_Stats.Navigate(WEB_Site_Stats & "?source=" & PRG_Name.Replace(" ", ""))
        Catch ex As Exception
            ' just ignore error...
        End Try

        ' Check Hide tray icons
        If (Config_Read("hideTray", "") = "Y") Then
            ShowHide_TrayIcon(False)
        Else
            ShowHide_TrayIcon(True)
        End If


        ' Check window fransparency
        Select Case Config_Read("windowTransparency", "")
            ' The handlers are called directly with Nothing arguments. Because PRG_Loading is
            ' still True, they only set the opacity, the menu checks and the config value. A
            ' stored "N" for normal falls to Case Else.
            Case "25" : ToolStripMenuItem_Transparency25_Click(Nothing, Nothing)
            Case "50" : ToolStripMenuItem_Transparency50_Click(Nothing, Nothing)
            Case "75" : ToolStripMenuItem_Transparency75_Click(Nothing, Nothing)
            Case Else : ToolStripMenuItem_TransparencyNormal_Click(Nothing, Nothing)
        End Select

        ' check md5 of executable
        Call WEB_Verify_MD5_EXE()

        ' Check Donate Form
        Call Donate_Check(True)

        ' Now we can start the timers
        PRG_Loading = False
        ' Timers start only after every setting is applied and PRG_Loading is cleared, so the
        ' first LED tick sees the final TRAY_Visible/FRM_Visible and interval.
        Timer_LED.Enabled = True
        Timer_Rescan.Enabled = True

    End Sub

    ''' <summary>
    ''' Called every Timer_LED.Interval ms (25 to 500 from the menu). A counter whose NextValue is
    ''' non-zero counts as activity. Example: reads only give i = 1 + 2 = 3 (read LED); reads and
    ''' writes give 1 + 2 + 4 = 7.
    ''' </summary>
    Private Sub Timer_LED_Tick(ByVal sender As Object, _
                               ByVal e As System.EventArgs) _
                               Handles Timer_LED.Tick
        ' display HDD informations
        ' http://msdn.microsoft.com/en-us/library/aa394307(v=vs.85).aspx

        Try
            ' Exit Sub inside Try still runs Finally, so the timer stays enabled and the next tick
            ' retries after the rescan.
            If HDD_Rescan = True Then
                ' if we are rescanning drive
                Exit Sub
            End If

            ' disable timer, enable at the end of the procedure
            Timer_LED.Enabled = False

            ' The timer is stopped while counters are sampled, so a slow NextValue or the DoEvents
            ' below cannot start a second overlapping tick. Finally always restarts it.
            Dim i As Integer
            i = 1
            ' check tray
            If (TRAY_Visible = True) Then
                ' check LED for read/write
                If (PCHDD_Read.NextValue() <> 0) Then i = i + 2
                If (PCHDD_Write.NextValue() <> 0) Then i = i + 4
                HDDLED.Icon = HDD_Icons(i)
            End If

            ' check form IDE
            If (FRM_Visible = True) Then
                ' tmp_Counter is a copy of each structure, but pImage refers to the shared
                ' PictureBox, so setting its Image changes the visible control. An empty leftover
                ' element has Nothing counters, throws here, and reaches the catch below.
                For Each tmp_Counter In PRV_PCounter
                    i = 1
                    ' check LED for read/write
                    If (tmp_Counter.pCounterR.NextValue() <> 0) Then i = i + 2
                    If (tmp_Counter.pCounterW.NextValue() <> 0) Then i = i + 4
                    tmp_Counter.pImage.Image = HDD_IconsBMP(i)
                Next
            End If

            ' Any exception calls initDrives. A failing drive counter, such as one whose drive has
            ' been replaced, forces the rebuild even if the drive count is the same.
            Application.DoEvents()


        Catch ex As Exception
            ' in case something goes wrong, 
            ' rescan drives...
            Call initDrives(Not (PRV_PCounter(0).pCounterR Is Nothing))
        Finally
            Timer_LED.Enabled = True
        End Try

    End Sub

    Private Sub ToolStripMenuItem_CKUPD_Click(ByVal sender As Object, _
                                              ByVal e As System.EventArgs) _
                                              Handles ToolStripMenuItem_CKUPD.Click
        ' check latest update available
        Call WEB_CheckUpdate(False, HDDLED)
        ' Reapplies the current tray visibility after the update check, which also rewrites
        ' hideTray with the same value.
        Call ShowHide_TrayIcon(TRAY_Visible)
    End Sub

    Private Sub ToolStripMenuItem_CKStartup_Click(ByVal sender As Object, _
                                                  ByVal e As System.EventArgs) _
                                                  Handles ToolStripMenuItem_CKStartup.Click
        ' check for update at the starup or not

        If ToolStripMenuItem_CKStartup.Checked = True Then
            ToolStripMenuItem_CKStartup.Checked = False
            Call Config_Save("checkUpdate", "N", "", False)
        Else
            ToolStripMenuItem_CKStartup.Checked = True
            Call Config_Save("checkUpdate", "Y", "", False)
        End If

    End Sub

    Private Sub ToolStripMenuItem_Exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                             Handles ToolStripMenuItem_Exit.Click
        ' exit
        Me.Dispose()
        Me.Close()
    End Sub

    Private Sub ToolStripMenuItem_Donate_Click(sender As Object, e As EventArgs) _
                                               Handles ToolStripMenuItem_Donate.Click
        Form_Donate.Show()
    End Sub

    Private Sub ToolStripMenuItem_About_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                              Handles ToolStripMenuItem_About.Click
        ' show about form        
        Form_About.Show()
    End Sub

    ''' <summary>
    ''' The Hide menu item also calls this, with a made-up left-button argument. A left click
    ''' toggles the strip: if visible it goes to the tray, if hidden it comes back at its saved
    ''' position.
    ''' </summary>
    Private Sub HDDLED_MouseClick(sender As Object, e As MouseEventArgs) _
                                  Handles HDDLED.MouseClick
        ' display / hide form
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            If FRM_Visible = True Then
                setFormLocation(True)
            Else
                setFormLocation(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This has no Handles clause. initDrives attaches it to every drive's letter label and LED
    ''' picture, whose Tag holds the drive name such as "C:". Tag and SetToolTip are reached through
    ''' late binding on sender.
    ''' </summary>
    Private Sub Form_LED_MouseMove(sender As Object, e As System.EventArgs)
        ' mouse is moving on this form
        Try
            If HDD_Rescan = True Then
                ' if we are rescanning drive
                Exit Sub
            End If

            ' HDD_ToolTip_Object is checked only while the latch is set, so it is never
            ' dereferenced while still Nothing.
            If HDD_ToolTip_Show = True Then
                ' check if we did not move the mouse from one control to another during the same move
                If HDD_ToolTip_Object IsNot sender Then
                    HDD_ToolTip_Show = False
                End If
            End If

            ' only refreshing tooltips here... if the other drive is not already shown
            If HDD_ToolTip_Show = False Then

                ' A drive that has gone or is not ready throws from DriveInfo or its properties.
                ' The empty Catch then leaves the previous tooltip in place.
                Dim H_Drive As New IO.DriveInfo(sender.Tag)

                HDD_ToolTip.IsBalloon = True

                HDD_ToolTip.SetToolTip(sender, _
                                       "[" & H_Drive.VolumeLabel & "] " & _
                                       "[" & H_Drive.DriveFormat & "] " & _
                                       "[Size: " & convert_ToGB(H_Drive.TotalSize, 0) & " GB - " & _
                                       "Free: " & convert_ToGB(H_Drive.TotalFreeSpace, 2) & " GB]")

                HDD_ToolTip_Object = sender
                HDD_ToolTip_Show = True
                HDD_ToolTip.ShowAlways = True
            End If
        Catch ex As Exception
            'do not nothing on error
        End Try
    End Sub

    ''' <summary>
    ''' The lock setting is read from config on every press, so toggling it takes effect at once. A
    ''' left press starts Timer_POS, which drags the strip after the cursor until MouseUp.
    ''' </summary>
    Private Sub Form_LED_MouseDown(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.MouseEventArgs) _
                                   Handles Me.MouseDown
        ' check if lock position enabled
        If Config_Read("lockPosition", "") = "Y" Then Exit Sub

        ' only if mousedown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' save last position...
            Timer_POS.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the position on every left release, even while locked. In that case Timer_POS never
    ''' ran, so the unchanged location is saved.
    ''' </summary>
    Private Sub Form_LED_MouseUp(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.MouseEventArgs) _
                                 Handles Me.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' stop moving, save last position
            Timer_POS.Enabled = False
            Call Config_Save("positionX", Me.Location.X.ToString, "", False)
            Call Config_Save("positionY", Me.Location.Y.ToString, "", False)

        End If
    End Sub

    ''' <summary>
    ''' Runs every 25 ms while the button is held. It places the form's corner 10 px left of and 8
    ''' px above the cursor, then clamps it inside the primary working area. Example: cursor X 1900,
    ''' width 1920, form width 92 gives 1890, and 1890 + 92 &gt; 1920 clamps it to 1828.
    ''' </summary>
    Private Sub Timer_POS_Tick(ByVal sender As Object, _
                               ByVal e As System.EventArgs) _
                               Handles Timer_POS.Tick
        ' move window to cursor position
        Dim tmpX, tmpY As Integer

        ' get form location
        tmpX = Me.Location.X
        tmpY = Me.Location.Y

        ' move 10,8 px from left corner
        tmpX = Cursor.Position.X - 10
        tmpY = Cursor.Position.Y - 8

        ' Check if form is not moved above the screen
        If tmpX < 0 Then
            tmpX = 0
        End If

        If tmpY < 0 Then
            tmpY = 0
        End If

        ' check is form is not moving on the left or the bottom of the screen
        If (tmpX + Me.Width) > Screen.PrimaryScreen.WorkingArea.Width Then
            tmpX = Screen.PrimaryScreen.WorkingArea.Width - Me.Width
        End If

        If (tmpY + Me.Height) > Screen.PrimaryScreen.WorkingArea.Height Then
            tmpY = Screen.PrimaryScreen.WorkingArea.Height - Me.Height
        End If

        ' move it!
        Me.Location = New Point(tmpX, tmpY)

    End Sub

    ''' <summary>
    ''' Writes the config first, because MouseDown reads the stored value and not the menu check.
    ''' </summary>
    Private Sub ToolStripMenuItem_Lock_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Lock.Click
        ' Lock / unlock window position
        If ToolStripMenuItem_Lock.Checked = True Then
            Config_Save("lockPosition", "N", "", False)
            ToolStripMenuItem_Lock.Checked = False
        Else
            Config_Save("lockPosition", "Y", "", False)
            ToolStripMenuItem_Lock.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Reuses the tray-click toggle, so hiding or showing from the menu goes through the same
    ''' setFormLocation path.
    ''' </summary>
    Private Sub ToolStripMenuItem_Hide_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Hide.Click
        HDDLED_MouseClick(Nothing, _
                          New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 1, 1, 1))
    End Sub

    '*************************************************************************
    '**                    HDD LED and disk splace check
    '*************************************************************************

    Private Sub initDrives(Optional ByVal my_ForceScan As Boolean = False)
        ' initialize the drives display into the form
        ' and in the tooltips
        Dim tmp_HDDscan As Boolean = False

        ' Set before anything else, and cleared only at the end, so the LED tick and the hover
        ' handler keep away from PRV_PCounter during the whole scan, including the disk-space
        ' check.
        HDD_Rescan = True

        Dim tmp_DrivesList As System.IO.DriveInfo() = System.IO.DriveInfo.GetDrives()
        Dim tmp_DiskSpaceWarning As String = ""


        ' if the number of drives changes, update all drives
        If (tmp_DrivesList.Length <> HDD_RescanLenght) Or (my_ForceScan = True) Then
            HDD_RescanLenght = tmp_DrivesList.Length
            tmp_HDDscan = True
        End If

        If tmp_HDDscan = True Then

            ' remove all display items from form and tray          
            Try
                ' Handlers are detached before each control is disposed, and disposing a control
                ' takes it off the form. Any error during teardown is ignored, so the rebuild
                ' always goes ahead.
                If Not (PRV_PCounter Is Nothing) Then
                    If PRV_PCounter.Length > 0 Then
                        For Each tmp_Counter In PRV_PCounter
                            RemoveHandler tmp_Counter.pLabelHDD.MouseDown, AddressOf Form_LED_MouseDown
                            RemoveHandler tmp_Counter.pLabelHDD.MouseUp, AddressOf Form_LED_MouseUp
                            RemoveHandler tmp_Counter.pLabelHDD.MouseMove, AddressOf Form_LED_MouseMove
                            tmp_Counter.pLabelHDD.Dispose()
                            tmp_Counter.pLabelHDD = Nothing
                            RemoveHandler tmp_Counter.pImage.MouseDown, AddressOf Form_LED_MouseDown
                            RemoveHandler tmp_Counter.pImage.MouseUp, AddressOf Form_LED_MouseUp
                            RemoveHandler tmp_Counter.pImage.MouseMove, AddressOf Form_LED_MouseMove
                            tmp_Counter.pImage.Dispose()
                            tmp_Counter.pImage = Nothing
                            RemoveHandler tmp_Counter.pLabelLine.MouseDown, AddressOf Form_LED_MouseDown
                            RemoveHandler tmp_Counter.pLabelLine.MouseUp, AddressOf Form_LED_MouseUp
                            tmp_Counter.pLabelLine.Dispose()
                            tmp_Counter.pLabelLine = Nothing
                            tmp_Counter.pCounterR.Dispose()
                            tmp_Counter.pCounterW.Dispose()

                        Next
                    End If
                End If
            Catch ex As Exception
            End Try

            ' Starts from one empty element, which the first accepted drive fills through ReDim
            ' Preserve (0). If no drive qualifies, that empty element stays.
            ReDim PRV_PCounter(0)
            Dim CounterFound As Integer = 0

            ' update all labels with only mounted drives
            For Each Driveinfo In tmp_DrivesList
                ' Only local fixed drives that are ready get an LED. Removable and network drives
                ' appear only in the disk-space check.
                If Driveinfo.DriveType = IO.DriveType.Fixed And _
                   Driveinfo.IsReady = True Then
                    ' check for HDD
                    Try
                        Dim tmpPCount As System.Diagnostics.PerformanceCounter

                        ' check that the counter can be read for this drive
                        tmpPCount = New System.Diagnostics.PerformanceCounter()
                        tmpPCount.CategoryName = "LogicalDisk"
                        tmpPCount.CounterName = "Disk Read Bytes/sec"
                        tmpPCount.ReadOnly = True
                        tmpPCount.InstanceName = Strings.Left(Driveinfo.Name, 2)

                        Dim TMPval As Long = tmpPCount.RawValue
                        tmpPCount.Dispose()

                        ' adding new drive in processing

                        ReDim Preserve PRV_PCounter(CounterFound)
                        ' Add read / write counters
                        With PRV_PCounter(CounterFound)
                            ' The two-letter name (for "C:\" this is "C:") is the LogicalDisk
                            ' instance name, and it is also the Tag the hover tooltip passes to
                            ' DriveInfo.
                            .pDisk = Strings.Left(Driveinfo.Name, 2)

                            .pCounterR = New System.Diagnostics.PerformanceCounter()
                            .pCounterR.CategoryName = "LogicalDisk"
                            .pCounterR.CounterName = "Disk Read Bytes/sec"
                            .pCounterR.ReadOnly = True
                            .pCounterR.InstanceName = Strings.Left(Driveinfo.Name, 2)

                            .pCounterW = New System.Diagnostics.PerformanceCounter()
                            .pCounterW.CategoryName = "LogicalDisk"
                            .pCounterW.CounterName = "Disk Write Bytes/sec"
                            .pCounterW.ReadOnly = True
                            .pCounterW.InstanceName = Strings.Left(Driveinfo.Name, 2)

                            .pLabelHDD = New System.Windows.Forms.Label
                            .pLabelHDD.BackColor = Drawing.Color.Black
                            .pLabelHDD.ForeColor = Drawing.Color.White
                            ' Each drive takes a 31 px column: letter at x+1 (11 wide), LED at
                            ' x+13 (16 wide), separator at x+30 (1 wide). Example: the second
                            ' drive (CounterFound 1) puts these at 32, 44 and 61.
                            .pLabelHDD.Location = New System.Drawing.Point((CounterFound * 31) + 1, 1)
                            .pLabelHDD.Name = "Label_HDD_" & CounterFound
                            .pLabelHDD.Size = New System.Drawing.Size(11, 16)
                            ' Only the first character of the drive name is shown as the letter.
                            .pLabelHDD.Text = Strings.Left(Driveinfo.Name, 1)
                            .pLabelHDD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                            .pLabelHDD.ContextMenuStrip = Me.ContextMenuStrip_HDD
                            .pLabelHDD.Tag = Strings.Left(Driveinfo.Name, 2)
                            AddHandler .pLabelHDD.MouseDown, AddressOf Form_LED_MouseDown
                            AddHandler .pLabelHDD.MouseUp, AddressOf Form_LED_MouseUp
                            AddHandler .pLabelHDD.MouseMove, AddressOf Form_LED_MouseMove

                            .pImage = New System.Windows.Forms.PictureBox
                            .pImage.BackColor = Drawing.Color.Transparent
                            .pImage.Location = New System.Drawing.Point((CounterFound * 31) + 13, 1)
                            .pImage.Name = "PictureBox_HDD_" & CounterFound
                            .pImage.Size = New System.Drawing.Size(16, 16)
                            .pImage.Image = HDD_IconsBMP(1)
                            .pImage.ContextMenuStrip = Me.ContextMenuStrip_HDD
                            .pImage.Tag = Strings.Left(Driveinfo.Name, 2)
                            AddHandler .pImage.MouseDown, AddressOf Form_LED_MouseDown
                            AddHandler .pImage.MouseUp, AddressOf Form_LED_MouseUp
                            AddHandler .pImage.MouseMove, AddressOf Form_LED_MouseMove

                            ' The separator has no Tag and no MouseMove handler, so hovering over
                            ' it never changes the tooltip. It can still be used to drag the
                            ' strip.
                            .pLabelLine = New System.Windows.Forms.Label
                            .pLabelLine.BackColor = Drawing.Color.White
                            .pLabelLine.ForeColor = Drawing.Color.White
                            .pLabelLine.Location = New System.Drawing.Point((CounterFound * 31) + 30, 1)
                            .pLabelLine.Name = "Label_Line_" & CounterFound
                            .pLabelLine.Size = New System.Drawing.Size(1, 16)
                            .pLabelLine.Text = ""
                            .pLabelLine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                            .pLabelLine.ContextMenuStrip = Me.ContextMenuStrip_HDD
                            AddHandler .pLabelLine.MouseDown, AddressOf Form_LED_MouseDown
                            AddHandler .pLabelLine.MouseUp, AddressOf Form_LED_MouseUp

                            Me.Controls.Add(.pLabelHDD)
                            Me.Controls.Add(.pLabelLine)
                            Me.Controls.Add(.pImage)
                        End With
                        ' Width ends at the last drive's separator: after three drives
                        ' (CounterFound 2) it is 2 * 31 + 30 = 92 px, height 18. setFormLocation
                        ' then copies this into Size.
                        Me.MaximumSize = New System.Drawing.Size(CounterFound * 31 + 30, 18)
                        CounterFound += 1
                    Catch ex As Exception
                        ' do not increase CounterFound...
                    End Try

                End If
            Next

            ' position the form on the screen            
            If Config_Read("minimizedTray", "") = "Y" Then
                Call setFormLocation(True)
            Else
                Call setFormLocation(False)
            End If

        End If


        ' check if we have to check disk space
        Try
            ' The warning is a tray balloon, so it is checked only while the tray icon is shown
            ' and a threshold is enabled. It runs on every initDrives call, including each 10 s
            ' rescan tick.
            If TRAY_Visible = True And HDD_FDS = True Then
                Dim tmpVolume As String = ""
                Dim tmpWarning As String = ""

                For Each Driveinfo In tmp_DrivesList
                    Try
                        tmpVolume = Strings.Left(Driveinfo.Name, 2).ToUpper

                        ' A: and B: are skipped by name. Fixed, removable and network drives are
                        ' checked if they are ready.
                        If tmpVolume <> "A:" And tmpVolume <> "B:" Then
                            If (Driveinfo.DriveType = IO.DriveType.Fixed Or _
                                Driveinfo.DriveType = IO.DriveType.Removable Or _
                                Driveinfo.DriveType = IO.DriveType.Network) And _
                               Driveinfo.IsReady = True Then

                                ' Drives whose total size is not above the threshold are never
                                ' reported. Example: with 100,000,000 bytes set, a drive with
                                ' 80,000,000 available is reported as "only 76 MB availables",
                                ' because 80,000,000 / 1024 / 1024 ≈ 76.3 is shown with no
                                ' decimals.
                                If Driveinfo.TotalSize > HDD_FDS_Space Then
                                    If Driveinfo.AvailableFreeSpace < HDD_FDS_Space Then
                                        tmpWarning &= tmpVolume
                                        tmp_DiskSpaceWarning &= tmpVolume & " only " & _
                                            FormatNumber(Driveinfo.AvailableFreeSpace / 1024 / 1024, 0) & _
                                            " MB availables" & vbCrLf
                                    End If
                                End If
                            End If
                        End If

                    Catch ex As Exception
                    End Try
                Next

                ' check last warning vs current warning, and
                ' show message to the user as a reminder...
                If tmp_DiskSpaceWarning <> "" And _
                   tmpWarning <> HDD_FDS_LastWarning Then
                    HDD_FDS_LastWarning = tmpWarning
                    HDDLED.BalloonTipIcon = ToolTipIcon.Warning
                    HDDLED.BalloonTipTitle = "Warning! Low disk space!"
                    HDDLED.BalloonTipText = tmp_DiskSpaceWarning
                    ' The balloon timeout is given in milliseconds: 10000 = 10 s.
                    HDDLED.ShowBalloonTip(10000)
                End If
            End If
        Catch ex As Exception
            ' ignore any error...
        End Try

        HDD_Rescan = False
    End Sub

    ''' <summary>
    ''' Forcing the rebuild picks up drive changes that keep the same count, and it recreates every
    ''' counter and control.
    ''' </summary>
    Private Sub ToolStripMenuItem_Rescan_Click(sender As Object, _
                                               e As EventArgs) Handles ToolStripMenuItem_Rescan.Click
        ' rescan all disks
        Call initDrives(True)
    End Sub

    Private Sub ToolStripMenuItem_UpdFastest_Click(sender As Object,
                                                   e As EventArgs) Handles ToolStripMenuItem_UpdFastest.Click
        ' set LED speed
        setLEDinterval(ToolStripMenuItem_UpdFastest, 25)
    End Sub

    Private Sub ToolStripMenuItem_UpdFast_Click(sender As Object,
                                                e As EventArgs) Handles ToolStripMenuItem_UpdFast.Click
        ' set LED speed
        Call setLEDinterval(ToolStripMenuItem_UpdFast, 50)
    End Sub

    Private Sub ToolStripMenuItem_UpdNormal_Click(sender As Object,
                                                  e As EventArgs) Handles ToolStripMenuItem_UpdNormal.Click
        ' set LED speed
        Call setLEDinterval(ToolStripMenuItem_UpdNormal, 100)
    End Sub

    Private Sub ToolStripMenuItem_UpdSlow_Click(sender As Object,
                                                e As EventArgs) Handles ToolStripMenuItem_UpdSlow.Click
        ' set LED speed
        Call setLEDinterval(ToolStripMenuItem_UpdSlow, 250)
    End Sub

    Private Sub ToolStripMenuItem_UpdSlowest_Click(sender As Object,
                                                   e As EventArgs) Handles ToolStripMenuItem_UpdSlowest.Click
        ' set LED speed
        Call setLEDinterval(ToolStripMenuItem_UpdSlowest, 500)
    End Sub

    ''' <summary>
    ''' Unchecks all five rate items, then checks the chosen one, so exactly one stays checked. The
    ''' interval is saved as its number, matching the values the Load Select Case expects.
    ''' </summary>
    Private Sub setLEDinterval(ByRef my_menuItem As ToolStripMenuItem,
                               ByVal my_Interval As Integer)
        ' uncheck all
        ToolStripMenuItem_UpdFastest.Checked = False
        ToolStripMenuItem_UpdFast.Checked = False
        ToolStripMenuItem_UpdNormal.Checked = False
        ToolStripMenuItem_UpdSlow.Checked = False
        ToolStripMenuItem_UpdSlowest.Checked = False
        ' check current item
        my_menuItem.Checked = True
        ' set interval
        Timer_LED.Interval = my_Interval
        ' save into ini file
        Config_Save("refreshLED", my_Interval, "", False)
    End Sub

    ''' <summary>
    ''' The action depends on whether the Run value exists in the registry, not on the menu check.
    ''' The check changes only when the registry call reports success, so a failed write or delete
    ''' leaves it as it was.
    ''' </summary>
    Private Sub ToolStripMenuItem_Autostart_Click(sender As Object,
                                                  e As EventArgs) Handles ToolStripMenuItem_Autostart.Click
        ' autostart with windows
        Dim tmpKeyName As String = Registry_ReadKey("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run", _
                                                    "Free HDD LED")

        If tmpKeyName Is Nothing Then
            ' add entry in Run
            If Registry_CreateKey("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run", _
                                  "Free HDD LED", _
                                  Application.ExecutablePath) = True Then
                ToolStripMenuItem_Autostart.Checked = True
            End If
        Else
            ' remove entry in Run
            If Registry_DeleteKey(My.Computer.Registry.CurrentUser, _
                                  "Software\Microsoft\Windows\CurrentVersion\Run", _
                                  "Free HDD LED") = True Then
                ToolStripMenuItem_Autostart.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' A checked item means the tray icon is currently hidden, so clicking it shows the icon again,
    ''' and the other way round.
    ''' </summary>
    Private Sub ToolStripMenuItem_HideSysTray_Click(sender As Object, e As EventArgs) _
                                                    Handles ToolStripMenuItem_HideSysTray.Click
        If ToolStripMenuItem_HideSysTray.Checked = True Then
            ' show systray
            ShowHide_TrayIcon(True)
        Else
            ShowHide_TrayIcon(False)
        End If
    End Sub

    ''' <summary>
    ''' Every call sets Size to MaximumSize, so the strip always matches the drive columns. Hiding
    ''' also moves the form just past the bottom-right of the working area. Showing restores the
    ''' saved position or the default.
    ''' </summary>
    Private Sub setFormLocation(Optional ByVal my_Hide As Boolean = False)
        ' define form location after start
        Dim PosX As String = Module_HDDLED.Config_Read("positionX", "")
        Dim PosY As String = Module_HDDLED.Config_Read("positionY", "")

        ' set size to max
        Me.Size = Me.MaximumSize

        If my_Hide = True Then
            ToolStripMenuItem_Hide.Checked = True
            Me.Visible = False
            FRM_Visible = False
            ' A hidden strip needs the tray icon to bring it back, so hiding the strip always
            ' turns the tray icon on.
            Call ShowHide_TrayIcon(True)
            ' move somewhere...
            Call Module_HDDLED.Config_Save("minimizedTray", "Y", "", False)
            Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width + 1, _
                                    Screen.PrimaryScreen.WorkingArea.Height + 1)
        Else
            ToolStripMenuItem_Hide.Checked = False
            Me.Visible = True
            FRM_Visible = True
            Call Module_HDDLED.Config_Save("minimizedTray", "N", "", False)
            ' if no position, use default
            If PosX = "" Or PosY = "" Then
                ' With no saved position, the strip goes 100 px in from the right edge at Y 2.
                ' Example: working width 1920, form width 92 gives X 1728.
                Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 100, 2)
            Else
                ' The saved values are converted with Convert.ToInt16, so anything not numeric or
                ' outside -32768..32767 throws here.
                Me.Location = New Point(Convert.ToInt16(PosX), Convert.ToInt16(PosY))
            End If

            ' check is form is not moving on the left or the bottom of the screen
            If (Me.Location.X + Me.Width) > Screen.PrimaryScreen.WorkingArea.Width Then
                Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 1, _
                                        Me.Location.Y)
            End If

            If (Me.Location.Y + Me.Height) > Screen.PrimaryScreen.WorkingArea.Height Then
                Me.Location = New Point(Me.Location.X, _
                                        Screen.PrimaryScreen.WorkingArea.Height - Me.Height)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Writes hideTray on every call. TRAY_Visible also turns off the tray LED work in the tick and
    ''' the low-space balloons.
    ''' </summary>
    Private Sub ShowHide_TrayIcon(ByVal my_Visible As Boolean)
        ' show / hide tray icon
        If my_Visible = True Then
            ToolStripMenuItem_HideSysTray.Checked = False
            Call Module_HDDLED.Config_Save("hideTray", "N", "", False)
        Else
            ToolStripMenuItem_HideSysTray.Checked = True
            Call Module_HDDLED.Config_Save("hideTray", "Y", "", False)
            ' check visibility of app to change movement off screen
            If FRM_Visible = False Then setFormLocation(False)
        End If
        Me.HDDLED.Visible = my_Visible
        TRAY_Visible = my_Visible
    End Sub

    Private Sub ToolStripMenuItem_TransparencyNormal_Click(ByVal sender As Object, _
                                                           ByVal e As System.EventArgs) _
                                                           Handles ToolStripMenuItem_TransparencyNormal.Click
        ' define window transparency
        If PRG_Loading = False Then setFormLocation(False) ' to keep the window visible!
        Me.Opacity = 1     ' no window transparency, 100% clickable
        Call Module_HDDLED.Config_Save("windowTransparency", "N", "", False)
        ToolStripMenuItem_TransparencyNormal.Checked = True
        ToolStripMenuItem_Transparency25.Checked = False
        ToolStripMenuItem_Transparency50.Checked = False
        ToolStripMenuItem_Transparency75.Checked = False
    End Sub

    Private Sub ToolStripMenuItem_Transparency25_Click(ByVal sender As Object, _
                                                       ByVal e As System.EventArgs) _
                                                       Handles ToolStripMenuItem_Transparency25.Click
        If PRG_Loading = False Then setFormLocation(False) ' to keep the window visible!
        ' Opacity is the visible fraction: 0.75 means 25 % transparent. The saved "25" is the
        ' string the Load Select Case matches.
        Me.Opacity = 0.75     ' 25% transparency
        Call Module_HDDLED.Config_Save("windowTransparency", "25", "", False)
        ToolStripMenuItem_TransparencyNormal.Checked = False
        ToolStripMenuItem_Transparency25.Checked = True
        ToolStripMenuItem_Transparency50.Checked = False
        ToolStripMenuItem_Transparency75.Checked = False
    End Sub

    Private Sub ToolStripMenuItem_Transparency50_Click(ByVal sender As Object, _
                                                       ByVal e As System.EventArgs) _
                                                       Handles ToolStripMenuItem_Transparency50.Click
        If PRG_Loading = False Then setFormLocation(False) ' to keep the window visible!
        ' 0.5 opacity matches the "50" config value.
        Me.Opacity = 0.5     ' 50% transparency
        Call Module_HDDLED.Config_Save("windowTransparency", "50", "", False)
        ToolStripMenuItem_TransparencyNormal.Checked = False
        ToolStripMenuItem_Transparency25.Checked = False
        ToolStripMenuItem_Transparency50.Checked = True
        ToolStripMenuItem_Transparency75.Checked = False
    End Sub

    Private Sub ToolStripMenuItem_Transparency75_Click(ByVal sender As Object, _
                                                       ByVal e As System.EventArgs) _
                                                       Handles ToolStripMenuItem_Transparency75.Click
        If PRG_Loading = False Then setFormLocation(False) ' to keep the window visible!
        ' 0.25 opacity is the most see-through option, stored as "75".
        Me.Opacity = 0.25     ' 75% transparency
        Call Module_HDDLED.Config_Save("windowTransparency", "75", "", False)
        ToolStripMenuItem_TransparencyNormal.Checked = False
        ToolStripMenuItem_Transparency25.Checked = False
        ToolStripMenuItem_Transparency50.Checked = False
        ToolStripMenuItem_Transparency75.Checked = True
    End Sub

    ''' <summary>
    ''' Fires every 10000 ms (the designer interval). It calls initDrives without forcing, so it
    ''' rebuilds only on a change in drive count, but it runs the low-space check every time.
    ''' </summary>
    Private Sub Timer_Rescan_Tick(ByVal sender As Object, ByVal e As System.EventArgs) _
                                  Handles Timer_Rescan.Tick
        ' auto-scan drives / disk space
        Call initDrives()
    End Sub

    ''' <summary>
    ''' Every disk-space item carries its setting in Tag: "N" disables the check, and any other Tag
    ''' is a threshold in MB (decimal). Example: "5000" becomes 5000 * 1000 * 1000 = 5,000,000,000
    ''' bytes.
    ''' </summary>
    Private Sub setFreeDiskSpace_Check(ByVal my_TSM As ToolStripMenuItem)
        ' deselect all disk space warning options
        ToolStripMenuItem_FDS_Disabled.Checked = False
        ToolStripMenuItem_FDS_100.Checked = False
        ToolStripMenuItem_FDS_250.Checked = False
        ToolStripMenuItem_FDS_500.Checked = False
        ToolStripMenuItem_FDS_1000.Checked = False
        ToolStripMenuItem_FDS_5000.Checked = False
        ToolStripMenuItem_FDS_10000.Checked = False

        ' set option selected
        my_TSM.Checked = True

        ' save into ini file
        If my_TSM.Tag = "N" Then
            Call Config_Save("enableFreeDiskSpace", "N", "", False)
            HDD_FDS = False
        Else
            Call Config_Save("enableFreeDiskSpace", "Y", "", False)
            Call Config_Save("freeDiskSpace", my_TSM.Tag, "", False)
            HDD_FDS = True
            HDD_FDS_Space = Convert.ToDouble(my_TSM.Tag) * 1000 * 1000

        End If

    End Sub

    ''' <summary>
    ''' One handler serves all seven items. sender is the clicked item, and its Tag carries the
    ''' chosen threshold into setFreeDiskSpace_Check.
    ''' </summary>
    Private Sub ToolStripMenuItem_FDS_Click(ByVal sender As Object,
                                            ByVal e As System.EventArgs) _
                                            Handles ToolStripMenuItem_FDS_Disabled.Click, _
                                                    ToolStripMenuItem_FDS_10000.Click, _
                                                    ToolStripMenuItem_FDS_5000.Click, _
                                                    ToolStripMenuItem_FDS_1000.Click, _
                                                    ToolStripMenuItem_FDS_500.Click, _
                                                    ToolStripMenuItem_FDS_250.Click, _
                                                    ToolStripMenuItem_FDS_100.Click
        Call setFreeDiskSpace_Check(sender)
    End Sub


End Class

''' <summary>
''' Drives the LED strip as a user would. Each test rewrites the ini with Fresh and starts Form_LED
''' through StartLED. It then clicks menu items, raises mouse handlers by reflection and pumps the
''' message loop so the timers run, and checks the controls, the tray icon and the saved ini.
''' Restart disposes the form and starts the default instance again, so the next run loads what the
''' last one saved. The activity and drive tests register LogicalDisk counters in this process and
''' set their raw values, and two tests mount a loop image as an extra fixed drive.
''' </summary>
Public Class StripTests
    Inherits UI

    <Fact>
    Sub Start_BuildsColumnsAndSavesSettings()
        Fresh()
        Dim f = StartLED()
        ' There is one column for each ready fixed drive, and its label is the first character of
        ' the drive's name.
        Dim drives = DriveInfo.GetDrives().Where(Function(d) d.DriveType = DriveType.Fixed AndAlso d.IsReady).ToList()
        Assert.Equal(drives.Count, f.Controls.OfType(Of PictureBox).Count)
        Assert.Equal(drives(0).Name.Substring(0, 1), f.Controls("Label_HDD_0").Text)
        Assert.True(f.Visible)
        Assert.True(f.HDDLED.Visible)
        Dim ini = File.ReadAllText(DAT_Config)
        ' Starting writes these defaults to the ini, since Fresh wrote only checkUpdate=N.
        For Each k In {"refreshLED=50", "minimizedTray=N", "hideTray=N", "windowTransparency=N"}
            Assert.Contains(k, ini)
        Next
    End Sub

    ''' <summary>
    ''' Writes the same raw values to the _Total instance and to the drive's own instance, then
    ''' pumps 300 ms so Timer_LED samples them. The counters are opened writable, which needs the
    ''' category from RegisterCounters.
    ''' </summary>
    Private Sub SetCounters(ByVal my_Instance As String, ByVal my_Read As Long, ByVal my_Write As Long)
        For Each name In {"_Total", my_Instance}
            Dim r As New PerformanceCounter("LogicalDisk", "Disk Read Bytes/sec", name, False) With {.RawValue = my_Read}
            Dim w As New PerformanceCounter("LogicalDisk", "Disk Write Bytes/sec", name, False) With {.RawValue = my_Write}
        Next
        Pump(300)
    End Sub

    ' Mono has no LogicalDisk counters: register the category in this process, as Windows has it.
    Private Sub RegisterCounters()
        ' Create would fail on an existing category, so it is made once and then shared by every
        ' test in the process.
        If Not PerformanceCounterCategory.Exists("LogicalDisk") Then
            PerformanceCounterCategory.Create("LogicalDisk", "", PerformanceCounterCategoryType.MultiInstance, New CounterCreationDataCollection From {
                New CounterCreationData("Disk Read Bytes/sec", "", PerformanceCounterType.NumberOfItems64),
                New CounterCreationData("Disk Write Bytes/sec", "", PerformanceCounterType.NumberOfItems64)})
        End If
    End Sub

    <Fact>
    Sub ActivityLEDs_FollowReadsAndWrites()
        RegisterCounters()
        Fresh()
        Dim f = StartLED()
        Dim icons = CType(Priv(f, "HDD_Icons"), Icon()), bitmaps = CType(Priv(f, "HDD_IconsBMP"), Bitmap())
        Dim drive = CStr(Column(f).Tag)
        Try
            ' Each triple is read, write and the expected icon index: a read alone gives 3, a
            ' write alone 5, and idle 1. Both the tray icon and the column must be the very
            ' instances at that index in the form's arrays.
            For Each c In {({1, 0, 3}), ({0, 1, 5}), ({0, 0, 1})}
                SetCounters(drive, c(0), c(1))
                Assert.Same(icons(c(2)), f.HDDLED.Icon)
                Assert.Same(bitmaps(c(2)), Column(f).Image)
            Next
        Finally
            ' Resetting to idle in Finally keeps the counters from leaking activity into later
            ' tests.
            SetCounters(drive, 0, 0)
        End Try
    End Sub

    <Fact>
    Sub Drives_RescanRebuildsAndTimerFollowsMounts()
        RegisterCounters()
        Fresh()
        Dim f = StartLED()
        Dim first = Column(f), count = f.Controls.OfType(Of PictureBox).Count
        ' A rescan disposes the old columns and builds new ones under the same control names.
        f.ToolStripMenuItem_Rescan.PerformClick()
        Assert.True(first.IsDisposed)
        Assert.NotNull(Column(f))
        ' a drive's counter that fails (its drive replaced, same drive count) rebuilds the columns
        Pump(300)
        first = Column(f)
        ' Disposing the first drive's read counter makes its next sample fail, and the timer then
        ' rebuilds every column.
        CType(Priv(f, "PRV_PCounter"), Array).GetValue(0).pCounterR.Dispose()
        Pump(300)
        Assert.True(first.IsDisposed)
        Assert.NotNull(Column(f))
        ' The shorter interval lets the rescan timer notice the mount within the 1500 ms pump.
        f.Timer_Rescan.Interval = 500
        Mount()
        Pump(1500)
        Assert.Equal(count + 1, f.Controls.OfType(Of PictureBox).Count)
        ' The width is (count + 1) × 31 − 1: with two drives before the mount, the three columns
        ' give 92.
        Assert.Equal(count * 31 + 30, f.Width)
        Unmount()
        Pump(1500)
        Assert.Equal(count, f.Controls.OfType(Of PictureBox).Count)
    End Sub

    <Fact>
    Sub Tooltip_ShowsTheDrivesLabelFormatSizeAndFreeSpace()
        Fresh()
        Dim f = StartLED()
        ' first the drive's letter, then its LED picture
        Raise(f.Controls("Label_HDD_0"), "OnMouseMove", MouseArgs(MouseButtons.None))
        Raise(Column(f), "OnMouseMove", MouseArgs(MouseButtons.None))
        Dim d As New DriveInfo(CStr(Column(f).Tag))
        ' Size is rounded to whole GB and free space to two decimals, both from bytes divided by
        ' 1024³. The volume label and the format come first, each in brackets.
        Assert.Equal("[" & d.VolumeLabel & "] [" & d.DriveFormat & "] [Size: " & FormatNumber(d.TotalSize / 1024 ^ 3, 0) &
                     " GB - Free: " & FormatNumber(d.TotalFreeSpace / 1024 ^ 3, 2) & " GB]",
                     CType(Priv(f, "HDD_ToolTip"), ToolTip).GetToolTip(Column(f)))
    End Sub

    <Fact>
    Sub LowDiskSpace_BalloonNamesTheDriveBelowTheThreshold()
        ' The mount comes before StartLED, so the image is already among the drives when the
        ' columns are built.
        Mount()
        Fresh()
        Dim f = StartLED()
        f.ToolStripMenuItem_FDS_Disabled.PerformClick()
        ' With the check disabled, a rescan puts no low-space text in the balloon.
        f.ToolStripMenuItem_Rescan.PerformClick()
        Assert.Equal("N", Config_Read("enableFreeDiskSpace"))
        Assert.DoesNotContain("only", f.HDDLED.BalloonTipText)
        ' This item turns the check on and sets the threshold in MB.
        f.ToolStripMenuItem_FDS_250.PerformClick()
        Assert.Equal("Y", Config_Read("enableFreeDiskSpace"))
        Assert.Equal("250", Config_Read("freeDiskSpace"))
        ' The expected drive name is the first two characters of the mount path, in upper case.
        f.ToolStripMenuItem_Rescan.PerformClick()
        ' the image: 284 MB in all, above the threshold, and about 100 MB free, below it; "/" has more
        Assert.Matches("^" & Left(Mounted, 2).ToUpper & " only \d+ MB availables\r\n$", f.HDDLED.BalloonTipText)
    End Sub

    <Fact>
    Sub RefreshRate_ItemSetsIntervalAndStartRestoresIt()
        Fresh()
        Dim f = StartLED()
        ' UpdSlow is 250 ms. It becomes the only checked item in the refresh submenu and is saved.
        f.ToolStripMenuItem_UpdSlow.PerformClick()
        Assert.Equal(250, f.Timer_LED.Interval)
        Assert.Equal("ToolStripMenuItem_UpdSlow", Checked(f.ToolStripMenuItem_HDDRefresh))
        Assert.Equal("250", Config_Read("refreshLED"))
        f = Restart(f)
        Assert.Equal(250, f.Timer_LED.Interval)
        ' 33 is not one of the menu's rates, so the next start falls back to 50 ms and checks the
        ' fast item.
        Config_Save("refreshLED", "33")
        f = Restart(f)
        Assert.Equal(50, f.Timer_LED.Interval)
        Assert.Equal("ToolStripMenuItem_UpdFast", Checked(f.ToolStripMenuItem_HDDRefresh))
    End Sub

    <Fact>
    Sub WindowStyle_ItemSetsOpacityAndStartRestoresIt()
        Fresh()
        Dim f = StartLED()
        ' The 50 item sets the opacity to 0.5 and saves 50.
        f.ToolStripMenuItem_Transparency50.PerformClick()
        Assert.Equal(0.5, f.Opacity)
        Assert.Equal("ToolStripMenuItem_Transparency50", Checked(f.ToolStripMenuItem_WindowStyle))
        Assert.Equal("50", Config_Read("windowTransparency"))
        f = Restart(f)
        Assert.Equal(0.5, f.Opacity)
        ' An unknown value gives full opacity and checks the Normal item.
        Config_Save("windowTransparency", "33")
        f = Restart(f)
        Assert.Equal(1.0, f.Opacity)
        Assert.Equal("ToolStripMenuItem_TransparencyNormal", Checked(f.ToolStripMenuItem_WindowStyle))
    End Sub

    ''' <summary>
    ''' Presses the left button, moves the real cursor, pumps so the move is handled, then releases.
    ''' The mouse arguments carry zero coordinates, so only the cursor position can move the form.
    ''' </summary>
    Private Sub Drag(ByVal f As Form_LED, ByVal my_To As Point)
        Raise(f, "OnMouseDown", MouseArgs(MouseButtons.Left))
        Cursor.Position = my_To
        Pump(200)
        Raise(f, "OnMouseUp", MouseArgs(MouseButtons.Left))
    End Sub

    <Fact>
    Sub Drag_MovesInsideTheScreenAndSaves_LockStopsIt()
        Fresh()
        Dim f = StartLED()
        Dim area = Screen.PrimaryScreen.WorkingArea
        Drag(f, New Point(60, 50))
        ' A drop at (60, 50) puts the form at (50, 42), 10 pixels left of the cursor and 8 pixels
        ' above it.
        Assert.Equal(New Point(50, 42), f.Location)
        ' A drop at the working area's last pixel is clamped so the whole form stays on screen,
        ' and the clamped position is what gets saved.
        Drag(f, New Point(area.Width - 1, area.Height - 1))
        Dim corner As New Point(area.Width - f.Width, area.Height - f.Height)
        Assert.Equal(corner, f.Location)
        Assert.Equal(corner.X.ToString, Config_Read("positionX"))
        Assert.Equal(corner.Y.ToString, Config_Read("positionY"))
        ' Once the position is locked, a drag no longer moves the form, and the lock and the
        ' position both survive a restart.
        f.ToolStripMenuItem_Lock.PerformClick()
        Assert.Equal("Y", Config_Read("lockPosition"))
        Drag(f, New Point(60, 50))
        Assert.Equal(corner, f.Location)
        f = Restart(f)
        Assert.Equal(corner, f.Location)
        Assert.True(f.ToolStripMenuItem_Lock.Checked)
    End Sub

    <Fact>
    Sub MinimizeAndHideTrayIcon_ToggleStateAndIni()
        Fresh()
        Dim f = StartLED()
        ' Hide toggles the window and the saved minimizedTray flag together.
        f.ToolStripMenuItem_Hide.PerformClick()
        Assert.False(f.Visible)
        Assert.Equal("Y", Config_Read("minimizedTray"))
        f.ToolStripMenuItem_Hide.PerformClick()
        Assert.True(f.Visible)
        Assert.Equal("N", Config_Read("minimizedTray"))
        f.ToolStripMenuItem_HideSysTray.PerformClick()
        Assert.False(f.HDDLED.Visible)
        Assert.Equal("Y", Config_Read("hideTray"))
        f.ToolStripMenuItem_HideSysTray.PerformClick()
        Assert.True(f.HDDLED.Visible)
        Assert.Equal("N", Config_Read("hideTray"))
        ' hiding the tray icon while the strip is hidden brings the strip back
        f.ToolStripMenuItem_Hide.PerformClick()
        f.ToolStripMenuItem_HideSysTray.PerformClick()
        Assert.True(f.Visible)
        ' The strip comes back while the tray icon stays hidden, so the program is not left with
        ' nothing visible.
        Assert.False(f.HDDLED.Visible)
    End Sub

    ' A click as Mono's tray window reports it: NotifyIcon's own mouse-up handling.
    Private Sub TrayClick(ByVal f As Form_LED, ByVal my_Button As MouseButtons)
        ' The tray icon's private window field receives the mouse-up, and it is passed as the
        ' sender as well.
        Dim w = Priv(f.HDDLED, "window")
        Raise(w, "HandleMouseUp", w, MouseArgs(my_Button))
    End Sub

    <Fact>
    Sub TrayLeftClick_HidesAndShowsStrip_RightClickDoesNot()
        Fresh()
        Dim f = StartLED()
        TrayClick(f, MouseButtons.Left)
        Assert.False(f.Visible)
        Assert.Equal("Y", Config_Read("minimizedTray"))
        TrayClick(f, MouseButtons.Left)
        Assert.True(f.Visible)
        Assert.Equal("N", Config_Read("minimizedTray"))
        ' A right click opens the context menu instead, which is closed here; the visibility and
        ' the ini stay unchanged.
        TrayClick(f, MouseButtons.Right)
        f.ContextMenuStrip_HDD.Close()
        Assert.True(f.Visible)
        Assert.Equal("N", Config_Read("minimizedTray"))
    End Sub

    Const RunKey As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run"

    <Fact>
    Sub Autostart_ItemAddsAndRemovesRunValue_StartRewritesStaleOne()
        Fresh()
        ' The Run value first points at another path, so the start must rewrite it to this
        ' executable and check the Autostart item.
        Registry_CreateKey(RunKey, "Free HDD LED", "/elsewhere/FreeHDDLed.exe")
        Try
            Dim f = StartLED()
            Assert.Equal(Application.ExecutablePath, Registry_ReadKey(RunKey, "Free HDD LED"))
            Assert.True(f.ToolStripMenuItem_Autostart.Checked)
            ' The first click deletes the value and the second click writes it back.
            f.ToolStripMenuItem_Autostart.PerformClick()
            Assert.Null(Registry_ReadKey(RunKey, "Free HDD LED"))
            Assert.False(f.ToolStripMenuItem_Autostart.Checked)
            f.ToolStripMenuItem_Autostart.PerformClick()
            Assert.Equal(Application.ExecutablePath, Registry_ReadKey(RunKey, "Free HDD LED"))
            ' with DEBUG=Y a value that points elsewhere stays as it is
            Registry_CreateKey(RunKey, "Free HDD LED", "/elsewhere/FreeHDDLed.exe")
            ' With DEBUG=Y a restart leaves the stale value alone and shows no message box.
            Config_Save("DEBUG", "Y")
            f = Restart(f)
            Assert.Equal("/elsewhere/FreeHDDLed.exe", Registry_ReadKey(RunKey, "Free HDD LED"))
            Assert.Empty(Texts)
        Finally
            ' False as the second argument lets the cleanup pass even when the value is already
            ' gone.
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True).DeleteValue("Free HDD LED", False)
        End Try
    End Sub

    <Fact>
    Sub Exit_ClosesTheStripAndEndsTheMessageLoop()
        Fresh()
        Dim f = StartLED()
        Dim ended = True
        ' The timers tick only inside Application.Run. The press timer clicks Exit after 300 ms.
        ' The guard ends the loop after 10 s and marks a failure if Exit did not end it first.
        Dim press As New Timer With {.Interval = 300, .Enabled = True}
        Dim guard As New Timer With {.Interval = 10000, .Enabled = True}
        AddHandler press.Tick, Sub()
                                   press.Stop()
                                   f.ToolStripMenuItem_Exit.PerformClick()
                               End Sub
        AddHandler guard.Tick, Sub()
                                   ended = False
                                   Application.ExitThread()
                               End Sub
        ' Run returns when the strip closes. If ended is still True, Exit closed it, and the form
        ' is then disposed.
        Application.Run(f)
        guard.Dispose()
        Assert.True(ended)
        Assert.True(f.IsDisposed)
    End Sub
End Class

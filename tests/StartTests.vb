Public Class StartTests
    <Fact>
    Sub Start_BuildsColumnsAndSavesSettings()
        Fresh("checkUpdate=N")
        Dim f = StartLED()
        Try
            Dim drives = IO.DriveInfo.GetDrives().Where(Function(d) d.DriveType = DriveType.Fixed AndAlso d.IsReady).ToList()
            Assert.Equal(drives.Count, f.Controls.OfType(Of PictureBox).Count)
            Assert.Equal(drives(0).Name.Substring(0, 1), f.Controls("Label_HDD_0").Text)
            Dim ini = File.ReadAllText(DAT_Config)
            For Each k In {"refreshLED=50", "minimizedTray=N", "hideTray=N", "windowTransparency=N"}
                Assert.Contains(k, ini)
            Next
        Finally
            f.Dispose()
        End Try
    End Sub
End Class

Public Class TrayTests
    ' A click as Mono's tray window reports it: NotifyIcon's own mouse-up handling.
    Private Sub TrayClick(ByVal f As Form_LED, ByVal my_Button As MouseButtons)
        Dim w = Priv(f.HDDLED, "window")
        w.GetType().GetMethod("HandleMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(w, {w, New MouseEventArgs(my_Button, 1, 0, 0, 0)})
        Pump(100)
    End Sub

    <Fact>
    Sub TrayLeftClick_HidesAndShowsStrip_RightClickDoesNot()
        Fresh("checkUpdate=N")
        Dim f = StartLED()
        Try
            TrayClick(f, MouseButtons.Left)
            Assert.False(f.Visible)
            Assert.Equal("Y", Config_Read("minimizedTray"))
            TrayClick(f, MouseButtons.Left)
            Assert.True(f.Visible)
            Assert.Equal("N", Config_Read("minimizedTray"))
            TrayClick(f, MouseButtons.Right)
            f.ContextMenuStrip_HDD.Close()
            Assert.True(f.Visible)
            Assert.Equal("N", Config_Read("minimizedTray"))
        Finally
            f.Dispose()
        End Try
    End Sub
End Class

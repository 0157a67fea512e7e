<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of every test: message boxes are recorded and closed as they open, and every form, list
''' server and mount a test opened is closed when it ends.
''' </summary>
Public MustInherit Class UI
    Implements IDisposable
    Protected Texts As New List(Of String)
    Protected Files As New Dictionary(Of String, String)
    Private WithEvents Closer As New Timer With {.Interval = 100, .Enabled = True}
    Private Server As Net.HttpListener
    Protected Mounted As String

    Private Sub Closer_Tick(sender As Object, e As EventArgs) Handles Closer.Tick
        For Each fm In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "MessageBoxForm").ToList
            Texts.Add(CStr(Priv(fm, "msgbox_text")))
            fm.Close()
        Next
    End Sub

    ' Serves Files on http://localhost/test/ (where DEBUG=Y points the lists); other names get 404.
    Protected Sub Serve()
        Server = New Net.HttpListener
        Server.Prefixes.Add("http://localhost:80/test/")
        Server.Start()
        Dim l = Server
        Call New Threading.Thread(
            Sub()
                Try
                    Do
                        Dim c = l.GetContext()
                        Dim name = c.Request.Url.AbsolutePath.Substring(6)
                        If Files.ContainsKey(name) Then
                            Dim b = Text.Encoding.UTF8.GetBytes(Files(name))
                            c.Response.ContentLength64 = b.Length
                            c.Response.OutputStream.Write(b, 0, b.Length)
                        Else
                            c.Response.StatusCode = 404
                        End If
                        c.Response.Close()
                    Loop
                Catch
                End Try
            End Sub) With {.IsBackground = True}.Start()
    End Sub

    ' A small ext4 image mounted as a second fixed drive, 284 MB in all, about 100 MB free.
    Protected Sub Mount()
        Mounted = Path.Combine(Path.GetTempPath(), "hddled_test")
        Directory.CreateDirectory(Mounted)
        RunBash("truncate -s 300M {0}.img && mkfs.ext4 -q -F {0}.img && mount -o loop {0}.img {0} && fallocate -l 150M {0}/fill")
    End Sub

    Protected Sub Unmount()
        RunBash("umount {0}; rm -f {0}.img")
        Mounted = Nothing
    End Sub

    Private Sub RunBash(ByVal my_Cmd As String)
        Dim p = Process.Start(New ProcessStartInfo("bash", "-c """ & String.Format(my_Cmd, Mounted) & """") With {.UseShellExecute = False})
        p.WaitForExit()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Closer.Dispose()
        If Server IsNot Nothing Then Server.Close()
        For Each name In Files.Keys
            File.Delete(DAT_Path & name)
        Next
        If Mounted IsNot Nothing Then Unmount()
        CloseForms()
    End Sub

    Protected Sub CloseForms()
        For Each fm In Application.OpenForms.Cast(Of Form).ToList
            fm.Dispose()
        Next
    End Sub
End Class

Module Helpers
    ' A fresh ini holding the given lines (no update check at start unless they set one), and no log.
    Sub Fresh(ParamArray my_Lines As String())
        Init_Data()
        File.Delete(DAT_LOG)
        File.WriteAllLines(DAT_Config, my_Lines.Concat({"checkUpdate=N"}))
    End Sub

    ' Form_LED as My.Application's OnCreateMainForm takes it: the default instance of My.Forms.
    Function StartLED() As Form_LED
        Dim f As Form_LED = Global.Free_HDD_Led.My.MyProject.Forms.Form_LED
        f.Show()
        Return f
    End Function

    Function Restart(ByVal f As Form_LED) As Form_LED
        f.Dispose()
        Return StartLED()
    End Function

    Sub Pump(ByVal my_ms As Integer)
        Dim t = Now.AddMilliseconds(my_ms)
        Do While Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    Function Priv(ByVal my_Obj As Object, ByVal my_Name As String) As Object
        Dim fl = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Dim t = my_Obj.GetType()
        Do While t.GetField(my_Name, fl) Is Nothing
            t = t.BaseType
        Loop
        Return t.GetField(my_Name, fl).GetValue(my_Obj)
    End Function

    ' Calls a non-public method, as the framework's own input handling would.
    Sub Raise(ByVal my_Obj As Object, ByVal my_Method As String, ParamArray my_Args As Object())
        my_Obj.GetType().GetMethod(my_Method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(my_Obj, my_Args)
        Pump(100)
    End Sub

    Function MouseArgs(ByVal my_Button As MouseButtons) As MouseEventArgs
        Return New MouseEventArgs(my_Button, 1, 0, 0, 0)
    End Function

    ' The names of the checked items of a submenu, comma separated.
    Function Checked(ByVal my_Menu As ToolStripMenuItem) As String
        Return String.Join(",", my_Menu.DropDownItems.OfType(Of ToolStripMenuItem).Where(Function(i) i.Checked).Select(Function(i) i.Name))
    End Function

    Function Column(ByVal f As Form_LED) As PictureBox
        Return CType(f.Controls("PictureBox_HDD_0"), PictureBox)
    End Function
End Module

''' <summary>
''' Exercises the shared module's helpers directly, without the LED window: the ini reader and
''' writer, the timestamped log, byte-to-GB formatting, and the web helpers for downloads, XML
''' lists, 404 handling and proxy routing. Each test starts from Fresh, which rewrites the ini and
''' deletes the log. The web tests put pages in Files and serve them from the base class's local
''' listener, and the base's Dispose later deletes those names from DAT_Path.
''' </summary>
Public Class ModuleTests
    Inherits UI

    <Fact>
    Sub Config_ReplacesInPlaceAppendsRemovesAndMatchesWholeKeys()
        Fresh()
        ' The file has a key that AB only starts like, a blank line, a value that contains '=',
        ' and a duplicate A. A read takes the first whole-key match and splits at the first '='
        ' only. A key that is missing reads as empty.
        File.WriteAllLines(DAT_Config, {"AB=1", "", "A=old", "Drive=C:=x", "A=dup"})
        Assert.Equal("old", Config_Read("A"))
        Assert.Equal("C:=x", Config_Read("Drive"))
        Assert.Equal("", Config_Read("B"))
        Config_Save("A", "new")
        Config_Save("New", "v")
        ' The save replaced the first A in place, dropped the blank line and the duplicate, and
        ' appended the new key at the end.
        Assert.Equal({"AB=1", "A=new", "Drive=C:=x", "New=v"}, File.ReadAllLines(DAT_Config))
        ' True as the fourth argument removes the key's line instead of writing it.
        Config_Save("AB", "", "", True)
        Assert.Equal({"A=new", "Drive=C:=x", "New=v"}, File.ReadAllLines(DAT_Config))
        File.Delete(DAT_Config)
        Assert.Equal("", Config_Read("A"))
        ' With no ini at all, a save creates the file with that one line.
        Config_Save("A", "1")
        Assert.Equal({"A=1"}, File.ReadAllLines(DAT_Config))
    End Sub

    <Fact>
    Sub UpdateLOG_AppendsTimestampedLines()
        Fresh()
        Update_LOG("first")
        Update_LOG("second")
        Dim lines = File.ReadAllLines(DAT_LOG)
        Assert.Equal(2, lines.Length)
        Assert.StartsWith(Now.ToString("yyyy-MM-dd "), lines(0))
        Assert.Matches("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d:\d{3} second$", lines(1))
    End Sub

    <Fact>
    Sub ConvertToGB_DividesBy1024ThriceAndGivesQuestionMarksOnError()
        ' 1610612736 is 1.5 × 1024³, so the result is 1.5 formatted to one decimal.
        Assert.Equal(FormatNumber(1.5, 1), convert_ToGB(1610612736, 1))
        Assert.Equal("??", convert_ToGB(1, -2))
    End Sub

    <Fact>
    Sub WebDownload_SavesAFileInChunksWithProgress()
        Fresh()
        Files("big.bin") = New String("x"c, 12345)
        Serve()
        File.Delete(DAT_Path & "big.bin")
        Dim bar As New ProgressBar
        Assert.NotNull(WEB_Download("http://localhost/test/big.bin", DAT_Path, True, bar, False))
        Assert.Equal(12345, New FileInfo(DAT_Path & "big.bin").Length)
        Assert.Equal(100, bar.Value)
        Assert.Equal(12345, WEB_Download("http://localhost/test/big.bin").Length)
    End Sub

    <Fact>
    Sub WebGetDS_ReadsXml_MissingPageSets404()
        Fresh()
        Files("data.xml") = "<list><item><name>a</name></item><item><name>b</name></item></list>"
        Serve()
        Dim ds = WEB_GetDS("http://localhost/test/data.xml", False)
        Assert.Equal({"a", "b"}, ds.Tables("item").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("name"))))
        ' The listener answers 404 for names not in Files, so WEB_Get returns Nothing, sets the
        ' flag and logs.
        Assert.Null(WEB_Get("http://localhost/test/missing.txt", False))
        Assert.True(WEB_Error_404)
        Assert.Contains("ERROR [WEB_Get]", File.ReadAllText(DAT_LOG))
    End Sub

    <Fact>
    Sub WebInitProxy_SendsRequestsThroughTheProxy()
        Fresh()
        ' Port 0 lets the system pick a free port, which is read back below to build the proxy
        ' address.
        Dim proxy As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        proxy.Start()
        Dim requestLine As String = Nothing
        Call New Threading.Thread(
            Sub()
                Using c = proxy.AcceptTcpClient(), s = c.GetStream()
                    Dim r As New StreamReader(s)
                    requestLine = r.ReadLine()
                    Do While r.ReadLine() <> ""
                    Loop
                    Dim b = Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & "Content-Length: 9" & vbCrLf & vbCrLf & "via proxy")
                    s.Write(b, 0, b.Length)
                End Using
            End Sub) With {.IsBackground = True}.Start()
        Try
            WEB_InitProxy("localhost:" & CType(proxy.LocalEndpoint, Net.IPEndPoint).Port, "user", "secret")
            ' A .invalid host never resolves, so this answer can only come from the proxy.
            Assert.Equal("via proxy", WEB_Get("http://hddled.invalid/list.txt", False))
            Assert.StartsWith("GET http://hddled.invalid/list.txt ", requestLine)
        Finally
            ' The proxy is cleared in Finally so that later tests don't route through a listener
            ' that has stopped.
            WEB_InitProxy("", "", "")
            proxy.Stop()
        End Try
    End Sub
End Class

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The demos' forms opened as the programs open them: buttons pressed, boxes set, the log read. The
''' default host and repeater addresses in the forms are examples and are never connected to.
''' </summary>
Public Class DemoFormTests

    ''' <summary>
    ''' Searches nested controls too and takes the first match; a missing name fails on the index
    ''' and a wrong type fails on the cast.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Open(ByVal form As Form) As Form
        ' Showing the form creates its handle and runs its load code, as the program would.
        form.Show()
        Return form
    End Function

    Private Shared Sub Press(ByVal form As Form, ByVal button As String)
        Find(Of Button)(form, button).PerformClick()
    End Sub

    Private Shared Sub WaitForLog(ByVal form As Form, ByVal line As String)
        Dim log As TextBox = Find(Of TextBox)(form, "textBoxLog")
        Dim deadline As DateTime = DateTime.Now.AddSeconds(5)
        ' Pumping messages lets handlers posted to the UI thread write to the log; the text must
        ' match a whole log line exactly.
        While Not log.Lines.Contains(line) AndAlso DateTime.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        ' Reached on a match or after five seconds; only the timeout case fails here.
        Assert.Contains(line, log.Lines)
    End Sub

    <Fact>
    Public Sub ServerDemoStartsLinksToARepeaterAndStops()
        Dim server As Form = Open(New VbNetWpRdsDemo.FormWpRdsDemo())
        Press(server, "btnStart")
        WaitForLog(server, "OnStart")
        WaitForLog(server, "OnListen")

        ' Port 0 has the system pick a free port, which is read back from LocalEndpoint after
        ' Start.
        Dim repeater As New TcpListener(IPAddress.Loopback, 0)
        repeater.Start()
        Find(Of TextBox)(server, "textBoxRepeaterIp").Text = "127.0.0.1"
        Find(Of TextBox)(server, "textBoxRepeaterPort").Text = CType(repeater.LocalEndpoint, IPEndPoint).Port.ToString()
        Press(server, "btnRepeaterConn")
        WaitForLog(server, "OnConnectRepeater")
        ' The listener never accepts a connection; the test only checks that the connection was
        ' logged.
        repeater.Stop()

        Press(server, "btnStop")
        WaitForLog(server, "OnStop")
        server.Close()
    End Sub

    <Fact>
    Public Sub ViewerDemoConnectsToTheServerDemoAndDisconnects()
        Dim server As Form = Open(New VbNetWpRdsDemo.FormWpRdsDemo())
        Dim viewer As Form = Open(New VbNetWpRdcDemo.FormWpRdcDemo())
        Press(server, "btnStart")
        WaitForLog(server, "OnListen")

        Find(Of TextBox)(viewer, "textBoxHost").Text = "127.0.0.1"
        ' Must equal the port the server demo listens on, or OnClientConnect never appears.
        Find(Of TextBox)(viewer, "textBoxPort").Text = "6688"
        Find(Of TextBox)(viewer, "textBoxRepeaterId").Text = ""
        Press(viewer, "buttonConn")
        WaitForLog(viewer, "OnConnecting")
        WaitForLog(viewer, "OnConnected")
        WaitForLog(server, "OnClientConnect")

        Press(viewer, "buttonDisconn")
        WaitForLog(viewer, "OnDisconnected")
        Press(server, "btnStop")
        viewer.Close()
        server.Close()
    End Sub

End Class

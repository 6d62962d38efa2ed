Public Partial Class FormWpRdsDemo

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' 该调用是设计器所必需的。
        InitializeComponent()

    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' The port is fixed at 6688. Port and password are set on every click, before Start, so
        ' each start uses the current password text.
        AxWpRds1.ListenPort = 6688
        AxWpRds1.SetPassword(textBoxPassword.Text)
        AxWpRds1.Start()
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        AxWpRds1.Stop()
    End Sub

    Private Sub btnRepeaterConn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepeaterConn.Click
        Dim port, repeaterId As Integer
        If Not Integer.TryParse(textBoxRepeaterPort.Text, port) OrElse Not Integer.TryParse(textBoxRepeaterId.Text, repeaterId) Then
            AddLog("Port and ID must be whole numbers")
            Return
        End If
        AxWpRds1.ConnectRepeater(textBoxRepeaterIp.Text, port, repeaterId)
    End Sub

    ''' <summary>
    ''' Event handlers log only the event name; their event arguments are not read.
    ''' </summary>
    Private Sub AxWpRds1_OnClientConnect(ByVal sender As Object, ByVal e As AxWPRDSLib._DWpRdsEvents_OnClientConnectEvent) Handles AxWpRds1.OnClientConnect
        AddLog("OnClientConnect")
    End Sub

    Private Sub AxWpRds1_OnClientDisconnect(ByVal sender As Object, ByVal e As AxWPRDSLib._DWpRdsEvents_OnClientDisconnectEvent) Handles AxWpRds1.OnClientDisconnect
        AddLog("OnClientDisconnect")
    End Sub

    Private Sub AxWpRds1_OnConnectRepeater(ByVal sender As Object, ByVal e As AxWPRDSLib._DWpRdsEvents_OnConnectRepeaterEvent) Handles AxWpRds1.OnConnectRepeater
        AddLog("OnConnectRepeater")
    End Sub

    Private Sub AxWpRds1_OnError(ByVal sender As Object, ByVal e As AxWPRDSLib._DWpRdsEvents_OnErrorEvent) Handles AxWpRds1.OnError
        AddLog("OnError")
    End Sub

    Private Sub AxWpRds1_OnListen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxWpRds1.OnListen
        AddLog("OnListen")
    End Sub

    Private Sub AxWpRds1_OnStart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxWpRds1.OnStart
        AddLog("OnStart")
    End Sub

    Private Sub AxWpRds1_OnStop(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxWpRds1.OnStop
        AddLog("OnStop")
    End Sub

    Private Sub AddLog(ByVal msg As String)
        ' Each entry ends with CRLF so the next one starts on its own line in the multiline log
        ' box.
        textBoxLog.AppendText(msg & vbCrLf)
    End Sub

End Class

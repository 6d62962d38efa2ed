' Runs an ActiveX control (AxWpRdc1) from a Windows Forms page. The connect button copies the
' host, port, password and relay settings from text boxes into the control, then calls Connect;
' the disconnect button calls Disconnect. The control's connection, authentication and error
' events each write their name to a log text box through AddLog.
Imports AxWPRDCLib

Public Class FormWpRdcDemo


    Private Sub buttonConn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonConn.Click
        ' Host is trimmed so spaces around the typed text are not passed on, and it is assigned
        ' even when the validation below stops the connect.
        AxWpRdc1.Host = textBoxHost.Text.Trim()
        ' The port, and the ID in relay mode, must be whole numbers in the Int32 range; otherwise
        ' this is logged and Connect() is not reached. The ID is not read when relay mode is off.
        Dim port, repeaterId As Integer
        If Not Integer.TryParse(textBoxPort.Text, port) OrElse (checkBoxIsRepeater.Checked AndAlso Not Integer.TryParse(textBoxRepeaterId.Text, repeaterId)) Then
            AddLog("Port and ID must be whole numbers")
            Return
        End If
        AxWpRdc1.Port = port
        AxWpRdc1.SetPassword(textBoxPassword.Text)
        AxWpRdc1.IsRepeater = checkBoxIsRepeater.Checked
        ' RepeaterId is only assigned in relay mode, so with relay off the control keeps whatever
        ' ID it held before.
        If checkBoxIsRepeater.Checked Then AxWpRdc1.RepeaterId = repeaterId
        ' Connect runs only after every setting above has been assigned.
        AxWpRdc1.Connect()
    End Sub

    Private Sub buttonDisconn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonDisconn.Click
        AxWpRdc1.Disconnect()
    End Sub

    Private Sub AxWpRdc1_OnDisconnected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxWpRdc1.OnDisconnected
        AddLog("OnDisconnected")
    End Sub

    Private Sub AxWpRdc1_OnConnecting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxWpRdc1.OnConnecting
        AddLog("OnConnecting")
    End Sub

    Private Sub AxWpRdc1_OnConnected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxWpRdc1.OnConnected
        AddLog("OnConnected")
    End Sub

    Private Sub AxWpRdc1_OnAuthCancelled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxWpRdc1.OnAuthCancelled
        AddLog("OnAuthCancelled")
    End Sub

    Private Sub AxWpRdc1_OnAuthFailured(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxWpRdc1.OnAuthFailured
        AddLog("OnAuthFailured")
    End Sub

    ''' <summary>
    ''' The error event's arguments are not read, so only the event name is logged.
    ''' </summary>
    Private Sub AxWpRdc1_OnError(ByVal sender As System.Object, ByVal e As AxWPRDCLib._DWpRdcEvents_OnErrorEvent) Handles AxWpRdc1.OnError
        AddLog("OnError")
    End Sub

    Private Sub AddLog(ByVal msg As String)
        ' vbCrLf puts each message on its own line.
        textBoxLog.AppendText(msg + vbCrLf)
    End Sub

    Private Sub FormWpRdcDemo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class

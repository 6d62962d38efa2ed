<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWpRdcDemo
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWpRdcDemo))
        Me.buttonDisconn = New System.Windows.Forms.Button()
        Me.buttonConn = New System.Windows.Forms.Button()
        Me.textBoxRepeaterId = New System.Windows.Forms.TextBox()
        Me.label4 = New System.Windows.Forms.Label()
        Me.checkBoxIsRepeater = New System.Windows.Forms.CheckBox()
        Me.textBoxPassword = New System.Windows.Forms.TextBox()
        Me.textBoxPort = New System.Windows.Forms.TextBox()
        Me.textBoxHost = New System.Windows.Forms.TextBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.textBoxLog = New System.Windows.Forms.TextBox()
        Me.AxWpRdc1 = New AxWPRDCLib.AxWpRdc()
        CType(Me.AxWpRdc1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'buttonDisconn
        '
        Me.buttonDisconn.Location = New System.Drawing.Point(720, 9)
        Me.buttonDisconn.Name = "buttonDisconn"
        Me.buttonDisconn.Size = New System.Drawing.Size(45, 23)
        Me.buttonDisconn.TabIndex = 23
        Me.buttonDisconn.Text = "断开"
        Me.buttonDisconn.UseVisualStyleBackColor = True
        '
        'buttonConn
        '
        Me.buttonConn.Location = New System.Drawing.Point(671, 9)
        Me.buttonConn.Name = "buttonConn"
        Me.buttonConn.Size = New System.Drawing.Size(45, 23)
        Me.buttonConn.TabIndex = 22
        Me.buttonConn.Text = "连接"
        Me.buttonConn.UseVisualStyleBackColor = True
        '
        'textBoxRepeaterId
        '
        Me.textBoxRepeaterId.Location = New System.Drawing.Point(555, 10)
        Me.textBoxRepeaterId.Name = "textBoxRepeaterId"
        Me.textBoxRepeaterId.Size = New System.Drawing.Size(48, 21)
        Me.textBoxRepeaterId.TabIndex = 21
        Me.textBoxRepeaterId.Text = "15"
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(529, 14)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(29, 12)
        Me.label4.TabIndex = 20
        Me.label4.Text = "ID："
        '
        'checkBoxIsRepeater
        '
        Me.checkBoxIsRepeater.AutoSize = True
        Me.checkBoxIsRepeater.Location = New System.Drawing.Point(452, 12)
        Me.checkBoxIsRepeater.Name = "checkBoxIsRepeater"
        Me.checkBoxIsRepeater.Size = New System.Drawing.Size(72, 16)
        Me.checkBoxIsRepeater.TabIndex = 19
        Me.checkBoxIsRepeater.Text = "中继模式"
        Me.checkBoxIsRepeater.UseVisualStyleBackColor = True
        '
        'textBoxPassword
        '
        Me.textBoxPassword.Location = New System.Drawing.Point(327, 10)
        Me.textBoxPassword.Name = "textBoxPassword"
        Me.textBoxPassword.Size = New System.Drawing.Size(81, 21)
        Me.textBoxPassword.TabIndex = 18
        Me.textBoxPassword.Text = "111111"
        '
        'textBoxPort
        '
        Me.textBoxPort.Location = New System.Drawing.Point(207, 10)
        Me.textBoxPort.Name = "textBoxPort"
        Me.textBoxPort.Size = New System.Drawing.Size(58, 21)
        Me.textBoxPort.TabIndex = 17
        Me.textBoxPort.Text = "5900"
        '
        'textBoxHost
        '
        Me.textBoxHost.Location = New System.Drawing.Point(42, 10)
        Me.textBoxHost.Name = "textBoxHost"
        Me.textBoxHost.Size = New System.Drawing.Size(112, 21)
        Me.textBoxHost.TabIndex = 16
        Me.textBoxHost.Text = "192.168.1.125"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(291, 14)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(41, 12)
        Me.label3.TabIndex = 15
        Me.label3.Text = "密码："
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(171, 14)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(41, 12)
        Me.label2.TabIndex = 14
        Me.label2.Text = "端口："
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(6, 14)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(41, 12)
        Me.label1.TabIndex = 13
        Me.label1.Text = "主机："
        '
        'textBoxLog
        '
        Me.textBoxLog.Location = New System.Drawing.Point(2, 443)
        Me.textBoxLog.Multiline = True
        Me.textBoxLog.Name = "textBoxLog"
        Me.textBoxLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.textBoxLog.Size = New System.Drawing.Size(767, 139)
        Me.textBoxLog.TabIndex = 24
        '
        'AxWpRdc1
        '
        Me.AxWpRdc1.Enabled = True
        Me.AxWpRdc1.Location = New System.Drawing.Point(2, 38)
        Me.AxWpRdc1.Name = "AxWpRdc1"
        Me.AxWpRdc1.OcxState = CType(resources.GetObject("AxWpRdc1.OcxState"), AxWPRDCLib.AxWpRdc.State)
        Me.AxWpRdc1.Size = New System.Drawing.Size(767, 399)
        Me.AxWpRdc1.TabIndex = 25
        '
        'FormWpRdcDemo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(771, 583)
        Me.Controls.Add(Me.AxWpRdc1)
        Me.Controls.Add(Me.textBoxLog)
        Me.Controls.Add(Me.buttonDisconn)
        Me.Controls.Add(Me.buttonConn)
        Me.Controls.Add(Me.textBoxRepeaterId)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.checkBoxIsRepeater)
        Me.Controls.Add(Me.textBoxPassword)
        Me.Controls.Add(Me.textBoxPort)
        Me.Controls.Add(Me.textBoxHost)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label1)
        Me.Name = "FormWpRdcDemo"
        Me.Text = "VB.NET远程协助客户端控件演示 -- 【示例软件.WWW.VENDOR.EXAMPLE】"
        CType(Me.AxWpRdc1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents buttonDisconn As System.Windows.Forms.Button
    Private WithEvents buttonConn As System.Windows.Forms.Button
    Private WithEvents textBoxRepeaterId As System.Windows.Forms.TextBox
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents checkBoxIsRepeater As System.Windows.Forms.CheckBox
    Private WithEvents textBoxPassword As System.Windows.Forms.TextBox
    Private WithEvents textBoxPort As System.Windows.Forms.TextBox
    Private WithEvents textBoxHost As System.Windows.Forms.TextBox
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents textBoxLog As System.Windows.Forms.TextBox
    Friend WithEvents AxWpRdc1 As AxWPRDCLib.AxWpRdc

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWpRdsDemo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWpRdsDemo))
        Me.textBoxLog = New System.Windows.Forms.TextBox
        Me.groupBox2 = New System.Windows.Forms.GroupBox
        Me.textBoxRepeaterIp = New System.Windows.Forms.TextBox
        Me.textBoxRepeaterPort = New System.Windows.Forms.TextBox
        Me.textBoxRepeaterId = New System.Windows.Forms.TextBox
        Me.label4 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.btnRepeaterConn = New System.Windows.Forms.Button
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.textBoxPassword = New System.Windows.Forms.TextBox
        Me.label1 = New System.Windows.Forms.Label
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnStart = New System.Windows.Forms.Button
        Me.AxWpRds1 = New AxWPRDSLib.AxWpRds
        Me.groupBox2.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        CType(Me.AxWpRds1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'textBoxLog
        '
        Me.textBoxLog.Location = New System.Drawing.Point(8, 129)
        Me.textBoxLog.Multiline = True
        Me.textBoxLog.Name = "textBoxLog"
        Me.textBoxLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.textBoxLog.Size = New System.Drawing.Size(497, 175)
        Me.textBoxLog.TabIndex = 5
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.textBoxRepeaterIp)
        Me.groupBox2.Controls.Add(Me.textBoxRepeaterPort)
        Me.groupBox2.Controls.Add(Me.textBoxRepeaterId)
        Me.groupBox2.Controls.Add(Me.label4)
        Me.groupBox2.Controls.Add(Me.label3)
        Me.groupBox2.Controls.Add(Me.label2)
        Me.groupBox2.Controls.Add(Me.btnRepeaterConn)
        Me.groupBox2.Location = New System.Drawing.Point(8, 63)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(497, 56)
        Me.groupBox2.TabIndex = 4
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "代理服务器"
        '
        'textBoxRepeaterIp
        '
        Me.textBoxRepeaterIp.Location = New System.Drawing.Point(55, 20)
        Me.textBoxRepeaterIp.Name = "textBoxRepeaterIp"
        Me.textBoxRepeaterIp.Size = New System.Drawing.Size(100, 21)
        Me.textBoxRepeaterIp.TabIndex = 2
        Me.textBoxRepeaterIp.Text = "192.168.1.125"
        '
        'textBoxRepeaterPort
        '
        Me.textBoxRepeaterPort.Location = New System.Drawing.Point(210, 20)
        Me.textBoxRepeaterPort.Name = "textBoxRepeaterPort"
        Me.textBoxRepeaterPort.Size = New System.Drawing.Size(58, 21)
        Me.textBoxRepeaterPort.TabIndex = 4
        Me.textBoxRepeaterPort.Text = "5500"
        '
        'textBoxRepeaterId
        '
        Me.textBoxRepeaterId.Location = New System.Drawing.Point(324, 20)
        Me.textBoxRepeaterId.Name = "textBoxRepeaterId"
        Me.textBoxRepeaterId.Size = New System.Drawing.Size(53, 21)
        Me.textBoxRepeaterId.TabIndex = 6
        Me.textBoxRepeaterId.Text = "15"
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(295, 24)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(29, 12)
        Me.label4.TabIndex = 5
        Me.label4.Text = "ID："
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(163, 24)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(41, 12)
        Me.label3.TabIndex = 3
        Me.label3.Text = "端口："
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(22, 24)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(29, 12)
        Me.label2.TabIndex = 1
        Me.label2.Text = "IP："
        '
        'btnRepeaterConn
        '
        Me.btnRepeaterConn.Location = New System.Drawing.Point(429, 19)
        Me.btnRepeaterConn.Name = "btnRepeaterConn"
        Me.btnRepeaterConn.Size = New System.Drawing.Size(53, 23)
        Me.btnRepeaterConn.TabIndex = 0
        Me.btnRepeaterConn.Text = "连接"
        Me.btnRepeaterConn.UseVisualStyleBackColor = True
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.textBoxPassword)
        Me.groupBox1.Controls.Add(Me.label1)
        Me.groupBox1.Controls.Add(Me.btnStop)
        Me.groupBox1.Controls.Add(Me.btnStart)
        Me.groupBox1.Location = New System.Drawing.Point(8, 7)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(497, 47)
        Me.groupBox1.TabIndex = 3
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "服务器"
        '
        'textBoxPassword
        '
        Me.textBoxPassword.Location = New System.Drawing.Point(59, 18)
        Me.textBoxPassword.Name = "textBoxPassword"
        Me.textBoxPassword.Size = New System.Drawing.Size(146, 21)
        Me.textBoxPassword.TabIndex = 3
        Me.textBoxPassword.Text = "111111"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(20, 22)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(41, 12)
        Me.label1.TabIndex = 2
        Me.label1.Text = "密码："
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(426, 17)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(56, 23)
        Me.btnStop.TabIndex = 1
        Me.btnStop.Text = "停止"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(365, 17)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(58, 23)
        Me.btnStart.TabIndex = 0
        Me.btnStart.Text = "启动"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'AxWpRds1
        '
        Me.AxWpRds1.Enabled = True
        Me.AxWpRds1.Location = New System.Drawing.Point(173, 180)
        Me.AxWpRds1.Name = "AxWpRds1"
        Me.AxWpRds1.OcxState = CType(resources.GetObject("AxWpRds1.OcxState"), AxWPRDSLib.AxWpRds.State)
        Me.AxWpRds1.Size = New System.Drawing.Size(192, 82)
        Me.AxWpRds1.TabIndex = 6
        Me.AxWpRds1.Visible = False
        '
        'FormWpRdsDemo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(511, 313)
        Me.Controls.Add(Me.AxWpRds1)
        Me.Controls.Add(Me.textBoxLog)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.Name = "FormWpRdsDemo"
        Me.Text = "VB.NET远程协助服务端控件演示 -- 【示例科技.WWW.VENDOR.EXAMPLE】"
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        CType(Me.AxWpRds1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents textBoxLog As System.Windows.Forms.TextBox
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents textBoxRepeaterIp As System.Windows.Forms.TextBox
    Private WithEvents textBoxRepeaterPort As System.Windows.Forms.TextBox
    Private WithEvents textBoxRepeaterId As System.Windows.Forms.TextBox
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents btnRepeaterConn As System.Windows.Forms.Button
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents textBoxPassword As System.Windows.Forms.TextBox
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents btnStop As System.Windows.Forms.Button
    Private WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents AxWpRds1 As AxWPRDSLib.AxWpRds

End Class

Partial Class frmInitLCICPort

    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Port_LIST As System.Windows.Forms.ListBox
    Friend WithEvents btnUserAction As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents chkRememberPort As System.Windows.Forms.CheckBox
    Friend WithEvents LbLRelama As System.Windows.Forms.Label
    Friend WithEvents chkManualPortSelection As System.Windows.Forms.CheckBox
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents LbLMsg As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Port_LIST = New System.Windows.Forms.ListBox
        Me.btnUserAction = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.chkRememberPort = New System.Windows.Forms.CheckBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.LbLRelama = New System.Windows.Forms.Label
        Me.chkManualPortSelection = New System.Windows.Forms.CheckBox
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnTest = New System.Windows.Forms.Button
        Me.LbLMsg = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Port_LIST
        '
        Me.Port_LIST.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Port_LIST.HorizontalExtent = 320
        Me.Port_LIST.HorizontalScrollbar = True
        Me.Port_LIST.ItemHeight = 16
        Me.Port_LIST.Location = New System.Drawing.Point(32, 11)
        Me.Port_LIST.Name = "Port_LIST"
        Me.Port_LIST.ScrollAlwaysVisible = True
        Me.Port_LIST.Size = New System.Drawing.Size(320, 180)
        Me.Port_LIST.TabIndex = 2
        '
        'btnUserAction
        '
        Me.btnUserAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnUserAction.Location = New System.Drawing.Point(16, 240)
        Me.btnUserAction.Name = "btnUserAction"
        Me.btnUserAction.Size = New System.Drawing.Size(356, 32)
        Me.btnUserAction.TabIndex = 12
        Me.btnUserAction.Text = "btnUserAction"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 200
        '
        'chkRememberPort
        '
        Me.chkRememberPort.Checked = True
        Me.chkRememberPort.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRememberPort.Location = New System.Drawing.Point(16, 288)
        Me.chkRememberPort.Name = "chkRememberPort"
        Me.chkRememberPort.Size = New System.Drawing.Size(111, 16)
        Me.chkRememberPort.TabIndex = 14
        Me.chkRememberPort.Text = "Remember Port"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(21, 312)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(353, 16)
        Me.ProgressBar1.TabIndex = 103
        '
        'LbLRelama
        '
        Me.LbLRelama.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLRelama.Location = New System.Drawing.Point(36, 14)
        Me.LbLRelama.Name = "LbLRelama"
        Me.LbLRelama.Size = New System.Drawing.Size(315, 174)
        Me.LbLRelama.TabIndex = 104
        Me.LbLRelama.Text = "Made in VELLENO"
        Me.LbLRelama.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkManualPortSelection
        '
        Me.chkManualPortSelection.Location = New System.Drawing.Point(232, 288)
        Me.chkManualPortSelection.Name = "chkManualPortSelection"
        Me.chkManualPortSelection.Size = New System.Drawing.Size(136, 16)
        Me.chkManualPortSelection.TabIndex = 105
        Me.chkManualPortSelection.Text = "Manual Port Selection"
        '
        'btnStart
        '
        Me.btnStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnStart.Location = New System.Drawing.Point(14, 155)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(356, 32)
        Me.btnStart.TabIndex = 106
        Me.btnStart.Text = "Start"
        Me.btnStart.Visible = False
        '
        'btnTest
        '
        Me.btnTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnTest.Location = New System.Drawing.Point(14, 93)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(356, 32)
        Me.btnTest.TabIndex = 107
        Me.btnTest.Text = "Test"
        Me.btnTest.Visible = False
        '
        'LbLMsg
        '
        Me.LbLMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLMsg.Location = New System.Drawing.Point(7, 160)
        Me.LbLMsg.Name = "LbLMsg"
        Me.LbLMsg.Size = New System.Drawing.Size(371, 74)
        Me.LbLMsg.TabIndex = 109
        Me.LbLMsg.Text = "Msg"
        Me.LbLMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmInitLCICPort
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(384, 342)
        Me.Controls.Add(Me.LbLMsg)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.chkManualPortSelection)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.chkRememberPort)
        Me.Controls.Add(Me.btnUserAction)
        Me.Controls.Add(Me.Port_LIST)
        Me.Controls.Add(Me.LbLRelama)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "frmInitLCICPort"
        Me.Text = "Port Selection"
        Me.ResumeLayout(False)

    End Sub

End Class

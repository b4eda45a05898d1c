<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRS485AddressesWindow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnStart As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtnStart = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LbLSuccessCounter = New System.Windows.Forms.Label
        Me.LbLSuccess = New System.Windows.Forms.Label
        Me.Gr_RS485 = New System.Windows.Forms.GroupBox
        Me.LbLTotalAddressNumber = New System.Windows.Forms.Label
        Me.txtTotalAddressNumber = New System.Windows.Forms.TextBox
        Me.BtnUpdatePortList = New System.Windows.Forms.Button
        Me.cbxRS485_Port = New System.Windows.Forms.ComboBox
        Me.BtnScanLast = New System.Windows.Forms.Button
        Me.LbLFirstAddress = New System.Windows.Forms.Label
        Me.LbLLastAddress = New System.Windows.Forms.Label
        Me.txtLastAddress = New System.Windows.Forms.TextBox
        Me.btnStop = New System.Windows.Forms.Button
        Me.LbLLoopCounter = New System.Windows.Forms.Label
        Me.txtLoopCounter = New System.Windows.Forms.TextBox
        Me.LbLLoopNumber = New System.Windows.Forms.Label
        Me.txtLoopNumber = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.BtnScanAll = New System.Windows.Forms.Button
        Me.txtRS485Addr = New System.Windows.Forms.TextBox
        Me.BtnFirstAddress = New System.Windows.Forms.Button
        Me.LbLErr_msg = New System.Windows.Forms.Label
        Me.Gr_RS485.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(706, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.UseMnemonic = False
        '
        'BtnStart
        '
        Me.BtnStart.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BtnStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BtnStart.ForeColor = System.Drawing.Color.Red
        Me.BtnStart.Location = New System.Drawing.Point(160, 19)
        Me.BtnStart.Name = "BtnStart"
        Me.BtnStart.Size = New System.Drawing.Size(502, 168)
        Me.BtnStart.TabIndex = 12
        Me.BtnStart.Text = "If you are sure that your TCIC boards are connected to RS485 port then click me"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 300
        '
        'LbLSuccessCounter
        '
        Me.LbLSuccessCounter.Location = New System.Drawing.Point(732, 104)
        Me.LbLSuccessCounter.Name = "LbLSuccessCounter"
        Me.LbLSuccessCounter.Size = New System.Drawing.Size(60, 13)
        Me.LbLSuccessCounter.TabIndex = 15
        Me.LbLSuccessCounter.Text = "0"
        Me.LbLSuccessCounter.Visible = False
        '
        'LbLSuccess
        '
        Me.LbLSuccess.Location = New System.Drawing.Point(733, 68)
        Me.LbLSuccess.Name = "LbLSuccess"
        Me.LbLSuccess.Size = New System.Drawing.Size(60, 28)
        Me.LbLSuccess.TabIndex = 16
        Me.LbLSuccess.Text = "Success Counter"
        Me.LbLSuccess.Visible = False
        '
        'Gr_RS485
        '
        Me.Gr_RS485.Controls.Add(Me.LbLTotalAddressNumber)
        Me.Gr_RS485.Controls.Add(Me.txtTotalAddressNumber)
        Me.Gr_RS485.Controls.Add(Me.BtnUpdatePortList)
        Me.Gr_RS485.Controls.Add(Me.cbxRS485_Port)
        Me.Gr_RS485.Controls.Add(Me.BtnScanLast)
        Me.Gr_RS485.Controls.Add(Me.LbLFirstAddress)
        Me.Gr_RS485.Controls.Add(Me.LbLLastAddress)
        Me.Gr_RS485.Controls.Add(Me.txtLastAddress)
        Me.Gr_RS485.Controls.Add(Me.btnStop)
        Me.Gr_RS485.Controls.Add(Me.LbLLoopCounter)
        Me.Gr_RS485.Controls.Add(Me.txtLoopCounter)
        Me.Gr_RS485.Controls.Add(Me.LbLLoopNumber)
        Me.Gr_RS485.Controls.Add(Me.txtLoopNumber)
        Me.Gr_RS485.Controls.Add(Me.Label2)
        Me.Gr_RS485.Controls.Add(Me.BtnScanAll)
        Me.Gr_RS485.Controls.Add(Me.txtRS485Addr)
        Me.Gr_RS485.Controls.Add(Me.BtnFirstAddress)
        Me.Gr_RS485.Location = New System.Drawing.Point(24, 9)
        Me.Gr_RS485.Name = "Gr_RS485"
        Me.Gr_RS485.Size = New System.Drawing.Size(694, 76)
        Me.Gr_RS485.TabIndex = 19
        Me.Gr_RS485.TabStop = False
        Me.Gr_RS485.Visible = False
        '
        'LbLTotalAddressNumber
        '
        Me.LbLTotalAddressNumber.Location = New System.Drawing.Point(533, 50)
        Me.LbLTotalAddressNumber.Name = "LbLTotalAddressNumber"
        Me.LbLTotalAddressNumber.Size = New System.Drawing.Size(118, 17)
        Me.LbLTotalAddressNumber.TabIndex = 36
        Me.LbLTotalAddressNumber.Text = "Total Address Number"
        '
        'txtTotalAddressNumber
        '
        Me.txtTotalAddressNumber.Location = New System.Drawing.Point(652, 48)
        Me.txtTotalAddressNumber.Name = "txtTotalAddressNumber"
        Me.txtTotalAddressNumber.Size = New System.Drawing.Size(26, 20)
        Me.txtTotalAddressNumber.TabIndex = 35
        Me.txtTotalAddressNumber.Text = "3"
        '
        'BtnUpdatePortList
        '
        Me.BtnUpdatePortList.Location = New System.Drawing.Point(8, 12)
        Me.BtnUpdatePortList.Name = "BtnUpdatePortList"
        Me.BtnUpdatePortList.Size = New System.Drawing.Size(118, 24)
        Me.BtnUpdatePortList.TabIndex = 34
        Me.BtnUpdatePortList.Text = "Update Port List"
        '
        'cbxRS485_Port
        '
        Me.cbxRS485_Port.Location = New System.Drawing.Point(80, 41)
        Me.cbxRS485_Port.Name = "cbxRS485_Port"
        Me.cbxRS485_Port.Size = New System.Drawing.Size(49, 21)
        Me.cbxRS485_Port.TabIndex = 33
        Me.cbxRS485_Port.Text = "1"
        '
        'BtnScanLast
        '
        Me.BtnScanLast.Enabled = False
        Me.BtnScanLast.Location = New System.Drawing.Point(268, 44)
        Me.BtnScanLast.Name = "BtnScanLast"
        Me.BtnScanLast.Size = New System.Drawing.Size(75, 20)
        Me.BtnScanLast.TabIndex = 32
        Me.BtnScanLast.Text = "Scan Last"
        '
        'LbLFirstAddress
        '
        Me.LbLFirstAddress.Location = New System.Drawing.Point(160, 20)
        Me.LbLFirstAddress.Name = "LbLFirstAddress"
        Me.LbLFirstAddress.Size = New System.Drawing.Size(71, 17)
        Me.LbLFirstAddress.TabIndex = 31
        Me.LbLFirstAddress.Text = "First Address"
        '
        'LbLLastAddress
        '
        Me.LbLLastAddress.Location = New System.Drawing.Point(160, 44)
        Me.LbLLastAddress.Name = "LbLLastAddress"
        Me.LbLLastAddress.Size = New System.Drawing.Size(72, 17)
        Me.LbLLastAddress.TabIndex = 30
        Me.LbLLastAddress.Text = "Last Address"
        '
        'txtLastAddress
        '
        Me.txtLastAddress.Location = New System.Drawing.Point(232, 40)
        Me.txtLastAddress.Name = "txtLastAddress"
        Me.txtLastAddress.Size = New System.Drawing.Size(21, 20)
        Me.txtLastAddress.TabIndex = 29
        Me.txtLastAddress.Text = "i"
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(624, 20)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(52, 23)
        Me.btnStop.TabIndex = 28
        Me.btnStop.Text = "Stop"
        '
        'LbLLoopCounter
        '
        Me.LbLLoopCounter.Location = New System.Drawing.Point(380, 48)
        Me.LbLLoopCounter.Name = "LbLLoopCounter"
        Me.LbLLoopCounter.Size = New System.Drawing.Size(80, 17)
        Me.LbLLoopCounter.TabIndex = 27
        Me.LbLLoopCounter.Text = "Loop Counter"
        Me.LbLLoopCounter.Visible = False
        '
        'txtLoopCounter
        '
        Me.txtLoopCounter.Location = New System.Drawing.Point(464, 44)
        Me.txtLoopCounter.Name = "txtLoopCounter"
        Me.txtLoopCounter.ReadOnly = True
        Me.txtLoopCounter.Size = New System.Drawing.Size(26, 20)
        Me.txtLoopCounter.TabIndex = 26
        Me.txtLoopCounter.Text = "0"
        Me.txtLoopCounter.Visible = False
        '
        'LbLLoopNumber
        '
        Me.LbLLoopNumber.Location = New System.Drawing.Point(380, 24)
        Me.LbLLoopNumber.Name = "LbLLoopNumber"
        Me.LbLLoopNumber.Size = New System.Drawing.Size(80, 17)
        Me.LbLLoopNumber.TabIndex = 25
        Me.LbLLoopNumber.Text = "Loop Number"
        '
        'txtLoopNumber
        '
        Me.txtLoopNumber.Location = New System.Drawing.Point(464, 20)
        Me.txtLoopNumber.Name = "txtLoopNumber"
        Me.txtLoopNumber.Size = New System.Drawing.Size(42, 20)
        Me.txtLoopNumber.TabIndex = 24
        Me.txtLoopNumber.Text = "9999"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 17)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "RS485 Port"
        '
        'BtnScanAll
        '
        Me.BtnScanAll.Location = New System.Drawing.Point(548, 20)
        Me.BtnScanAll.Name = "BtnScanAll"
        Me.BtnScanAll.Size = New System.Drawing.Size(52, 23)
        Me.BtnScanAll.TabIndex = 22
        Me.BtnScanAll.Text = "Scan All"
        '
        'txtRS485Addr
        '
        Me.txtRS485Addr.Location = New System.Drawing.Point(232, 16)
        Me.txtRS485Addr.Name = "txtRS485Addr"
        Me.txtRS485Addr.Size = New System.Drawing.Size(21, 20)
        Me.txtRS485Addr.TabIndex = 21
        Me.txtRS485Addr.Text = ":b"
        '
        'BtnFirstAddress
        '
        Me.BtnFirstAddress.Location = New System.Drawing.Point(268, 20)
        Me.BtnFirstAddress.Name = "BtnFirstAddress"
        Me.BtnFirstAddress.Size = New System.Drawing.Size(75, 20)
        Me.BtnFirstAddress.TabIndex = 20
        Me.BtnFirstAddress.Text = "Scan First"
        '
        'LbLErr_msg
        '
        Me.LbLErr_msg.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LbLErr_msg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLErr_msg.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLErr_msg.Location = New System.Drawing.Point(24, 199)
        Me.LbLErr_msg.Name = "LbLErr_msg"
        Me.LbLErr_msg.Size = New System.Drawing.Size(770, 18)
        Me.LbLErr_msg.TabIndex = 20
        Me.LbLErr_msg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLErr_msg.UseMnemonic = False
        '
        'FrmRS485AddressesWindow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(818, 221)
        Me.Controls.Add(Me.LbLErr_msg)
        Me.Controls.Add(Me.Gr_RS485)
        Me.Controls.Add(Me.BtnStart)
        Me.Controls.Add(Me.LbLSuccess)
        Me.Controls.Add(Me.LbLSuccessCounter)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "FrmRS485AddressesWindow"
        Me.Text = "FrmRS485AddressesWindow"
        Me.Gr_RS485.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LbLSuccessCounter As System.Windows.Forms.Label
    Friend WithEvents LbLSuccess As System.Windows.Forms.Label
    Friend WithEvents Gr_RS485 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnScanLast As System.Windows.Forms.Button
    Friend WithEvents LbLLoopNumber As System.Windows.Forms.Label
    Friend WithEvents LbLFirstAddress As System.Windows.Forms.Label
    Friend WithEvents BtnUpdatePortList As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents txtTotalAddressNumber As System.Windows.Forms.TextBox
    Friend WithEvents LbLLastAddress As System.Windows.Forms.Label
    Friend WithEvents txtLoopNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtLastAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnScanAll As System.Windows.Forms.Button
    Friend WithEvents txtRS485Addr As System.Windows.Forms.TextBox
    Friend WithEvents BtnFirstAddress As System.Windows.Forms.Button
    Friend WithEvents LbLErr_msg As System.Windows.Forms.Label
    Friend WithEvents LbLTotalAddressNumber As System.Windows.Forms.Label
    Friend WithEvents cbxRS485_Port As System.Windows.Forms.ComboBox
    Friend WithEvents LbLLoopCounter As System.Windows.Forms.Label
    Friend WithEvents txtLoopCounter As System.Windows.Forms.TextBox


End Class

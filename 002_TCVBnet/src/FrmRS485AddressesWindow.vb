' Drives a form that finds which RS485 addresses from b to z answer on TCIC boards. BtnStart
' unlocks the controls, fills the port list and restores the last port and address range from a
' text file. A successful probe of the first address enables probing the last, and that in turn
' enables the repeated scan of the whole range. Every probe goes through Is_TCIC_RS485Port, which
' reopens the one shared port object, sends a colon, the address letter and "V", then reads the
' reply. Get_RS485Address validates address text, and its errors blink through Timer1 and
' DoError_msg until the text is edited.
Option Strict Off
Option Explicit On
Imports System.ComponentModel

Partial Public Class FrmRS485AddressesWindow
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Tick count that drives the blinking; even ticks show red, odd ticks show black.
    ''' </summary>
    Dim TimerCounter As Integer
    ''' <summary>
    ''' Text box that last failed validation in Get_RS485Address; DoError_msg gives it the same
    ''' blinking colour as the error label.
    ''' </summary>
    Dim ErrorControl As Control
    ''' <summary>
    ''' Upper array bound: index k stands for the letter Chr(Asc("b") + k), so 0..24 covers b..z and
    ''' each array below holds 25 elements.
    ''' </summary>
    Const Nad = 24
    ''' <summary>
    ''' Last result colour of each address, kept between passes of Do_Scan_All.
    ''' </summary>
    Dim Col(Nad) As System.Drawing.Color
    Dim LBLAddressesResults(Nad) As Label
    Dim LbL_Arr_SuccessCounter(Nad) As Label
    ''' <summary>
    ''' Set once the two labels for an index have been created and added to Controls, so rescans
    ''' reuse them and don't add duplicates.
    ''' </summary>
    Dim lbl_Exists_Flag(Nad) As Boolean
    ''' <summary>
    ''' Raised by btnStop; Do_Scan_All sees it because it pumps messages with Application.DoEvents
    ''' between probes.
    ''' </summary>
    Dim Stop_All_Scan_Flag As Boolean
    ''' <summary>
    ''' Home position that Timer1_Tick shakes BtnStart around.
    ''' </summary>
    Dim BtnStart_Left As Single
    Dim Close_flag As Boolean
    ''' <summary>
    ''' Relative file name, so it resolves against the process's current directory; it holds four
    ''' "Name: value" lines written by SaveToFileLastRS485PortNumber and read by Create_port_list.
    ''' </summary>
    Dim sLastRS485Port As String = "LastRS485PortConfig.txt"
    Dim sFirstAddress As String = "h"
    Dim sLasttAddress As String = "h"
    Dim sTotalAddressNumber As String
    Dim iTotalAddressNumber As Integer = 4
    ''' <summary>
    ''' One port object shared by every probe; Is_TCIC_RS485Port closes and reopens it each time.
    ''' </summary>
    Private m_RS485Port As New COMport_DirectUSB

    ''' <summary>
    ''' Probes the single address typed in the given box and returns True when Is_TCIC_RS485Port
    ''' does. The box is red during the probe and green on success. On failure BtnStart reappears as
    ''' a prompt.
    ''' </summary>
    Private Function ScanAddress(ByVal txt_RS485Addr As TextBox) As Boolean
        Dim Couter As Integer
        Dim port As Integer = CInt(Val(cbxRS485_Port.Text))
        If port = iInitialPort Then
            MessageBox.Show("Incorrect RS485 port (can't be the same as the initial port) ", "Attention!!!" _
                            , MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Dim RS485Address As String = txt_RS485Addr.Text
        ' If the text is invalid, Get_RS485Address returns "", so this gives ":" of length 1,
        ' which Is_TCIC_RS485Port rejects at once.
        RS485Address = ":" & Get_RS485Address(txt_RS485Addr)
        Couter = 0
        Try
            txt_RS485Addr.BackColor = Color.Red
            If Is_TCIC_RS485Port(port, RS485Address) Then
                BtnStart.Visible = False
                txt_RS485Addr.BackColor = Color.Green
                Return True
            Else
                Text = "false"
                BtnStart.Visible = True
                BtnStart.Text = "Make sure that your TCIC boards are connected to RS485 port and click here."
                Return False
            End If
        Catch ex As Exception
            Do_Stop()

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Expects ":" followed by one letter from a to z. Any other form returns False before the port
    ''' is touched.
    ''' </summary>
    Private Function Is_TCIC_RS485Port(ByVal port As Integer, ByVal sRS485Address As String) As Boolean
        If sRS485Address.Length <> 2 Then Return False
        If sRS485Address.Substring(0, 1) <> ":" Then Return False
        If Asc(sRS485Address.Substring(1, 1)) < Asc("a") Or Asc(sRS485Address.Substring(1, 1)) > Asc("z") Then Return False

        Dim first As String = sRS485Address.Substring(1, 1)
        If Convert.ToInt32(cbxRS485_Port.Text) = iInitialPort Then
            BtnStart.Visible = True
            BtnStart.Text = "RS485 port is the same as Initial Port."
            MySleep(2000)
            BtnStart.Visible = False
            Return False
        End If
        Try
            ' Closing first lets each probe start from a freshly opened port, whatever state the
            ' previous probe left it in.
            m_RS485Port.Close()

            Call m_RS485Port.Open(port, cBaudRate, 8, COMport_DirectUSB.DataParity.Parity_None, _
                  COMport_DirectUSB.DataStopBit.StopBit_1, 72)

            ' The colon, the address letter and "V" go out in this order with pauses between them:
            ' 10 ms, 200 ms, and then 200 ms before the reply is read.
            m_RS485Port.Write(":")

            MySleep(10)
            m_RS485Port.Write(first)
            Dim Data As String
010:


            System.Threading.Thread.Sleep(200)


            m_RS485Port.Write(System.Text.Encoding.ASCII.GetBytes("V"))


            System.Threading.Thread.Sleep(200)

            Data = ""
            Application.DoEvents()
            Try
020:

                ' Appends one received byte per call until Read reports -1. It stops early once
                ' the text equals "TCIC". If the text so far is "CIC", it jumps back to resend "V"
                ' while the counter stays below 3.
                While m_RS485Port.Read(1) <> -1

                    Data &= Chr(CInt(m_RS485Port.InputStream(0)))
                    Application.DoEvents()

                    If Data = "TCIC" Then Exit While
                    If Data = "CIC" Then

                        Dim Couter As Integer
                        Couter = Couter + 1
                        If Couter < 3 Then
                            GoTo 010
                        End If

                    End If
                End While
                ' The result is True whenever this read loop finishes without an exception, and
                ' the reply text is shown as the form caption. It also saves the current port and
                ' addresses to the file.
                m_RS485Port.ClearInputBuffer()
                m_RS485Port.Close()

                Text = Data
                SaveToFileLastRS485PortNumber()
                Return True

            Catch ex As Exception
                m_RS485Port.Close()

                Return False
            End Try

        Catch ex As Exception
            m_RS485Port.Close()

            Return False
        End Try

    End Function

    Private Sub FrmRS485AddressesWindow_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        MessageBox.Show("Disconnect RS485 and make sure that the initial board is connected.", "Attention!!!" _
                            , MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Sub BtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStart.Click
        BtnFirstAddress.Enabled = True
        BtnScanLast.Enabled = False
        BtnScanAll.Enabled = False
        Me.btnStop.Enabled = False
        cbxRS485_Port.Enabled = True
        BtnStart.Text = "Wait, please..."
        BtnStart.Enabled = False
        Me.Create_port_list()
        BtnStart.Visible = False
        BtnStart.Enabled = True
        Gr_RS485.Visible = True
    End Sub

    ''' <summary>
    ''' Shakes BtnStart by 10 pixels around its home position: from 100 it goes to 90, then back to
    ''' 100, then 90 again. It also drives the error blinking.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        TimerCounter += 1
        ' Wraps the counter so it can't overflow; the blink needs only its parity.
        If TimerCounter > 30000 Then TimerCounter = 0
        If BtnStart.Left >= BtnStart_Left Then
            BtnStart.Left -= 10
        Else
            If BtnStart.Left <= BtnStart_Left Then
                BtnStart.Left += 10
            End If
        End If
        BtnStart.Refresh()
        Call DoError_msg(TimerCounter)
    End Sub

    Private Sub FrmRS485AddressesWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BtnFirstAddress.Enabled = False
        BtnScanAll.Enabled = False
        cbxRS485_Port.Enabled = False
        BtnStart.Text = "Click here if you are sure that your TCIC boards are connected to RS485 port."

        ' Stores the designer position before any shaking begins.
        BtnStart_Left = BtnStart.Left
    End Sub

    ''' <summary>
    ''' Returns the address letter from the box text, or "" after showing an error. For example ":c"
    ''' gives "c", "cd" gives "c", "a" fails the range check, and "C" fails too because its code 67
    ''' is below that of "b".
    ''' </summary>
    Private Function Get_RS485Address(ByVal Txt_RS485_Address As TextBox) As String
        Dim RS485_Address As String = Txt_RS485_Address.Text
        Dim Address As String
        Dim ErrMsg As String
        LbLErr_msg.Text = ""
        ' Stops any earlier blinking. The timer is restarted only on the error path below, so
        ' valid input leaves the error label still.
        Timer1.Enabled = False

        If RS485_Address.Length > 1 Then
            If RS485_Address.Substring(0, 1) = ":" Then
                Address = RS485_Address.Substring(1, 1)
            Else
                Address = RS485_Address.Substring(0, 1)
            End If
        Else
            If Txt_RS485_Address.Text.Length = 1 Then
                Address = Txt_RS485_Address.Text.Substring(0, 1)
            Else
                ErrMsg = "Invalid RS485 address"
                GoTo 010
            End If
        End If

        If Asc(Address) >= Asc("b") And Asc(Address) <= Asc("z") Then
            Return Address
        Else
            ErrMsg = "Invalid RS485 address (out of range: [b,...,z]"
        End If

010:    LbLErr_msg.Text = ErrMsg
        Timer1.Enabled = True
        ' Later ticks blink this box until its TextChanged handler resets it to black.
        ErrorControl = Txt_RS485_Address
        Return ""

    End Function



    ''' <summary>
    ''' While a scan runs, Stop is enabled and Scan All is disabled, so the close is cancelled with
    ''' a warning. Once BtnStart is visible again, closing is always allowed.
    ''' </summary>
    Private Sub FrmRS485AddressesWindow_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If BtnStart.Visible = False Then
            If Me.btnStop.Enabled = True Then

                e.Cancel = Not BtnScanAll.Enabled
                Me.Close_flag = e.Cancel

                If Me.Close_flag = True Then
                    MessageBox.Show("First click  'Stop'.", "Attention!!!" _
                              , MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            End If


        End If

    End Sub

    Private Sub BtnScanAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnScanAll.Click
        Do_Scan_All()
    End Sub

    ''' <summary>
    ''' Probes every address from the first to the last, loop after loop, until the loop number or Stop.
    ''' Each address has a label at its place b..z (green when a board answered, red when none) and
    ''' below it the count of its answers; LbLSuccessCounter holds the total.
    ''' </summary>
    Private Sub Do_Scan_All()
        Dim sFirst As String = Get_RS485Address(txtRS485Addr)
        Dim sLast As String = Get_RS485Address(txtLastAddress)
        If sFirst = "" Or sLast = "" Then Exit Sub
        Dim port As Integer = CType(cbxRS485_Port.Text, Integer)
        Dim iLoopNumber As Integer = CInt(Val(txtLoopNumber.Text))
        Dim iTotalSuccess As Integer = 0
        Dim k, iLoop As Integer

        Stop_All_Scan_Flag = False
        BtnScanAll.Enabled = False
        Me.btnStop.Enabled = True
        Me.LbLLoopCounter.Visible = True
        Me.txtLoopCounter.Visible = True
        ' Index k runs from the first letter to the last, minus "b". For example, first "d" and
        ' last "f" give k = 2..4, with labels at x = 75, 105 and 135. If the first letter comes
        ' after the last, nothing runs.
        For k = Asc(sFirst) - Asc("b") To Asc(sLast) - Asc("b")
            If Not lbl_Exists_Flag(k) Then
                LBLAddressesResults(k) = New Label With {.Location = New Point(15 + 30 * k, 124), .Size = New Size(26, 24), _
                    .TextAlign = ContentAlignment.MiddleCenter, .BorderStyle = BorderStyle.FixedSingle, .Text = Chr(Asc("b") + k)}
                LbL_Arr_SuccessCounter(k) = New Label With {.Location = New Point(15 + 30 * k, 152), .Size = New Size(26, 20), _
                    .TextAlign = ContentAlignment.MiddleCenter}
                Controls.Add(LBLAddressesResults(k))
                Controls.Add(LbL_Arr_SuccessCounter(k))
                lbl_Exists_Flag(k) = True
            End If
            ' Existing labels are reset to neutral, and their counts set to 0, before every scan.
            LBLAddressesResults(k).BackColor = SystemColors.Control
            LbL_Arr_SuccessCounter(k).Text = "0"
        Next k
        LbLSuccessCounter.Text = "0"

        ' The loop count comes from Val, so empty or non-numeric text gives 0 and no probing
        ' happens.
        For iLoop = 1 To iLoopNumber
            txtLoopCounter.Text = iLoop.ToString
            For k = Asc(sFirst) - Asc("b") To Asc(sLast) - Asc("b")
                ' Checked before every probe and again after each pass, so Stop ends the scan
                ' within one probe.
                If Stop_All_Scan_Flag Then Exit For
                If Is_TCIC_RS485Port(port, ":" & Chr(Asc("b") + k)) Then
                    Col(k) = Color.Green
                    ' The per-address count is kept only in the label text and is parsed back on
                    ' each success.
                    LbL_Arr_SuccessCounter(k).Text = (CInt(LbL_Arr_SuccessCounter(k).Text) + 1).ToString
                    iTotalSuccess += 1
                    LbLSuccessCounter.Text = iTotalSuccess.ToString
                Else
                    Col(k) = Color.Red
                End If
                LBLAddressesResults(k).BackColor = Col(k)
                Application.DoEvents()
            Next k
            If Stop_All_Scan_Flag Then Exit For
        Next iLoop

        BtnScanAll.Enabled = True
        Me.btnStop.Enabled = False
    End Sub

    Private Sub BtnFirstAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFirstAddress.Click
        If Me.ScanAddress(txtRS485Addr) Then

            BtnScanLast.Enabled = True
        End If
    End Sub

    Private Sub BtnScanLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnScanLast.Click
        If Me.ScanAddress(txtLastAddress) Then

            BtnScanAll.Enabled = True
        End If
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Me.Stop_All_Scan_Flag = True
        Text = Text & "S"
        Me.LbLLoopCounter.Visible = False
        Me.txtLoopCounter.Visible = False
    End Sub

    ''' <summary>
    ''' Runs only when MDIGenForm reports ports. It fills the list from the 1-based iTCIC_ports
    ''' array, then restores saved settings. Any exception here, such as a file with fewer than four
    ''' lines, ends in Do_Stop.
    ''' </summary>
    Private Sub Create_port_list()
        Dim i As Integer
        Dim iTotalNumber As Integer
        Try

            If MDIGenForm.DefInstance.CheckForPorts_New Then

                cbxRS485_Port.DrawMode = DrawMode.Normal
                cbxRS485_Port.DropDownStyle = ComboBoxStyle.DropDownList
                cbxRS485_Port.Items.Clear()
                MySleep(500)

                For i = 1 To RealNumberOfPorts

                    cbxRS485_Port.Items.Add(MDIGenForm.DefInstance.iTCIC_ports(i))

                Next i
                If cbxRS485_Port.Items.Count < 1 Then Do_Stop()

                If IO.File.Exists(sLastRS485Port) = True Then
                    Dim i2 As Integer

                    i2 = FreeFile()
                    FileOpen(i2, sLastRS485Port, OpenMode.Input)

                    Dim TxtLine As String

                    TxtLine = LineInput(i2)
                    ' Get_Value_After takes the text after the first colon, so "RS485 Port: 5"
                    ' gives "5". "First address: :c" gives ":c", from which Get_RS485Address
                    ' strips the colon.
                    Dim sPortNumber As String = Get_Value_After(":", TxtLine)
                    If sPortNumber = "" Then Do_Stop() : sPortNumber = "255"

                    TxtLine = LineInput(i2)
                    sFirstAddress = Get_Value_After(":", TxtLine)
                    txtRS485Addr.Text = sFirstAddress
                    sFirstAddress = Get_RS485Address(txtRS485Addr)
                    ' Missing or invalid saved values fall back to port 255, first address b and
                    ' last address z.
                    If sFirstAddress = "" Then Do_Stop() : sFirstAddress = "b"

                    TxtLine = LineInput(i2)
                    sLasttAddress = Get_Value_After(":", TxtLine)
                    txtLastAddress.Text = sLasttAddress

                    sLasttAddress = Get_RS485Address(txtLastAddress)
                    If sLasttAddress = "" Then Do_Stop() : sLasttAddress = "z"

                    TxtLine = LineInput(i2)
                    sTotalAddressNumber = Get_Value_After(":", TxtLine)

                    ' The saved total is capped at the span of the range. For c..f the span is 4:
                    ' a saved "10" becomes 4, "2" stays 2, and non-numeric text becomes 4.
                    iTotalNumber = Asc(sLasttAddress) - Asc(sFirstAddress) + 1
                    If iTotalNumber < 1 Then Do_Stop()
                    If sTotalAddressNumber = "" Then Do_Stop() : sTotalAddressNumber = iTotalNumber
                    If IsNumeric(sTotalAddressNumber) Then
                        iTotalAddressNumber = Convert.ToInt32(sTotalAddressNumber)
                        If iTotalNumber < iTotalAddressNumber Then
                            iTotalAddressNumber = iTotalNumber
                        End If
                    Else
                        iTotalAddressNumber = iTotalNumber
                    End If
                    txtTotalAddressNumber.Text = iTotalAddressNumber.ToString
                    FileClose(i2)
                    MySleep(500)

                    If IsNumeric(sPortNumber) Then
                        cbxRS485_Port.Text = sPortNumber
                    Else
                        ' Without a numeric saved port, the first detected port is selected.
                        cbxRS485_Port.Text = MDIGenForm.DefInstance.iTCIC_ports(1)
                    End If
                Else
                    cbxRS485_Port.Text = MDIGenForm.DefInstance.iTCIC_ports(1)
                End If
            End If
        Catch ex As Exception
            Do_Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the four lines in the "Name: value" form that Create_port_list parses. It runs when
    ''' any of the four fields loses focus and after each successful probe.
    ''' </summary>
    Private Sub SaveToFileLastRS485PortNumber()
        If Not IsNumeric(cbxRS485_Port.Text) Then
            ' Non-numeric port text is replaced by 1 before saving.
            cbxRS485_Port.Text = 1
        End If
        If txtRS485Addr.Text = "" Then Do_Stop()
        If Me.txtLastAddress.Text = "" Then Do_Stop()
        If Me.txtTotalAddressNumber.Text = "" Then Do_Stop()

        Dim i As Integer
        i = FreeFile()

        FileOpen(i, sLastRS485Port, OpenMode.Output)
        PrintLine(i, "RS485 Port: " & cbxRS485_Port.Text)
        PrintLine(i, "First address: " & txtRS485Addr.Text)
        PrintLine(i, "Last address: " & txtLastAddress.Text)
        PrintLine(i, "TotalAddressNumber: " & txtTotalAddressNumber.Text)
        FileClose(i)
    End Sub

    Private Sub cbxRS485_Port_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxRS485_Port.LostFocus
        Call SaveToFileLastRS485PortNumber()
    End Sub

    Private Sub BtnUpdatePortList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdatePortList.Click
        Create_port_list()
    End Sub

    ''' <summary>
    ''' Returns the trimmed text after the first occurrence of sLim, or the whole trimmed string
    ''' when sLim is absent. For example "Last address: f" gives "f", and "f" also gives "f".
    ''' </summary>
    Private Function Get_Value_After(ByVal sLim As String, ByVal TotalString As String) As String
        Dim iL As Integer
        Dim il2 As Integer
        il2 = TotalString.IndexOf(sLim)
        If il2 >= 0 Then
            iL = sLim.Length
            Return TotalString.Substring(il2 + iL).Trim
        Else
            Return TotalString.Trim
        End If
    End Function

    Private Sub txtLastAddress_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLastAddress.LostFocus
        Call SaveToFileLastRS485PortNumber()
    End Sub

    Private Sub txtRS485Addr_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRS485Addr.LostFocus
        Call SaveToFileLastRS485PortNumber()
    End Sub


    Private Sub txtTotalAddressNumber_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotalAddressNumber.LostFocus
        Call SaveToFileLastRS485PortNumber()
    End Sub
    ''' <summary>
    ''' Does nothing until Get_RS485Address has put text in the error label. After that, the label
    ''' and the failing box turn red on even ticks and black on odd ones.
    ''' </summary>
    Public Sub DoError_msg(ByVal tmCounter As Integer)

        If Me.LbLErr_msg.Text = "" Then
            Exit Sub


        End If

        If tmCounter Mod 2 = 0 Then Me.LbLErr_msg.ForeColor = Color.Red Else Me.LbLErr_msg.ForeColor = Color.Black
        Me.ErrorControl.ForeColor = Me.LbLErr_msg.ForeColor


    End Sub

    Private Sub txtLastAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLastAddress.TextChanged


        ' Late-bound under Option Strict Off; this clears any red left by the blinking once the
        ' user edits the address.
        sender.forecolor = Color.Black

    End Sub


    Private Sub txtRS485Addr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRS485Addr.TextChanged

        sender.forecolor = Color.Black

    End Sub

End Class

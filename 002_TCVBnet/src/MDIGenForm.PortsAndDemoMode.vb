' Handles the main form's search for TCIC ports, its fallback to demo mode, and the mouse and
' keyboard behaviour of its output panel. CheckForPorts_New runs an external port lister and waits
' for the port list file. GetPortList then parses that file into iTCIC_ports and
' RealNumberOfPorts. The board and port lookups read those two fields, so GetPortList must fill
' them first. Get_TCIC_Board_Number keeps its result in a three-line config file and rescans the
' ports when that file is rejected. Scrolling text changes are stored in ScrollText_Flag and
' applied later by a one-shot timer.
Option Strict On
Option Explicit On

Imports System.IO
Imports NineRays.Win.Widgets
Imports IMSSwitch

Partial Public Class MDIGenForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Relative name, so the file is read, written and deleted in the current working directory.
    ''' </summary>
    Private Const csTCIC_port_Config_File As String = "TCIC_port_Config_File.txt"

#Region "Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Fills all eight channel forms with demo values and disables the settings menus. Channel k
    ''' gets a range of 10k to 10k+30, so channel 3 shows 30 to 60.
    ''' </summary>
    Private Sub InitVirtualParameters()
        MenuAllSettings.Enabled = False
        MenuCalibration.Enabled = False
        MenuSetpoints.Enabled = False
        MenuCardAddress.Enabled = False
        MenuInputSettings.Enabled = False
        ' Substring(0, 6) throws if the version string is shorter than six characters.
        Me.Text = cApplName & " " & cAppVersionPlusCardV.Substring(0, 6) & " DEMO Mode"
        MenuLibrary.Enabled = False

        For k As Integer = 1 To 8
            CurTCfrm(k).LbLGradCF.Text = C_unit
            CurTCfrm(k).mtrxSPstate.Text = "Input type: J"
            CurTCfrm(k).MtrTemp.Text = CurTCfrm(k).LbLGradCF.Text
            TC_TypeStr(k) = CStr(2)
            toolTip1.SetToolTip(CurTCfrm(k).MtrTemp, "")
            toolTip1.SetToolTip(CurTCfrm(k).LbLDegrees, "")
            MinTemp(k) = CStr(k * 10) : MaxTemp(k) = CStr(k * 10 + 30)
            ' This runs on every pass, so at k = 5 the 50..80 from the line above is replaced with
            ' 600..700 before channel 5's meter is scaled.
            MinTemp(5) = CStr(600) : MaxTemp(5) = CStr(700)
            ' gtxtSP_On and gtxtSP_OffMin must hold numeric text, or CSng throws.
            SetMeterScaleParam(CurTCfrm(k).MtrTemp, CSng(gtxtSP_On(k)), CSng(gtxtSP_OffMin(k)), CSng(MinTemp(k)), CSng(MaxTemp(k)))
        Next k

        ' Applied after the loop so these overwrite the "J" label the loop gave every channel;
        ' channel 5 is switched to millivolts.
        CurTCfrm(2).mtrxSPstate.Text = "Input type: K"
        CurTCfrm(6).mtrxSPstate.Text = "Input type: T"
        CurTCfrm(8).mtrxSPstate.Text = "Input type: S"
        CurTCfrm(5).LbLGradCF.Text = "mV"
        CurTCfrm(5).mtrxSPstate.Text = "Input type: mV"
        CurTCfrm(5).MtrTemp.Text = CurTCfrm(5).LbLGradCF.Text

        btnStartSave2file.Enabled = True
        If File.Exists("Handles.txt") Then File.Delete("Handles.txt")
    End Sub

#Region "Virtual TCIC Support"
    ''' <summary>
    ''' Returns "USB" if FTD2XX.SYS exists, otherwise "COM" if FTSER2K.SYS exists, otherwise "NONE",
    ''' and adds the matching detection text to the title. The direct driver is checked first, so it
    ''' wins when both files are present. After an exception the function shows "Stop 1" and returns
    ''' Nothing.
    ''' </summary>
    Private Function GetTCIC_Driver_Type() As String
        Dim sLong As String = ""
        Dim LenStr As Integer, nSize As Integer

        Try 'Get default Windows directory
            ' Pre-fills a string of cMaxNumberOfPorts characters as the buffer that the ANSI API
            ' writes into; nSize must not exceed its length.
            For i As Integer = 1 To cMaxNumberOfPorts : sLong &= "0" : Next i
            nSize = cMaxNumberOfPorts
            Call WinAPI.GetWindowsDirectory(sLong, nSize)
            ' The API ends the path with a NUL. If none is found, IndexOf gives -1 and Substring
            ' throws into the Catch.
            LenStr = sLong.IndexOf(Chr(0))
            sLong = sLong.Substring(0, LenStr) : LenStr = sLong.Length

            Dim FTSER2K_fn As String = sLong & "\System32\Drivers\FTSER2K.SYS"
            Dim FTD2XX_fn As String = sLong & "\System32\Drivers\FTD2XX.SYS"

            If File.Exists(FTD2XX_fn) Then
                Me.Detected_Driver = WinAPI.Detected_Direct_Driver
                Me.Text = Me.Text & Me.Detected_Driver : Return WinAPI.Direct_Driver
            ElseIf File.Exists(FTSER2K_fn) Then
                Me.Detected_Driver = WinAPI.Detected_COM_Port_Driver
                Me.Text = Me.Text & Me.Detected_Driver : Return WinAPI.COM_Port_Driver
            End If
            Return WinAPI.Driver_NONE
        Catch excpt As Exception
            sCurrentStopMessage = "Stop 1"
            MessageBox.Show(sCurrentStopMessage, WinAPI.sCritical_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Fills Serial_Number(0 .. NumDevs-1) after FT_CreateDeviceInfoList sets NumDevs. The
    ''' 256-underscore strings are buffers for the native call to write into, and the same buffer is
    ''' passed on every pass.
    ''' </summary>
    Private Sub GetUSB_Serial_Numbers()
        Dim sDesc As String
        Dim SerialNumber As String = ""
        For i As Integer = 1 To 256 : SerialNumber &= "_" : Next i
        sDesc = SerialNumber

        Dim Flags As Integer, ID As Integer, Type As Integer, LocID As Integer, Handle As Integer
        Dim Status As Integer = COMport_DirectUSB.FT_CreateDeviceInfoList(Me.NumDevs)
        For i As Integer = 0 To Me.NumDevs - 1
            Status = COMport_DirectUSB.FT_GetDeviceInfoDetail(i, Flags, Type, ID, LocID, SerialNumber, sDesc, Handle)
            Me.Serial_Number(i) = SerialNumber
        Next i
    End Sub

    Private Sub MDIGenForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.Control Then
            Select Case e.KeyCode
                Case Keys.O
                    Control_O = Not Control_O
                    If Control_O Then
                        GrOutputs.BackColor = System.Drawing.SystemColors.ActiveBorder
                        toolTip1.SetToolTip(GrOutputs, "Time Interval = " & CStr(Control_O_Time_Interval))
                    Else
                        GrOutputs.BackColor = System.Drawing.SystemColors.Control
                    End If
                Case Keys.R
                    Control_R = Not Control_R : CMenuOpenRS485Win.Visible = Control_R
                    If Control_R Then GrOutputs.BackColor = Color.LightYellow Else GrOutputs.BackColor = SystemColors.Control

                Case Keys.I
                    Activate_ScrollText(Not ScrollText_Flag)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' While Ctrl+O mode is on, each click adds 500 to the interval, for example 1000 becomes 1500,
    ''' and the tooltip shows the new value.
    ''' </summary>
    Private Sub GrOutputs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrOutputs.Click
        If Control_O Then
            Control_O_Time_Interval = Control_O_Time_Interval + 500
            toolTip1.SetToolTip(GrOutputs, "Time Interval = " & CStr(Control_O_Time_Interval))
        Else : toolTip1.SetToolTip(GrOutputs, "")
        End If
    End Sub

    ''' <summary>
    ''' Leaving the panel resumes scrolling; entering the panel or the switch pauses it.
    ''' </summary>
    Private Sub GrOutputs_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrOutputs.MouseLeave
        Activate_ScrollText(True)
    End Sub

    Private Sub GrOutputs_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrOutputs.MouseEnter
        Activate_ScrollText(False)
    End Sub

    Private Sub swtOutput_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles swtOutBase.MouseEnter
        Activate_ScrollText(False)
    End Sub

    ''' <summary>
    ''' One-shot timer: it pushes the current ScrollText_Flag to all eight channel displays and then
    ''' disables itself. Several quick requests before a tick collapse into the last flag value.
    ''' </summary>
    Private Sub TimerForOutputs_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerForOutputs.Tick
        For k As Byte = 1 To 8
            CurTCfrm(k).mtrxSPstate.ScrollText = ScrollText_Flag
        Next k
        TimerForOutputs.Enabled = False
    End Sub

    ''' <summary>
    ''' Toggles the RS485 address window. Unchecking closes the window and reopens the modem port at
    ''' 8N1 with a 4096-byte buffer, but only if it is still a TCIC port. Checking creates the
    ''' window if the flag shows none is open. The output switches are enabled only while
    ''' OpenRS485Window_Flag is False.
    ''' </summary>
    Private Sub CMenuOpenRS485Win_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuOpenRS485Win.Click
        m_CommPort.Close()
        If CMenuOpenRS485Win.Checked Then
            CMenuOpenRS485Win.Checked = False

            If Me.OpenRS485Window_Flag = True Then
                Me.frmRS485Addresses.Close() : Me.CloseRS485Window_Flag = True
            End If

            If Me.Is_TCIC_Port(Me.m_ModemPort) Then
                m_CommPort.Close()
                m_CommPort.Open(Me.m_ModemPort, Me.cBaudRate, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            End If
        Else
            CMenuOpenRS485Win.Checked = True
            If Me.OpenRS485Window_Flag = False Then
                Me.frmRS485Addresses = New FrmRS485AddressesWindow
                Me.frmRS485Addresses.Show()
            End If
            Me.OpenRS485Window_Flag = True
        End If
        For k As Integer = 1 To 8
            Me.swtOutput(k).Enabled = Not Me.OpenRS485Window_Flag
        Next k
    End Sub

    ''' <summary>
    ''' Returns False at once if the lister executable is missing. The old list is deleted first so
    ''' a stale file cannot count as a fresh result. Polling then waits up to 51 misses of 200 ms
    ''' each, about 10 seconds.
    ''' </summary>
    Public Function CheckForPorts_New() As Boolean
        Dim j As Integer
        If Not File.Exists(SDMAN_PORTS_exe) Then Return False
        If File.Exists(Me.PortListFileName) Then File.Delete(Me.PortListFileName)
        ' Wait is False, so Shell returns at once and the loop below does the waiting.
        Call Shell(SDMAN_PORTS_exe, AppWinStyle.NormalFocus, False, -1)
        Do
            GlobalObjects.MySleep(200) : Application.DoEvents()
            If File.Exists(Me.PortListFileName) Then
                Application.DoEvents()
                GetPortList() : Return True
            Else
                j = j + 1
                If j > 50 Then Return False
            End If
            Application.DoEvents()
        Loop

    End Function

    ''' <summary>
    ''' Reads the port list line by line and takes the number between "(COM" and the next ")". For
    ''' example, in "USB Serial Port (COM7)" the number starts at index 20 and ")" is at 21, which
    ''' yields 7.
    ''' </summary>
    Private Sub GetPortList()
        Dim ii As Integer
        Dim iFl As Integer = FreeFile()
        Try
            Dim iCounter As Integer = 1
            Dim ii1, ii2, ii3 As Integer
            Dim sPortNum As String
            If File.Exists(Me.PortListFileName) Then
                iCounter = 2
                FileClose(iFl)
                iCounter = 3
                FileOpen(iFl, Me.PortListFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Default)
                iCounter = 3
                Dim s As String
                ii = 0
                Do While Not EOF(iFl)
                    ' ii counts every line, including lines without a port. Those lines leave
                    ' their iTCIC_ports slot unchanged and still count toward RealNumberOfPorts.
                    ii = ii + 1
                    iCounter = 4
                    s = LineInput(iFl)
                    ii1 = s.IndexOf("(COM") + 4
                    ' A missing "(COM" gives -1 + 4 = 3. A match at index 0 gives 4. Both cases
                    ' are skipped.
                    If ii1 > 4 Then
                        iCounter = 5
                        ii2 = s.IndexOf(")", ii1)
                        ii3 = s.Length
                        ' If no ")" follows, ii2 is -1 and the negative length throws into the
                        ' Catch.
                        sPortNum = s.Substring(ii1, ii2 - ii1)
                        If IsNumeric(sPortNum) Then
                            iCounter = 6
                            Me.iTCIC_ports(ii) = Convert.ToInt32(sPortNum)
                        Else
                            iCounter = 61
                            Do_Stop()
                        End If
                    End If
                    iCounter = 7
                    If EOF(iFl) Then
                        iCounter = 8
                        Exit Do
                    End If
                    iCounter = 9
                    Application.DoEvents()
                Loop
                RealNumberOfPorts = ii
                iCounter = 10
                FileClose(iFl)
            End If
        Catch excpt As Exception
            FileClose(iFl)
            Do_Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the config file if it reads back a positive value. Otherwise the file is deleted and
    ''' the loop comes back to scan the ports. When the scan finds no TCIC port, the function leaves
    ''' the loop and returns 0.
    ''' </summary>
    Private Function Get_TCIC_Board_Number() As Integer
        Dim i As Integer, i1 As Integer

        Do
            If File.Exists(Me.csTCIC_port_Config_File) Then
                i1 = Me.Read_TCIC_port_Config_File()
                If i1 > 0 Then Return i1
                File.Delete(Me.csTCIC_port_Config_File) : Application.DoEvents()
            Else 'Set Board parameters for the first time

                i1 = 0
                For i = 1 To RealNumberOfPorts
                    If Me.Is_TCIC_Port(Me.iTCIC_ports(i)) Then
                        ' Counts each TCIC port and lists it. m_ModemPort ends up as the last port
                        ' found. Writing a count above 1 makes the next read return -5, which
                        ' forces a rescan.
                        i1 = i1 + 1
                        Me.m_ModemPort = CInt(Me.iTCIC_ports(i))
                        Me.m_IsModemFound = True
                        Me.chlstbxTCIC.Items.Add(WinAPI.Driver_TYPE & CStr(Me.iTCIC_ports(i)))
                    End If
                    Application.DoEvents()
                Next i

                If i1 > 0 Then
                    Me.CreateTCIC_port_Config_File(i1) : Return i1
                Else
                    File.Delete(Me.csTCIC_port_Config_File) : Application.DoEvents() : Exit Do
                End If
            End If
        Loop
    End Function

    ''' <summary>
    ''' Returns the first TCIC port in list order, or 0 if there is none.
    ''' </summary>
    Private Function Get_First_TCIC_Port() As Integer
        Dim i As Integer

        For i = 1 To RealNumberOfPorts
            If Me.Is_TCIC_Port(Me.iTCIC_ports(i)) Then
                Return CInt(Me.iTCIC_ports(i))
            End If
        Next i
        Return 0
    End Function

    ''' <summary>
    ''' The default button is No. No ends the application through End, so the last line runs only
    ''' after Yes.
    ''' </summary>
    Private Sub NoFreeTCIC()
        GrSelectPort.Visible = False
        Flag_welcome_is_Pause = True
        Dim DiRe As DialogResult = MessageBox.Show("No free TCIC detected." & vbCrLf & _
                "Possibly card in use by another application or none is connected." & vbCrLf & _
                "Do you want to continue in Demo mode?", "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        If DiRe = DialogResult.No Then
            Me.m_CommPort.Close() : Me.Card_Not_Connected = True : Me.OneTimesOnly = False : Do_End_Application()
        Else
            Virtual_TCIC_Flag = True
        End If
        Flag_welcome_is_Pause = False : zast.Close()
    End Sub

    ''' <summary>
    ''' With more than one port, the list is sized at 1.2 item heights per port. For example, 3
    ''' ports at ItemHeight 13 gives CInt(46.8) = 47. The panel is capped at 80% of the form's
    ''' height.
    ''' </summary>
    Private Sub Do_Select_port()
        If Me.m_IsModemFound Then
            Me.txtSelectedModem.Text = "Using Modem on COM" & m_ModemPort.ToString

            If Me.m_ModemPortNumber > 1 Then
                Me.GrSelectPort.Left = 0 : Me.GrSelectPort.Top = 0
                Me.chlstbxTCIC.Height = CInt(1.2 * Me.m_ModemPortNumber * Me.chlstbxTCIC.ItemHeight)
                Me.GrSelectPort.Height = 3 * Me.chlstbxTCIC.Top + Me.chlstbxTCIC.Height
                If Me.GrSelectPort.Height > 0.8 * Me.Height Then
                    Me.GrSelectPort.Height = CInt(0.8 * Me.Height)
                    Me.chlstbxTCIC.Height = CInt(0.8 * Me.GrSelectPort.Height)
                End If
                Me.chlstbxTCIC.Visible = True : Me.chlstbxTCIC.Enabled = True
            Else
                Me.GrSelectPort.Visible = False
            End If
            ' For example, with Driver_TYPE "COM" and port 5 this gives " (COM5)".
            Me.PortNumber = " (" & WinAPI.Driver_TYPE & Me.m_ModemPort.ToString & ")"
        End If
    End Sub

    ''' <summary>
    ''' Moves any channel form that has been shifted back to its stored Me_Top.
    ''' </summary>
    Public Sub Go_Home_my_Children()
        For i As Integer = 1 To 8
            If CurTCfrm(i).Top <> CurTCfrm(i).Me_Top Then CurTCfrm(i).Top = CurTCfrm(i).Me_Top
        Next i
    End Sub

    ''' <summary>
    ''' Formats 2.5 with the current culture and takes the character after the "2", for example ","
    ''' from "2,5".
    ''' </summary>
    Private Function Get_DecSymbol() As String 'The decimal symbol depends on the culture info settings.  
        Dim a As Single = 2.5
        Dim valAsString As String = a.ToString
        If valAsString = "2.5" Then
            Return "."
        Else
            Return valAsString.Substring(1, 1)
        End If
    End Function

    ''' <summary>
    ''' Output mode overwrites the file. The key names and line order must match what
    ''' Read_TCIC_port_Config_File expects.
    ''' </summary>
    Public Sub CreateTCIC_port_Config_File(ByVal TCIC_Board_Numbers As Integer)
        Dim ifl As Integer = FreeFile() : FileOpen(ifl, Me.csTCIC_port_Config_File, OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        PrintLine(ifl, "m_IsModemFound: " & CStr(Me.m_IsModemFound))
        PrintLine(ifl, "m_ModemPort: " & CStr(Me.m_ModemPort))
        PrintLine(ifl, "TCIC_Board_Number: " & CStr(TCIC_Board_Numbers))
        FileClose(ifl)
    End Sub

    ''' <summary>
    ''' Reads the three lines in a fixed order. Each failure code names the line that failed: -1/-2
    ''' for the first, -3/-4/-8 for the second, and -5/-6/-7 for the third. Only a board number of 1
    ''' is returned as success. m_IsModemFound and m_ModemPort are already set even when a later
    ''' line fails.
    ''' </summary>
    Public Function Read_TCIC_port_Config_File() As Integer
        Dim RetVal As Integer, i As Integer = FreeFile()
        FileOpen(i, Me.csTCIC_port_Config_File, OpenMode.Input, OpenAccess.Default, OpenShare.Default)

        Dim s As String = LineInput(i), k As Integer = s.IndexOf("ModemFound: ")
        If k >= 0 Then
            ' The offsets 12, 13 and 19 equal the lengths of the searched keys. For example,
            ' "m_IsModemFound: True" yields "True".
            Dim sCode As String = s.Substring(k + 12)
            If sCode = "True" Or sCode = "False" Then
                Me.m_IsModemFound = CBool(sCode)
            Else
                RetVal = -1 : GoTo Close_File
            End If
        Else
            RetVal = -2 : GoTo Close_File
        End If

        s = LineInput(i) : k = s.IndexOf("m_ModemPort: ")
        If k >= 0 Then
            Dim sNum As String = s.Substring(k + 13)
            If IsNumeric(sNum) Then
                Me.m_ModemPort = CType(sNum, Integer)
                ' The saved port must still be in the current port list and still answer as a TCIC
                ' port.
                If Not Me.Is_port_in_File_TCIC_port(Me.m_ModemPort) Then
                    RetVal = -8 : GoTo Close_File
                End If
            Else
                RetVal = -3 : GoTo Close_File
            End If
        Else
            RetVal = -4 : GoTo Close_File
        End If

        s = LineInput(i) : k = s.IndexOf("TCIC_Board_Number: ")
        If k >= 0 Then
            Dim sNum As String = s.Substring(k + 19)
            If IsNumeric(sNum) Then

                RetVal = CType(sNum, Integer)
                If RetVal <> 1 Then
                    RetVal = -5 : GoTo Close_File
                End If
            Else
                RetVal = -6 : GoTo Close_File
            End If
        Else
            RetVal = -7 : GoTo Close_File
        End If
Close_File:
        FileClose(i)
        Return RetVal
    End Function

    ''' <summary>
    ''' SaveConfigTime runs before End stops the process at once.
    ''' </summary>
    Public Sub Do_End_Application()
        SaveConfigTime() : End
    End Sub

    ''' <summary>
    ''' True when iPP appears in the port list and Is_TCIC_Port accepts it. Is_TCIC_Port is called
    ''' only for matching entries.
    ''' </summary>
    Public Function Is_port_in_File_TCIC_port(ByVal iPP As Integer) As Boolean
        Dim i As Integer, bRet As Boolean = False
        For i = 1 To RealNumberOfPorts

            If iPP = Me.iTCIC_ports(i) Then If Me.Is_TCIC_Port(iPP) Then bRet = True
        Next i
        If bRet Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Only stores the flag and starts the timer; TimerForOutputs_Tick applies it to the displays.
    ''' </summary>
    Public Sub Activate_ScrollText(ByVal FT As Boolean)
        ScrollText_Flag = FT
        TimerForOutputs.Enabled = True
    End Sub

    ''' <summary>
    ''' Stores the last sent command as the channel's tooltip only when the reply is exactly "OK"
    ''' plus CRLF.
    ''' </summary>
    Public Sub Set_Tooltip_forOutput(ByVal channel As Integer)
        If curReturnString = "OK" & vbCrLf Then
            sStartOutputTooltip(channel) = curSentString
        End If
    End Sub

    Private Sub GrOutputs_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GrOutputs.MouseMove
        Dim flg As Boolean = False
        'Display tooltip
        '===============
        For k As Integer = 1 To 8
            ' Only disabled switches get a per-channel tooltip. The first button whose horizontal
            ' span contains the cursor wins.
            If Not swtOutput(k).Enabled Then 'cur channel is under control
                If (e.X > btnOutput(k).Left) And (e.X < btnOutput(k).Left + btnOutput(k).Width) Then
                    toolTip1.SetToolTip(Me.GrOutputs, CurTCfrm(k).mtrxSPstate.Text)
                    flg = True : Exit For
                End If
            End If
        Next k
        If Not flg Then
            ' The default tooltip is reset only when Counter is a multiple of 3, for example 6 but
            ' not 7.
            If Me.Counter Mod 3 = 0 Then toolTip1.SetToolTip(Me.GrOutputs, Me.csTooltipfor_GrOutputs)
        End If
    End Sub

    Public Sub Do_swtOutputs_refresh()
        For k As Integer = 1 To 8
            Me.swtOutput(k).Refresh()
        Next k
    End Sub

    Public Sub Do_Show_DateTime_Enabled(ByVal FT As Boolean)
        Me.chkShowDateTime4eR.Enabled = FT : Me.chkShowTimeMS4eR.Enabled = FT
    End Sub

#End Region

End Class

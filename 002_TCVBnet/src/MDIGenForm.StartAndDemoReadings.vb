' Tests device ports, exchanges a command and reply with a serial or USB-serial device, and
' generates simulated readings for eight channels on this form. IsPortAvailable tests a port by
' opening and closing it. GetStartInformation sends a command on m_ModemPort, waits, then reads
' one byte at a time until a carriage return, and returns the reply by reference.
' GetTemperatureVirtual builds one tab-delimited line of eight channel fields plus a trailer on
' each pass and hands it to Do_Less. m_StartStopFlag is the shared busy/run flag:
' GetStartInformation clears it on exit, and GetTemperatureVirtual returns at once if it is
' already set and otherwise loops while it stays set.
Option Strict Off
Option Explicit On
Partial Public Class MDIGenForm
    Inherits System.Windows.Forms.Form
    '----------------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------------
    Private Function IsPortAvailable(ByVal ComPort As Integer) As Boolean
        ' Starts False; it becomes True only if both Open and Close complete without an exception.
        Dim status As Boolean
        Try
            If m_CommPort.sPortType = "COM" Then
                m_CommPort.Open(ComPort, cBaudRate, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            Else
                ' For non-"COM" port types the serial number comes from Serial_Number at ComPort -
                ' 1, so port numbers are 1-based and port 1 uses entry 0.
                m_CommPort.SerialNumber = Serial_Number(ComPort - 1)
                m_CommPort.Open(ComPort, cBaudRate, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            End If
            m_CommPort.Close()
            status = True
        Catch
            status = False
        End Try
        Return status
    End Function
    '----------------------------------------------------------------------------------------
    Private Sub WriteMessage(ByVal message As String)
        ' Appends the message and a line break to the existing text, unlike the two-argument
        ' overload, which replaces it.
        txtStatus.Text = txtStatus.Text & message + c_CRLF
    End Sub
    '----------------------------------------------------------------------------------------
    Private Sub WriteMessage(ByVal message As String, ByVal linefeed As Boolean)
        txtStatus.Text = message
        If linefeed Then
            txtStatus.Text = txtStatus.Text & c_CRLF
            txtStatus.Text = ""
        End If
        ' The message is passed on to GetNewData together with Counter, LStartmSec and GlobalStop,
        ' whatever the linefeed value.
        GetNewData(message, Counter, MdlGeneralDG.LStartmSec, GlobalStop)
    End Sub
    '----------------------------------------------------------------------------------------
    Private Sub CheckModems()
        ' Runs only when the flag is clear and sets it at once, so a second call while it is set
        ' does nothing.
        If m_StartStopFlag = False Then
            m_StartStopFlag = True
            Dim LastAnswerStrStart As String
            LastAnswerStrStart = ""
            curSentString = ">" 'set access to the flash mem
            ' This second assignment overwrites the first, so curSentString ends up as "<".
            curSentString = "<" 'set access to the flash mem
            ReadCardPrameters()
            System.Threading.Thread.Sleep(100)
            TmrStartSave2File.Enabled = True
            ' m_StartStopFlag is always True at this point, because it was set above.
            GetTemperature(m_StartStopFlag)
            Card_Not_Connected = True
        End If
    End Sub
    '----------------------------------------------------------------------------------------
    Public Sub GetStartInformation(ByVal sentStr As String, ByRef TcicAnswer As String, ByVal BigDelay As Integer)
        Dim AnswerStr As String
        ' In virtual mode the port is never touched, and TcicAnswer keeps whatever value the
        ' caller passed in.
        If GlobalObjects.Virtual_TCIC_Flag Then Return

        AnswerStr = ""
        m_StartStopFlag = True

        ' Closing first means Open below always starts from a closed port.
        m_CommPort.Close()
        Try
            ' A port number of zero or less means no device is selected; the early exit still runs
            ' the Finally block.
            If m_ModemPort <= 0 Then
                NoFreeTCIC()
                m_StartStopFlag = False
                Exit Sub
            Else
                ' Same 1-based mapping as in IsPortAvailable: the serial number for port N is
                ' Serial_Number(N - 1).
                m_CommPort.SerialNumber = Serial_Number(m_ModemPort - 1)
                m_CommPort.Open(m_ModemPort, cBaudRate, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            End If
            Dim strout As String
            strout = sentStr
            m_CommPort.Write(System.Text.Encoding.ASCII.GetBytes(strout))
            Dim status2 As String
            Try
                ' Waits BigDelay milliseconds so the device can answer before any reading starts.
                System.Threading.Thread.Sleep(BigDelay)
                Dim ChByte As Integer = 1
                Dim tempACRstr As String = ""
                ' Reads continue while Read(1) reports a byte and stop at the first carriage
                ' return, which is kept; for example, a reply of "OK" followed by CR gives "OK" &
                ' Chr(13). A read of zero bytes also ends the loop.
                While ChByte > 0
                    ChByte = m_CommPort.Read(1)
                    If ChByte > 0 Then
                        tempACRstr = Chr(m_CommPort.InputStream(0))
                        ' An empty character is not appended, but DoEvents still runs before the
                        ' next read.
                        If tempACRstr = "" Then GoTo Cont_reading
                        AnswerStr = AnswerStr & tempACRstr
                        If Asc(tempACRstr) = 13 Then
                            Exit While
                        End If
                    End If
Cont_reading:
                    System.Windows.Forms.Application.DoEvents()
                End While
            Catch ex As Exception
                ' A read error, including a timeout, ends the loop and is swallowed, so the part
                ' of the reply read so far is still returned.
                Dim mess As String = ex.Message
                If mess = cRead_Error_Timeout_error Then
                End If
            End Try
            status2 = txtStatus.Text
            TcicAnswer = AnswerStr
            System.Threading.Thread.Sleep(50)
            System.Windows.Forms.Application.DoEvents()
        Catch
            ' A failure to open the port or to write also goes through NoFreeTCIC.
            NoFreeTCIC()
        Finally
            ' The port is closed and the flag cleared on every exit path, including the early exit
            ' and a failed open or write.
            m_CommPort.Close()
            m_StartStopFlag = False
        End Try
    End Sub
    Private Sub GetTemperatureVirtual(ByRef StartStopFlag As Boolean)
        Dim Count As Integer
        Dim tStr As String
        Dim CurLenght As Integer
        Dim CurStr As String
        Dim TempNumber As Double

        ' If the run flag is already set, the method returns; otherwise it sets the flag and keeps
        ' looping until something else clears it.
        If m_StartStopFlag Then Exit Sub
        m_StartStopFlag = True
        Try
            For Count = 1 To 8
                CurTCfrm(Count).Show()
            Next Count
            MenuEnableStatus(True)
            GrOutputs.Enabled = True
            ReadCardPrameters_flag = True
            Dim TickCountTime As Integer
            ' DoEvents at the end of each pass lets other handlers clear m_StartStopFlag and end
            ' this loop.
            While m_StartStopFlag
                TickCountTime = APIFunc.GetTickCount_Ext()
                Dim delimiter As String
                delimiter = vbTab
Cont_read:
                tStr = ""
                For Count = 1 To 8 'read the data from the TCIC
                    ' A channel's offset DT changes only once VirtTimerInterval milliseconds have
                    ' passed since that channel's last update.
                    If (APIFunc.GetTickCount_Ext()) > (VirtStartTime(Count) + VirtTimerInterval) Then
                        ' While the right button is held on a channel, DT moves by 0.09 in the
                        ' direction given by gCurToolTipText_FlagUp; otherwise DT decays by a
                        ' factor of 0.9995 each interval, for example 10 to 9.995.
                        If RightMouseButton_Down(Count) Then
                            If Not VirtTemperatureIsMax(Count) Then
                                If Not VirtTemperatureIsMin(Count) Then
                                    cGraph_Min_Limit_Exceeded_Flag = False
                                    cGraph_Max_Limit_Exceeded_Flag = False
                                    VirtTemperaturePlus(Count) = gCurToolTipText_FlagUp
                                    If VirtTemperaturePlus(Count) Then
                                        DT(Count) = DT(Count) + 0.09F
                                    Else
                                        DT(Count) = DT(Count) - 0.09F
                                    End If
                                Else
                                    ' At the minimum, DT decays, and only the up direction moves
                                    ' it off the limit.
                                    DT(Count) = DT(Count) * 0.9995
                                    If gCurToolTipText_FlagUp Then
                                        DT(Count) = DT(Count) + 0.09F
                                        VirtTemperatureIsMin(Count) = False
                                        VirtTemperaturePlus(Count) = True
                                    Else
                                    End If
                                End If
                            Else
                                ' At the maximum, only the down direction moves DT off the limit.
                                DT(Count) = DT(Count) * 0.9995
                                If gCurToolTipText_FlagUp Then
                                Else
                                    DT(Count) = DT(Count) - 0.09F
                                    VirtTemperatureIsMax(Count) = False
                                    VirtTemperaturePlus(Count) = False
                                End If
                            End If
                        Else
                            DT(Count) = DT(Count) * 0.9995
                        End If
                        VirtStartTime(Count) = APIFunc.GetTickCount_Ext
                    End If
                    ' Value = ciCurTimeMSSize2 * Count + 12.3451 + up to 0.015 of random noise +
                    ' DT; channel 5 replaces this with a base of 625.3451.
                    TempNumber = ciCurTimeMSSize2 * Count + 12.3451 + 0.015 * Rnd(1) + DT(Count)
                    CurStr = TempNumber.ToString("##.#####")
                    If Count = 5 Then
                        TempNumber = 625.3451 + 0.015 * Rnd(1) + DT(Count)
                        CurStr = TempNumber.ToString("###.#####")
                    End If
                    ' With Option Strict Off, the string is converted for this comparison. A value
                    ' above MaxTemp is clamped to 0.09 below it. The tooltip is set only once
                    ' until the flags are reset, which happens only in the right-button branch
                    ' when the channel is at neither limit.
                    If CurStr > CSng(MaxTemp(Count)) Then
                        CurStr = CSng(MaxTemp(Count)) - 0.09F
                        VirtTemperatureIsMax(Count) = True
                        VirtTemperatureIsMin(Count) = False
                        If cGraph_Max_Limit_Exceeded_Flag = False Then
                            cGraph_Max_Limit_Exceeded_Flag = True
                            DefInstance.toolTip1.SetToolTip(CurTCfrm(Count).MtrTemp, "Graph limit exceeded.")
                            DefInstance.toolTip1.SetToolTip(CurTCfrm(Count).LbLDegrees, "Graph limit exceeded.")
                            If GraphFormExistsFlag(Count) Then DefInstance.toolTip1.SetToolTip(MdlGraphEDG.CurGraph(Count).OscGraph, "Graph limit exceeded.")
                        End If
                    Else
                        VirtTemperatureIsMax(Count) = False
                        If CurStr < CSng(MinTemp(Count)) Then
                            CurStr = CSng(MinTemp(Count)) + 0.09F
                            VirtTemperatureIsMin(Count) = True
                            VirtTemperatureIsMax(Count) = False
                            If cGraph_Min_Limit_Exceeded_Flag = False Then
                                cGraph_Min_Limit_Exceeded_Flag = True
                                DefInstance.toolTip1.SetToolTip(CurTCfrm(Count).MtrTemp, "Graph limit exceeded.")
                                DefInstance.toolTip1.SetToolTip(CurTCfrm(Count).LbLDegrees, "Graph limit exceeded.")
                                If GraphFormExistsFlag(Count) Then DefInstance.toolTip1.SetToolTip(MdlGraphEDG.CurGraph(Count).OscGraph, "Graph limit exceeded.")
                            End If
                        Else
                            VirtTemperatureIsMin(Count) = False
                            VirtTemperatureIsMax(Count) = False
                        End If
                    End If
                    ' Channel 3 always reports the fixed text " 9999.0", whatever value was
                    ' computed for it.
                    If Count = 3 Then
                        CurStr = " 9999.0"
                    End If
                    ' Each field is forced to 8 characters by truncating or padding with zeros;
                    ' for example, "12.3451" becomes "12.34510" and " 9999.0" becomes " 9999.00".
                    CurLenght = 8
                    If CurStr.Length > CurLenght Then
                        CurStr = CurStr.Substring(0, CurLenght)
                    Else
                        If CurStr.Length < CurLenght Then
                            Try
                                CurStr = CurStr & "00000000"
                                CurStr = CurStr.Substring(0, CurLenght)
                            Catch ex As Exception
                            End Try
                        Else
                        End If
                    End If
                    CurStr = CurStr & delimiter
                    tStr = tStr & CurStr
                Next Count
                ' A fixed trailer field and CRLF close the line after the eight tab-ended channel
                ' fields.
                tStr = tStr & "23.4    010101011" + delimiter + c_CRLF
                CurLenght = tStr.Length
                ' If the line length differs from cLSL, the whole line is built again with fresh
                ' random noise until it matches.
                If (CurLenght <> cLSL) Then GoTo Cont_read
                ' Do_Less receives the finished line and the tick count taken at the start of this
                ' pass.
                Call Do_Less(tStr, TickCountTime)
                ' Pauses ciCurTimeMSSize2 milliseconds between generated lines.
                GlobalObjects.MySleep((ciCurTimeMSSize2))
                System.Windows.Forms.Application.DoEvents()
            End While
        Catch ex As Exception
            ' Any exception in the loop ends generation through Do_Stop.
            Do_Stop()
        End Try

    End Sub
    '--------------------------------------------------------------------------
End Class

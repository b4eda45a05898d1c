' Runs the main polling loop that talks to the card over m_CommPort, one request and one reply per
' cycle, until m_StartStopFlag goes false. Each cycle sends the command held in
' GlobalObjects.curSentString: its first character alone, a short pause, then the rest. It reads a
' reply whose length GetReturnStringLength picks for that command, then branches on the first
' character of the current command. Each branch writes the next command back into curSentString,
' so requests chain from cycle to cycle; the start-up read runs m, n, S, s, r, V and then settles
' on "<" polling. Setup-form handlers reached through DoEvents put their own commands into the
' same shared fields, and the branches here update the forms in return.
Option Strict Off
Option Explicit On
Imports System.Threading

Partial Public Class MDIGenForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The parameter only chooses between closing the port and opening it to run the loop; the loop
    ''' itself tests the field m_StartStopFlag, so stopping depends on that field being cleared
    ''' elsewhere. The parameter is never assigned here.
    ''' </summary>
    Private Sub GetTemperature(ByRef StartStopFlag As Boolean)

        '***** Declare Local Variables: *****
        Dim PriorTC1 As Object
        ' Counts exceptions caught around each read; a timeout that arrives after a partial reply
        ' leaves through Exit Try before the increment, so it is not counted.
        Dim ErrorCounter As Long
        Dim Temperature As Double
        Dim responseStrCopyStr As String
        Dim TimeDelay As String
        Dim Time_Delay_int As Integer
        Dim theReceivedCK As String
        Dim EndTime_ms As Double
        Dim LastTimeMS As Long
        Dim TimeDelay_MS_int As Integer
        Dim EndTime_ms_Int As Integer
        Dim populated As Byte
        Dim curStringLenght As Integer
        Dim remainChardstr As String
        Dim c_index As Single
        Dim Tstr As String
        Dim TstrQuery As String
        Dim TstrRest As String
        Dim out_index As Byte
        Dim n_int As Integer
        Dim theReceivedCTstr As String
        Dim Send2CardString As String
        Dim CurOutputString2 As String
        Dim cbxMode As String
        Dim ReadStatus As Short

        Try
            If StartStopFlag = False Then
                ' Exit Try with an empty Finally ends the method, so a stop request only closes
                ' the port.
                m_CommPort.Close() 'close port
                Exit Try
            End If
            ' Opens with 8 data bits, no parity and one stop bit; if the open throws, the outer
            ' Catch closes the port and leaves the method.
            m_CommPort.Open(m_ModemPort, cBaudRate, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            LastTimeMS = 0
            ErrorCounter = 0

            ' Records that the no-reply message has been shown once: the first time it leads to
            ' Do_End_Application, and a second time stops the loop and closes the port.
            PriorTC1 = False
            theReceivedCK = m_Ret & m_Ret & Chr(10)

' Reached again after a log file is closed and NewFileDefined was set; the port stays open, and
' only the start command and StartTime_ms are reset.
CreatetNewFile:
            Send2CardString = ">"
            ' Placeholder text until the first real reply replaces it.
            GlobalObjects.curReturnString = "???"
            Send2CardString = GlobalObjects.curSentString

            ' Tick count taken as the time base that MdlGraphEDG measures from.
            MdlGraphEDG.StartTime_ms = APIFunc.GetTickCount_Ext

            ' GoTo Here jumps past this test, so restarts inside a cycle skip both the stop check
            ' and the end-of-cycle counter, sleep and DoEvents.
            Do While m_StartStopFlag = True
Here:
                ' While the RS485 window flag is set, no traffic goes to the card; each cycle only
                ' counts, sleeps and pumps events until CloseRS485Window_Flag clears both flags
                ' below.
                If OpenRS485Window_Flag Then
                Else

                    ' Counter only advances at the end of a full cycle, so a cycle restarted by
                    ' GoTo Here on a multiple of 10 refreshes the outputs again.
                    If Counter Mod 10 = 0 Then
                        Do_swtOutputs_refresh()
                    End If

                    ' Pending events, such as a setup form queuing its own command, are handled
                    ' before the command and its reply length are taken for this cycle.
                    System.Windows.Forms.Application.DoEvents()
                    ' Snapshot of the command for this cycle. The reply is cleared so the inner
                    ' Catch can tell no reply (empty) from a timeout after part of a reply
                    ' arrived.
                    Send2CardString = GlobalObjects.curSentString
                    GlobalObjects.curReturnString = ""
                    EndTime_ms = GlobalObjects.TakeTime
                    ' Start tick of this cycle, subtracted at the end to get the cycle's duration.
                    EndTime_ms_Int = APIFunc.GetTickCount_Ext

                    GlobalObjects.StartPortWork = True

                    ' Byte count passed to Read below; several branches override it for the next
                    ' command (8 after m or T, cLenTstr after n or S).
                    GlobalObjects.iLenTstr = GlobalObjects.GetReturnStringLength(Send2CardString)
                    sbpMessage.Text = "Cycle Counter: " & Counter

                    Tstr = Send2CardString

                    curStringLenght = Tstr.Length

                    ' An empty command makes Substring throw here, outside the inner Try, so the
                    ' outer Catch closes the port and the method returns.
                    TstrQuery = Tstr.Substring(0, 1)
                    m_CommPort.Write(System.Text.Encoding.ASCII.GetBytes(TstrQuery))

                    ' The pause between the first character and the rest of the command is
                    ' ciCurTimeMSSize2 milliseconds.
                    System.Threading.Thread.Sleep(ciCurTimeMSSize2)

                    ' An address request queues ":a" and then "z", clears its flag so it runs
                    ' once, and restarts the cycle. ":a" went out as "<" (GetReturnStringLength);
                    ' its data line is dropped, or the read for "z" would take its first byte.
                    If GlobalObjects.CardAddress_Form Then
                        GlobalObjects.curSentString = c_aColon
                        GlobalObjects.MySleep(150)
                        GlobalObjects.curSentString = "z"
                        GlobalObjects.MySleep(150)
                        m_CommPort.ClearInputBuffer()
                        GlobalObjects.CardAddress_Form = False
                        GoTo Here
                    End If

                    ' Single-character commands are complete once the first write is done; longer
                    ' ones send the remainder and wait 200 ms before reading.
                    If curStringLenght > 1 Then
                        TstrRest = Tstr.Substring(1)
                        m_CommPort.Write(System.Text.Encoding.ASCII.GetBytes(TstrRest))
                        GlobalObjects.MySleep(200)
                    Else
                    End If

                    Try
                        ' Each pass of the body ends in Exit Try or a GoTo, so at most one reply
                        ' is handled per cycle. If Read returns 0 the body is skipped and the
                        ' cycle goes on to the timing code.
                        Do While m_CommPort.Read(GlobalObjects.iLenTstr) > 0
                            theReceivedCTstr = ""
                            theReceivedCTstr = m_CommPort.InputStreamString

                            GlobalObjects.curReturnString = ""
                            GlobalObjects.curReturnString = theReceivedCTstr

                            ' If a reply longer than 4 characters lacks LF in its last expected
                            ' position and starts with "OK", those first 4 characters are dropped
                            ' and 4 more bytes are read and appended. Example: with iLenTstr 11,
                            ' four leading OK characters plus 7 data characters become the 7 data
                            ' characters plus 4 new ones, again 11. A reply with fewer than
                            ' iLenTstr - 1 characters makes Substring throw into the inner Catch.
                            If GlobalObjects.iLenTstr > 4 Then
                                If GlobalObjects.curReturnString.Substring(GlobalObjects.iLenTstr - 1) <> vbLf Then
                                    If GlobalObjects.curReturnString.Substring(0, 2) = "OK" Then
                                        m_CommPort.Read(4)
                                        remainChardstr = m_CommPort.InputStreamString
                                        GlobalObjects.curReturnString = GlobalObjects.curReturnString.Substring(4) & remainChardstr
                                        theReceivedCTstr = GlobalObjects.curReturnString
                                    End If
                                End If
                            End If

                            ' Replies to the ">" and "<" commands are handed to Do_Great or
                            ' Do_Less; a result of 1 from Do_Great restarts the cycle at Here
                            ' without the dispatch below.
                            If Send2CardString = ">" Then
                                populated = Do_Great(theReceivedCTstr, n_int)
                                If populated = 1 Then
                                    GoTo Here
                                End If
                            ElseIf Send2CardString = "<" Then
                                populated = Do_Less(theReceivedCTstr, n_int)
                            End If

                            GlobalObjects.StartPortWork = False
                            ' The dispatch uses curSentString as it is now, not the snapshot sent
                            ' this cycle. Branches that leave it unchanged cause the same command
                            ' to be sent again on the next cycle.
                            GlobalObjects.firstCharOfcurSentString = GlobalObjects.curSentString.Substring(0, 1)

                            Select Case GlobalObjects.firstCharOfcurSentString
                                ' A 4-character reply to a command starting A to H or a to h
                                ' returns to "<" polling. Exit Try skips ChoseOutMode, so
                                ' PrevSentString is not updated.
                                Case "A", "B", "C", "D", "E", "F", "G", "H", "a", "b", "c", "d", "e", "f", "g", "h"
                                    If GlobalObjects.curReturnString.Length = 4 Then
                                        GlobalObjects.curSentString = "<"
                                        Exit Try
                                    End If

                                ' A one-character reply to "z" is shown in the setup form's
                                ' address box, and the new-address button is disabled.
                                Case "z"

                                    If GlobalObjects.curReturnString.Length = 1 Then
                                        GlobalObjects.frmSetup.cbxAddresColl.Text = GlobalObjects.curReturnString
                                        GlobalObjects.curSentString = "<"
                                        GlobalObjects.frmSetup.btnOKnewAddress.Enabled = False
                                    End If
                                ' After an OK to "Z" the address box is shown in red for about 1.5
                                ' s, then the setup form closes and all outputs are disabled.
                                Case "Z"

                                    If GlobalObjects.curReturnString = "OK" & vbNewLine Then
                                        GlobalObjects.curSentString = "<"
                                        GlobalObjects.frmSetup.cbxAddresColl.Enabled = True
                                        GlobalObjects.frmSetup.cbxAddresColl.BackColor = System.Drawing.Color.Red
                                        GlobalObjects.frmSetup.cbxAddresColl.ForeColor = System.Drawing.Color.White
                                        GlobalObjects.frmSetup.cbxAddresColl.Refresh()
                                        GlobalObjects.MySleep(1555)
                                        GlobalObjects.frmSetup.Close()
                                        DefInstance.SetDisableAllOutputs(True)
                                    End If

                                Case "m"

                                    ' The character at index 8 of the 11-character reply becomes
                                    ' the cold-junction unit shown after the degree sign
                                    ' (Chr(176)). Any other length shows a message and leaves "m"
                                    ' as the command, so it is requested again.
                                    If GlobalObjects.curReturnString.Length = 11 Then ' CTiC return length is 11( with CR and LF characters)
                                        GlobalObjects.SetupTCTypes = GlobalObjects.curReturnString
                                        mConfig = GlobalObjects.SetupTCTypes
                                        GlobalObjects.SendTCTypesToSetupForm(GlobalObjects.SetupTCTypes)
                                        LbL_CJT_unit.Text = Chr(176) & GlobalObjects.curReturnString.Substring(8, 1)
                                        ' The setup form's cold-junction box is updated only when
                                        ' either the setpoints or the setup menu is disabled.
                                        If Not (MenuSetpoints.Enabled) Or Not MenuSetup.Enabled Then
                                            GlobalObjects.frmSetup.cbCJTCF.Text = LbL_CJT_unit.Text
                                        End If
                                        GlobalObjects.curSentString = "n"
                                        GlobalObjects.iLenTstr = 8
                                    Else
                                        MessageBox.Show("Return String <> c_mL (Command: 'm')", "Err !!!", MessageBoxButtons.OK)
                                    End If

                                ' The reply is shown as received, including any line-end
                                ' characters, and the chain continues with "n".
                                Case "T" ' Cold Junction Temperature
                                    LbL_CJT_Data.Text = GlobalObjects.curReturnString
                                    sbpColdJunction.Text = "    " & LColdJuncT.Text & ": " & LbL_CJT_Data.Text & LbL_CJT_unit.Text
                                    GlobalObjects.curSentString = "n"
                                    GlobalObjects.iLenTstr = 8
                                    ColdJunctionStartTime = APIFunc.GetTickCount_Ext
                                    UpDateColdJunction = True

                                Case "n" ' Output Mode

                                    ' The mode string is stored only when its length equals
                                    ' ciCurTimeMSSize2, but the loop below still reads 8
                                    ' characters. A reply shorter than 8 characters throws into
                                    ' the inner Catch.
                                    If GlobalObjects.curReturnString.Length = ciCurTimeMSSize2 Then
                                        GlobalObjects.NewSPOutputModeString = GlobalObjects.curReturnString
                                        NewSP_SL_OutputModeString = GlobalObjects.curReturnString
                                        GlobalObjects.SendOutConfigToSetupForm(GlobalObjects.curReturnString)
                                    Else
                                    End If

                                    ' Channels are numbered 1 to 8, so character out_index - 1 of
                                    ' the reply belongs to channel out_index. An SP-Auto channel
                                    ' has its manual switch disabled.
                                    For out_index = 1 To 8
                                        CurOutputString2 = GlobalObjects.GetOutputModeChar2Name((GlobalObjects.curReturnString.Substring(out_index - 1, 1)))
                                        GlobalObjects.SP_text(out_index) = CurOutputString2

                                        Select Case CurOutputString2
                                            Case "Manual"
                                            Case "SP-Auto"
                                                swtOutput(out_index).Enabled = False
                                            Case Else

                                        End Select

                                        ' Every channel's unit label gets the same eighth
                                        ' character of the reply.
                                        GlobalObjects.CurTCfrm(out_index).LbLGradCF.Text = GlobalObjects.curReturnString.Substring(7, 1)
                                        GlobalObjects.CurTCfrm(out_index).MtrTemp.Text = GlobalObjects.CurTCfrm(out_index).LbLGradCF.Text

                                        If GlobalObjects.GraphFormExistsFlag(out_index) Then
                                            MdlGraphEDG.CurGraph(out_index).LbLSPstateD.Text = CurOutputString2
                                            GlobalObjects.SP_text(out_index) = CurOutputString2
                                        End If
                                    Next out_index

                                    ' The length is set to cLenTstr here and again after "S"; "s"
                                    ' and "r" do not set it, so their reads reuse the value left
                                    ' by the previous step.
                                    GlobalObjects.curSentString = "S"
                                    GlobalObjects.iLenTstr = cLenTstr

                                Case "S"
                                    GlobalObjects.SendUpSPvalueToSetupForm(GlobalObjects.curReturnString)
                                    SendVar2MDIGenForm()
                                    GlobalObjects.curSentString = "s"
                                    GlobalObjects.iLenTstr = cLenTstr

                                Case "s"
                                    GlobalObjects.SendLoSPvalueToSetupForm(GlobalObjects.curReturnString)
                                    GlobalObjects.curSentString = "r"

                                ' Both branches store the reply as g_curRefCalib and end with "V"
                                ' as the next command; the first branch also shows it in the setup
                                ' form and takes PrevLength as the read length for "V".
                                Case "r"
                                    If Not (MenuCalibration.Enabled) Or Not MenuSetup.Enabled Then
                                        GlobalObjects.frmSetup.txtCalibration.Text = GlobalObjects.curReturnString
                                        GlobalObjects.curSentString = GlobalObjects.PrevSentString
                                        GlobalObjects.iLenTstr = GlobalObjects.PrevLength
                                        GlobalObjects.g_curRefCalib = GlobalObjects.curReturnString
                                        GlobalObjects.curSentString = "V"
                                    Else
                                        GlobalObjects.g_curRefCalib = GlobalObjects.curReturnString
                                        GlobalObjects.curSentString = "V"

                                        System.Threading.Thread.Sleep(1)
                                    End If
                                Case "V"

                                    ' The first four reply characters name the board and form the
                                    ' start of the window title; the rest of the reply follows the
                                    ' version text, and line ends are removed from both.
                                    sBoardVersionName = GlobalObjects.curReturnString.Substring(0, 4)
                                    sBoardVersion = GlobalObjects.curReturnString.Replace(c_CRLF, "").Replace(vbCr, "")

                                    Me.Text = sBoardVersionName & "-MONITOR " & cAppVersionPlusCardV & GlobalObjects.curReturnString.Substring(4) & PortNumber & Detected_Driver
                                    Me.Text = Me.Text.Replace(c_CRLF, "")

                                    ' c_index is a Single used as a 1-based index over the eight
                                    ' channel forms.
                                    For c_index = 1 To 8
                                        GlobalObjects.CurTCfrm(c_index).Show()
                                    Next c_index

                                    ' The end of the start-up chain: menus and outputs are
                                    ' enabled, the parameters-read flag is set, and polling
                                    ' switches to "<".
                                    MenuEnableStatus(True)
                                    GrOutputs.Enabled = True
                                    GlobalObjects.ReadCardPrameters_flag = True
                                    GlobalObjects.curSentString = "<"

                                Case "M"

                                    If GlobalObjects.curReturnString = "OK" & vbNewLine Then
                                        ' During fast saving, the setup form's next save step
                                        ' (argument 9) chooses the next command, and the cycle
                                        ' restarts at once.
                                        If GlobalObjects.Fast_SAving_On_Card_Flag Then
                                            GlobalObjects.MySleep(50)
                                            GlobalObjects.frmSetup.Do_Next_Fast_Saving_On_Card(9)

                                            GoTo Here
                                        End If

                                        ' An 11-character "M" command carries the 10 type
                                        ' characters after the M; character 8 of those is the
                                        ' cold-junction unit.
                                        If GlobalObjects.curSentString.Length = 11 Then
                                            mTCtypeStr = GlobalObjects.curSentString.Substring(1)
                                            GlobalObjects.SendTCTypesToSetupForm(mTCtypeStr)
                                            GlobalObjects.SetupCard_was_changed_Flag = True
                                            mConfig = mTCtypeStr
                                            SendVar2MDIGenForm()
                                            If Not MenuSetpoints.Enabled Or Not MenuSetup.Enabled Then
                                                GlobalObjects.frmSetup.cbCJTCF.Text = Chr(176) & mTCtypeStr.Substring(8, 1)
                                                GlobalObjects.frmSetup.cbCJTCF.Enabled = True
                                                GlobalObjects.frmSetup.SentBackColor(GlobalObjects.frmSetup.CardColor)
                                                ' Only a channel in 1 to 8 is touched. The
                                                ' NoneAndManualMode_flag path sets that channel to
                                                ' Manual and jumps to ChoseOutMode, which skips the
                                                ' choice of the next command below.
                                                If (GlobalObjects.g_curChannel <= 8) And (GlobalObjects.g_curChannel >= 1) Then
                                                    GlobalObjects.frmSetup.CBTypeTC(GlobalObjects.g_curChannel).Enabled = True

                                                    If GlobalObjects.frmSetup.NoneAndManualMode_flag Then
                                                        GlobalObjects.frmSetup.cbxOutputMode(GlobalObjects.g_curChannel).Text = "Manual"
                                                        GlobalObjects.frmSetup.NoneAndManualMode_flag = False
                                                        GoTo ChoseOutMode
                                                    End If
                                                End If

                                            End If

                                            ' When not saving all settings, the next step reads
                                            ' "T" after an 800 ms pause. Otherwise the output-mode
                                            ' string from the setup form is sent next, with the
                                            ' channel reset to 0.
                                            If Not GlobalObjects.Save2CardAllSetings_Flag Then
                                                GlobalObjects.curSentString = "T"
                                                Thread.Sleep(800)
                                            Else
                                                GlobalObjects.curSentString = GlobalObjects.frmSetup.GetOutputModeString
                                                GlobalObjects.g_curChannel = 0
                                                GlobalObjects.frmSetup.SentBackColor2OutputMode(System.Drawing.Color.Yellow)
                                            End If
                                        End If
                                    End If
                                ' After OK, fast saving advances the setup form's save sequence;
                                ' otherwise the type string from the setup form is the next
                                ' command.
                                Case "q", "Q"
                                    If GlobalObjects.curReturnString = "OK" & vbNewLine Then
                                        If GlobalObjects.Fast_SAving_On_Card_Flag Then
                                            GlobalObjects.frmSetup.Do_Next_Fast_Saving_On_Card(ciCurTimeMSSize2)
                                        Else
                                            GlobalObjects.curSentString = GlobalObjects.frmSetup.GetTC_typeString

                                        End If
                                    End If
                                Case "N"
                                    If GlobalObjects.curReturnString = "OK" & vbNewLine Then
                                        ' The sent "N" command must have ciCurTimeMSSize2
                                        ' characters in total; other lengths, and the fall-through
                                        ' cases, end at the "<" below.
                                        If GlobalObjects.curSentString.Length = ciCurTimeMSSize2 Then

                                            If GlobalObjects.Fast_SAving_On_Card_Flag Then
                                                GlobalObjects.MySleep(50)
                                                GlobalObjects.frmSetup.Do_Next_Fast_Saving_On_Card(19)

                                                GoTo Here
                                            End If

                                            GlobalObjects.SetupCard_was_changed_Flag = True
                                            If Not MenuSetpoints.Enabled Or Not MenuSetup.Enabled Then
                                                If GlobalObjects.g_curChannel > 0 And GlobalObjects.g_curChannel <= 8 Then
                                                    GlobalObjects.frmSetup.cbxOutputMode(GlobalObjects.g_curChannel).Enabled = True
                                                    If GlobalObjects.frmSetup.CBTypeTC(GlobalObjects.g_curChannel).Text = "None" Then
                                                        GlobalObjects.frmSetup.cbxOutputMode(GlobalObjects.g_curChannel).Enabled = False
                                                    End If
                                                End If
                                            End If

                                            ' A clicked output 1 to 8 resets its button colours.
                                            ' If its mode character in NewSP_SL_OutputModeString
                                            ' is S or L, the whole mode string is sent again as a
                                            ' new "N" command and the click is cleared.
                                            If GlobalObjects.ClickOutputNumber >= 1 And GlobalObjects.ClickOutputNumber <= 8 Then
                                                btnOutput(GlobalObjects.ClickOutputNumber).BackColor = System.Drawing.SystemColors.Control
                                                swtOutput(GlobalObjects.ClickOutputNumber).BackColor = System.Drawing.SystemColors.Control
                                                cbxMode = NewSP_SL_OutputModeString.Substring(GlobalObjects.ClickOutputNumber - 1, 1)
                                                If cbxMode = "S" Or cbxMode = "L" Then
                                                    GlobalObjects.curSentString = "N" & NewSP_SL_OutputModeString & vbCr
                                                    GlobalObjects.ClickOutputNumber = 0
                                                    GoTo Here
                                                End If
                                            Else
                                                ' With no clicked output, the mode characters after
                                                ' the N set which output buttons are enabled. Saving
                                                ' all settings then starts the setpoint sequence at
                                                ' channel 1 with a "$a" command built from that
                                                ' channel's text box.
                                                SetEnableStatus4OutButtons(GlobalObjects.curSentString.Substring(1))
                                                If GlobalObjects.Save2CardAllSetings_Flag Then
                                                    GlobalObjects.SaveFromLibrary_Flag = True
                                                    GlobalObjects.PrevSentString = GlobalObjects.curSentString
                                                    GlobalObjects.LibraryChannel = 1
                                                    GlobalObjects.curSentString = "$a" & GlobalObjects.frmSetup.txtSP_OffMin(GlobalObjects.LibraryChannel).Text & vbCr
                                                    GlobalObjects.frmSetup.txtSP_OffMin(GlobalObjects.LibraryChannel).BackColor = System.Drawing.Color.Yellow
                                                    GlobalObjects.frmSetup.SentBackColor2OutputMode(GlobalObjects.frmSetup.CardColor)
                                                    GoTo Here
                                                End If

                                            End If
                                        End If
                                        GlobalObjects.curSentString = "<"
                                    End If

                                Case "$"
                                    ' The first two characters of the "$" command are passed on,
                                    ' and SetNewSetpoints takes the next step.
                                    GlobalObjects.Two_First_Chars = GlobalObjects.curSentString.Substring(0, 2)
                                    SetNewSetpoints(GlobalObjects.Two_First_Chars)

                                Case "X" ' del all datas on
                                    ' After OK the setup form closes and "m" is sent next,
                                    ' restarting the read chain.
                                    If GlobalObjects.curReturnString = "OK" & vbNewLine Then
                                        GlobalObjects.Trans_FormOpened_Flag = False
                                        GlobalObjects.frmSetup.Close()
                                        GlobalObjects.curSentString = "m"
                                    End If

                                Case "O" ' read Output Status

                                    ' Do_Stop runs and OO_counter counts every "O" reply, even one
                                    ' whose length does not match; such a reply leaves "O" as the
                                    ' command, so it is sent again.
                                    GlobalObjects.Do_Stop()
                                    OO_counter = OO_counter + 1

                                    If GlobalObjects.curReturnString.Length = ciCurTimeMSSize2 Then
                                        GlobalObjects.CurOutputString = GlobalObjects.curReturnString
                                        ShowOutputsStatus(GlobalObjects.curReturnString)
                                        GlobalObjects.curSentString = "<"
                                    Else
                                    End If

                                Case "U"

                                    If (GlobalObjects.curReturnString = "OK" & vbNewLine) Then
                                        If Not (MenuCalibration.Enabled) Or Not MenuSetup.Enabled Then
                                            ' "unL_R" ends with an R command made from the
                                            ' calibration box text and a carriage return; "unL_X"
                                            ' calls SetDefaultParameters.
                                            Select Case GlobalObjects.curUnLockCommand
                                                Case "unL_R"
                                                    GlobalObjects.frmSetup.txtCalibration.Enabled = False

                                                    If GlobalObjects.frmSetup.chkDefault.CheckState = CheckState.Checked Then
                                                        GlobalObjects.curSentString = "R1.2500" & vbCr
                                                        GlobalObjects.frmSetup.txtCalibration.Enabled = False
                                                    Else
                                                        GlobalObjects.frmSetup.txtCalibration.Enabled = True
                                                    End If
                                                    GlobalObjects.curSentString = "R" & GlobalObjects.frmSetup.txtCalibration.Text & vbCr

                                                Case "unL_X"
                                                    SetDefaultParameters()
                                            End Select

                                        Else
                                            ' When neither the calibration nor the setup menu is
                                            ' disabled, the unlock is refused and ">" is sent
                                            ' next.
                                            MessageBox.Show("TCIC is locked", "Unlock error", MessageBoxButtons.OK)
                                            GlobalObjects.curSentString = ">"
                                        End If
                                    End If

                                ' On OK the setup form closes; on any other reply a message is
                                ' shown. Both paths return to "<" polling.
                                Case "R"
                                    If GlobalObjects.curReturnString = "OK" & vbNewLine Then
                                        GlobalObjects.frmSetup.txtCalibration.Enabled = True
                                        GlobalObjects.curSentString = "<"
                                        GlobalObjects.Trans_FormOpened_Flag = False
                                        GlobalObjects.frmSetup.Close()
                                    Else
                                        MessageBox.Show("Calibration was not changed.", "Calibration Error", MessageBoxButtons.OK)
                                        GlobalObjects.curSentString = "<"
                                    End If

                                ' Unhandled commands leave curSentString as it is, so they are
                                ' sent again on the next cycle.
                                Case Else
                                    If GlobalObjects.PrevSentString = "<" Then
                                    Else
                                    End If
                            End Select
' Target of GoTo from the "M" branch. After pumping events, PrevSentString records the command
' that the next cycle will send.
ChoseOutMode:
                            System.Windows.Forms.Application.DoEvents()
                            If GlobalObjects.curSentString = "O" Then
                                GlobalObjects.PrevSentString = GlobalObjects.curSentString
                            Else
                            End If
                            GlobalObjects.PrevSentString = GlobalObjects.curSentString
                            Exit Try
                        Loop
                        ' Reached only when the first Read returned 0 bytes.
                        ReadStatus = 0
                    Catch eX As Exception
                        Dim accumulMsgStr, timeoutErrorString, tString As String
                        tString = eX.ToString()
                        accumulMsgStr = eX.Message
                        timeoutErrorString = cRead_Error_Timeout_error
                        ' The timeout is recognised by comparing the exception message with the
                        ' constant text cRead_Error_Timeout_error.
                        If accumulMsgStr = timeoutErrorString And GlobalObjects.curReturnString <> "" Then
                            Exit Try
                        ElseIf GlobalObjects.curReturnString = "" Then
                            If GlobalObjects.curSentString <> "X" Then
                                MessageBox.Show("Unable to communicate with TCIC." & vbCrLf & "Possibly card in use by another application or none is connected....", "Notification!!!")
                                If PriorTC1 Then
                                    m_StartStopFlag = False
                                    m_CommPort.Close()

                                    Exit Sub
                                End If
                                PriorTC1 = True
                                Do_End_Application()
                            End If
                        Else
                        End If

                        ErrorCounter = ErrorCounter + 1

                    End Try

                    responseStrCopyStr = theReceivedCTstr
                    Temperature = GlobalObjects.TakeTime
                    TimeDelay_MS_int = APIFunc.GetTickCount_Ext
                    ' The tick difference since the start of the cycle (EndTime_ms_Int) is added
                    ' to GlobalTime_sec and formatted with four decimals.
                    Time_Delay_int = TimeDelay_MS_int - EndTime_ms_Int

                    GlobalObjects.GlobalTime_sec = GlobalObjects.GlobalTime_sec + Time_Delay_int

                    TimeDelay = Time_Delay_int.ToString("0.0000")

                End If
                ' Clearing both flags lets port traffic resume on the next cycle.
                If CloseRS485Window_Flag Then
                    OpenRS485Window_Flag = False
                    CloseRS485Window_Flag = False
                End If

                ' Only cycles that reach this point are counted; each then waits 100 ms and pumps
                ' events, which is where a stop request can clear m_StartStopFlag.
                Counter = Counter + 1
                GlobalObjects.MySleep(100)
                Me.Go_Home_my_Children()
                System.Windows.Forms.Application.DoEvents()

            Loop

            ' After the loop ends, an open log file gets a stop line and is closed. If a new file
            ' was defined, control returns to CreatetNewFile, and the loop runs again only if
            ' m_StartStopFlag has been set true by then.
            If StartSave2File_Flag Then
                PrintLine(iFnum, "Stop date & time: " & Date.Now.ToString())
                FileClose(iFnum)
                Me.toolTip1.SetToolTip(Me.btnStartSave2file, "")
                GlobalObjects.MDI_ToolTip(0) = ""
                TCiCFile_is_Open = False

                If GlobalObjects.NewFileDefined Then
                    GlobalObjects.NewFileDefined = False
                    GoTo CreatetNewFile
                End If
            End If

            System.Windows.Forms.Application.DoEvents()
            ' The port is closed on every normal exit from the loop.
            m_CommPort.Close() 'close the port

        Catch ex As Exception
            ' Any exception not handled by the inner Catch closes the port; only a write error
            ' matching cErrWrite_Error_Bytes_Written_0_of_1 also shows a message and ends the
            ' application.
            m_CommPort.Close() 'close port
            If ex.Message = cErrWrite_Error_Bytes_Written_0_of_1 Then
                MessageBox.Show("Unable to communicate with TCIC." & vbCrLf & "Possibly card in use by another application or none is connected.")
                Do_End_Application()
            End If

            Exit Sub
        Finally
        End Try

    End Sub

End Class

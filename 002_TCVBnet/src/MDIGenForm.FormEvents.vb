' Runs the main MDI window for eight input channels. It builds and lays out one child form per
' channel, probes COM or USB ports for a responding card, and turns each tab-separated sample line
' into labels, meters, connection status and optional scrolling graphs. Port discovery runs from
' CheckForPorts into CheckModemsClick, which tests each checked port with Is_TCIC_Port and then
' calls Do_Select_port. The resulting card count, m_ModemPortNumber, later decides whether
' Activated waits for the user to pick a card. The closing and setpoint handlers raise GlobalStop
' and UserWantToCloseMDIf, while GetNewData returns early when the stop flag it is given is set
' and closes the form when a close was requested.
Imports System.Runtime.InteropServices
Imports System.Text
Imports IO_Class_ud
Imports IO_Class_ud.COMport_DirectUSB
Imports System.Drawing
Imports System.ComponentModel
Imports System.Threading
Imports System.IO

Partial Public Class MDIGenForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Shows the welcome form first so it is visible while MainLoad runs; TCIC_test_Flag is set
    ''' only after MainLoad returns, so any Is_TCIC_Port call made from inside MainLoad still sees
    ''' it False.
    ''' </summary>
    Private Sub MDIGenForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        zast = New frmWelcome
        zast.Show()
       
        MainLoad()
        TCIC_test_Flag = True

    End Sub
#End Region

    ''' <summary>
    ''' Fills paired lower and upper limits for indices 1 to 7 of TempAbsMin and TempAbsMax; index 0
    ''' is left untouched, and for every filled index the lower bound is below the upper one.
    ''' </summary>
    Private Sub Init_Consts()

        TempAbsMin(2) = -210
        TempAbsMin(3) = -200
        TempAbsMin(1) = -200
        TempAbsMin(4) = -50
        TempAbsMin(5) = -50
        TempAbsMin(6) = -200
        TempAbsMin(7) = -650


        TempAbsMax(2) = 1200
        TempAbsMax(3) = 1372
        TempAbsMax(1) = 1000
        TempAbsMax(4) = 1768
        TempAbsMax(5) = 1768
        TempAbsMax(6) = 400
        TempAbsMax(7) = 650

    End Sub


#Region "Create Channels Forms"


    ''' <summary>
    ''' Height is 45% of the space below Start_Top, and width is a quarter of the parent width less
    ''' 20 and ciCurTimeMSSize2; for example, ParentHeight 800 and Start_Top 100 give
    ''' Convert.ToInt32(0.45 * 700) = 315.
    ''' </summary>
    Private Sub CreateChannelForms(ByVal ParentWidth As Integer, ByVal ParentHeight As Integer, _
                                   ByVal Start_Top As Integer)
        Dim MyIndex As Byte
        Dim FrmHeight As Integer
        Dim FrmWidth As Integer
        Dim curMtrTemp As NineRays.Win.Widgets.Meter

        Try
            Dim PartOfHeight As Double = 0.45 'part of Height of the Form
            FrmHeight = Convert.ToInt32(PartOfHeight * Convert.ToDouble((ParentHeight _
                        - Start_Top).ToString))

            Dim PartOfWidth As Double = 0.25
            FrmWidth = Convert.ToInt32(PartOfWidth * Convert.ToDouble((ParentWidth - 20 _
                        - ciCurTimeMSSize2).ToString))
            ' CurIndex is shared state advanced once per pass, and it stops the loop past 8. The
            ' later steps index by MyIndex, so the layout relies on CurIndex being 0 on entry so
            ' the two counters agree; a second call without resetting it creates no forms.
            For MyIndex = 1 To 8
                CurIndex = CurIndex + Convert.ToByte(1)
                If CurIndex > 8 Then Exit For

                CurTCFrm(CurIndex) = New Current_TC_Form()

                With CurTCFrm(CurIndex)
                    .Text = .Text & ""
                    .Tag = CurIndex.ToString
                    .Height = FrmHeight
                    .Width = FrmWidth
                End With

                ' Forms 1-4 make the top row at Start_Top and forms 5-8 the row one form height
                ' lower. Columns come from (MyIndex-1) or (MyIndex-5) times the width, so with
                ' width 195 form 6 sits at left 195.
                If MyIndex < 5 Then
                    CurTCFrm(CurIndex).Top = Start_Top


                    x = (MyIndex - 1) * CurTCFrm(1).Width

                    CurTCFrm(CurIndex).Left = x
                Else
                    CurTCFrm(CurIndex).Top = Start_Top + CurTCFrm(CurIndex).Height
                    CurTCFrm(CurIndex).Left = (MyIndex - 4 - 1) * CurTCFrm(CurIndex).Width
                End If

                ' The meter is taken out of the prepared form, scaled from the channel's setpoints
                ' and MinTemp/MaxTemp, and assigned back so the settings land on the form's
                ' MtrTemp.
                CreateCurTCForm(CurTCFrm(MyIndex))
                curMtrTemp = CurTCFrm(MyIndex).MtrTemp
                SetMeterScaleParam(curMtrTemp, gtxtSP_On(MyIndex), gtxtSP_OffMin(MyIndex), _
                                   MinTemp(MyIndex), MaxTemp(MyIndex))
                CurTCFrm(MyIndex).MtrTemp = curMtrTemp

            Next

            ' Forms are shown only after all are placed. Me_Top keeps each starting Top, and
            ' channel-name group boxes stay hidden until GetNewData handles the first samples.
            For MyIndex = 1 To 8
                CurTCFrm(MyIndex).Visible = True
                CurTCFrm(MyIndex).Me_Top = CurTCFrm(MyIndex).Top
                CurTCFrm(MyIndex).GrBxChannelName.Visible = False
            Next

            ' The outputs group and maximize button start disabled, and Counter and LStartmSec
            ' restart the sample count and timing base for the new forms.
            GrOutputs.Enabled = False
            Me.btnMaximizeAllChannelFm.Enabled = False
            Counter = 0
            LStartmSec = GetTickCount_Ext()
        Catch exc As Exception
            ' Any error breaks into the debugger through Debugger.Break, and the setup steps after
            ' the failing one are skipped.
            System.Diagnostics.Debugger.Break()
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Runs on every activation, not only at start, so the decimal check, a new ToolTip and Starter
    ''' all repeat each time the window regains focus.
    ''' </summary>
    Private Sub MDIGenForm_Activated(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles MyBase.Activated

        DecSym = Get_DecSymbol()

        ' GetNewData parses samples with culture-dependent Convert.ToSingle, so another decimal
        ' symbol would misread values; this only warns and carries on.
        If DecSym <> "." Then MessageBox.Show("The decimal symbol in your System (Regional and Language Options/Customize) is not '.'" _
                & vbLf & vbCr & "This version supports only '.' decimal symbol." _
                & vbLf & vbCr _
                & "You may change the 'Decimal symbol' to '.' and the 'Digit grouping symbol' to ',' " _
                & vbLf & vbCr & "and then try to run this utility again.", "Attention!!!", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)

        toolTip1 = New ToolTip()
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 100
        toolTip1.ReshowDelay = 50
        toolTip1.ShowAlways = True


        ' With more than one card, the user is told once (guarded by TCIC_MONITORdetected_FLAG),
        ' and the handler then spins on DoEvents until SelectPortOK is non-empty, keeping the UI
        ' responsive for the choice. With at most one card, the cFreeTCICNumber file is removed.
        If m_ModemPortNumber > 1 Then
            If Not TCIC_MONITORdetected_FLAG Then
                TCIC_MONITORdetected_FLAG = True
                MessageBox.Show("TCIC-MONITOR detected more than one free TCIC card." & vbCr _
                                   & "Select one of them to continue.", "Attention!!!", _
                                   MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Do While SelectPortOK = ""
                Application.DoEvents()
            Loop
        Else
            If File.Exists(cFreeTCICNumber) Then
                File.Delete(cFreeTCICNumber)
            End If
        End If

        Starter()

    End Sub

    ''' <summary>
    ''' Hiding each form while its state becomes Minimized and then showing it again applies the
    ''' change to all eight forms. The two buttons act as a toggle pair, with only one enabled at a
    ''' time.
    ''' </summary>
    Private Sub btnMinimizeAllChannelFm_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles _
                                            btnMinimizeAllChannelFm.Click
        Dim i As Short

        For i = 1 To 8

            CurTCFrm(i).Visible = False
            CurTCFrm(i).WindowState = FormWindowState.Minimized
            CurTCFrm(i).Visible = True
        Next
        Me.btnMaximizeAllChannelFm.Enabled = True
        Me.btnMinimizeAllChannelFm.Enabled = False
    End Sub

    ''' <summary>
    ''' Restores the forms to Normal rather than Maximized, then flips the toggle pair back.
    ''' </summary>
    Private Sub btnMaximizeAllChannelFm_Click(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) Handles _
                                              btnMaximizeAllChannelFm.Click
        Dim i As Short

        For i = 1 To 8

            CurTCFrm(i).WindowState = FormWindowState.Normal

        Next
        Me.btnMinimizeAllChannelFm.Enabled = True
        Me.btnMaximizeAllChannelFm.Enabled = False

    End Sub


    ''' <summary>
    ''' GlobalStop is raised first, so sampling halts even when the card can't be reached. Only with
    ''' m_StartStopFlag set do BeforeSetup, CreateSetpointForm and AfterSetup run, in that order.
    ''' </summary>
    Private Sub MenuSetConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSetpoints.Click
        GlobalStop = True
        If Not m_StartStopFlag Then
            MessageBox.Show("Unable to communicate with TCIC." & vbCrLf _
                             & "Possibly card in use by another " _
                             & "application or none is connected.")
        Else
            BeforeSetup(MenuSetpoints)
            CreateSetpointForm()
            AfterSetup()
        End If

    End Sub

    ''' <summary>
    ''' In virtual mode Do_End_Application runs both before DeSelectCardAddress and after it;
    ''' otherwise it runs only once the card is deselected.
    ''' </summary>
    Private Sub MDIGenForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) _
                        Handles Me.Closed
        GlobalStop = True
        UserWantToCloseMDIf = True
        If Virtual_TCIC_Flag Then
            Do_End_Application()
        End If
        DeSelectCardAddress()
        Do_End_Application()
    End Sub

    ''' <summary>
    ''' mConfig holds one type code per channel in characters 0-7 and the unit letter at index 8, so
    ''' it must be at least nine characters long.
    ''' </summary>
    Private Sub SendVar2MDIGenForm()
        Dim i As Short
        strColdJuncTempCF = mConfig.Substring(8, 1)
        DefInstance.LbL_CJT_unit.Text = strColdJuncTempCF

        ' The MDI label gets a degree sign plus the unit, while DefInstance's label gets the bare
        ' letter; if DefInstance is this form, this line overwrites that one.
        Me.LbL_CJT_unit.Text = Chr(176) & strColdJuncTempCF

        For i = 1 To 8
            ' Channels marked "None" keep that marker, because their code is only refreshed from
            ' mConfig when it isn't "None".
            If TC_TypeStr(i) <> "None" Then
                TC_TypeStr(i) = mConfig.Substring(i - 1, 1)
                CurTCFrm(i).GrBxChannelName.Text = ChanName(i)
                CurTCFrm(i).LbLGradCF.Text = Chr(176) & strColdJuncTempCF
                CurTCFrm(i).lblDviceType.Text = TC_TypeStr(i)
            End If

            ' "M" and "mV" channels show millivolts with no degree sign. Every other code, "None"
            ' included, is named through GetTCTypeNameFromChar.
            If TC_TypeStr(i) = "M" Or TC_TypeStr(i) = "mV" Then
                CurTCFrm(i).lblDviceType.Text = "Input Type: mV"
                CurTCFrm(i).LbLGradCF.Text = "mV"
            Else
                CurTCFrm(i).lblDviceType.Text = "Input Type: " & GetTCTypeNameFromChar(TC_TypeStr(i))
                CurTCFrm(i).LbLGradCF.Text = Chr(176) & strColdJuncTempCF
            End If

            TCtotal_TypeStr(i) = CurTCFrm(i).lblDviceType.Text

            CurTCFrm(i).MtrTemp.Text = CurTCFrm(i).LbLGradCF.Text

            ' Each SP_text entry needs at least six characters or Substring throws. A "Manual"
            ' setpoint shows only the input type in the meter caption.
            If SP_text(i).Substring(0, 6) = "Manual" Then
                CurTCFrm(i).mtrxSPstate.Text = CurTCFrm(i).lblDviceType.Text
            Else
                CurTCFrm(i).mtrxSPstate.Text = SP_text(i) & "  " _
                                         & CurTCFrm(i).lblDviceType.Text
            End If

        Next
        ' The save-to-file button is enabled only while no setup form exists.
        If Not (btnStartSave2file.Enabled) Then
            If (frmSetup Is Nothing) Then btnStartSave2file.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Turns one port line into eight channel readings. A line whose length is neither cGrL nor
    ''' cLSL is dropped, as is every line once the stop flag is set.
    ''' </summary>
    Private Sub GetNewData(ByVal StringOfPort As String, ByVal CurCounter As Integer, ByVal CurStartTime As Integer, ByRef CurGlobalStop As Boolean)
        Dim i As Integer
        Dim j As Byte
        Dim CurTickCount As Long
        If (StringOfPort.Length <> cGrL) AndAlso (StringOfPort.Length <> cLSL) Then Return
        If CurGlobalStop Then Exit Sub

        Dim ArrTemperature(12) As String
        ' Real cards send tab-separated fields, so chArr is filled with tab characters; in virtual
        ' mode chArr keeps the separators set elsewhere.
        If Not Virtual_TCIC_Flag Then
            For j = 0 To 8
                chArr(j) = Convert.ToChar(9)
            Next
        End If

        ArrTemperature = StringOfPort.Split(chArr)

        For i = 1 To 8

            ' Parsing sits outside the Try blocks, so a non-numeric field ends the whole call with
            ' an exception, and it uses the current culture.
            CurTemperature(i) = Convert.ToSingle(ArrTemperature(i - 1))

            Try
                ' The virtual card gets fixed type codes on every sample; channel 4 isn't assigned
                ' here and keeps its earlier code.
                If Virtual_TCIC_Flag Then
                    TC_TypeStr(1) = "J"
                    TC_TypeStr(3) = "J"
                    TC_TypeStr(5) = "M"
                    TC_TypeStr(2) = "K"
                    TC_TypeStr(6) = "T"
                    TC_TypeStr(7) = "J"
                    TC_TypeStr(8) = "S"

                End If

                Dim StrTemp As String
                ' mV values are shown to three decimals and other types to one, and the same
                ' rounded text feeds both the label and the meter so the two agree.
                If TC_TypeStr(i) = "M" Or TC_TypeStr(i) = "mV" Then
                    Try
                        StrTemp = CurTemperature(i).ToString("0.000")
                        CurTCFrm(i).LbLAutoSize.Text = StrTemp
                        CurTCFrm(i).MtrTemp.ScaledValue = _
                            CDbl(StrTemp)
                        CurTCFrm(i).LbLDegrees.Text = StrTemp
                        SetConnectViewStatus(CurTCFrm(i), True)
                    Catch exc As Exception
                    End Try
                Else
                    Try
                        ' A "None" channel is marked disconnected and skips its graph update
                        ' through Continue For.
                        If TC_TypeStr(i) = "None" Then
                            SetConnectViewStatus(CurTCFrm(i), False)
                            Continue For
                        End If
                    Catch exc As Exception

                    End Try

                    Try
                        StrTemp = CurTemperature(i).ToString("0.0")
                        CurTCFrm(i).LbLDegrees.Text = StrTemp
                        CurTCFrm(i).MtrTemp.ScaledValue = _
                            CDbl(StrTemp)
                        ' Two specific readings mark the channel disconnected and stamp the time.
                        ' Any other reading reconnects only once 2000 ms have passed since that
                        ' stamp, so a good reading 1500 ms after it leaves the status unchanged.
                        If StrTemp = "9999.0" Or StrTemp = "18030.2" Then
                            NotConnected_Start_C(i) = GetTickCount_Ext()
                            SetConnectViewStatus(CurTCFrm(i), False)
                        Else
                            If GetTickCount_Ext() - NotConnected_Start_C(i) > 2000 Then
                                SetConnectViewStatus(CurTCFrm(i), True)
                            End If
                        End If
                    Catch exc As Exception

                    End Try
                End If
            Catch exc As Exception
            End Try

            If GraphFormExistsFlag(i) Then

                Dim TimeX As Integer
                Dim TmpTimeOnXScale As Integer
                Dim CurMinRange, CurMaxRange As Single
                Dim Y As Integer = 0


                Try

                    CurGraph(i).TimeCounter += 1
                    TimeX = CurGraph(i).TimeCounter
                    CurMinRange = CurGraph(i).txtMinRange.Text
                    CurMaxRange = CurGraph(i).txtMaxRange.Text

                    ' With OscGraph height 200, range 0 to 100 and reading 25, Y is 50. Equal min
                    ' and max, or non-numeric range text, makes the conversion throw, and the
                    ' empty Catch skips that point.
                    Y = ((CurGraph(i).OscGraph.Height * (CurTemperature(i) _
                                        - CurMinRange)) / (CurMaxRange - CurMinRange))

                    CurGraph(i).OscGraph.MoveRays(Y)
                    GraphCounter(i) += 1

                    ' The X scale is built once. Every GridStepX samples, XscaleCounter advances
                    ' and a TimeX slot counted down from XscaleMax is cleared. When the counter
                    ' passes XscaleMax - 1 the scale is ready, the counter resets and TxtMinTime
                    ' shows 0; with GridStepX 10 and XscaleMax 5, that happens on the 50th sample.
                    If CurGraph(i).XscaleIsReady Then
                    ElseIf GraphCounter(i) Mod CurGraph(i).OscGraph.GridStepX = 0 Then

                        TmpTimeOnXScale = (GetTickCount_Ext() - GraphStartTime(i)) * 0.001

                        CurGraph(i).XscaleCounter += 1
                        If CurGraph(i).XscaleCounter > (CurGraph(i).XscaleMax - 1) Then
                            CurGraph(i).XscaleIsReady = True
                            CurGraph(i).XscaleCounter = 0

                            If CurGraph(i).XscaleIsReady Then
                                CurGraph(i).TxtMinTime.Text = 0
                                CurGraph(i).TxtMinTime.Visible = True
                            End If

                        Else
                            If CurGraph(i).XscaleIsReady Then
                                CurGraph(i).TxtMinTime.Text = 0
                                CurGraph(i).TxtMinTime.Visible = True
                            Else
                                CurGraph(i).TimeX(CurGraph(i).XscaleMax _
                                                    - CurGraph(i).XscaleCounter) = 0
                            End If
                        End If

                        CurGraph(i).pctXscale.Invalidate()
                    End If
                    curTime_ms = m_StartSampleTime_in_ms - StartTime_ms
                Catch exc As Exception
                End Try

            End If ''GraphFormExistsFlag
        Next 'i

        ' A close requested while sampling is carried out here, after all eight channels have been
        ' updated.
        If UserWantToCloseMDIf Then Close()

        CurTickCount = GetTickCount_Ext() - CurStartTime

        ' During the first samples (CurCounter up to 8), channel names become visible and the
        ' interval is reset from the configured value. CurCounter is passed by value, so the
        ' increment below stays local and this check depends only on the caller's value.
        If CurCounter <= 8 Then
            For i = 1 To 8
                CurTCFrm(i).GrBxChannelName.Visible = True
            Next

            m_SampleInterval_in_ms = m_SampleIntervalFromConfig_in_ms

            Show_SamplingRate_in_StatusBar()
        End If

        CurCounter += 1
    End Sub

    Private Sub btnCont_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' A declined WarningBeforeExit cancels the close. Otherwise an open log gets a stop timestamp
    ''' before closing, graph forms close one by one with DoEvents between them, and
    ''' UserWantToCloseMDIf makes GetNewData close the form if another sample arrives.
    ''' </summary>
    Private Sub MDIGenForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim i As Integer
        Dim CurDate As DateTime = System.DateTime.Now
        If Not WarningBeforeExit() Then
            e.Cancel = True
            Exit Sub
        End If
        If TCiCFile_is_Open Then
            PrintLine(iFnum, "Stop date & time: " & CurDate.ToString)
            FileClose(iFnum)
            toolTip1.SetToolTip(btnStartSave2file, "")
            MDI_ToolTip(0) = ""
        End If
        UserWantToCloseMDIf = True

        For i = 1 To 8
            If GraphFormIsOpened(i) Then
                CurGraph(i).Close()
            End If
            Application.DoEvents()
        Next

        m_StartStopFlag = True

        If UserLeftsApplifSetupInvalid_Flag Then
            e.Cancel = False
            Application.DoEvents()
        End If
    End Sub

#Region "Check For TC Modems's Ports on USB Or COM ports"

    ''' <summary>
    ''' Both probe functions open ports at this rate with 8 data bits, no parity and one stop bit.
    ''' </summary>
    Private Const cBaudRate As Integer = 115200



    ''' <summary>
    ''' Items are addressed as i - 1, so the list must start empty. RealNumberOfPorts ends at the
    ''' highest available index, so eight ports with 2 and 5 available give 5; if none is available
    ''' it stays at the total, but every item is unchecked.
    ''' </summary>
    Public Sub CheckForPorts()
        Dim i As Integer
        Dim NumOfPorts As Integer

        If m_CommPort.sPortType = "COM" Then
            NumOfPorts = cMaxNumberOfPorts
            PortType = "COM"
        Else
            NumOfPorts = NumDevs
            PortType = "USB"
        End If

        RealNumberOfPorts = NumOfPorts

        For i = 1 To NumOfPorts
            clstPorts.Items.Add(PortType & i)

            WriteMessage("Testing " & PortType & i.ToString)
            If IsPortAvailable(i) Then
                clstPorts.SetItemChecked(i - 1, True)
                RealNumberOfPorts = i
            Else
                clstPorts.SetItemChecked(i - 1, False)
            End If

        Next

        btnCheckModems.Enabled = True
        CheckModemsClick()
    End Sub
    ''' <summary>
    ''' Each checked port is tested again, and every responding card is added to chlstbxTCIC.
    ''' m_ModemPort ends as the last card found, and m_ModemPortNumber grows by one per card without
    ''' being reset here.
    ''' </summary>
    Private Sub CheckModemsClick()
        Dim i As Integer
        For i = 0 To (RealNumberOfPorts - 1)

            If clstPorts.GetItemChecked(i) Then

                If IsPortAvailable(i + 1) Then

                    If Is_TCIC_Port(i + 1) Then

                        m_IsModemFound = True

                        m_ModemPort = i + 1

                        m_ModemPortNumber += 1

                        WriteMessage("Port " & (i + 1).ToString & " is a responsive modem.")
                        chlstbxTCIC.Items.Add(Driver_TYPE & m_ModemPort)
                    Else

                        WriteMessage("Port " & (i + 1).ToString _
                        & " is not a responsive modem.")

                    End If

                End If

            End If

        Next i

        Do_Select_port()

    End Sub

    ''' <summary>
    ''' Sends a zero byte, then c_aColon, then the "V" query, pausing between writes. Bytes are read
    ''' one at a time and compared against the whole collected text, so "TCIC" must arrive with no
    ''' leading bytes to end the read early.
    ''' </summary>
    Private Function Is_TCIC_Port(ByVal port As Integer) As Boolean
        Dim StrTemp2 As String
        Dim Counter As Integer = 0
        Dim TmpCounter As Integer = 0
        Dim CurTimeDelay As Integer = 200
        Try
            m_CommPort.Open(port, cBaudRate, 8, DataParity.Parity_None, _
                            DataStopBit.StopBit_1, 72)

            Dim CmdStopScreen As String = Chr(0)

            m_CommPort.Write(Encoding.ASCII.GetBytes(CmdStopScreen))

            System.Threading.Thread.Sleep(CurTimeDelay)


            m_CommPort.Write(Encoding.ASCII.GetBytes(c_aColon))


CheckAgain_:
            System.Threading.Thread.Sleep(CurTimeDelay)


            m_CommPort.Write(Encoding.ASCII.GetBytes("V"))

            System.Threading.Thread.Sleep(CurTimeDelay)

            StrTemp2 = ""

            Application.DoEvents()

            Try
                TmpCounter = 0

                While m_CommPort.Read(1) <> -1


                    StrTemp2 &= Chr(m_CommPort.InputStream(0))
                    Application.DoEvents()
                    If StrTemp2 = "TCIC" Then Exit While
                    ' A reply whose first three bytes are "CIC" repeats the query with 50 ms more
                    ' delay each time: 250, 300, 350 and 400 ms. The fifth such reply closes the
                    ' port and returns False.
                    If StrTemp2 = "CIC" Then
                        Counter += 1
                        CurTimeDelay = CurTimeDelay + 50
                        If Counter <= 4 Then
                            Application.DoEvents()
                            GoTo CheckAgain_
                        Else
                            CurTimeDelay = 10
                            m_CommPort.Close()
                            Return False
                        End If
                    End If
                    Application.DoEvents()
                End While


                ' Whether the loop ends on "TCIC" or when Read returns -1, the input is cleared,
                ' the port is closed and True is returned.
                m_CommPort.ClearInputBuffer()
                m_CommPort.Close()
                Return True

            Catch ex As Exception
                m_CommPort.Close()
                Return False
            End Try
        Catch ex As Exception
            ' Before MDIGenForm_Load sets TCIC_test_Flag, a port that fails to open just counts as not
            ' a card. After that, such a failure ends the application.
            If TCIC_test_Flag Then
                ' After Do_End_Application the function falls through and returns the default
                ' value, False.
                MsgBox("Could not open port #" & port, , Me.Text)
                Do_End_Application()
            Else
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sends c_aColon and then "V" with a carriage return, and reads until "LCIC" or no more input,
    ''' with no retry. A port that fails to open is unchecked in clstPorts.
    ''' </summary>
    Private Function Is_TCIC_Port_Old(ByVal port As Integer) As Boolean
        Dim StrTemp2 As String

        Try
            m_CommPort.Open(port, cBaudRate, 8, DataParity.Parity_None, _
                            DataStopBit.StopBit_1, 72)

            m_CommPort.Write(Encoding.ASCII.GetBytes(c_aColon))

            System.Threading.Thread.Sleep(200)
            m_CommPort.Write(Encoding.ASCII.GetBytes("V" & vbCr))

            System.Threading.Thread.Sleep(200)

            Application.DoEvents()

            Try
                While m_CommPort.Read(1) <> -1


                    StrTemp2 &= Chr(m_CommPort.InputStream(0))
                    Application.DoEvents()
                    If StrTemp2 = "LCIC" Then Exit While
                End While

                m_CommPort.ClearInputBuffer()
                m_CommPort.Close()
                Return True

            Catch ex As Exception
                m_CommPort.Close()
                Return False
            End Try
        Catch ex As Exception
            clstPorts.SetItemChecked(port - 1, False)
            MsgBox("Could not open port.", , Me.Text)
            Return False
        End Try
    End Function
#End Region


End Class

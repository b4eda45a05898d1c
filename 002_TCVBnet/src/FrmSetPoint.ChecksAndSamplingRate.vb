' Validates the set-point form's sampling rate and per-channel temperature limits, keeps the
' sample interval in step with the radio buttons, and writes the settings to a library text file.
' TestMinMaxTempF checks the sampling rate and stores it in MdlGraphEDG.m_SampleInterval_in_ms.
' For each channel it converts the limit text to a "." decimal point, range-checks both limits
' through TempLimitsTest1 and Get_Temp_Abs_Limits, and copies the limits to GlobalObjects only if
' every check passed. Save2Library_Click runs SetPointSwitchTest and TestMinMaxTempF before
' Save2Library writes the file. The Closing handler decides whether closing is cancelled, then
' re-enables the main form's menus and resets GraphLimitsTest_Err_Flag.
Option Strict Off
Option Explicit On
Partial Public Class FrmSetPoint
	Inherits System.Windows.Forms.Form
	
	'modem port

	Private Function TestMinMaxTempF() As Boolean
		' Arrays are dimensioned 0 to 8 and only indices 1 to 8 are used, so channel numbers index
		' them directly.
		Dim j As Byte
		Dim f As Boolean
		Dim strMaxTempCh(8) As String '= MaxTemp | MinTemp
		Dim MinTempCh(8) As String
		
		' f starts True and each failed check clears it; it becomes the function's result at the
		' end.
		f = True
		
		''1. sampling rate limits
		If rdbSampRManual.Checked = True Then
			' A conversion error jumps to Catch, where both branches leave by Exit Function
			' without assigning the result, so the function returns False and skips the interval
			' update and the channel checks.
			Try 
				If IsNumeric(txtSamplingRate.Text) Then
					' Manual rate is accepted only between 0.5 and 1000 seconds inclusive: "0.2"
					' gets a yellow box and a message box, while "1500" gets a yellow box, an
					' error message and a tooltip.
					If CSng(txtSamplingRate.Text) < 0.5 Then
                        txtSamplingRate.BackColor = System.Drawing.Color.Yellow
                        MessageBox.Show("Manual Sampling Rate should be >= 0.5 and <= 1000", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        f = False
                    ElseIf CSng(txtSamplingRate.Text) > 1000 Then
                        ShowErrMessage("Invalid Data", False)
                        txtSamplingRate.BackColor = System.Drawing.Color.Yellow
                        toolTip1.SetToolTip(txtSamplingRate, "Maximal Sampling Rate = 1000")
                        f = False
					End If 
				Else
                    txtSamplingRate.BackColor = System.Drawing.Color.Yellow
                    toolTip1.SetToolTip(txtSamplingRate, "Invalid Data")
                    f = False
                    ShowErrMessage("Ok", False)
                End If
			Catch ex As Exception
				' Err.Number 6 is Visual Basic's Overflow error, raised when the text is too large
				' for CSng.
				If Err.Number = 6 Then
                    toolTip1.SetToolTip(txtSamplingRate, "Maximal Sampling Rate = 1000")
                    f = False
                    txtSamplingRate.BackColor = System.Drawing.Color.Yellow
                    Exit Function
                End If
                Exit Function
			End Try
		Else
			' In the preset modes the text is written by the radio-button handlers, so only
			' numeric form is checked.
			If IsNumeric(txtSamplingRate.Text) = False Then
                txtSamplingRate.BackColor = System.Drawing.Color.Yellow
                toolTip1.SetToolTip(txtSamplingRate, "Invalid Data")
                f = False
                ShowErrMessage("Ok", False)
			End If
		End If
		
        ' Runs even when the checks above failed; for non-numeric manual text GetSamplingRateInSec
        ' falls back to 5, so "abc" gives 5000 ms, and "0.5" gives 500 ms.
        MdlGraphEDG.m_SampleInterval_in_ms = CInt(1000 * GetSamplingRateInSec())
        GlobalObjects.Show_SamplingRate_in_StatusBar()
		
        '2. Test Min-Max temperatures limits
        For j = 1 To 8
            ' Channel name and thermocouple type go to the globals before validation and whatever
            ' its outcome.
            GlobalObjects.ChanName(j) = txtChannelName(j).Text
            MinTempCh(j) = TxtLoTemp(j).Text
            strMaxTempCh(j) = TxtHiTemp(j).Text
            GlobalObjects.TC_TypeStr(j) = CBTypeTC(j).Text

            ' Tooltips and colours are reset on every pass, so marks from an earlier failed run
            ' disappear once a channel passes.
            toolTip1.SetToolTip(TxtHiTemp(j), "") 'Tool tip for Max Temp
            toolTip1.SetToolTip(TxtLoTemp(j), "") 'Tool tip for Min Temp

            TxtHiTemp(j).BackColor = GlobalObjects.WhiteColor
            TxtLoTemp(j).BackColor = GlobalObjects.WhiteColor

            ' Val reads only "." as a decimal point. With a "," separator, "12,5" becomes "12.5",
            ' and any "." is first turned into "?" so that text fails IsNumeric. With a "."
            ' separator, a "," becomes "?" and that entry fails IsNumeric instead.
            If GlobalObjects.strDecSeparator <> "." Then
                MinTempCh(j) = Replace(MinTempCh(j), ".", "?", 1)
                strMaxTempCh(j) = Replace(strMaxTempCh(j), ".", "?", 1)

                MinTempCh(j) = Replace(MinTempCh(j), ",", ".", 1)
                strMaxTempCh(j) = Replace(strMaxTempCh(j), ",", ".", 1)
            Else
                MinTempCh(j) = Replace(MinTempCh(j), ",", "?", 1)
                strMaxTempCh(j) = Replace(strMaxTempCh(j), ",", "?", 1)
            End If

            ' i2 counts passed limits and drops to -1 on a failure. Only 2 means both passed: a
            ' failed Min (-1) followed by a passing Max gives 0, so the order check is skipped.
            Dim i2 As Integer = 0

            If IsNumeric(MinTempCh(j)) Then

                ' intTempLimitsTest(j) is overwritten by the Max test below, so afterwards it
                ' holds only the Max result.
                intTempLimitsTest(j) = TempLimitsTest1(j, CSng(Val(MinTempCh(j))), strToolTikMin(j))
                If intTempLimitsTest(j) = 0 Then
                    i2 = i2 + 1
                Else
                    i2 = -1
                    toolTip1.SetToolTip(TxtLoTemp(j), strToolTikMin(j))
                    TxtLoTemp(j).BackColor = GlobalObjects.GrayBlueColor
                    f = False
                End If
            Else
                toolTip1.SetToolTip(TxtLoTemp(j), MinTempCh(j) & " must be only number!")
                i2 = -1
                TxtLoTemp(j).BackColor = GlobalObjects.GrayBlueColor
                f = False
            End If

            If IsNumeric(strMaxTempCh(j)) Then

                intTempLimitsTest(j) = TempLimitsTest1(j, CSng(Val(strMaxTempCh(j))), strToolTikMax(j))

                If intTempLimitsTest(j) = 0 Then
                    i2 = i2 + 1
                Else
                    i2 = -1
                    toolTip1.SetToolTip(TxtHiTemp(j), strToolTikMax(j))
                    TxtHiTemp(j).BackColor = GlobalObjects.GrayBlueColor
                    f = False
                End If
            Else
                toolTip1.SetToolTip(TxtHiTemp(j), strMaxTempCh(j) & " must be only number!")
                i2 = -1
                TxtHiTemp(j).BackColor = GlobalObjects.GrayBlueColor
                f = False
            End If

            ' Equal limits also fail, for example Min 100 with Max 100.
            If i2 = 2 Then
                If ValGer(MinTempCh(j)) >= ValGer(strMaxTempCh(j)) Then
                    f = False
                    toolTip1.SetToolTip(TxtHiTemp(j), " Min > Max ")
                    toolTip1.SetToolTip(TxtLoTemp(j), " Min > Max ")
                    TxtHiTemp(j).BackColor = GlobalObjects.GrayBlueColor
                    TxtLoTemp(j).BackColor = GlobalObjects.GrayBlueColor
                End If
            End If
        Next j

        ' The first failure stores "Invalid Data" in mErrMessage and latches
        ' GraphLimitsTest_Err_Flag; later failures reshow the stored text until the Closing
        ' handler clears the flag.
        If f = False Then
            If GraphLimitsTest_Err_Flag = False Then
                mErrMessage = "Invalid Data"
                ShowErrMessage(mErrMessage, True)
                GraphLimitsTest_Err_Flag = True
            Else
                ShowErrMessage(mErrMessage, True)
            End If
        Else
            ShowErrMessage("Ok", False)

            ' The globals receive the converted strings (for example "12.5" rather than "12,5"),
            ' and only when the sampling rate and all eight channels passed.
            For j = 1 To 8
                GlobalObjects.MinTemp(j) = MinTempCh(j)
                GlobalObjects.MaxTemp(j) = strMaxTempCh(j)
            Next j
        End If

        TestMinMaxTempF = f

    End Function
	
	''' <summary>
	''' Val is culture-independent and reads leading numeric characters only: "12.5abc" gives 12.5
	''' and "" gives 0.
	''' </summary>
	Function ValGer(ByVal strNumber As String) As Double
		ValGer = Val(strNumber)
	End Function
	
	
	''' <summary>
	''' Returns 0 when TempMin lies within the channel's bounds (inclusive) and 1 otherwise, with
	''' the bound it broke put in strResultMin for the caller's tooltip. The ±2000 values are what
	''' Get_Temp_Abs_Limits receives; the comparison uses whatever the variables hold after that
	''' call. With bounds -200 to 1200, a value of 1300 returns 1 and "Max = 1200.0".
	''' </summary>
	Private Function TempLimitsTest1(ByVal Channel As Byte, ByVal TempMin As Single, ByRef strResultMin As String) As Integer
		Dim j As Integer
		
		
		Dim TempMaxLim As Double
		Dim TempMinLim As Double
		TempMinLim = -2000
		TempMaxLim = 2000
		Get_Temp_Abs_Limits(TempMinLim, TempMaxLim, Channel)
		
        strResultMin = "Normal"

        j = 0 'if any of limits test's input parameter was outsize of defined limits return 1, else return 0

        If (TempMin >= TempMinLim) And (TempMin <= TempMaxLim) Then
            strResultMin = "Normal"
        Else
            j = j + 1
            If TempMin < TempMinLim Then
                strResultMin = "Min = " & TempMinLim.ToString("0.0")
            Else
                strResultMin = "Max = " & TempMaxLim.ToString("0.0")
            End If
        End If

        TempLimitsTest1 = j

    End Function
	
	''' <summary>
	''' Matching is on upper-case letters; with the default binary comparison, "j" as written by
	''' Fill_t falls to Case Else, giving 0 and False.
	''' </summary>
	Function TypeTC_Ch_2_Int2(ByVal myChar As String, ByRef MyInt As Integer) As Boolean
		
		TypeTC_Ch_2_Int2 = True
		Select Case myChar
			'j, k, e, r, s, t
			Case "J"
				MyInt = 2
			Case "K"
				MyInt = 3
			Case "E"
				MyInt = 1
			Case "R"
				MyInt = 4
			Case "S"
				MyInt = 5
			Case "T"
				MyInt = 6
			Case Else
				MyInt = 0
				TypeTC_Ch_2_Int2 = False
		End Select
	End Function
	
	
	''' <summary>
	''' Each pass takes the low bit and shifts right, so after Number passes the result is bit
	''' Number-1 of the input. For 6 (binary 110) and Number 2, pass 1 gives 0 and leaves 3, and
	''' pass 2 gives 1. Number 0, or above 8, runs no pass and returns 0.
	''' </summary>
	Function GetBitOfByte(ByVal MyByte2 As Byte, ByVal Number As Byte) As Byte '(7 6 5 4 3 2 1 0)
		'MyByte - 0...225
		'Number - 0...7
		Dim MyByte As Byte
		Dim i As Byte
		MyByte = MyByte2
		If Number > 8 Then
			Number = CByte(Number Mod 8)
		Else
			For i = 1 To Number
				GetBitOfByte = CByte(MyByte Mod 2)
				If GetBitOfByte = 1 Then
					MyByte = CByte(MyByte - 1)
				End If
				MyByte = CByte(MyByte / 2)
			Next 
		End If
		
	End Function
	
	
	Function IsNumber(ByVal myStr As String) As Boolean
		IsNumber = IsNumeric(myStr)
	End Function
	
	Private Sub txtChannelName2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim indx As Short = 1
	End Sub
	
	''' <summary>
	''' Marks settings as changed and enables Save to Library; AddEvent2ControlArrayMember attaches
	''' it to channel-name controls.
	''' </summary>
	Private Sub txtChannelNameBase_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
		Dim indx As Short = 1
		SetSaveCFG_BackEnaStat(ChangingSettingsStart)
		btnSave2Library.Enabled = True
    End Sub
	
	
	''' <summary>
	''' Fills the form with sample values: channel i gets type "j", Min 10*i and Max 100*i (channel
	''' 3: 30 and 300), so the Min &lt; Max order check passes.
	''' </summary>
	Private Sub Fill_t()
		Dim i As Short
		txtSamplingRate.Text = "5"
		For i = 1 To 8
			txtChannelName(i).Text = "Channel " & i
			CBTypeTC(i).Text = "j"
			TxtLoTemp(i).Text = (10 * i).ToString
			TxtHiTemp(i).Text = (100 * i).ToString
		Next i
		
		
	End Sub
	
	
	''' <summary>
	''' Copies the globals into the controls, converting the interval from ms to seconds (500
	''' becomes "0.5"). The type combo is written only when the stored type is "None"; otherwise it
	''' keeps its current text.
	''' </summary>
	Sub SendVar2SetPointData()
        MDIGenForm.DefInstance.LbL_CJT_unit.Text = GlobalObjects.strColdJuncTempCF
        txtSamplingRate.Text = (MdlGraphEDG.m_SampleInterval_in_ms / 1000).ToString
        cbxFilter.Text = GlobalObjects.gsFilterLevel

        Dim i As Short
        For i = 1 To 8
            txtChannelName(i).Text = GlobalObjects.ChanName(i)
            If GlobalObjects.TC_TypeStr(i) = "None" Then
                CBTypeTC(i).Text = "None"
            End If
            TxtLoTemp(i).Text = GlobalObjects.MinTemp(i)
            TxtHiTemp(i).Text = GlobalObjects.MaxTemp(i)
        Next i

    End Sub
	
	
	''' <summary>
	''' Picks the radio button from the interval in ms: up to 50 selects Max, up to 500 selects the
	''' half-second button, and anything above selects Manual. In the Manual branch
	''' m_SampleInterval_in_sec is the source and ms is rebuilt from it.
	''' </summary>
	Private Sub SetRadioButtonSamplingRate2()
		If MdlGraphEDG.m_SampleInterval_in_ms <= 50 Then
            rdbSampRateMax.Checked = True
        ElseIf MdlGraphEDG.m_SampleInterval_in_ms <= 500 Then
            rdbSampRate0_5sec.Checked = True
        Else
            rdbSampRManual.Checked = True
            txtSamplingRate.Text = MdlGraphEDG.m_SampleInterval_in_sec.ToString
            MdlGraphEDG.m_SampleInterval_in_ms = CInt(1000 * MdlGraphEDG.m_SampleInterval_in_sec)
            GlobalObjects.Show_SamplingRate_in_StatusBar()
            txtSamplingRate.Enabled = True
        End If

        ' Seconds are then derived from ms in every branch; 300 ms selects the half-second button
        ' and gives 0.3 s.
        MdlGraphEDG.m_SampleInterval_in_sec = 0.001 * MdlGraphEDG.m_SampleInterval_in_ms

        txtSamplingRate.Text = MdlGraphEDG.m_SampleInterval_in_sec.ToString()
    End Sub
	
	''' <summary>
	''' The configuration must be loaded before SendVar2SetPointData copies the globals into the
	''' controls.
	''' </summary>
	Private Sub btnLoadConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GlobalObjects.LoadConfigFile()
        SendVar2SetPointData()
	End Sub
	
	Private Sub AddEvent2ControlArrayMember(ByVal BaseControl As System.Windows.Forms.Control, ByVal MemberControl As System.Windows.Forms.Control)
		'Set to combobox control array the "same-performance TextChanged event" as for it's base
		
		BaseControl = MemberControl
		' After these two assignments both parameters refer to MemberControl, so the handler is
		' attached to the member and the BaseControl argument has no effect. Each call adds one
		' more handler.
		MemberControl = BaseControl
        AddHandler BaseControl.TextChanged, AddressOf txtChannelNameBase_TextChanged
		
	End Sub
	
	''' <summary>
	''' Closing is blocked while Invalid_ExitCardAddress_Flag is set or after
	''' UserClickedOnSaveConfig. A pending library save is written and its flag cleared. Unsaved
	''' changes, shown by an enabled Save Config button with the legend hidden, ask the user: Yes
	''' restores the card settings and closes, No cancels.
	''' </summary>
	Private Sub FrmSetPoint_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Invalid_ExitCardAddress_Flag = True Then
            e.Cancel = True
            Exit Sub
        Else
            Dim i As Integer

            If GlobalObjects.SaveFromLibrary_Flag = True Then
                SaveConfig()
                GlobalObjects.SaveConfigTime()
                GlobalObjects.SaveFromLibrary_Flag = False

            ElseIf GlobalObjects.UserClickedOnSaveConfig = True Then
                e.Cancel = True
                Exit Sub
            Else

                If btnSaveConfig.Enabled = True And GrLegend.Visible = False Then
                    Dim intRes As DialogResult = MessageBox.Show("Settings have changed." & vbCr & "Quit anyway?", "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                    If intRes = System.Windows.Forms.DialogResult.Yes Then
                        Call RestoreCardSettingInCanselCase()
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                Else
                    If GlobalObjects.UserClickedOnSaveConfigMonitor = False Then
                    Else
                    End If
                End If
            End If

            ' Tag must hold this form's numeric index into GraphFormIsOpened.
            GlobalObjects.GraphFormIsOpened(CInt(Tag)) = False

            MDIGenForm.DefInstance.ReadCardPrameters()
            Timer1.Enabled = True
            MDIGenForm.DefInstance.GrOutputs.Enabled = False
            MDIGenForm.DefInstance.btnStartSave2file.Enabled = False
            GlobalObjects.ReadCardPrameters_flag = False
            MDIGenForm.DefInstance.GrOutputs.Visible = True

            MDIGenForm.DefInstance.MenuSetpoints.Enabled = True
            MDIGenForm.DefInstance.MenuInputSettings.Enabled = True
            MDIGenForm.DefInstance.MenuCalibration.Enabled = True
            MDIGenForm.DefInstance.MenuAllSettings.Enabled = True

            ' Auto-limit flags are cleared for all eight channels when the form closes.
            For i = 1 To 8
                GlobalObjects.MeterAutoLimits_Flag(i) = False
            Next i

            ' Clearing the latch lets the next failed TestMinMaxTempF store a fresh mErrMessage.
            GraphLimitsTest_Err_Flag = False
            MDIGenForm.DefInstance.DoDisEnableMenuSetupLib(True, Me)
            MDIGenForm.DefInstance.SetDisableAllOutputs(True)
            m_StartStopFlag = True
        End If
    End Sub
	
	''' <summary>
	''' Values other than 0, 1 or 2 leave the result at the enum default, CheckState.Unchecked.
	''' </summary>
	Private Function ConvertByte2CheckState(ByVal bByte As Byte) As CheckState
		Select Case bByte
			Case 0
				ConvertByte2CheckState = CheckState.Unchecked
			Case 1
				ConvertByte2CheckState = CheckState.Checked
			Case 2
				ConvertByte2CheckState = CheckState.Indeterminate
		End Select
	End Function
	
    Private Sub cbxOutputModeBase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxOutputModeBase.TextChanged
        ' The sender's Tag, read late-bound, gives the output index; only 1 to 8 is acted on.
        Dim intIndxBtnOutput As Integer = CInt(sender.tag)

        If intIndxBtnOutput >= 1 And intIndxBtnOutput <= 8 Then
            Dim MyVal As String = sender.text
            SetSaveCFG_BackEnaStat(ChangingSettingsStart)

            ' Manual disables the two set-point boxes and enables the main form's output button;
            ' the SP modes reverse both. Any other text is reset to "Manual" with the boxes
            ' disabled, and the output button is left as it was.
            Select Case MyVal
                Case "Manual"
                    txtSP_OffMin(intIndxBtnOutput).Enabled = False
                    txtSP_OnMax(intIndxBtnOutput).Enabled = False
                    MDIGenForm.DefInstance.btnOutput(intIndxBtnOutput).Enabled = True
                Case "SP-Auto", "SP-Latch"
                    txtSP_OffMin(intIndxBtnOutput).Enabled = True
                    txtSP_OnMax(intIndxBtnOutput).Enabled = True
                    MDIGenForm.DefInstance.btnOutput(intIndxBtnOutput).Enabled = False
                Case Else
                    cbxOutputMode(intIndxBtnOutput).Text = "Manual"
                    txtSP_OffMin(intIndxBtnOutput).Enabled = False
                    txtSP_OnMax(intIndxBtnOutput).Enabled = False
            End Select
            If LoadFromLib_Flag = True Then Exit Sub

        Else
        End If

    End Sub
	
	''' <summary>
	''' Returns 0.05 or 0.5 for the presets, the manual text, or 5 when that text is not numeric;
	''' with no button checked it returns 0.
	''' </summary>
	Private Function GetSamplingRateInSec() As Single
		
		If rdbSampRateMax.Checked = True Then
			GetSamplingRateInSec = 0.05
		ElseIf rdbSampRate0_5sec.Checked = True Then
			GetSamplingRateInSec = 0.5
		ElseIf rdbSampRManual.Checked = True Then 
			If IsNumber(txtSamplingRate.Text) Then
				GetSamplingRateInSec = CSng(txtSamplingRate.Text)
			Else
				GetSamplingRateInSec = 5
			End If
		End If
	End Function
	
	
	''' <summary>
	''' Fixes the interval at 50 ms and locks the text box, since the value cannot be edited in this
	''' mode.
	''' </summary>
	Private Sub rdbSampRateMax_CheckedChanged2(ByVal sender As System.Object, ByVal e As System.EventArgs)
		MdlGraphEDG.m_SampleInterval_in_ms = 50
		txtSamplingRate.Text = "0.05"
		txtSamplingRate.Enabled = False
        GlobalObjects.Show_SamplingRate_in_StatusBar()
	End Sub
	
	''' <summary>
	''' Fixes the interval at 100 ms and locks the text box.
	''' </summary>
	Private Sub rdbSampRate0_1sec_CheckedChanged2(ByVal sender As System.Object, ByVal e As System.EventArgs)
		MdlGraphEDG.m_SampleInterval_in_ms = 100
		txtSamplingRate.Text = "0.1"
		txtSamplingRate.Enabled = False
        GlobalObjects.Show_SamplingRate_in_StatusBar()
	End Sub
	
	Private Sub rdbSampRManual_CheckedChanged2(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
		If rdbSampRManual.Checked = True Then
			txtSamplingRate.Enabled = True
			txtSamplingRate.Visible = True
		End If
        ' Recomputed from the text box, so the interval follows the manual value as soon as Manual
        ' is chosen.
        MdlGraphEDG.m_SampleInterval_in_ms = CInt(1000 * GetSamplingRateInSec())
        GlobalObjects.Show_SamplingRate_in_StatusBar()
	End Sub
	
    ''' <summary>
    ''' Opens the port on each call (8 data bits, no parity, 1 stop bit, 4096-byte buffer) and
    ''' closes it in Finally whatever the outcome. It sends only if a full sample interval has
    ''' passed since the last send; otherwise ReturnString is left unchanged.
    ''' </summary>
    Private Sub SendString2SerialPort(ByRef SentString As String, ByRef ReturnString As String)
        Dim p, j As Long
        Dim ms As Integer
        Dim StrTime, Ret As String
        Dim k As Long
        Dim curMaxTime As Integer
        Dim curMinTime As Double
        Dim m_RetStr_By_1_S As String
        Dim Str As String
        Try
            m_CommPort.Open(m_ModemPort, cBaudRate, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)

            k = 0
            j = 0
            p = 0
            Str = m_Ret & m_Ret & Chr(10)
            Ret = SentString

            ms = APIFunc.GetTickCount_Ext()
            ' With a start of 10000 and an interval of 500, a tick of 10400 skips the send, while
            ' 10600 sends and restarts the interval at the current tick.
            If (MdlGraphEDG.m_StartSampleTime_in_ms + MdlGraphEDG.m_SampleInterval_in_ms) < ms Then
                MdlGraphEDG.m_StartSampleTime_in_ms = APIFunc.GetTickCount_Ext()
                curMinTime = GlobalObjects.TakeTime()
                curMaxTime = APIFunc.GetTickCount_Ext()

                m_CommPort.Write(System.Text.Encoding.ASCII.GetBytes(Ret))

                Try
                    ' The loop exits after the first byte, so ReturnString gets at most one
                    ' character. If Read returns 0, ReturnString gets the unassigned value,
                    ' Nothing.
                    Do While m_CommPort.Read(1) > 0
                        m_RetStr_By_1_S = Chr(m_CommPort.InputStream(0))
                        Exit Do
                    Loop
                Catch ex As Exception
                    Dim newtext As String = ex.ToString()
                    ' A read failure is only counted in p; the port is still closed normally.
                    p = p + 1
                End Try

                ReturnString = m_RetStr_By_1_S
                curMinTime = GlobalObjects.TakeTime()
                ms = APIFunc.GetTickCount_Ext()

                StrTime = (ms - curMaxTime).ToString("0.0000")

            End If
            k = k + 1

            ' Sleep blocks the UI thread for 200 ms per call; DoEvents on both sides lets queued
            ' window messages run.
            System.Windows.Forms.Application.DoEvents()

            System.Threading.Thread.Sleep(200)

            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            MessageBox.Show("Unable to communicate with TCIC." & vbCrLf & "Possibly card in use by another application or none is connected.")
        Finally
            m_CommPort.Close()
        End Try

    End Sub
	
    ''' <summary>
    ''' Writing happens only if both the setpoint-switch and limit checks pass; limit failures are
    ''' already marked on the form by TestMinMaxTempF. A save clears the changed flag and disables
    ''' Save Config on frmSetup.
    ''' </summary>
    Public Sub Save2Library_Click()
        If SetPointSwitchTest() = True Then

            If TestMinMaxTempF() = True Then
                Save2Library()
                GlobalObjects.SetupCard_was_changed_Flag = False
                GlobalObjects.frmSetup.btnSaveConfig.Enabled = False
            End If
        Else
            MessageBox.Show("Input value should be numerical", "Error: Invalid Setpoint Switch Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub


    ''' <summary>
    ''' Writes a comma-separated file in order: a header, sampling rate, monitor filter, card
    ''' filter, degree unit, eight channel lines, the reference calibration and a trailer. Each
    ''' channel line is "index, name, type, output mode, SP on, SP off, Min, Max".
    ''' </summary>
    Public Sub Save2Library()
        Dim meterstring As String
        Dim Pathcurdir As String
        Dim FileN As Integer
        Pathcurdir = System.IO.Directory.GetCurrentDirectory
        Dim PathToLibDir As String
        PathToLibDir = Pathcurdir & "\TCIC_Lib\"
        Dim FullPath As String
        Dim DefaultFileName As String
        ' Default name uses a date-time stamp, and the file goes in TCIC_Lib under the current
        ' working directory.
        DefaultFileName = "TCIC_Lib_" & GlobalObjects.GetAutoDateTimeMame() & ".txt"
        FileN = FreeFile()
        Dim LibFileName_InputBox As String
        Dim InputBoxLeft As Integer
        Dim InputBoxTop As Integer
        Dim InputBoxTitle As String
        Dim InputBoxTextString As String
        Dim mResult As DialogResult

        InputBoxLeft = btnSave2Library.Left + Me.Left
        InputBoxTop = btnSave2Library.Top + Me.Top
        InputBoxLeft = cbxOutputMode(1).Left
        InputBoxTextString = cAcceptFileNameOrChange

        InputBoxTitle = cSave2LibCap
        Do
            LibFileName_InputBox = InputBox(InputBoxTextString, InputBoxTitle, DefaultFileName, InputBoxLeft, InputBoxTop)

            ' InputBox returns "" on Cancel, which closes this form and the transparent form and
            ' writes nothing.
            If LibFileName_InputBox <> "" Then
                FullPath = PathToLibDir & LibFileName_InputBox
            Else
                GlobalObjects.frmTransp.FinalExit = False
                Me.Close()
                GlobalObjects.frmTransp.Close()
                GlobalObjects.Trans_FormOpened_Flag = False
                Exit Sub
            End If
            ' Answering No to the overwrite question loops back to the prompt; Yes overwrites.
            If System.IO.File.Exists(FullPath) = True Then
                mResult = MessageBox.Show("File " & FullPath & " already exists! " & vbCr _
                        & "Do you want to overwrite it? ", "File exists warning...", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If mResult = System.Windows.Forms.DialogResult.No Then  ' 7 = No
                Else
                    Exit Do
                End If
            Else
                Exit Do
            End If
        Loop

        FileOpen(FileN, FullPath, OpenMode.Output)
        GlobalObjects.LastLibraryFileNamePrev = GlobalObjects.LastLibraryFileName
        GlobalObjects.LastLibraryFileName = GlobalObjects.Get_ShortFileName(FullPath)
        Me.Text = GlobalObjects.LastLibraryFileName
        Me.curSaveLibFile = FullPath
        PrintLine(FileN, "TCIC-Lib File")

        ' CSng needs numeric text; Save2Library_Click's call to TestMinMaxTempF checks it before
        ' this runs.
        MdlGraphEDG.m_SampleInterval_in_sec = CSng(txtSamplingRate.Text)
        PrintLine(FileN, "SamplingRate: ," & MdlGraphEDG.m_SampleInterval_in_sec)
        PrintLine(FileN, "TCIC-Monitor Filter, " & cbxFilter.Text)

        PrintLine(FileN, "Card Filter, " & cbxCardFilter.Text)

        PrintLine(FileN, "Degree Unit:, " & cbCJTCF.Text)

        Dim j As Integer

        For j = 1 To 8

            meterstring = ""
            GlobalObjects.ChanName(j) = txtChannelName(j).Text
            ' Unlike TestMinMaxTempF, the raw text is stored here without decimal-separator
            ' conversion.
            GlobalObjects.MinTemp(j) = TxtLoTemp(j).Text
            GlobalObjects.MaxTemp(j) = TxtHiTemp(j).Text
            GlobalObjects.TC_TypeStr(j) = CBTypeTC(j).Text
            GlobalObjects.gstrOutputMode(j) = GetOutputModeChar(cbxOutputMode(j).Text)
            GlobalObjects.gtxtSP_On(j) = txtSP_OnMax(j).Text
            GlobalObjects.gtxtSP_Off(j) = txtSP_OffMin(j).Text

            meterstring = meterstring & txtChannelName(j).Text & ", "
            meterstring = meterstring & CBTypeTC(j).Text & ", "
            meterstring = meterstring & GlobalObjects.gstrOutputMode(j) & ", "
            meterstring = meterstring & txtSP_OnMax(j).Text & ", "
            meterstring = meterstring & txtSP_OffMin(j).Text & ", "
            meterstring = meterstring & TxtLoTemp(j).Text & ", "
            meterstring = meterstring & TxtHiTemp(j).Text
            ' Tabs are removed so each field stays on its comma-separated line.
            meterstring = meterstring.Replace(Chr(9), "") 'replace Tab symbol

            PrintLine(FileN, CStr(j) & ", " & meterstring)
        Next j
        GlobalObjects.gtxtRefCalib = txtCalibration.Text
        PrintLine(FileN, "RefCalibration: ," & txtCalibration.Text)

        PrintLine(FileN, "Made in Example Labs")
        ' The handle from FreeFile is released only here, after the last line is written.
        FileClose(FileN)

        btnDeLLibFile.Enabled = True

    End Sub

    Private Sub btnCalibration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalibration.Click
        ' The copy is taken before DoUnlock runs, so PrevSentString keeps the value curSentString
        ' had before the call.
        GlobalObjects.PrevSentString = GlobalObjects.curSentString
        GlobalObjects.DoUnlock("unL_R")
        btnChangeCalib.Enabled = False

    End Sub

End Class

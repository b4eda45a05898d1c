' Checks the eight channels' On and Off setpoints against temperature limits for each input type,
' keeps the filter combo boxes to allowed values, and sends changed settings to the card one
' command at a time. Init_Fast_Saving_On_Card compares the controls with the back* copies and
' flags each changed item in Fast_Saving_On_Card. It then calls Do_Fast_Saving_On_Card, which puts
' the first pending command in curSentString. Do_Next_Fast_Saving_On_Card clears the slot just
' sent and repeats until none remain, then the configuration is saved. CreateCardAddressForm
' reshapes the form for changing the card address.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class FrmSetPoint
	Inherits System.Windows.Forms.Form
	
	Private mStaticValue As Integer
	
    ''' <summary>
    ''' The file number is closed first so the file is not held open when it may be deleted. The
    ''' prompt defaults to No, and the menu is restored whether or not the file is removed.
    ''' </summary>
    Public Sub DeleteInvalidStructureFile(ByVal iFnum As Integer, ByVal strPathFileName As String)
        FileClose(iFnum)

        Dim msg As String
        Dim Title As String
        Dim response As DialogResult
        Title = "Attention!!!"
        msg = "Invalid Library File Structure!   " & (strPathFileName) & vbCr & "Do you want to delete this file?"
        response = MessageBox.Show(msg, Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.DefaultDesktopOnly)
        If response = DialogResult.Yes Then
            File.Delete(strPathFileName)
        End If

        MDIGenForm.DefInstance.RestoreMemuLoadLibStartSave()  'Added 12-07-2008

    End Sub

	Private Structure TC_Channel
		Public iNum As Byte
		Public ffff As TextBox
		Public TypeTC As ComboBox
		Public txtTempMax As TextBoxBase
		Public txtTempMin As TextBox
		Public StPtMode As Boolean
	End Structure
	
	''' <summary>
	''' Returns True only when every channel whose On box is enabled has valid On and Off values
	''' that differ. Invalid boxes turn yellow and get a tooltip, and on failure the user is warned
	''' and Cancel and Back are enabled again.
	''' </summary>
	Public Function SetPointGlobalTest() As Boolean
		Dim mDefBkColor As System.Drawing.Color = System.Drawing.Color.Yellow
		Dim mRightBkColor As System.Drawing.Color = System.Drawing.Color.White
		
		Dim mResult As Boolean
		Dim i As Integer
		Dim SP_ON_tool_tips(8) As String
		Dim SP_OFF_tool_tips(8) As String
		
		Dim mErrBkColor(8) As System.Drawing.Color
		Dim SavBkColor(8) As System.Drawing.Color
		
		mResult = True
		Dim Flag_Test As Boolean = True
		Dim All_Valid As Boolean = True
		SP_ON_tool_tips(0) = ""
		
		
		For i = 1 To 8
			If txtSP_OnMax(i).Enabled = True Then
				' The Off check reports through mResult and the On check through Flag_Test, so
				' both must pass before the equality test below.
				Call SetPointValueTest(i, txtSP_OffMin(i), SP_OFF_tool_tips(i), mRightBkColor, mDefBkColor, mResult)
				Call SetPointValueTest(i, txtSP_OnMax(i), SP_ON_tool_tips(i), mRightBkColor, mDefBkColor, Flag_Test)
				
				If (Flag_Test = True) And (mResult = True) Then
					' The comparison is numeric, so 100 and 100.0 count as equal and fail even
					' though each is in range.
					If CSng(txtSP_OnMax(i).Text) = CSng(txtSP_OffMin(i).Text) Then
						toolTip1.SetToolTip(txtSP_OnMax(i), "Setpoints: On and Off should be different.")
						toolTip1.SetToolTip(txtSP_OffMin(i), "Setpoints: On and Off should be different.")
						txtSP_OffMin(i).BackColor = System.Drawing.Color.Yellow
						txtSP_OnMax(i).BackColor = System.Drawing.Color.Yellow
						Flag_Test = False
					End If
				End If
				If (Flag_Test = False) Or (mResult = False) Then
					All_Valid = False
				End If
			End If
			
		Next 
		
        If All_Valid = False Then
            MessageBox.Show("Invalid Data", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            btnCancel.Enabled = True
            btnBack.Enabled = True
            SetPointGlobalTest = False
        Else
            SetPointGlobalTest = True
        End If

    End Function
	
	''' <summary>
	''' Checks one setpoint box against the channel's absolute limits. It clears the tooltip and
	''' colour, reads the limits, and then sets mErrBkColor and mResult False if the text is not a
	''' number or is out of range. mResult is set True only when the box is enabled, so for a
	''' disabled box the caller's value passes through.
	''' </summary>
	Sub SetPointValueTest(ByVal chan As Integer, ByRef txtSP_OffMin_i As TextBox, ByRef SP_OFF_tool_tips_i As String, ByRef mRightBkColor As System.Drawing.Color, ByVal mErrBkColor As System.Drawing.Color, ByRef mResult As Boolean)
		'******************************************************************
		'Check the input value for txtScaleMin , txtScaleMax and colorization
		'incorrect textbox
        Dim mtxtTempMin As Double
        Dim mtxtTempOffMin As Double
        Dim temp As Single
        Try

            If txtSP_OffMin_i.Enabled = True Then
                mResult = True
            End If

            SP_OFF_tool_tips_i = ""

            txtSP_OffMin_i.BackColor = mRightBkColor

            ' Get_Temp_Abs_Limits overwrites these defaults of -2000 and 2000. The Double locals
            ' go to its Single ByRef parameters, which Option Strict Off permits.
            mtxtTempMin = -2000.0#
            mtxtTempOffMin = 2000.0#
            Get_Temp_Abs_Limits(mtxtTempMin, mtxtTempOffMin, chan)

            If IsNumber(txtSP_OffMin_i.Text) Then
                temp = Convert.ToSingle(txtSP_OffMin_i.Text)
                If (temp <= mtxtTempOffMin) And (temp >= mtxtTempMin) Then
                    ' An in-range value longer than eight characters is cut to its first eight,
                    ' e.g. 123.45678 becomes 123.4567.
                    If Len(txtSP_OffMin_i.Text) > 8 Then
                        txtSP_OffMin_i.Text = txtSP_OffMin_i.Text.Substring(0, 8)
                    End If
                Else
                    ' The tooltip names whichever limit was crossed, with one decimal place.
                    If temp > mtxtTempOffMin Then
                        SP_OFF_tool_tips_i = "Max = " & mtxtTempOffMin.ToString("0.0")
                    Else
                        SP_OFF_tool_tips_i = "Min = " & mtxtTempMin.ToString("0.0")
                    End If
                    txtSP_OffMin_i.BackColor = mErrBkColor
                    mResult = False
                End If
            Else
                SP_OFF_tool_tips_i = "Invalid Data"
                mResult = False
                txtSP_OffMin_i.BackColor = mErrBkColor
            End If

        Catch ex As Exception
            ' Reached when converting the text throws, and this is reported as out of range.
            SP_OFF_tool_tips_i = "Value out of range"
            txtSP_OffMin_i.BackColor = mErrBkColor
            mResult = False
        End Try

        toolTip1.SetToolTip(txtSP_OffMin_i, SP_OFF_tool_tips_i)

    End Sub

	
	''' <summary>
	''' Any value that is not a power of two from 2 to 256 is replaced with Off, e.g. 16 is kept and
	''' 20 becomes Off. In either case the change is reported through SetSaveCFG_BackEnaStat.
	''' </summary>
	Private Sub cbxFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxFilter.TextChanged
		If IsNumeric(cbxFilter.Text) = False Then
			cbxFilter.Text = "Off"
		Else
			Dim FilterLevel As Integer
			Dim FilterValue As Integer
			
			FilterLevel = CInt(cbxFilter.Text)
			Select Case FilterLevel
				Case 2, 4, 8, 16, 32, 64, 128, 256
					FilterValue = FilterLevel
				Case Else
					cbxFilter.Text = "Off"
			End Select
			
		End If
		
		SetSaveCFG_BackEnaStat(ChangingSettingsStart)
	End Sub
	
	
	''' <summary>
	''' Does nothing while a library is loading. Otherwise any text other than cHigh is forced to
	''' cStd, and gsCardFilter is kept at "0" for standard or "1" for high.
	''' </summary>
	Private Sub cbxCardFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCardFilter.TextChanged
		If LoadFromLib_Flag = True Then
			Exit Sub
		End If
		
		If Not (cbxCardFilter.Text = cHigh) Then
			cbxCardFilter.Text = cStd
			gsCardFilter = "0"
		Else
			cbxCardFilter.Text = cHigh
			gsCardFilter = "1"
		End If
		SetSaveCFG_BackEnaStat(ChangingSettingsStart)
	End Sub
	
	Private Sub cbxCardFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCardFilter.Click
	End Sub
	
	Public Sub SetCardFilter_Text()
		If gsCardFilter = "0" Then
			cbxCardFilter.Text = cStd
		Else
			cbxCardFilter.Text = cHigh
		End If
	End Sub
	
	''' <summary>
	''' Maps the combo to the card command character, q for standard and Q for anything else, and
	''' brings gsCardFilter back in line along the way.
	''' </summary>
	Private Function GetCardFilterChar() As String
		If cbxCardFilter.Text = cStd Then
			gsCardFilter = "0"
			GetCardFilterChar = "q"
		Else
			gsCardFilter = "1"
			GetCardFilterChar = "Q"
		End If
	End Function
	
	
	Private Sub cbCJTCF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCJTCF.Click
		x = 1
	End Sub
	
	''' <summary>
	''' Takes the limits from TempAbsMin/TempAbsMax by input type. For the six thermocouple types
	''' with a unit other than DegC they are converted with F = 1.8C + 32 and capped, e.g. a limit
	''' of 1200 gives 2192 and is capped to 2000, while a converted minimum above 2000 becomes 1999.
	''' Index 7 always uses the raw table values.
	''' </summary>
	Private Sub Get_Temp_Abs_Limits(ByRef Temp_Abs_Min As Single, ByRef Temp_Abs_Max As Single, ByVal chan As Integer)
		Dim Input_Type_Index As Integer
		Dim DegreeUnit As String
		Dim FcF As Single
		
		Input_Type_Index = Get_InputType_Index(CBTypeTC(chan).Text)
		DegreeUnit = cbCJTCF.Text
		FcF = 1.8
		
		If Input_Type_Index < 7 Then
			If DegreeUnit = DegC Then
				Temp_Abs_Min = TempAbsMin(Input_Type_Index)
				Temp_Abs_Max = TempAbsMax(Input_Type_Index)
			Else
                Temp_Abs_Min = (FcF * TempAbsMin(Input_Type_Index)) + 32
                If Temp_Abs_Min > 2000 Then
                    Temp_Abs_Min = 1999
                End If

                Temp_Abs_Max = (FcF * TempAbsMax(Input_Type_Index)) + 32
                If Temp_Abs_Max > 2000 Then
                    Temp_Abs_Max = 2000
                End If
            End If
        Else
            Temp_Abs_Min = TempAbsMin(Input_Type_Index)
            Temp_Abs_Max = TempAbsMax(Input_Type_Index)
        End If
    End Sub

    ''' <summary>
    ''' The six thermocouple names map to 1 through 6, and any other text, including empty, maps to
    ''' 7.
    ''' </summary>
    Private Function Get_InputType_Index(ByVal Input_Type As String) As Integer
        Select Case Input_Type
            Case "TC-E"
                Return 1
            Case "TC-J"
                Return 2
            Case "TC-K"
                Return 3
            Case "TC-R"
                Return 4
            Case "TC-S"
                Return 5
            Case "TC-T"
                Return 6
            Case Else
                Return 7
        End Select

    End Function
	
	''' <summary>
	''' Applies one background colour to the unit combo, the card filter combo and all eight input
	''' type combos.
	''' </summary>
	Public Sub SentBackColor(ByVal Back_color As System.Drawing.Color)
		Dim I As Integer
		
		cbCJTCF.BackColor = Back_color
		cbxCardFilter.BackColor = Back_color
		For I = 1 To 8
			CBTypeTC(I).BackColor = Back_color
		Next 
	End Sub
	
	Public Sub SentBackColor2OutputMode(ByVal Back_color As System.Drawing.Color)
		Dim I As Integer
		
		For I = 1 To 8
			CBTypeTC(I).BackColor = Back_color
			cbxOutputMode(I).BackColor = Back_color
		Next 
	End Sub
	
	
	''' <summary>
	''' Sends one pending item per call. It scans slots 1 to 19 in order, puts the first flagged
	''' item's command in curSentString and returns. Slots 1-8 are Off setpoints ($a-$h), 9 is input
	''' types, 10 is the card filter, 11-18 are On setpoints ($A-$H) and 19 is output mode. When no
	''' slot is flagged it queues "&lt;", saves the configuration and closes the setup form, and the
	''' transparent form if it is open.
	''' </summary>
	Public Sub Do_Fast_Saving_On_Card()
		Dim nn As Byte
		
		For nn = 1 To 19
			If Fast_Saving_On_Card(nn) <> 0 Then
				Select Case nn
					Case 9
						curSentString = frmSetup.GetTC_typeString
					Case 19
						curSentString = GetOutputModeString()
					Case 10
						curSentString = GetCardFilterChar
					Case 11
						' The On channel is nn - 10, so slot 13 sends "$C", then the text of
						' txtSP_OnMax(3), then a carriage return.
						curSentString = "$A" & txtSP_OnMax(nn - 10).Text & vbCr
					Case 12
						curSentString = "$B" & txtSP_OnMax(nn - 10).Text & vbCr
					Case 13
						curSentString = "$C" & txtSP_OnMax(nn - 10).Text & vbCr
					Case 14
						curSentString = "$D" & txtSP_OnMax(nn - 10).Text & vbCr
					Case 15
						curSentString = "$E" & txtSP_OnMax(nn - 10).Text & vbCr
					Case 16
						curSentString = "$F" & txtSP_OnMax(nn - 10).Text & vbCr
					Case 17
						curSentString = "$G" & txtSP_OnMax(nn - 10).Text & vbCr
					Case 18
						curSentString = "$H" & txtSP_OnMax(nn - 10).Text & vbCr
					Case 1
						curSentString = "$a" & txtSP_OffMin(nn).Text & vbCr
					Case 2
						curSentString = "$b" & txtSP_OffMin(nn).Text & vbCr
					Case 3
						curSentString = "$c" & txtSP_OffMin(nn).Text & vbCr
					Case 4
						curSentString = "$d" & txtSP_OffMin(nn).Text & vbCr
					Case 5
						curSentString = "$e" & txtSP_OffMin(nn).Text & vbCr
					Case 6
						curSentString = "$f" & txtSP_OffMin(nn).Text & vbCr
					Case 7
						curSentString = "$g" & txtSP_OffMin(nn).Text & vbCr
					Case 8
						curSentString = "$h" & txtSP_OffMin(nn).Text & vbCr
					Case Else
						curSentString = "<"
				End Select
				Exit Sub
			End If
		Next 
		
		' Reached only when every slot is clear, so the final save comes after the last item sent.
		curSentString = "<"
		Save2CardAllSetings_Flag = False
		btnSaveConfig.Enabled = False
		
		SaveConfig()
		
		SaveConfigTime() ' save InfoFile config each time when value change
		UpDate_After_Card_Settings = True
		If Trans_FormOpened_Flag = True Then
			frmTransp.Close()
			Trans_FormOpened_Flag = False
		End If
		UserClickedOnSaveConfig = False
		frmSetup.Close()
		UpDate_After_Card_Settings = True
		Fast_SAving_On_Card_Flag = False
	End Sub
	
	''' <summary>
	''' Clears all 19 slots, then flags each item whose control differs from its back* copy and
	''' marks that control red. A change of degree unit flags slot 9 without checking each input
	''' type. The clearing loop sets FF_Flag, so Do_Fast_Saving_On_Card is called even when nothing
	''' changed and then goes straight to the final save.
	''' </summary>
	Public Sub Init_Fast_Saving_On_Card()
		Dim nn As Byte
		Dim I As Byte
		Dim FF_Flag As Boolean
		
		FF_Flag = False
		Try
			For I = 1 To 19
				Fast_Saving_On_Card(I) = 0
				FF_Flag = True
			Next 
			If cbCJTCF.Text <> backDegreeUnit Then
				Fast_Saving_On_Card(9) = 9
				FF_Flag = True
				cbCJTCF.BackColor = Color.Red
			Else
				For nn = 1 To 8
					If CBTypeTC(nn).Text <> backInputType(nn) Then
						Fast_Saving_On_Card(9) = 9
						CBTypeTC(nn).BackColor = Color.Red
						FF_Flag = True
					End If
				Next 
			End If
			For nn = 1 To 8
				If cbxOutputMode(nn).Text <> backOutputMode(nn) Then
					Fast_Saving_On_Card(19) = 19
					cbxOutputMode(nn).BackColor = Color.Red
					FF_Flag = True
				End If
			Next 
			
			If cbxCardFilter.Text <> backCardFilter Then
				Fast_Saving_On_Card(10) = 10
				cbxCardFilter.BackColor = Color.Red
				FF_Flag = True
			End If
			
			For nn = 1 To 8
				If txtSP_OnMax(nn).Text <> backSP_on(nn) Then
					Fast_Saving_On_Card(10 + nn) = 10 + nn
					txtSP_OnMax(nn).BackColor = Color.Red
					FF_Flag = True
				End If
				If txtSP_OffMin(nn).Text <> backSP_off(nn) Then
					Fast_Saving_On_Card(nn) = nn
					txtSP_OffMin(nn).BackColor = Color.Red
					FF_Flag = True
				End If
			Next 
			If FF_Flag Then
				Do_Fast_Saving_On_Card()
			End If
		Catch ex As Exception
			System.Diagnostics.Debugger.Break()
			
		End Try
	End Sub
	
	

	''' <summary>
	''' Takes the slot just sent and ignores it if it is out of range or already clear. Otherwise it
	''' clears the slot and sends the next pending item.
	''' </summary>
	Public Sub Do_Next_Fast_Saving_On_Card(ByVal curr As Byte)
		If (curr >= 1 And curr <= 19) Then
			If Fast_Saving_On_Card(curr) <> 0 Then
				Fast_Saving_On_Card(curr) = 0
				Do_Fast_Saving_On_Card()
			End If
		End If
	End Sub
	
    ''' <summary>
    ''' Hides every control except the address group, the change-address check box and the OK
    ''' button. The form then shrinks around GrAddress with a margin of one tenth of its width.
    ''' Invalid_ExitCardAddress_Flag stays True until setup is done.
    ''' </summary>
    Public Sub CreateCardAddressForm()
        Invalid_ExitCardAddress_Flag = True

        SetVisibleStatus(False)
        Dim Curent As Byte

        For Curent = 1 To 8
            CurTCfrm(Curent).mtrxSPstate.ScrollText = False
        Next

        'Need to be visible only Chack box ChangeAddress     and groupbox group box Address

        LbLMessage.Visible = False
        frmSetup.GrLibrary.Visible = False
        btnSaveConfig.Visible = False
        btnBack.Visible = False

        lbLCalibration.Visible = False
        txtCalibration.Visible = False
        btnChangeCalib.Visible = False
        lblRefVolt.Visible = False
        btnReset.Visible = False
        btnCalibration.Visible = False
        LbLErrMessage.Visible = False
        LbLNewValue.Visible = False
        chkDefault.Visible = False
        btnCancel.Visible = False
        chkChangeAddress.Visible = True
        GrAddress.Visible = True

        btnOKnewAddress.Visible = True
        btnOKnewAddress.Enabled = False

        ' E.g. a width of 300 gives Top and Left of 30, a form width of 360 and a form height of
        ' GrAddress.Height plus 120.
        GrAddress.Top = 0.1 * GrAddress.Width
        GrAddress.Left = GrAddress.Top
        Me.Width = GrAddress.Width + 2 * GrAddress.Top
        Me.Height = GrAddress.Height + 4 * GrAddress.Top

        DoAddressParameters()


        CardAddress_Form = True
        curSentString = c_aColon
        Invalid_ExitCardAddress_Flag = False


    End Sub

    Private Sub btnOKnewAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKnewAddress.Click
        Try

            cbxAddresColl.Enabled = False
            btnOKnewAddress.Enabled = False
            ' The combo and button are disabled before the "Z" command with the chosen address is
            ' queued in curSentString.
            curSentString = "Z" & cbxAddresColl.Text

        Catch ex As Exception


        End Try

    End Sub

End Class

' Drives the set-point and calibration dialog of an eight-channel card, handling its control
' events and building the command strings sent to the card. Activated starts a read of the card,
' and Timer1 polls until the data is in, then copies the shared global arrays into the per-channel
' controls and snapshots them for cancel. Edit handlers keep the save and back buttons, background
' colours and error label in step through SetSaveCFG_BackEnaStat, but stay passive while
' LoadFromLib_Flag or SetupFormOpened says the form is still being filled. The calibration screen
' reuses this form: CreateCalibrationForm and SetVisibleStatus swap which groups are shown, and
' btnCalibration's caption then decides which branch runs next.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO
Partial Public Class FrmSetPoint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counter for the error-message timer mode; Timer1_Tick compares it with 20 and resets it to 0
    ''' when it stops the timer.
    ''' </summary>
    Private a As Integer

    Public Sub CreateCalibrationForm()
        ' Keeps the command that was current so it can be restored after the calibration exchange.
        PrevSentString = curSentString
        LbLMessage.Text = "CALIBRATION" & vbCrLf & _
            " USE  A  HIGH  RESOLUTION  DVM  TO MEASURE  THE  ON  BOARD  REFERENCE  VOLTAGE  BETWEEN  'GND' && 'COM' " & _
             " ON  THE  SCREW  TERMINAL  (CONN1  OR  CONN2)"
        LbLMessage.Height = 100
        ' Places the message label directly above LbLNewValue by subtracting its new 100 px
        ' height.
        LbLMessage.Top = LbLNewValue.Top - LbLMessage.Height

        btnSaveConfig.Left = btnCalibration.Left
        frmSetup.GrLibrary.Visible = False
        btnSaveConfig.Visible = False
        ' Shrinks the form so it ends at btnCalibration's right edge plus a margin equal to
        ' GroupBox1's left offset.
        Me.Width = btnCalibration.Left + btnCalibration.Width + _
                   GroupBox1.Left
        lblRefVolt.Visible = True
        btnReset.Text = "&Reset to Factory Default Values"

        ' Index 1 skips the mnemonic ampersand: "&Calibration" gives "Calibration", while "&Save
        ' on Card && Exit" gives "Save on Car" and takes the Else branch.
        If (btnCalibration.Text.Substring(1, 11) = "Calibration") Then
            btnSaveConfig.Visible = False
            btnCalibration.Visible = True
            btnReset.Visible = True

            SetVisibleStatus(False)
            curSentString = "r" 'request calibration value
            iLenTstr = 8
            btnCalibration.Enabled = False
        Else
            btnSaveConfig.Visible = True
            btnCalibration.Enabled = False
            GrAddress.Visible = False
            SetVisibleStatus(True)
            ' Builds the write command from the edited value, e.g. text "1.2500" gives "R1.2500"
            ' followed by a carriage return.
            curSentString = "R" & txtCalibration.Text & vbCr
        End If
        btnSaveConfig.Text = "&Save on Card && Exit"
    End Sub

    ''' <summary>
    ''' FT True shows the normal set-point groups and hides the calibration controls; False does the
    ''' reverse and also sets the button caption the next CreateCalibrationForm call tests.
    ''' </summary>
    Private Sub SetVisibleStatus(ByVal FT As Boolean)
        Dim i As Short
        If FT = False Then
            btnCalibration.Text = "&Save on Card && Exit"
        Else
            btnCalibration.Text = "&Calibration"
        End If

        btnChangeCalib.Visible = Not FT
        btnChangeCalib.Enabled = Not FT
        GroupBox1.Visible = FT
        GrCommonParam.Visible = FT
        ' The group arrays are used with indexes 1 to 8, one per channel.
        For i = 1 To 8
            GBBitOutCntrl(i).Visible = FT
        Next
        LbLMessage.Visible = Not FT
        LbLNewValue.Visible = Not FT
        chkDefault.Visible = Not FT
        txtCalibration.Visible = Not FT
        txtCalibration.Enabled = FT

    End Sub

    Private Sub txtCalibration_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCalibration.TextChanged
        Dim LenTxt As Short
        Dim CalValue As Double

        ' While the default box is checked the text is fixed, so no validation runs and Toflash
        ' just applies the current FlashFlag.
        If chkDefault.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            If IsNumeric(txtCalibration.Text) Then
                LenTxt = txtCalibration.Text.Length
                FlashFlag = True
                ' Entries of one to three characters are overwritten with the fixed prefixes "1",
                ' "1." and "1.2" and keep flashing; only four or more characters are
                ' range-checked.
                Select Case LenTxt
                    Case 1
                        txtCalibration.Text = "1"
                    Case 2
                        txtCalibration.Text = "1."
                    Case 3
                        txtCalibration.Text = "1.2"
                    Case Else
                        CalValue = Convert.ToDouble(txtCalibration.Text)
                        ' An in-range value becomes the new revert point (oldText) and
                        ' OldCalibration, and stops the flashing; an out-of-range value keeps the
                        ' label flashing and the button disabled.
                        If CalValue >= c_Calib_Min And CalValue <= c_Calib_Max Then 'if OK, save in OldText
                            oldText = txtCalibration.Text
                            OldCalibration = txtCalibration.Text
                            FlashFlag = False
                        Else
                            FlashFlag = True
                        End If
                End Select
            Else
                ' A non-numeric entry is reverted to the last accepted text; FlashFlag keeps
                ' whatever value it already had.
                txtCalibration.Text = oldText
            End If
        End If
        Toflash(FlashFlag)
    End Sub

    Private Sub chkDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDefault.CheckedChanged
        FlashFlag = False
        ' CheckState is already updated when this fires, so the TextChanged raised by the next
        ' line sees Checked and skips validation.
        If chkDefault.CheckState = System.Windows.Forms.CheckState.Checked Then
            txtCalibration.Text = "1.2500"
            btnCalibration.Enabled = True
            txtCalibration.Enabled = False
        Else
            txtCalibration.Text = oldText
            txtCalibration.Enabled = True
            ' Back and calibration buttons are enabled only when the restored text differs
            ' numerically from backColibration; both strings must convert with CDbl.
            If CDbl(backColibration) = CDbl(oldText) Then
                btnBack.Enabled = False
            Else
                btnBack.Enabled = True
            End If
            btnCalibration.Enabled = btnBack.Enabled
        End If
    End Sub

    Private Sub txtCalibration_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCalibration.GotFocus
        ' Records the text on entry as the value TextChanged and LostFocus revert to.
        oldText = txtCalibration.Text
    End Sub
    ''' <summary>
    ''' The ft argument is not read; the branch uses the shared FlashFlag.
    ''' </summary>
    Private Sub Toflash(ByVal ft As Boolean)
        If FlashFlag = False Then
            LbLNewValue.ForeColor = System.Drawing.Color.Black
            btnCalibration.Enabled = True
            btnBack.Enabled = True
        Else
            btnCalibration.Enabled = False
            ' Blinks LbLNewValue white for the second half of each 1000 ms tick period and red for
            ' the first, pumping messages with DoEvents so a later TextChanged or checkbox event
            ' can clear FlashFlag and end the loop.
            Do While FlashFlag
                If (GetTickCount_Ext Mod 1000) > 500 Then
                    LbLNewValue.ForeColor = System.Drawing.Color.White
                Else
                    LbLNewValue.ForeColor = System.Drawing.Color.Red
                End If
                Application.DoEvents()
            Loop
        End If
    End Sub
    Private Sub chkDefault_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDefault.GotFocus
        oldText = txtCalibration.Text
    End Sub
    Private Sub btnChangeCalib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeCalib.Click
        txtCalibration.Enabled = True
    End Sub

    'This procedure sends variables from SetPoint form to Setup form
    Public Sub SendVarToSetupForm()
        Dim i As Byte
        For i = 1 To 8
            ' Type code "M" stands for both "mV" and "None" (GetTC_typeString writes "M" for
            ' either), so TC_TypeStr decides which one to show.
            If gCBTypeTC(i) = "M" Then
                If TC_TypeStr(i) = "None" Then
                    CBTypeTC(i).Text = "None"
                Else
                    CBTypeTC(i).Text = GetTCTypeNameFromChar(gCBTypeTC(i))
                End If
            Else
                CBTypeTC(i).Text = GetTCTypeNameFromChar(gCBTypeTC(i))
            End If
            ' Each channel's output mode and on/off set-point texts come from the matching global
            ' arrays.
            cbxOutputMode(i).Text = GetOutputModeChar2Name(gcbxOutputMode(i))
            txtSP_OffMin(i).Text = gtxtSP_OffMin(i)
            txtSP_OnMax(i).Text = gtxtSP_OnMax(i)
        Next

    End Sub

    Private Sub FrmSetPoint_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        ' When loading from a library file the card is not read and the timer is not started.
        If LoadFromLib_Flag = True Then 'Load from file
        Else

            MDIGenForm.DefInstance.ReadCardPrameters()
            ' Timer1_Tick polls ReadCardPrameters_flag and fills the controls once it becomes
            ' True.
            Timer1.Enabled = True

            SetupFormOpened = True 'avoids executing txtSP_OnMax_textChanged every time after opening the form
            MDIGenForm.DefInstance.DoDisEnableMenuSetupLib(False, Me)

            ReadCardPrameters_flag = False ' when flag is true at startup, this condition will not be satisfied in FT_DispCommunicationErr

            toolTipRdbSRManual.SetToolTip(rdbSampRManual, "Click to redefine Sampling Rate value")
            LoadFromLib_Flag = False

            SetupCard_was_changed_Flag = False
            SetSaveCFG_BackEnaStat(False)
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If LoadFromLib_Flag = True Then 'Load from file
        Else
            ' Runs once: the timer is disabled right after the controls are filled and the cancel
            ' snapshot is taken.
            If ReadCardPrameters_flag = True Then 'Filling combo and text boxes and setting color
                SendVarToSetupForm()
                Timer1.Enabled = False
                SetupFormAlreadyLoaded = True
                SaveCardSetting4CanselCase() 'Save current data 
                ChangingSettingsStart = True  'to allow changing in Save button

                SetSaveCFG_BackEnaStat(False)
                lbLCalibration.Text = txtCalibration.Text

                ' The window title's prefix picks the mode; these Substring calls need a title of
                ' at least four and five characters.
                If Me.Text.Substring(0, 4) = "View" Then
                    SetDifferenceColors4Card_MonitorSettings()
                End If
                If Me.Text.Substring(0, 5) = "Calib" Then
                    btnCalibration.Enabled = False
                End If

                ' When a save to library was requested, highlights differences, writes the library
                ' and closes the setup form, clearing both flags afterwards.
                If frmSetup.Save2Lib_Flag = True Then
                    SetDifferenceColors4Card_MonitorSettings()
                    Save2Library()
                    If Trans_FormOpened_Flag = True Then
                        frmTransp.FinalExit = False
                    End If
                    frmSetup.Close()
                    Trans_FormOpened_Flag = False
                    frmSetup.Save2Lib_Flag = False
                End If
            Else
            End If

            ' In the error-message mode each tick redraws the message every 500 ms, and
            ' ShowErrMessage's colour toggle makes it blink; any other mode polls every 100 ms.
            Select Case TimerMode
                Case cErrMessTimerMode
                    If (a < 20) Then
                        ShowErrMessage(mErrMessage, True)
                        Timer1.Interval = 500
                    Else
                        a = 0
                        Timer1.Enabled = False
                    End If
                Case Else
                    Timer1.Interval = 100
            End Select
        End If
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        btnSave2Library.Enabled = False
        ' Saves the pending command and its length before sending the unlock sequence, so they can
        ' be restored afterwards.
        PrevSentString = curSentString
        PrevLength = iLenTstr
        DoUnlock("unL_X") 'reset to factory default values
    End Sub

    ''' <summary>
    ''' Result is "N", one mode letter per channel 1 to 8, then a carriage return, e.g. all
    ''' "SP-Auto" gives "NSSSSSSSS". It also sets iLenTstr to 4 as a side effect.
    ''' </summary>
    Public Function GetOutputModeString() As String
        Dim i As Integer
        Dim SingleOutStr, tmpString As String

        tmpString = ""
        For i = 1 To 8
            SingleOutStr = GetOutputModeChar(cbxOutputMode(i).Text)
            tmpString = tmpString & SingleOutStr
        Next
        iLenTstr = 4
        tmpString = tmpString & vbCr
        GetOutputModeString = "N" & tmpString
    End Function
    ''' <summary>
    ''' Any text other than the two set-point names, including "Manual" or an empty box, maps to
    ''' "M".
    ''' </summary>
    Private Function GetOutputModeChar(ByVal sChar As String) As String
        Select Case sChar
            Case "SP-Auto"
                GetOutputModeChar = "S"
            Case "SP-Latch"
                GetOutputModeChar = "L"
            Case Else
                GetOutputModeChar = "M"
        End Select
    End Function
    ''' <summary>
    ''' Builds "M", eight type letters, the second character of the two-character unit text from
    ''' cbCJTCF, then a carriage return; e.g. "TC-K" contributes "K" (index 3), while "mV" and
    ''' "None" both contribute "M".
    ''' </summary>
    Public Function GetTC_typeString() As String
        Dim i As Short
        Dim resultstr As String = ""

        For i = 1 To 8
            If CBTypeTC(i).Text = "mV" Or CBTypeTC(i).Text = "None" Then
                resultstr = resultstr & "M"
            Else
                resultstr = resultstr & CBTypeTC(i).Text.Substring(3, 1)
            End If
        Next
        resultstr = resultstr & cbCJTCF.Text.Substring(1, 1)
        resultstr = "M" & resultstr & vbCr
        GetTC_typeString = resultstr
    End Function

    Private Function GetSP_OnMaxString(ByVal channel As Byte) As String
        Dim i As Integer
        i = channel

        ' Channel 1 to 8 maps to the letters "A" to "H", e.g. channel 3 with text "100" gives
        ' "C100" plus a carriage return.
        GetSP_OnMaxString = Chr(65 + i - 1) & txtSP_OnMax(i).Text & vbCr
    End Function
    Private Function GetSP_OffMinString(ByVal channel As Byte) As String
        Dim i As Integer
        i = channel
        ' Off/min values use lowercase "a" to "h", so the same channel number gives a different
        ' command letter than GetSP_OnMaxString.
        GetSP_OffMinString = Chr(97 + i - 1) & txtSP_OffMin(i).Text & vbCr
    End Function

    Private Sub CBTypeTCBase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBTypeTCBase.TextChanged
        Dim TextBoxIndex As Integer
        Dim sChar As String
        ' Shared handler for all channel combos; the control's Tag holds its channel number, and
        ' tags outside 1 to 8 are ignored.
        TextBoxIndex = Convert.ToInt32(sender.tag)
        NoneAndManualMode_flag = False
        If TextBoxIndex >= 1 And TextBoxIndex <= 8 Then

            sChar = sender.text
            SetSaveCFG_BackEnaStat(ChangingSettingsStart)
            ' Applies the non-None state first; the "None" case below reverses it with
            ' DoNoneCase(..., False).
            DoNoneCase(TextBoxIndex, True)
            Select Case sChar
                Case "TC-J", "TC-E", "TC-K", "TC-S", "TC-T", "TC-R"
                    ' Stores just the thermocouple letter, e.g. "TC-J" stores "J".
                    TC_TypeStr(TextBoxIndex) = sChar.Substring(3, 1)
                Case "mV"
                    CBTypeTC(TextBoxIndex).Text = "mV"
                    TC_TypeStr(TextBoxIndex) = "mV"


                Case "None"
                    CBTypeTC(TextBoxIndex).Text = "None"
                    TC_TypeStr(TextBoxIndex) = "None"
                    ' A channel with no sensor is forced to Manual output; NoneAndManualMode_flag
                    ' records that the mode was changed here rather than by the user.
                    If cbxOutputMode(TextBoxIndex).Text <> "Manual" Then
                        NoneAndManualMode_flag = True
                        cbxOutputMode(TextBoxIndex).Text = "Manual"
                    End If
                    DoNoneCase(TextBoxIndex, False)
                Case Else
                    If TC_TypeStr(TextBoxIndex) = "None" Then
                        CBTypeTC(TextBoxIndex).Text = "mV"
                    End If
                    ' Any unrecognised text is replaced by "mV", which raises TextChanged again
                    ' and records "mV" through the case above.
                    CBTypeTC(TextBoxIndex).Text = "mV"
            End Select
            If LoadFromLib_Flag Then
                Exit Sub
            End If
        Else
        End If

    End Sub

    Private Sub cbCJTCF_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCJTCF.TextChanged
        Dim sChar As String
        ' Only the exact two-character values DegC or DegF are kept; anything else, including text
        ' of another length, is reset to DegC.
        If Len(cbCJTCF.Text) = 2 Then
            sChar = cbCJTCF.Text
            Select Case sChar
                Case DegC, DegF
                Case Else
                    cbCJTCF.Text = DegC
            End Select
        Else
            cbCJTCF.Text = DegC
        End If
        SetSaveCFG_BackEnaStat(ChangingSettingsStart)
        If LoadFromLib_Flag = True Then

            Exit Sub
        End If
    End Sub

    Private Sub txtSP_OnMaxBase_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSP_OnMaxBase.LostFocus

        If LoadFromLib_Flag = True Then
            Exit Sub
        Else

        End If

    End Sub

    Private Sub txtSP_OffMinBase_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSP_OffMinBase.LostFocus
        If LoadFromLib_Flag = True Then
            Exit Sub
        Else

        End If
    End Sub

    Private Sub txtSP_OnMaxBase_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSP_OnMaxBase.GotFocus
        Dim TextBoxIndex As Integer

        TextBoxIndex = Convert.ToInt32(sender.tag)
        ' Clears this channel's on/max error flag when the user re-enters the box.
        g_SP_OnMax_Err_Flag(TextBoxIndex) = False
    End Sub

    Private Sub btnSaveConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GraphLimitsTest_SaveConfig()
        Me.Close()
    End Sub

    Private Sub TxtHiTempBase_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TxtLoTempBase_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLoTempBase.LostFocus
    End Sub
    Private Sub Lost_Focus_Test(ByVal sender As System.Object)
        ' Runs the limit check and save only while one of the main form's Setpoints or Setup menus
        ' is disabled, and skips it if the previous check had failed.
        If MDIGenForm.DefInstance.MenuSetpoints.Enabled = False Or MDIGenForm.DefInstance.MenuSetup.Enabled = False Then
            If GraphLimitsTest_Err_Flag = False Then
                PrevSender = sender
                GraphLimitsTest_SaveConfig()
                GraphLimitsTest_Err_Flag = False
            Else
                sender = PrevSender
            End If
        End If
    End Sub
    Private Sub txtChannelNameBase_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtChannelNameBase.LostFocus
        Lost_Focus_Test(sender)
    End Sub

    Private Sub ShowErrMessage(ByVal ErrMessage As String, ByVal VisStatus As Boolean)
        LbLErrMessage.Visible = VisStatus
        ' Pads the message with three spaces on each side.
        LbLErrMessage.Text = "   " & ErrMessage & "   "

        ' Alternates blue and red on every call, which is what makes repeated timer calls blink.
        If LbLErrMessage.ForeColor.ToString = System.Drawing.Color.Blue.ToString Then
            LbLErrMessage.ForeColor = System.Drawing.Color.Red
        Else
            LbLErrMessage.ForeColor = System.Drawing.Color.Blue
        End If
        btnCancel.Enabled = True
        btnBack.Enabled = True
    End Sub

    Private Sub txtSP_OffMinBase_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSP_OffMinBase.GotFocus
        Dim TextBoxIndex As Integer

        TextBoxIndex = Convert.ToInt32(sender.tag)
        ' Entering an off/min box marks the card setup as changed and clears that channel's
        ' off/min error flag.
        SetupCard_was_changed_Flag = True
        g_SP_OffMin_Err_Flag(TextBoxIndex) = False
    End Sub
    'This procedure is executed every time when setup form is loading and when is setting to default condition
    Private Sub txtSP_OnMaxBase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSP_OnMaxBase.TextChanged
        Dim TextBoxIndex As Integer

        ' Ignored until Activated sets SetupFormOpened and while a library file is loading, so
        ' filling the boxes does not count as a user edit.
        If SetupFormOpened = False Then Return

        If LoadFromLib_Flag = True Then Exit Sub
        TextBoxIndex = Convert.ToInt32(sender.tag)
        ' A white background clears any error highlight on the edited box.
        sender.BackColor = System.Drawing.Color.White

        SetSaveCFG_BackEnaStat(ChangingSettingsStart)

    End Sub

    Private Sub txtSP_OffMinBase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSP_OffMinBase.TextChanged
        Dim TextBoxIndex As Integer

        If SetupFormOpened = False Then Return
        If LoadFromLib_Flag = True Then Exit Sub
        TextBoxIndex = Convert.ToInt32(sender.tag)

        SetSaveCFG_BackEnaStat(ChangingSettingsStart)
        sender.BackColor = System.Drawing.Color.White

    End Sub

    Private Sub TxtLoTempBase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLoTempBase.TextChanged
        SetSaveCFG_BackEnaStat(ChangingSettingsStart)
        RestoreBackColor(sender)
    End Sub

    ''' <summary>
    ''' Clears an error state after an edit: white background, hidden error label, and both save
    ''' buttons enabled again.
    ''' </summary>
    Private Sub RestoreBackColor(ByVal sender As Object)
        Dim k As Integer 'TextBoxIndex
        k = Convert.ToInt32(sender.tag)
        sender.BackColor = System.Drawing.Color.White
        LbLErrMessage.Visible = False
        btnSaveConfig.Enabled = True
        btnSave2Library.Enabled = True
    End Sub

    Private Sub rdbSampRManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbSampRManual.Click
        If rdbSampRManual.Checked = True Then
            txtSamplingRate.Enabled = True
            txtSamplingRate.Visible = True
        End If
        ' Converts the seconds value to whole milliseconds with rounding, e.g. 0.25 s gives 250.
        m_SampleInterval_in_ms = CInt(1000 * GetSamplingRateInSec())
    End Sub

    Private Sub rdbSampRate0_5sec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbSampRate0_5sec.Click
        ' The fixed rates set the interval directly and lock the text box showing the matching
        ' seconds value.
        m_SampleInterval_in_ms = 500
        Show_SamplingRate_in_StatusBar()
        txtSamplingRate.Text = "0.5"
        txtSamplingRate.Enabled = False
        txtSamplingRate.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub rdbSampRateMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbSampRateMax.Click
        m_SampleInterval_in_ms = 50
        Show_SamplingRate_in_StatusBar()
        txtSamplingRate.Text = "0.05"
        txtSamplingRate.Enabled = False
        txtSamplingRate.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtSamplingRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSamplingRate.TextChanged
        If rdbSampRManual.Checked = True Then
            sender.BackColor = System.Drawing.Color.White
        End If
        LbLErrMessage.Visible = False
        btnSave2Library.Enabled = True
        SetSaveCFG_BackEnaStat(ChangingSettingsStart)
    End Sub

    Private Sub txtSamplingRate_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSamplingRate.GotFocus
        If IsNumeric(txtSamplingRate.Text) Then
            ' Keeps the last numeric value as a revert point; non-numeric text is highlighted
            ' yellow instead.
            oldSamplingRate = txtSamplingRate.Text
        Else
            sender.BackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    Public Sub btnSaveConfig_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveConfig.Click
        ' The buttons are disabled while the save runs; the early-exit paths below return without
        ' re-enabling them.
        btnSaveConfig.Enabled = False
        btnCancel.Enabled = False
        btnBack.Enabled = False

        UserHasClickedOnSaveConfig = True
        UserClickedOnSaveConfigMonitor = True
        Try
            ' The caption picks the path: the calibration/card save runs the global set-point test
            ' and writes everything to the card, otherwise the temperature limits are checked and
            ' the configuration is saved and the form closed.
            If btnSaveConfig.Text = "&Save on Card && Exit" Then
                If SetPointGlobalTest() = False Then
                    UserClickedOnSaveConfig = False
                    Exit Sub
                End If
                LastLibraryFullFileName = Me.Text
                UserClickedOnSaveConfig = True
                Save2CardAllSetings()
            Else
                If TestMinMaxTempF() = False Then
                    LbLErrMessage.Visible = True
                    UserClickedOnSaveConfig = False
                    Exit Sub
                End If
                m_SampleInterval_in_sec = CSng(txtSamplingRate.Text)
                ' The seconds text becomes the start interval in milliseconds, e.g. "0.5" gives
                ' 500.
                m_StartSampleTime_in_ms = CInt(1000 * m_SampleInterval_in_sec)
                UserClickedOnSaveConfig = True
                SaveConfig()

                SaveConfigTime()
                UserClickedOnSaveConfig = False
                UserClickedOnSaveConfigMonitor = True
                Me.Close()
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub txtCalibration_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCalibration.LostFocus
        ' Leaving the box with an out-of-range value restores the text saved on entry; the text
        ' must convert with CDbl.
        If CDbl(txtCalibration.Text) < c_Calib_Min Or CDbl(txtCalibration.Text) > c_Calib_Max Then
            txtCalibration.Text = oldText
        End If
    End Sub

    Private Sub FrmSetPoint_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Move
        Dim aa As Integer
        aa = MDIGenForm.DefInstance.GrOutputs.Top + MDIGenForm.DefInstance.GrOutputs.Height
        ' Keeps the dialog below the main form's outputs group, allowing up to 10 px of overlap
        ' before snapping; e.g. with the group ending at 300, Top 295 stays and Top 280 becomes
        ' 300.
        If Me.Top < aa - 10 Then Me.Top = aa
    End Sub

    ''' <summary>
    ''' Prepares the pending outputs for the card: per-channel mode letters plus a closing carriage
    ''' return, lettered on/max and off/min commands in the same format as the Get...String helpers,
    ''' and the type string as the current command.
    ''' </summary>
    Private Sub SendData2USBPort()
        Dim i As Integer

        btnSave2Library.Enabled = False
        Save2Library_Flag = True
        PrevSentString = curSentString
        NewSPOutputModeString = ""

        For i = 1 To 8
            NewSPOutputModeString = NewSPOutputModeString & GetOutputModeChar(cbxOutputMode(i).Text)

            NewSP_OnMaxValue(i) = Chr(65 + i - 1) & txtSP_OnMax(i).Text & vbCr
            NewSP_OffMinValue(i) = Chr(97 + i - 1) & txtSP_OffMin(i).Text & vbCr
        Next
        curSentString = GetTC_typeString()
        iLenTstr = 4
        NewSPOutputModeString = NewSPOutputModeString & vbCr

    End Sub

End Class

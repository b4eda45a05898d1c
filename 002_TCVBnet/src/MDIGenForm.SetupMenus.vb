' Setup-menu handlers and layout helpers for the main window. Each setup command checks
' m_StartStopFlag, then runs BeforeSetup, which builds a fresh FrmSetPoint into frmSetup and shows
' it. A Create… routine then hides or resizes that form's controls for one task, and AfterSetup
' restacks the buttons and calls DoDisEnableMenuSetupLib(False, …). The library path does the same
' through frmSetupLib with BeforeSetupLib and AfterSetupLib. SelectFileName keeps LastPath and
' AutoFileName, which exit handling later reads to name the log file, and records the chosen
' folder in LastPath.txt.
Option Strict Off
Option Explicit On

Imports NineRays

Partial Public Class MDIGenForm
    Inherits System.Windows.Forms.Form

    ' File for measuring results
    ' Temperature Units:   C  or  F

    Private Sub CreateSetpointForm()
        ' Hides the input-limit and sampling controls, leaving the per-channel set-point columns
        ' on a narrowed form.
        frmSetup.LbLInputLimits.Visible = False
        frmSetup.LbLMinTemp.Visible = False
        frmSetup.LbLMaxTemp.Visible = False
        frmSetup.GrSamplingRate.Visible = False
        frmSetup.btnReset.Visible = False
        frmSetup.btnCancel.Visible = True

        Dim mI As Integer
        For mI = 1 To 8
            frmSetup.TxtHiTemp(mI).Visible = False
            frmSetup.TxtLoTemp(mI).Visible = False
            frmSetup.txtChannelName(mI).ReadOnly = True
            ' Each channel's output group ends where its hidden low-temperature box began, so the
            ' hidden column takes no space.
            frmSetup.GBBitOutCntrl(mI).Width = frmSetup.TxtLoTemp(mI).Left
        Next mI

        ' Widths are fixed from left to right: the filter group sets the common-parameter group,
        ' and channel 1's output group sets GroupBox1.
        frmSetup.GrFilters.Width = 1.05 * (frmSetup.cbxFilter.Left + frmSetup.cbxFilter.Width)
        frmSetup.cbxFilter.Enabled = False

        frmSetup.GrCommonParam.Width = 1.02 * (frmSetup.GrFilters.Left + frmSetup.GrFilters.Width)
        frmSetup.GroupBox1.Width = frmSetup.GBBitOutCntrl(1).Width
        frmSetup.Width = 1.3 * frmSetup.GBBitOutCntrl(1).Width

        ' Moves the save button to the right edge of channel 8's output group, level with
        ' GroupBox1 and slightly shorter.
        frmSetup.btnSaveConfig.Left = 1.0 * (frmSetup.GBBitOutCntrl(8).Left + frmSetup.GBBitOutCntrl(8).Width)
        frmSetup.btnSaveConfig.Top = 1.08 * frmSetup.GroupBox1.Top
        frmSetup.btnSaveConfig.Height = 0.88 * frmSetup.GroupBox1.Height

        ' Replaces the 1.3× width set above, so the form ends past the save button with a right
        ' margin equal to GroupBox1's left margin.
        frmSetup.Width = frmSetup.btnSaveConfig.Left + frmSetup.btnSaveConfig.Width + frmSetup.GroupBox1.Left

        ' A single "&" marks the access key (Alt+S), and "&&" shows a literal ampersand.
        frmSetup.btnSaveConfig.Text = "&Save on Card && Exit"
    End Sub

    ''' <summary>
    ''' Takes the opposite approach to CreateSetpointForm: shows the input-limit and sampling
    ''' controls and hides the set-point, output-mode and type columns.
    ''' </summary>
    Private Sub CreateInputSettings()
        frmSetup.LbLInputLimits.Visible = True
        frmSetup.LbLMinTemp.Visible = True
        frmSetup.LbLMaxTemp.Visible = True
        frmSetup.GrSamplingRate.Visible = True

        frmSetup.LbLSetPoints.Visible = False
        frmSetup.LbLOutputMode.Visible = False
        frmSetup.LbLType.Visible = False
        frmSetup.LbLSP_OffH.Visible = False
        frmSetup.lblSP_OnH.Visible = False
        frmSetup.btnReset.Visible = False
        frmSetup.GrLibrary.Visible = False
        frmSetup.LbLOutputMode.Visible = False
        frmSetup.cbCJTCF.Enabled = False
        frmSetup.cbxCardFilter.Enabled = False

        Dim mI As Integer
        For mI = 1 To 8
            frmSetup.txtSP_OffMin(mI).Visible = False
            frmSetup.txtSP_OnMax(mI).Visible = False
            frmSetup.cbxOutputMode(mI).Visible = False
            frmSetup.CBTypeTC(mI).Visible = False
            ' The name boxes widen to 92% of the space left of the low-temperature column; the
            ' header label below takes channel 1's width to stay aligned.
            frmSetup.txtChannelName(mI).Width = 0.92 * frmSetup.TxtLoTemp(mI).Left
        Next mI
        frmSetup.lblChannelNameH.Width = frmSetup.txtChannelName(1).Width
        UserClickedOnSaveConfigMonitor = False
    End Sub

    Private Sub MenuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The True/False result only tells whether a new file was chosen; nothing else follows
        ' here.
        If SelectFileName() = False Then Exit Sub
    End Sub

    ''' <summary>
    ''' Shows a save dialog for the readings file. On OK it splits the choice into LastPath (folder
    ''' with trailing backslash) and AutoFileName, saves the folder to LastPath.txt, sets
    ''' NewFileDefined and returns True. On cancel it restores both values and returns False.
    ''' </summary>
    Private Function SelectFileName() As Boolean
        Dim tbFileName As New SaveFileDialog 'Declare a new instance of the SaveFileDialogbox.
        Dim autofilename_Renamed, CurrentDirectoryName As String
        Dim LastPathPrevious As String
        ' Keeps the previous name and folder so a cancelled dialog can put them back.
        autofilename_Renamed = AutoFileName
        CurrentDirectoryName = System.IO.Directory.GetCurrentDirectory
        LastPathPrevious = LastPath
        ' The dialog always opens in a "TCIC_Readings" folder under the working directory, and
        ' that folder is created if it does not exist.
        LastPath = CurrentDirectoryName & "\TCIC_Readings"
        If System.IO.Directory.Exists(LastPath) = False Then
            System.IO.Directory.CreateDirectory(LastPath)
        End If
        ' The FileDialogbox properties.
        Try
            tbFileName.InitialDirectory = LastPath
            tbFileName.RestoreDirectory = True
            tbFileName.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
            ' Index 2 selects the second filter pair, "All files".
            tbFileName.FilterIndex = 2
            AutoFileName = "TcicData_25Cct2005_222324"
            ' The suggested name is built from GetAutoDateTimeMame, giving
            ' "TCIC_data_<stamp>.txt".
            AutoFileName = "TCIC_data_" & GetAutoDateTimeMame() & ".txt"


            Dim len_autoName As Integer

            len_autoName = AutoFileName.Length
            tbFileName.FileName = AutoFileName

            tbFileName.Title = "Select File Name to save the readings"
            'Now actually get the file.
            If tbFileName.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LastPath = tbFileName.FileName
                'Save last used file path
                Dim mFbIndx, Last_FileNum As Integer
                Dim mFileName As String
                ' Example: "C:\data\run.txt" gives index 7, so AutoFileName is "run.txt" and
                ' LastPath is "C:\data\". With no backslash, the index is -1, the whole string
                ' becomes the name and LastPath is empty.
                mFbIndx = LastPath.LastIndexOf("\")
                Try
                    AutoFileName = LastPath.Substring(mFbIndx + 1)
                    LastPath = LastPath.Substring(0, mFbIndx + 1)
                Catch ex As Exception
                    Me.Text = "Error in SelectFileName"
                    Return False
                End Try
                mFileName = System.IO.Directory.GetCurrentDirectory & "\LastPath.txt"
                Last_FileNum = FreeFile()
                ' OpenMode.Output replaces the file, so it only ever holds the latest folder.
                FileOpen(Last_FileNum, mFileName, OpenMode.Output)
                PrintLine(Last_FileNum, LastPath)
                FileClose(Last_FileNum)
                NewFileDefined = True
                Return True
            Else
                ' Commas are removed from the restored folder string.
                LastPath = LastPathPrevious.Replace(",", "")
                AutoFileName = autofilename_Renamed
                Return False
            End If
        Catch ex As Exception
            ' Reached if something in the dialog step throws; after the break the function falls
            ' through and returns False, the default Boolean value.
            Debugger.Break()
        End Try
    End Function

    Private Sub MenuInputSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuInputSettings.Click
        ' m_StartStopFlag False means the card is not reachable, so no setup form is opened.
        If m_StartStopFlag = False Then
            MessageBox.Show("Unable to communicate with TCIC." & vbCrLf & "Possibly card in use by another application or none is connected.")
        Else
            ' Order matters: BeforeSetup creates a new frmSetup, CreateInputSettings changes that
            ' instance, and AfterSetup then restacks buttons on the final layout.
            BeforeSetup(MenuInputSettings)
            CreateInputSettings()
            AfterSetup()
        End If
    End Sub

    Private Sub MenuAllSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAllSettings.Click '  MENU SETUP>>  SETPOINT
        If m_StartStopFlag = False Then
            MessageBox.Show("Unable to communicate with TCIC." & vbCrLf & "Possibly card in use by another application or none is connected.")
            Exit Sub
        End If

        ' The graph position is saved here because BeforeSetup skips that step when the sender is
        ' MenuAllSettings.
        RememberGraphLocattion()

        BeforeSetup(MenuAllSettings)
        CreateAllSetpointForm(frmSetup)
        ' Its card settings are saved on the card, as the Setpoints form's are; the button text
        ' selects that path in btnSaveConfig_Click_1.
        frmSetup.btnSaveConfig.Text = "&Save on Card && Exit"

        AfterSetup()
        ' After the form is built it is fitted to the screen, and the graph is put back where it
        ' was saved.
        SetParam4ScreenResolusion()
        RestoreGraphLocattion()
    End Sub

    Public Sub MenuCalibration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuCalibration.Click  ' MENU SETUP>>  CALIBRATION
        If m_StartStopFlag = False Then
            MessageBox.Show("Unable to communicate with TCIC." & vbCrLf & "Possibly card in use by another application or none is connected.")
            Exit Sub
        End If


        BeforeSetup(MenuCalibration)
        frmSetup.CreateCalibrationForm()
        AfterSetup()

        ' These run after AfterSetup, so calibration mode ends with no save button and its own
        ' calibration button disabled.
        frmSetup.btnSaveConfig.Visible = False
        frmSetup.btnCalibration.Enabled = False
    End Sub

    ''' <summary>
    ''' Asks the user to confirm exit and returns True on Yes. Before that it stops active logging,
    ''' and if the Setup menu is disabled it restores card settings, closes the setup form and
    ''' raises UserLeftsApplifSetupInvalid_Flag.
    ''' </summary>
    Private Function WarningBeforeExit() As Boolean
        Dim obj As System.Windows.Forms.DialogResult
        obj = MessageBox.Show("Are you sure you want to Exit from TCIC-MONITOR?", "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        If obj = Windows.Forms.DialogResult.Yes Then
            Activate_ScrollText(False)
            sbpMessage.Text = "Please wait for some seconds..."
            ' VB treats a Nothing string as equal to "", so this test passes only when a file name
            ' has been set.
            If AutoFileName <> Nothing Then
                If LastPath & AutoFileName <> "" Then
                    ' Logging counts as active when the start/stop button shows the stop caption;
                    ' only then is the user told the file path and logging stopped.
                    If btnStartSave2file.Text = cStopSave2file Then
                        MessageBox.Show("Take into consideration! " & vbCr & " Last data produced by TCIC-MONITOR now are saved in the file: " & vbCr & LastPath & AutoFileName, "Notification!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        StopSave2File()
                    End If
                End If
            End If

            If MenuSetup.Enabled = False Then
                frmSetup.RestoreCardSettingInCanselCase()
                frmSetup.Close()
                UserLeftsApplifSetupInvalid_Flag = True
            End If
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub MenuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuExit.Click
        ' Logging and the card settings are dealt with inside WarningBeforeExit; then the card is
        ' deselected and the program ends, as when the window is closed.
        If WarningBeforeExit() Then
            MDIGenForm_Closed(Me, EventArgs.Empty)
        End If
    End Sub


    ''' <summary>
    ''' Sets each of the 8 output switches from one character of SPOutputModeString: "S" disables
    ''' it, "M" enables it, and any other character defers to the same position in CurOutputString,
    ''' where "1" enables. Example: mode "SMLLLLLL" with CurOutputString "00100000" enables switches
    ''' 2 and 3 only. Both strings need at least 8 characters, or Substring throws. Nothing changes
    ''' while the Setup menu is disabled.
    ''' </summary>
    Public Sub SetEnableStatus4OutButtons(ByVal SPOutputModeString As String)
        If MenuSetup.Enabled = False Then Exit Sub
        Dim SL_Channel_Type As String


        Dim mCurIndex As Byte
        For mCurIndex = 1 To 8
            SL_Channel_Type = SPOutputModeString.Substring(mCurIndex - 1, 1)
            Dim CurOutputMode As String
            Select Case SL_Channel_Type
                Case "S"
                    swtOutput(mCurIndex).Enabled = False
                Case "M"
                    swtOutput(mCurIndex).Enabled = True
                Case Else  ' SL type channel
                    CurOutputMode = CurOutputString.Substring(mCurIndex - 1, 1)
                    If CurOutputMode = "1" Then
                        swtOutput(mCurIndex).Enabled = True
                    Else
                        swtOutput(mCurIndex).Enabled = False
                    End If
            End Select
        Next mCurIndex
    End Sub

    ''' <summary>
    ''' Splits the mode string around a 1-based output position and drops that character. Example:
    ''' "ABCDEFGH" at position 3 gives left "AB" and right "DEFGH". Which branch runs depends on the
    ''' ClickOutputNumber field, while the cut points come from the mClickOutputNumber parameter.
    ''' Outside 1–8, the ByRef parts are left unchanged.
    ''' </summary>
    Private Sub GetLeftRight(ByVal mClickOutputNumber As Byte, ByVal mNewSP_SL_OutputModeString As String, ByRef mLeftPart As String, ByRef mRightPart As String)
        If ClickOutputNumber > 1 And ClickOutputNumber < 8 Then
            mRightPart = mNewSP_SL_OutputModeString.Substring(mClickOutputNumber)
            mLeftPart = mNewSP_SL_OutputModeString.Substring(0, mClickOutputNumber - 1)
        Else
            If ClickOutputNumber = 1 Then
                mRightPart = mNewSP_SL_OutputModeString.Substring(mClickOutputNumber)
                mLeftPart = ""
            Else
                If mClickOutputNumber = 8 Then
                    mRightPart = ""
                    mLeftPart = mNewSP_SL_OutputModeString.Substring(0, mClickOutputNumber - 1)
                Else
                End If
            End If
        End If
    End Sub

    Private Function SetDefaultParameters() As Boolean
        Dim obj As System.Windows.Forms.DialogResult

        ' Button2 (No) is the default, so pressing Enter does not reset the card.
        obj = MessageBox.Show("Take into consideration! " & vbCr & " After reset the settings for each channel will be: " & vbCr & "Input Type: 'mV',  " & vbCr & "Temperature Unit: '" & C_unit & "',  " & vbCr & "Output mode: 'Manual', " & vbCr & "ON setpoint: '0.0', " & vbCr & "OFF setpoint: '0.0', " & vbCr & "Reference Voltage: 1.25000 V" & vbCr & "Card Filter: Std" & vbCr & vbCr & "Please note:" & vbCr & "It is recommended first to save the parameters in library,        " & vbCr & "in order to enable future reference." & vbCr & vbCr & "Are you sure you want to reset this TCIC-CARD?", "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
        ' VB's vbYes and DialogResult.Yes share the value 6, so this compares correctly with
        ' Option Strict Off.
        If obj = vbYes Then
            ' curSentString holds "X" when a reset is confirmed. On refusal it holds "<" and the
            ' library-save and change-calibration buttons are enabled again.
            curSentString = "X"
            Return True
        Else
            frmSetup.btnSave2Library.Enabled = True
            frmSetup.btnChangeCalib.Enabled = True
            curSentString = "<"
            Return False
        End If
    End Function

    ''' <summary>
    ''' Sets every channel display to mV input to match a reset card. mConfig becomes eight "M"
    ''' characters, one per channel, followed by "C".
    ''' </summary>
    Private Sub SetDefaultParametersForTCform()
        Dim ci As Byte
        For ci = 1 To 8
            CurTCfrm(ci).LbLGradCF.Text = "mV"
            CurTCfrm(ci).lblDviceType.Text = "Input Type: mV"
            CurTCfrm(ci).mtrxSPstate.Text = "Input Type: mV"
            TCtotal_TypeStr(ci) = "Input Type: mV"
            TC_TypeStr(ci) = "mV"
            CurTCfrm(ci).MtrTemp.Text = "mV"
            CurTCfrm(ci).mtrxSPstate.ScrollText = True
        Next ci
        mConfig = "MMMMMMMMC"
    End Sub


    Private Sub BeforeSetup(ByRef sender As Object)
        ' MenuAllSettings_Click saves the graph position itself before calling here, so every
        ' other sender saves it at this point.
        If sender Is MenuAllSettings Then
        Else
            RememberGraphLocattion()
        End If

        Dim CopiesList_Renamed As Integer
        ' The sample interval is saved and restored around creating the form, so any value the new
        ' FrmSetPoint writes to it is undone. The status bar then shows the restored rate.
        CopiesList_Renamed = m_SampleInterval_in_ms
        frmSetup = New FrmSetPoint
        frmSetup.Text = sender.Text
        ' Removes access-key markers from the menu caption, so "&Input Settings" becomes "Input
        ' Settings".
        frmSetup.Text = frmSetup.Text.Replace("&", "")
        m_SampleInterval_in_ms = CopiesList_Renamed
        Show_SamplingRate_in_StatusBar()

        frmSetup.btnBack.Left = frmSetup.btnSaveConfig.Left
        ' Stacks Back and Cancel under the save button with a gap of one tenth of a button height.
        ' Example: save at top 400, height 40 gives Back at 444 and, with the same height, Cancel
        ' at 488.
        frmSetup.btnBack.Top = frmSetup.btnSaveConfig.Top + 1.1 * frmSetup.btnSaveConfig.Height
        frmSetup.btnCancel.Left = frmSetup.btnSaveConfig.Left
        frmSetup.btnCancel.Top = frmSetup.btnBack.Top + 1.1 * frmSetup.btnBack.Height

        frmSetup.Show()
    End Sub
    ''' <summary>
    ''' Matches BeforeSetup but builds frmSetupLib, so a library form and the setup form can exist
    ''' separately.
    ''' </summary>
    Private Sub BeforeSetupLib(ByRef sender As Object)
        If sender Is MenuAllSettings Then
        Else
            RememberGraphLocattion()
        End If

        Dim CopiesList_Renamed As Integer
        CopiesList_Renamed = m_SampleInterval_in_ms
        frmSetupLib = New FrmSetPoint
        frmSetupLib.Text = sender.Text
        frmSetupLib.Text = frmSetupLib.Text.Replace("&", "")
        m_SampleInterval_in_ms = CopiesList_Renamed
        Show_SamplingRate_in_StatusBar()

        frmSetupLib.btnBack.Left = frmSetupLib.btnSaveConfig.Left
        frmSetupLib.btnBack.Top = frmSetupLib.btnSaveConfig.Top + 1.1 * frmSetupLib.btnSaveConfig.Height
        frmSetupLib.btnCancel.Left = frmSetupLib.btnSaveConfig.Left
        frmSetupLib.btnCancel.Top = frmSetupLib.btnBack.Top + 1.1 * frmSetupLib.btnBack.Height
        Try
            frmSetupLib.Show()
        Catch ex As Exception
            Debugger.Break()
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the button stacking, because the Create… routine run in between may have moved or
    ''' resized the save button.
    ''' </summary>
    Private Sub AfterSetupLib()

        frmSetupLib.btnBack.Left = frmSetupLib.btnSaveConfig.Left
        frmSetupLib.btnBack.Top = frmSetupLib.btnSaveConfig.Top + 1.1 * frmSetupLib.btnSaveConfig.Height
        frmSetupLib.btnCancel.Left = frmSetupLib.btnSaveConfig.Left
        frmSetupLib.btnCancel.Top = frmSetupLib.btnBack.Top + 1.1 * frmSetupLib.btnBack.Height
        frmSetupLib.SetCardFilter_Text()
        DoDisEnableMenuSetupLib(False, frmSetupLib)
    End Sub

    ''' <summary>
    ''' Restacks Back and Cancel under the save button as CreateSetpointForm leaves it, fills the
    ''' card-filter text, and calls DoDisEnableMenuSetupLib(False, frmSetup) for the open form.
    ''' </summary>
    Private Sub AfterSetup()

        frmSetup.btnBack.Left = frmSetup.btnSaveConfig.Left
        frmSetup.btnBack.Top = frmSetup.btnSaveConfig.Top + 1.1 * frmSetup.btnSaveConfig.Height
        frmSetup.btnCancel.Left = frmSetup.btnSaveConfig.Left
        frmSetup.btnCancel.Top = frmSetup.btnBack.Top + 1.1 * frmSetup.btnBack.Height
        frmSetup.SetCardFilter_Text()
        DoDisEnableMenuSetupLib(False, frmSetup)
    End Sub

    ''' <summary>
    ''' Keeps a form from overlapping the outputs group by making its top no higher than GrOutputs'
    ''' bottom edge on the default instance. Example: GrOutputs at top 50, height 120 gives a
    ''' minimum top of 170.
    ''' </summary>
    Public Sub DoTopLimit(ByRef MyForm As Form)
        Dim VBottom As Integer
        VBottom = MDIGenForm.DefInstance.GrOutputs.Top + MDIGenForm.DefInstance.GrOutputs.Height
        If MyForm.Top < VBottom Then
            MyForm.Top = VBottom
        End If
    End Sub

    ''' <summary>
    ''' Builds frmSetupLib hidden and disables the menu while it loads settings from a library file.
    ''' On success the form is shown under the outputs group at the left edge, with a save-settings
    ''' button. On failure it closes and the Library and Setup menus are enabled again.
    ''' </summary>
    Private Sub MenuLoadLib__Click_Old()
        MenuLoadLib.Enabled = False
        MDIGenForm.DefInstance.ShowInTaskbar = False
        Try
            BeforeSetupLib(MenuAllSettings)  ' Create Current settings
        Catch ex As Exception
            Debugger.Break()
        End Try

        ' The form stays hidden while it is rebuilt and while the library file is read, and it is
        ' shown only on success.
        frmSetupLib.Hide()
        MDIGenForm.DefInstance.ShowInTaskbar = False
        CreateAllSetpointForm(frmSetupLib)
        AfterSetupLib()
        frmSetupLib.LoadFromLib_Flag = True       ' Loading from Library
        frmSetupLib.Timer1.Enabled = False
        frmSetupLib.Text = "Current Setttings"
        If LastLibraryFileName <> "" Then frmSetupLib.Text = LastLibraryFileName
        frmSetupLib.btnCalibration.Visible = False
        frmSetupLib.btnReset.Visible = False
        If frmSetupLib.LoadFromLibrary_Click Then
            frmSetupLib.Show()
            frmSetupLib.cbxFilter.Text = gsFilterLevel
            frmSetupLib.GrCalibration.Visible = False
            frmSetupLib.Top = GrOutputs.Top + GrOutputs.Height
            frmSetupLib.Left = 0
            frmSetupLib.Width = frmSetupLib.GrLibrary.Left + frmSetupLib.GrLegend.Width + frmSetup.GroupBox1.Left
            frmSetupLib.SetDifferenceColors4Card_MonitorSettings()
            frmSetupLib.LoadFromLib_Flag = True       ' Loading from Library
            frmSetupLib.btnSaveConfig.Text = "Save &Settings && Exit"
            frmSetupLib.btnSaveConfig.Visible = True
            frmSetupLib.btnSaveConfig.Enabled = True
        Else
            Trans_FormOpened_Flag = False
            frmSetupLib.Close()
            MenuLibrary.Enabled = True
            MenuSetup.Enabled = True
        End If
        ' curSentString ends up as "<", since the ">" set just before is overwritten at once.
        curSentString = ">"
        curSentString = "<"
        frmSetupLib.Timer1.Enabled() = False
    End Sub

    Private Sub MenuLoadLib__Click_New()
        ' Library loading is done entirely by CreateAllSetpointFormLib.
        CreateAllSetpointFormLib()
    End Sub

End Class

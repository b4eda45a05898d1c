' Loads, backs up, restores and deletes the eight-channel setpoint settings that this form edits,
' and marks which settings are stored on the card and which on the monitor. A library load first
' copies the form's controls into the back variables, then reads the file into the controls, the
' module-level variables and their "Ch" copies. It then puts the module-level variables back from
' the backup. Cancel and Back restore the controls from the same backup. Closing the form closes
' the see-through overlay and gives control back to the main window.
Option Strict Off
Option Explicit On 

Imports System.Windows.Forms.Form
Imports System.IO
Imports System.IO.Directory
Imports System.IO.FileStream
Imports System.Threading.Thread

Partial Public Class FrmSetPoint
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns True only when the file was read to its end. Every False path first calls
    ''' RestoreMemuLoadLibStartSave, so the main window's menus come back however the load ends.
    ''' </summary>
    Public Function LoadFromLibrary() As Boolean

        Const iNumberOfChannels As Short = 8
        Dim FileNum, itemp As Integer
        Dim j As Integer
        Dim strTemp As String
        Dim dDeafultRate, sline As String

        ' While this flag is set, SetSaveCFG_BackEnaStat leaves the four buttons alone and
        ' Save2CardAllSetings takes its library branch.
        LoadFromLib_Flag = True

        Dim curdir As String = GetCurrentDirectory()
        OpenFileDialog1.InitialDirectory = curdir & "\TCIC_Lib\"

        ' Kept apart from the dialog so it can be removed from the chosen path later, leaving only
        ' the file name.
        Dim strINIDirectory As String = curdir & "\TCIC_Lib\"

        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.Title = "Select TCIC Library File"


        Dim strFileName As String
        ' On Cancel nothing has been backed up or changed yet, so only the main window's menus and
        ' tooltips need restoring.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            strFileName = OpenFileDialog1.FileName
        Else
            MDIGenForm.DefInstance.RestoreMemuLoadLibStartSave()

            MDIGenForm.DefInstance.SetMDIToolTips()
            Return False
        End If
        Dim test As String

        Try
            ' The backup must be taken before any value is read, because the read writes straight
            ' into the controls and into the module-level variables.
            If File.Exists(strFileName) Then


                ' The current controls are backed up before the file is read, so a failed or
                ' rejected load can be rolled back. The card's types, modes and setpoints are put
                ' in them first, as this form is not filled from the card.
                SendVarToSetupForm()
                SaveCardSetting4CanselCase()

                ' FreeFile gives an unused file number. Every exit after FileOpen has to close it,
                ' either directly, through Is_numeric_test, or in the Catch block.
                FileNum = FreeFile()
                FileOpen(FileNum, strFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Default)

                ' Than everythig is normal and file exists
                test = LineInput(FileNum)
                ' StrComp returns 0 only on an exact match, so any first line other than "TCIC-Lib
                ' File" counts as true here and rejects the file.
                If StrComp(test, "TCIC-Lib File") Then
                    'File is not valid TCIC-lib File
                    DeleteInvalidStructureFile(FileNum, strFileName)
                    RestoreCardSettingForInvalidStructure()

                    MDIGenForm.DefInstance.RestoreMemuLoadLibStartSave()
                    Return False
                End If

                ' Each setting is stored as a label followed by a value, so the label is read into
                ' strTemp and thrown away.
                Input(FileNum, strTemp)
                Input(FileNum, m_SampleInterval_in_sec)


                Me.txtSamplingRate.Text = m_SampleInterval_in_sec
                m_SampleInterval_in_secCh = m_SampleInterval_in_sec
                ' Seconds become milliseconds, so 0.5 in the file gives 500.
                m_SampleInterval_in_ms = 1000 * m_SampleInterval_in_sec


                Show_SamplingRate_in_StatusBar()

                SetRadioButtonSamplingRate2()

                Input(FileNum, strTemp)
                Input(FileNum, gsFilterLevel)
                ' Any filter level that is not a number, blank included, becomes "Off".
                If Not IsNumeric(gsFilterLevel) Then gsFilterLevel = "Off"
                Me.cbxFilter.Text = gsFilterLevel

                gsFilterLevelCh = gsFilterLevel
                ' The library's filter level is kept here, because the restore at the end
                ' overwrites gsFilterLevel with the backup value.
                dDeafultRate = gsFilterLevel

                Input(FileNum, strTemp)
                Input(FileNum, gsCardFilterLib)
                ' Only a value exactly equal to cHigh is kept. Anything else falls back to cStd.
                If StrComp(gsCardFilterLib, cHigh) Then gsCardFilterLib = cStd

                Me.cbxCardFilter.Text = gsCardFilterLib
                gsCardFilterCh = gsCardFilterLib


                Input(FileNum, strTemp)
                Input(FileNum, strColdJuncTempCF)
                Me.cbCJTCF.Text = strColdJuncTempCF

                strColdJuncTempCFCh = strColdJuncTempCF

                ' Each of the eight channel records holds, in order: index, name, type, output
                ' mode, on setpoint, off setpoint, low limit and high limit. A short record shifts
                ' every later read.
                For j = 1 To iNumberOfChannels

                    ' The stored channel index is read only to move past it. The loop counter
                    ' decides which channel gets the values.
                    Input(FileNum, itemp)
                    Input(FileNum, ChanName(j))

                    Me.txtChannelName(j).Text = ChanName(j)

                    ChanNameCh(j) = ChanName(j)

                    Input(FileNum, TC_TypeStr(j))

                    TC_TypeStrCh(j) = TC_TypeStr(j)

                    CBTypeTC(j).Text = TC_TypeStr(j)

                    ' A "None" channel keeps its name and type boxes, but its mode, setpoint and
                    ' limit boxes are hidden.
                    If StrComp(TC_TypeStr(j), "None") = 0 Then
                        CBTypeTC(j).Text = "None"


                        DoNoneCase(j, False)

                    End If


                    ' The file stores the mode as a character and the box shows its name. The "Ch"
                    ' copy takes the name, because Setup_is_Changed compares it with the box text.
                    Input(FileNum, gstrOutputMode(j))
                    Me.cbxOutputMode(j).Text = GetOutputModeChar2Name(gstrOutputMode(j))
                    gstrOutputModeCh(j) = Me.cbxOutputMode(j).Text


                    Input(FileNum, gtxtSP_On(j))
                    ' Only the on setpoint is checked for being a number. On failure
                    ' Is_numeric_test has already closed the file, so this path only rolls back
                    ' and returns.
                    If Not Is_numeric_test(FileNum, gtxtSP_On(j)) Then
                        RestoreCardSettingForInvalidStructure()


                        MDIGenForm.DefInstance.RestoreMemuLoadLibStartSave()
                        Return False

                    End If

                    Me.txtSP_OnMax(j).Text = gtxtSP_On(j)
                    gtxtSP_OnCh(j) = gtxtSP_On(j)

                    Input(FileNum, gtxtSP_Off(j))
                    Me.txtSP_OffMin(j).Text = gtxtSP_Off(j)
                    gtxtSP_OffCh(j) = gtxtSP_Off(j)

                    Input(FileNum, MinTemp(j))
                    Me.TxtLoTemp(j).Text = MinTemp(j)
                    MinTempCh(j) = MinTemp(j)


                    Input(FileNum, MaxTemp(j))
                    Me.TxtHiTemp(j).Text = MaxTemp(j)

                    MaxTempCh(j) = MaxTemp(j)

                Next j

                Input(FileNum, sline)
                Me.txtCalibration.Text = sline

                ' The last value is read and not used.
                Input(FileNum, sline)   '17/04/2008

                FileClose(FileNum)
            End If

            ' Replace removes the library directory prefix, so a file picked inside TCIC_Lib
            ' leaves just its name.
            curSaveLibFile = strFileName.Replace(strINIDirectory, "") 'shows only file name

            Me.Text = "TCIC Library File: " & Get_ShortFileName(curSaveLibFile)
            ' The previous library name is kept before the new short name replaces it.
            LastLibraryFileNamePrev = LastLibraryFileName
            LastLibraryFileName = Get_ShortFileName(curSaveLibFile)

            ' In a button caption "&&" shows a single "&", while "&S" makes S the access key.
            btnSaveConfig.Text = "&Save on Card && Exit"


            ' This writes the backup back into the module-level variables, not into the controls.
            ' The controls still show the library values.
            RestoreCardSettingForInvalidStructure()

            ' The menus stay disabled while the loaded settings are shown, so their save runs the
            ' setup form's branch in GetTemperature, which ends by closing the overlay and this form.

            ' The restore above set gsFilterLevel to the backup filter and the unit box to the backup
            ' unit. This puts the library's filter level and unit back.
            gsFilterLevel = dDeafultRate
            Me.cbCJTCF.Text = strColdJuncTempCF


            Return True
        Catch ex As Exception
            'File is not valid TCIC-lib File
            Const cLoadError As String = "Error during reading TCIC-Library file "

            Dim Msg As String
            Dim Response As DialogResult
            Msg = Err.Description.ToString() & " " & Err.Number.ToString
            ' Error 62 closes the file and asks the user whether to delete it. All other errors go
            ' to DeleteInvalidStructureFile and also close this form.
            Select Case Err.Number
                Case 62 'InputFile reading error -> invalid data type in file

                    FileClose(FileNum)
                    Msg = "Invalid Library File Structure! " & vbCr & strFileName & vbCr & "Do you want to delete this file?"
                    curSaveLibFile = strFileName.Replace(strINIDirectory, "") 'shows only file name  
                    ' Button2 makes "No" the default, so pressing Enter keeps the file.
                    Response = MessageBox.Show(Msg, cLoadError, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.DefaultDesktopOnly)
                    If Response = Windows.Forms.DialogResult.Yes Then
                        System.IO.File.Delete(strFileName)
                    End If

                    RestoreCardSettingForInvalidStructure()

                    MDIGenForm.DefInstance.RestoreMemuLoadLibStartSave()

                    Return False

                Case Else

                    ' 08/03/2008
                    DeleteInvalidStructureFile(FileNum, strFileName)
                    RestoreCardSettingForInvalidStructure()
                    Me.Close()
                    MDIGenForm.DefInstance.RestoreMemuLoadLibStartSave()


                    Return False
            End Select

        End Try
    End Function

    ''' <summary>
    ''' GlobalStop is held True only while the load runs. curSentString is then set to "&gt;"
    ''' whatever the result.
    ''' </summary>
    Public Function LoadFromLibrary_Click() As Boolean
        GlobalStop = True
        LoadFromLibrary_Click = LoadFromLibrary()
        GlobalStop = False
        curSentString = ">"
    End Function

    ''' <summary>
    ''' Both branches disable the save button, so it cannot be clicked again while a save is
    ''' running. A library load goes through the filter-character sequence, and any other save goes
    ''' through Init_Fast_Saving_On_Card.
    ''' </summary>
    Sub Save2CardAllSetings()

        If LoadFromLib_Flag Then

            UserClickedOnSaveConfig = True
            Save2CardAllSetings_Flag = True
            btnSaveConfig.Enabled = False

            curSentString = GetCardFilterChar()

            ' Added 07/24/07
            SentBackColor(Color.Yellow)

            ' The output and channel counters start from zero, so the sequence that follows begins
            ' with the first channel.
            ClickOutputNumber = 0
            g_curChannel = 0
            ' ENd Added 07/24/07
        Else
            UserClickedOnSaveConfig = True
            btnSaveConfig.Enabled = False

            Fast_SAving_On_Card_Flag = True
            ClickOutputNumber = 0
            g_curChannel = 0
            Init_Fast_Saving_On_Card()
        End If

    End Sub

    ''' <summary>
    ''' Only the form's direct children are changed. A disabled container still makes the controls
    ''' inside it unusable.
    ''' </summary>
    Sub DoDisableSetupForm()
        Dim cntrl As Control

        For Each cntrl In Me.Controls
            cntrl.Enabled = False
        Next cntrl

    End Sub
    Sub DeLLibFile_Click()
        ' With no current or last library name there is nothing to delete, and the form stays
        ' open.
        If curSaveLibFile = "" And LastLibraryFileName = "" Then Exit Sub

        GlobalStop = True

        GlobalStop = False
        Dim curdir As String = GetCurrentDirectory()


        ' The path is built from the short name of curSaveLibFile alone, so a file counts only if
        ' it sits in TCIC_Lib.
        Dim strPathFileNameToDelete As String = curdir & "\TCIC_Lib\" & Get_ShortFileName(curSaveLibFile)
        If File.Exists(strPathFileNameToDelete) Then

            ' The default button is "No".
            Dim Flag As DialogResult = MessageBox.Show("Are you sure you want to delete this file?", "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If Flag = Windows.Forms.DialogResult.Yes Then

                System.IO.File.Delete(strPathFileNameToDelete)

                MDIGenForm.DefInstance.ReadCardPrameters()

                strPathFileNameToDelete = ""
                ' The caption drops the "&" access-key markers from the menu text.
                Me.Text = MDIGenForm.DefInstance.MenuAllSettings.Text.Replace("&", "")

            End If
        End If
        ' The form is closed once, after its caption is set; FrmSetPoint_Closed closes the overlay
        ' while Trans_FormOpened_Flag is still set.
        Me.Close()

    End Sub
    ' Added for Loading From Library 


    Private Sub btnLoadFromLibrary_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadFromLibrary.Click

        Dim n As Integer = 1
        ' The True/False result is thrown away. LoadFromLibrary restores the menus itself on
        ' failure.
        LoadFromLibrary_Click()

    End Sub
    Public Sub btnSave2Library_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave2Library.Click

        Save2Library_Click()
    End Sub

    Private Sub btnDeLLibFile_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DeLLibFile_Click()

    End Sub
    ' ENDDED ADDED FOR LOAD FROMLIBRARy
    Private Function SetPointSwitchTest() As Boolean
        Dim NChan As Byte
        SetPointSwitchTest = True
        ' Every channel is checked without stopping at the first failure, so each box that is not
        ' a number turns Aqua and the result is False if any failed.
        For NChan = 1 To 8
            If Not IsNumeric(txtSP_OffMin(NChan).Text) Then
                txtSP_OffMin(NChan).BackColor = Color.Aqua
                SetPointSwitchTest = False
            End If
            If Not IsNumeric(txtSP_OnMax(NChan).Text) Then
                txtSP_OnMax(NChan).BackColor = Color.Aqua
                SetPointSwitchTest = False
            End If
        Next NChan
    End Function

    ''' <summary>
    ''' FT True shows and False hides channel i's output mode, both setpoint boxes and both limit
    ''' boxes.
    ''' </summary>
    Public Sub DoNoneCase(ByVal i As Byte, ByVal FT As Boolean)
        cbxOutputMode(i).Visible = FT
        txtSP_OffMin(i).Visible = FT
        txtSP_OnMax(i).Visible = FT
        TxtHiTemp(i).Visible = FT
        TxtLoTemp(i).Visible = FT
    End Sub

    Private Sub DoAddressParameters()

        cbxAddresColl.Items.Clear()
        For iMyCounter As Byte = 0 To 25
            ' "$a".Substring(1) is "a", so the list runs from Asc 97 to 122. For example, a
            ' counter of 2 gives Chr(99), "c".
            cbxAddresColl.Items.Add(Chr(Asc("$a".Substring(1)) + iMyCounter))
        Next

        cbxAddresColl.Text = ""

        StartAddress_Flag = True
    End Sub

    Private Sub chkChangeAddress_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkChangeAddress.CheckedChanged
        ' CheckState Unchecked is 0, which gives False. Checked (1) and Indeterminate (2) both
        ' give True.
        cbxAddresColl.Enabled = CBool(chkChangeAddress.CheckState)
    End Sub

    Private Sub cbxAddresColl_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbxAddresColl.TextChanged

        ' The handler does nothing until the setup form is flagged open, so filling the list does
        ' not trigger it.
        If Not SetupFormOpened Then Exit Sub

        Dim IsRunDAQM As Boolean
        Dim curAddres As String = cbxAddresColl.Text
        Dim strLastDigit As String
        Dim i As Byte

        Select Case curAddres
            Case ""
                btnOKnewAddress.Enabled = False
                Exit Sub
            Case Else
                ' This is the first character of the current card address. Typing text that starts
                ' with it cuts the box back to that one letter and enables OK. For example, with
                ' address "b", typing "bx" leaves "b".
                strLastDigit = curCARD_Address.Substring(0, 1)
                If curAddres.Substring(0, 1) = strLastDigit Then

                    btnOKnewAddress.Enabled = True
                    cbxAddresColl.Text = strLastDigit
                    Exit Sub
                End If
                IsRunDAQM = GlobalStop
                ' Invalid text is replaced by "a". Setting Text raises TextChanged again, and that
                ' second call then judges "a".
                If Len(curAddres) > 1 Then
                    cbxAddresColl.Text = "a"
                    Exit Sub
                Else
                    i = Asc(curAddres)
                    ' Only lower-case letters are accepted. "Q" (81) or "1" (49) is reset to "a".
                    If (i >= 97 And i <= 122) Then
                        btnOKnewAddress.Enabled = True
                        Exit Sub
                    Else
                        cbxAddresColl.Text = "a"
                        GlobalStop = IsRunDAQM
                        Exit Sub
                    End If
                End If
        End Select
    End Sub

    Private Sub TxtHiTempBase_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtHiTempBase.TextChanged
        SetSaveCFG_BackEnaStat(ChangingSettingsStart)

        RestoreBackColor(eventSender)
    End Sub

    ''' <summary>
    ''' Returns True when the sampling box, unit box or any channel's boxes differ from the "Ch"
    ''' copies. The filter boxes are not compared.
    ''' </summary>
    Private Function Setup_is_Changed() As Boolean

        Dim iChan As Byte

        Dim bNameWasChanged(60) As Boolean

        ' StrComp is nonzero on any difference, so a nonzero result counts as True and means
        ' "changed".
        If StrComp(txtSamplingRate.Text, m_SampleInterval_in_secCh.ToString) Then Return True

        If StrComp(cbCJTCF.Text, strColdJuncTempCFCh) Then Return True

        ' A Byte loop that completes leaves iChan at 9. Exit For on the first difference leaves it
        ' at that channel, from 1 to 8.
        For iChan = 1 To 8
            If StrComp(txtChannelName(iChan).Text, ChanNameCh(iChan)) Then Exit For

            If StrComp(CBTypeTC(iChan).Text, TC_TypeStrCh(iChan)) Then Exit For


            If StrComp(cbxOutputMode(iChan).Text, gstrOutputModeCh(iChan)) Then Exit For

            If StrComp(txtSP_OnMax(iChan).Text, gtxtSP_OnCh(iChan)) Then Exit For

            If StrComp(txtSP_OffMin(iChan).Text, gtxtSP_OffCh(iChan)) Then Exit For

            If StrComp(TxtLoTemp(iChan).Text, MinTempCh(iChan)) Then Exit For

            If StrComp(TxtHiTemp(iChan).Text, MaxTempCh(iChan)) Then Exit For
        Next iChan

        If iChan <= 8 Then Return True
        Return False
    End Function


    Private Sub txtSamplingRate_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSamplingRate.LostFocus


    End Sub


    ''' <summary>
    ''' The controls are restored from the last backup, and Save and Back are disabled again.
    ''' </summary>
    Private Sub btnBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBack.Click
        'restore old settings

        RestoreCardSettingInCanselCase()
        SetSaveCFG_BackEnaStat(False)
        ' Setting this makes later edits call SetSaveCFG_BackEnaStat(True) through the TextChanged
        ' handlers, which enables Save and Back again.
        ChangingSettingsStart = True
        UserClickedOnSaveConfig = False
        UserHasClickedOnSaveConfig = False

        UserClickedOnSaveConfigMonitor = False

    End Sub

    ''' <summary>
    ''' This stores the text of every control that RestoreCardSettingInCanselCase writes back. It
    ''' must run before any load or edit, or the backup holds the edited values.
    ''' </summary>
    Public Sub SaveCardSetting4CanselCase()

        backDegreeUnit = cbCJTCF.Text

        backSamplingRate = txtSamplingRate.Text

        ' The radio choice is stored as the string "1" for Max, "2" for 0.5 s and "3" for any
        ' other choice. The restore reads it back with CDbl.
        If rdbSampRateMax.Checked Then
            backSamplingRateRadioBtn = CStr(1) ' rdbSampRateMax
        Else
            If rdbSampRate0_5sec.Checked Then
                backSamplingRateRadioBtn = CStr(2) 'rdbSampRate0_5sec
            Else
                backSamplingRateRadioBtn = CStr(3)
            End If
        End If


        backFilter = cbxFilter.Text

        backCardFilter = cbxCardFilter.Text

        backColibration = txtCalibration.Text

        For userchannel As Integer = 1 To 8

            backChannelName(userchannel) = txtChannelName(userchannel).Text

            backMinLim(userchannel) = TxtLoTemp(userchannel).Text

            backMaxLim(userchannel) = TxtHiTemp(userchannel).Text

            backInputType(userchannel) = CBTypeTC(userchannel).Text

            backOutputMode(userchannel) = cbxOutputMode(userchannel).Text

            backSP_on(userchannel) = txtSP_OnMax(userchannel).Text

            backSP_off(userchannel) = txtSP_OffMin(userchannel).Text

        Next userchannel

    End Sub
    'PERFORM_BACKUP_RESTORE_CARD_SETTINGS

    Public Sub RestoreCardSettingInCanselCase()

        ' Writes the backup back into the controls, not the module-level variables, and clears the
        ' save flags.
        cbCJTCF.Text = backDegreeUnit

        If chkDefault.CheckState = CheckState.Checked Then
            chkDefault.CheckState = CheckState.Unchecked
        End If


        txtCalibration.Text = backColibration


        ' SAMPLE RATE
        txtSamplingRate.Text = backSamplingRate

        ' The interval changes only when the backup text is a number. For example, "2" gives 2000
        ' ms.
        If IsNumber(backSamplingRate) Then
            m_SampleInterval_in_ms = 1000 * CDbl(backSamplingRate)
            Show_SamplingRate_in_StatusBar()

            txtSamplingRate.Text = backSamplingRate
        End If

        ' The stored radio code is applied after this call, so the code decides which button ends
        ' up checked. The Max and 0.5 s choices also disable the text box, while Manual leaves its
        ' Enabled state as it was.
        SetRadioButtonSamplingRate2()

        ' Set MAX, FAST,SLOW sampling rate radio button 07/23/07
        If CDbl(backSamplingRateRadioBtn) = 1 Then
            rdbSampRateMax.Checked = True
            txtSamplingRate.Enabled = False
        Else

            If CDbl(backSamplingRateRadioBtn) = 2 Then
                rdbSampRate0_5sec.Checked = True
                txtSamplingRate.Enabled = False
            Else
                rdbSampRManual.Checked = True

            End If
        End If
        ' It is Digital filter

        cbxFilter.Text = backFilter

        ' filter rate
        cbxCardFilter.Text = backCardFilter

        For userchannel As Integer = 1 To 8

            txtChannelName(userchannel).Text = backChannelName(userchannel)


            TxtLoTemp(userchannel).Text = backMinLim(userchannel)
            TxtHiTemp(userchannel).Text = backMaxLim(userchannel)
            ' White removes any Aqua or validation color that was left on the restored boxes.
            TxtLoTemp(userchannel).BackColor = Color.White
            TxtHiTemp(userchannel).BackColor = Color.White


            CBTypeTC(userchannel).Text = backInputType(userchannel)


            cbxOutputMode(userchannel).Text = backOutputMode(userchannel)


            txtSP_OnMax(userchannel).Text = backSP_on(userchannel)

            txtSP_OffMin(userchannel).Text = backSP_off(userchannel)


            txtSP_OnMax(userchannel).BackColor = Color.White
            txtSP_OffMin(userchannel).BackColor = Color.White

        Next userchannel

        UserClickedOnSaveConfig = False
        UserHasClickedOnSaveConfig = False
        UserClickedOnSaveConfigMonitor = False

    End Sub

    ''' <summary>
    ''' Writes the backup into the module-level variables that a load or a rejected file has
    ''' overwritten. Of the controls, only the unit box is reset.
    ''' </summary>
    Private Sub RestoreCardSettingForInvalidStructure()

        cbCJTCF.Text = backDegreeUnit

        ' SAMPLE RATE

        m_SampleInterval_in_ms = 1000 * CDbl(backSamplingRate)
        Show_SamplingRate_in_StatusBar()


        ' It is Digital filter
        gsFilterLevel = backFilter

        ' filter rate
        gsCardFilter = backCardFilter

        ' The loop restores the module-level variables for all eight channels.
        For userchannel As Integer = 1 To 8

            ChanName(userchannel) = backChannelName(userchannel)


            MinTemp(userchannel) = backMinLim(userchannel)
            MaxTemp(userchannel) = backMaxLim(userchannel)


            TC_TypeStr(userchannel) = backInputType(userchannel)


            gstrOutputMode(userchannel) = backOutputMode(userchannel)


            gtxtSP_On(userchannel) = backSP_on(userchannel)

            gtxtSP_Off(userchannel) = backSP_off(userchannel)


        Next userchannel

    End Sub
    ''' <summary>
    ''' Closing raises FrmSetPoint_Closed, which closes the overlay and gives control back to the
    ''' main window.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click

        RestoreCardSettingInCanselCase()
        Me.Close()
    End Sub

    Private Sub SetSaveCFG_BackEnaStat(ByVal FT As Boolean)

        ' During a library load the button states are left as they are.
        If LoadFromLib_Flag Then Exit Sub


        btnChangeCalib.Enabled = Not FT
        btnCalibration.Enabled = FT
        btnSaveConfig.Enabled = FT
        btnBack.Enabled = FT
    End Sub

    Private Sub cbxFilter_TextChanged_Old(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        SetSaveCFG_BackEnaStat(ChangingSettingsStart)

    End Sub

    Public Sub SetDifferenceColors4Card_MonitorSettings()

        ' If the overlay is already open, the colors and the overlay have already been set up, so
        ' nothing is done again.
        If Trans_FormOpened_Flag Then Exit Sub

        cbxFilter.BackColor = MonitorColor
        cbxCardFilter.BackColor = CardColor
        btnSaveConfig.Visible = False
        btnSaveConfig.Enabled = True
        btnBack.Visible = False

        btnCancel.Visible = False
        cbCJTCF.BackColor = CardColor

        LbLCardSettings.BackColor = CardColor
        LbLTCICMonitorSettings.BackColor = MonitorColor


        ' Cancel was hidden just above and is shown again here, so it stays the only way out of
        ' this view.
        btnCancel.Visible = True : btnCancel.Enabled = True

        GrLegend.Left = btnCancel.Left

        GrLegend.Top = GBBitOutCntrl(5).Top
        ' The legend runs from the top of box 5 to the bottom of box 7. With tops of 100 and 300
        ' and a box-7 height of 80, its height is 300 − 100 + 80 = 280.
        GrLegend.Height = GBBitOutCntrl(7).Top - GBBitOutCntrl(5).Top + GBBitOutCntrl(7).Height
        GrLegend.Visible = True
        For i As Integer = 1 To 8
            GrSamplingRate.BackColor = MonitorColor
            txtSamplingRate.BackColor = MonitorColor
            TxtLoTemp(i).BackColor = MonitorColor
            TxtHiTemp(i).BackColor = MonitorColor
            txtSP_OnMax(i).BackColor = CardColor
            cbxOutputMode(i).BackColor = CardColor
            CBTypeTC(i).BackColor = CardColor
            txtSP_OffMin(i).BackColor = CardColor
            ' The off setpoints and channel names are made read-only. The other boxes only change
            ' color.
            txtSP_OffMin(i).ReadOnly = True
            txtChannelName(i).BackColor = MonitorColor
            txtChannelName(i).ReadOnly = True


        Next
        CreateSteklo()
    End Sub

    ''' <summary>
    ''' Opens Form1 as an overlay over the main window's bounds and fades it out. While the flag is
    ''' set, GotFocus brings the overlay back.
    ''' </summary>
    Public Sub CreateSteklo()


        frmTransp = New Form1
        frmTransp.Size = frmSetup.Size
        frmTransp.Text = "   "

        frmTransp.Top = MDIGenForm.DefInstance.Top
        frmTransp.Left = MDIGenForm.DefInstance.Left
        frmTransp.Width = MDIGenForm.DefInstance.Width
        frmTransp.Height = MDIGenForm.DefInstance.Height

        frmTransp.Opacity = 0.0501
        frmTransp.Show()
        Trans_FormOpened_Flag = True

        ' The overlay is shown almost invisible first, then made nearly opaque so it can fade.
        frmTransp.Opacity = 0.90501

        Dim MyAlpha As Integer
        ' Each step lowers opacity by 0.04 and lets the window repaint. From 0.90501 the value
        ' falls below 0.1 after 21 steps, well before the 50-step limit.
        For MyAlpha = 1 To 50
            frmTransp.Opacity -= 0.04
            Application.DoEvents()
            MySleep(1)
            If frmTransp.Opacity < 0.1 Then Exit For ' break
        Next

        Trans_FormOpened_Flag = True

    End Sub
    Private Sub FrmSetPoint_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed


        ' The overlay is closed with this form. The flag is cleared first, so GotFocus does not show
        ' it again and the overlay's Closing does not close this form a second time.
        If Trans_FormOpened_Flag Then
            Trans_FormOpened_Flag = False
            frmTransp.Close()
        End If
        ' After the overlay, the main window gets back its menus, graph position, taskbar entry,
        ' tooltips and Start Save button.
        GlobalStop = False
        MDIGenForm.DefInstance.RestoreMemuLoadLibStartSave()

        MDIGenForm.DefInstance.RestoreGraphLocattion()


        MDIGenForm.DefInstance.ShowInTaskbar = True

        MDIGenForm.DefInstance.SetMDIToolTips()

        MDIGenForm.DefInstance.btnStartSave2file.Enabled = True


    End Sub

    Private Sub FrmSetPoint_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.GotFocus


        ' The overlay is shown again whenever this form gets focus, so it stays above the main
        ' window.
        If Trans_FormOpened_Flag Then frmTransp.Show()
    End Sub
    'CHECK ERROR CASES
    Private Function Is_numeric_test(ByVal iFnum As Integer, ByVal str As String) As Boolean
        If IsNumeric(str) Then
            Return True
        End If
        ' On failure the file number is closed here, so the caller must not close it again and
        ' only needs to roll back.
        MessageBox.Show("File structure is not valid", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        'File is not valid TCIC-lib File
        FileClose(iFnum)
        Return False
    End Function

End Class

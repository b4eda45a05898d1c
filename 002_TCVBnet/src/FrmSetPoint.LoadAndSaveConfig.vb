' Builds the eight-channel setpoint grid at runtime, then loads, applies and saves the channel and
' sampling configuration. On load the form creates its controls first, then runs the
' config-loading steps that work on them. GraphLimitsTest_SaveConfig checks the limits and copies
' values into shared globals. It then calls SaveConfig, which writes the text file. SaveConfig
' finally calls SendSetPointData2Var, which pushes the same settings to the graph and meter forms
' owned by MDIGenForm.
Option Strict Off
Option Explicit On

Imports NineRays.Win.Widgets
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Partial Public Class FrmSetPoint
	Inherits System.Windows.Forms.Form

    Private Sub FrmSetPoint_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' When LoadFromLib_Flag is set, the whole initialisation is skipped. InitSetPointParam
        ' must run before the loading calls, because it creates the per-channel controls they work
        ' on.
        If LoadFromLib_Flag = True Then Exit Sub

        m_StartStopFlag = False
        Dim xx As String = Me.Text
        MDIGenForm.DefInstance.SetDisableAllOutputs(False)
        InitSetPointParam()
        LoadConfigFile()
        LoadConfigTimeFile()
        SendVar2SetPointData()
        SetRadioButtonSamplingRate2()
        xx = Me.Text
        MDIGenForm.DefInstance.btnStartSave2file.Enabled = False
    End Sub

    ''' <summary>
    ''' Each channel row is a GroupBox whose children sit at a fixed Y of 9 inside it. The boxes are
    ''' stacked 30 pixels apart below GroupBox1, so channel 3 sits at i_Frm + 60.
    ''' </summary>
    Private Sub InitSetPointParam()
        Dim i_XLoc As Integer
		
		Dim i_YLoc As Integer = 9
		Dim i_Ch As Short
		Dim i_Frm As Integer

        ' Docks the form directly under MDIGenForm's outputs group, at the left edge.
        Me.Top = MDIGenForm.DefInstance.GrOutputs.Height + MDIGenForm.DefInstance.GrOutputs.Top
        Me.Left = 0

        toolTip1 = New System.Windows.Forms.ToolTip

        ' Set up the delays for the ToolTip.
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 100
        toolTip1.ReshowDelay = 50
        ' Force the ToolTip text to be displayed whether or not the form is active.
        toolTip1.ShowAlways = True

        toolTip1.SetToolTip(txtSamplingRate, "Manual Sampling Rate should be >= 0.5 and <= 1000")
        toolTip1.SetToolTip(GrSamplingRate, "Manual Sampling Rate should be >= 0.5 and <= 1000")

        ' Channels are indexed 1 to 8, so every per-channel array here must accept index 8.
        For i_Ch = 1 To 8
            LbLChannelNumber(i_Ch) = New Label
            i_XLoc = LbLChannelNumberBase.Left
            ' Each new control copies its column's Left and Size from the matching template
            ' control, and uses the shared row Y.
            LbLChannelNumber(i_Ch).Text = "" + CStr(i_Ch)
            LbLChannelNumber(i_Ch).Location = New Point(i_XLoc, i_YLoc)
            LbLChannelNumber(i_Ch).Size = LbLChannelNumberBase.Size

            txtChannelName(i_Ch) = New TextBox
            i_XLoc = txtChannelNameBase.Left
            txtChannelName(i_Ch).Location = New Point(i_XLoc, i_YLoc)
            txtChannelName(i_Ch).Size = txtChannelNameBase.Size
            ' Tag carries the channel number, so the shared event handlers can tell which row
            ' raised the event.
            txtChannelName(i_Ch).Tag = i_Ch
            txtChannelName(i_Ch).Text = "Channel " + CStr(i_Ch)

            ' The template variable is rebound to the new box, so AddHandler wires this channel's
            ' control. On the next pass its Left is read from this box, which has the template's
            ' Left, so columns stay aligned.
            txtChannelNameBase = txtChannelName(i_Ch)
            txtChannelName(i_Ch) = txtChannelNameBase
            AddHandler txtChannelNameBase.TextChanged, AddressOf txtChannelNameBase_TextChanged

            TxtLoTemp(i_Ch) = New TextBox
            i_XLoc = TxtLoTempBase.Left
            TxtLoTemp(i_Ch).Location = New Point(i_XLoc, i_YLoc)
            TxtLoTemp(i_Ch).Size = TxtLoTempBase.Size
            TxtLoTemp(i_Ch).Tag = i_Ch

            TxtLoTempBase = TxtLoTemp(i_Ch)
            TxtLoTemp(i_Ch) = TxtLoTempBase
            AddHandler TxtLoTempBase.LostFocus, AddressOf TxtLoTempBase_LostFocus
            AddHandler TxtLoTempBase.TextChanged, AddressOf TxtLoTempBase_TextChanged

            TxtHiTemp(i_Ch) = New TextBox
            i_XLoc = TxtHiTempBase.Left
            TxtHiTemp(i_Ch).Location = New Point(i_XLoc, i_YLoc)
            TxtHiTemp(i_Ch).Size = TxtHiTempBase.Size
            TxtHiTemp(i_Ch).Tag = i_Ch

            TxtHiTempBase = TxtHiTemp(i_Ch)
            TxtHiTemp(i_Ch) = TxtHiTempBase
            AddHandler TxtHiTemp(i_Ch).LostFocus, AddressOf TxtHiTempBase_LostFocus
            AddHandler TxtHiTemp(i_Ch).TextChanged, AddressOf TxtHiTempBase_TextChanged

            txtSP_OffMin(i_Ch) = New TextBox
            i_XLoc = txtSP_OffMinBase.Left
            txtSP_OffMin(i_Ch).Location = New Point(i_XLoc, i_YLoc)
            txtSP_OffMin(i_Ch).Size = txtSP_OffMinBase.Size
            txtSP_OffMin(i_Ch).Tag = i_Ch

            txtSP_OffMinBase = txtSP_OffMin(i_Ch)
            txtSP_OffMin(i_Ch) = txtSP_OffMinBase
            AddHandler txtSP_OffMinBase.GotFocus, AddressOf txtSP_OffMinBase_GotFocus
            AddHandler txtSP_OffMinBase.LostFocus, AddressOf txtSP_OffMinBase_LostFocus
            AddHandler txtSP_OffMinBase.TextChanged, AddressOf txtSP_OffMinBase_TextChanged

            txtSP_OnMax(i_Ch) = New TextBox
            i_XLoc = txtSP_OnMaxBase.Left
            txtSP_OnMax(i_Ch).Location = New Point(i_XLoc, i_YLoc)
            txtSP_OnMax(i_Ch).Size = txtSP_OnMaxBase.Size
            txtSP_OnMax(i_Ch).Tag = i_Ch

            txtSP_OnMaxBase = txtSP_OnMax(i_Ch)
            txtSP_OnMax(i_Ch) = txtSP_OnMaxBase
            AddHandler txtSP_OnMaxBase.LostFocus, AddressOf txtSP_OnMaxBase_LostFocus
            AddHandler txtSP_OnMaxBase.GotFocus, AddressOf txtSP_OnMaxBase_GotFocus
            AddHandler txtSP_OnMaxBase.TextChanged, AddressOf txtSP_OnMaxBase_TextChanged

            CBTypeTC(i_Ch) = New ComboBox
            i_XLoc = CBTypeTCBase.Left
            ' The list order is the index order of the drop-down items: "None" first and "mV"
            ' last.
            CBTypeTC(i_Ch).Items.AddRange(New Object() {"None", "TC-E", "TC-J", "TC-K", "TC-R", "TC-S", "TC-T", "mV"})
            CBTypeTC(i_Ch).Location = New Point(i_XLoc, i_YLoc)
            CBTypeTC(i_Ch).Size = CBTypeTCBase.Size
            CBTypeTC(i_Ch).Tag = i_Ch

            CBTypeTCBase = CBTypeTC(i_Ch)
            CBTypeTC(i_Ch) = CBTypeTCBase
            AddHandler CBTypeTCBase.TextChanged, AddressOf CBTypeTCBase_TextChanged

            cbxOutputMode(i_Ch) = New ComboBox
            i_XLoc = cbxOutputModeBase.Left
            ' DropDown style leaves the mode text editable, not limited to the three listed modes.
            cbxOutputMode(i_Ch).Items.AddRange(New Object() {"SP-Auto", "SP-Latch", "Manual"})
            cbxOutputMode(i_Ch).Location = New Point(i_XLoc, i_YLoc)
            cbxOutputMode(i_Ch).Size = cbxOutputModeBase.Size
            cbxOutputMode(i_Ch).Tag = i_Ch
            cbxOutputMode(i_Ch).DropDownStyle = ComboBoxStyle.DropDown

            cbxOutputModeBase = cbxOutputMode(i_Ch)
            cbxOutputMode(i_Ch) = cbxOutputModeBase
            AddHandler cbxOutputModeBase.TextChanged, AddressOf cbxOutputModeBase_TextChanged

            ' i_Frm is the Y just below GroupBox1, where the first channel box starts.
            i_Frm = GroupBox1.Top + GroupBox1.Height - 0
            GBBitOutCntrl(i_Ch) = New GroupBox
            i_XLoc = CShort(GBBitOutCntrlBase.Left)
            GBBitOutCntrl(i_Ch).Location = New Point(i_XLoc, ((i_Ch - 1) * 30) + i_Frm)
            GBBitOutCntrl(i_Ch).Size = GBBitOutCntrlBase.Size
            Me.Controls.Add(GBBitOutCntrl(i_Ch))

            ' Children added here are positioned relative to their GroupBox, so the shared Y of 9
            ' places them inside each row.
            GBBitOutCntrl(i_Ch).Controls.Add(LbLChannelNumber(i_Ch))

            GBBitOutCntrl(i_Ch).Controls.Add(txtChannelName(i_Ch))
            GBBitOutCntrl(i_Ch).Controls.Add(TxtLoTemp(i_Ch))
            GBBitOutCntrl(i_Ch).Controls.Add(TxtHiTemp(i_Ch))

            GBBitOutCntrl(i_Ch).Controls.Add(txtSP_OffMin(i_Ch))
            GBBitOutCntrl(i_Ch).Controls.Add(txtSP_OnMax(i_Ch))
            GBBitOutCntrl(i_Ch).Controls.Add(CBTypeTC(i_Ch))

            GBBitOutCntrl(i_Ch).Controls.Add(cbxOutputMode(i_Ch))

            GBBitOutCntrl(i_Ch).SuspendLayout()
            Me.SuspendLayout()

        Next i_Ch

        ' The original template group box stays on the form only as a layout reference, so it is
        ' hidden.
        GBBitOutCntrlBase.Visible = False

        cbCJTCF.Items.Clear()
        cbCJTCF.Items.Add(C_unit)
        cbCJTCF.Items.Add(F_unit)
        ' The cold-junction unit defaults to C_unit until a loaded config changes it.
        cbCJTCF.Text = C_unit

        ' The save button is placed just right of channel 8's box. Its Top is scaled from
        ' GroupBox1, e.g. a Top of 100 gives 108.
        Me.btnSaveConfig.Left = 1 * (GBBitOutCntrl(8).Left + GBBitOutCntrl(8).Width())
        Me.btnSaveConfig.Top = 1.08 * Me.GroupBox1.Top
        Me.btnSaveConfig.Height = 0.88 * Me.GroupBox1.Height

        ' The form width is sized to end one GroupBox1 left margin past the save button.
        Me.Width = Me.btnSaveConfig.Left + Me.btnSaveConfig.Width + Me.GroupBox1.Left
        Me.LbLErrMessage.Top = Me.GrCommonParam.Top
        Me.LbLErrMessage.Left = Me.GrCommonParam.Left + Me.GrCommonParam.Width
        Me.LbLErrMessage.Width = Me.btnSaveConfig.Width


        Call MDIGenForm.DefInstance.SetDisableAllOutputs(False)

        LbLType.Top = lblChannelNameH.Top
        LbLInputLimits.Top = lblChannelNameH.Top
        LbLOutputMode.Top = lblChannelNameH.Top
        LbLSetPoints.Top = lblChannelNameH.Top

        LbLInputLimits.Height = LbLSetPoints.Height
        ' The sub-header labels sit under the setpoint header and take the rest of the
        ' channel-name header's height.
        lblSP_OnH.Top = LbLOutputMode.Top + LbLSetPoints.Height()
        LbLSP_OffH.Top = lblSP_OnH.Top
        LbLMinTemp.Top = lblSP_OnH.Top
        LbLMaxTemp.Top = lblSP_OnH.Top

        lblSP_OnH.Height = lblChannelNameH.Height() - LbLSetPoints.Height()
        LbLSP_OffH.Height = lblSP_OnH.Height
        LbLMinTemp.Height = lblSP_OnH.Height
        LbLMaxTemp.Height = lblSP_OnH.Height

    End Sub

    ''' <summary>
    ''' Nothing is applied or saved unless TestMinMaxTempF passes. The interval in milliseconds is
    ''' seconds times 1000, so 0.5 s gives 500.
    ''' </summary>
    Public Sub GraphLimitsTest_SaveConfig()
        If TestMinMaxTempF() = True Then
            m_SampleInterval_in_ms = CInt(1000 * GetSamplingRateInSec())
            Show_SamplingRate_in_StatusBar()

            For i_Ch As Short = 1 To 8
                ChanName(i_Ch) = txtChannelName(i_Ch).Text
                ' Limits are copied only when the current reading lies strictly inside the new
                ' range. With a reading of 25, the range 0 to 100 is accepted, while 30 to 100
                ' leaves the old limits in place. CDbl throws on non-numeric limit text.
                If CurTemperature(i_Ch) > CDbl(TxtLoTemp(i_Ch).Text) And _
                    CurTemperature(i_Ch) < CDbl(TxtHiTemp(i_Ch).Text) Then
                    MinTemp(i_Ch) = TxtLoTemp(i_Ch).Text
                    MaxTemp(i_Ch) = TxtHiTemp(i_Ch).Text
                End If

                TC_TypeStr(i_Ch) = CBTypeTC(i_Ch).Text
                gstrOutputMode(i_Ch) = cbxOutputMode(i_Ch).Text
                m_SampleInterval_in_sec = CSng(Me.txtSamplingRate.Text)

            Next i_Ch
            ' SaveConfig writes the file and then applies the settings through
            ' SendSetPointData2Var. SaveConfigTime runs after that.
            SaveConfig()
            SaveConfigTime()
        End If

    End Sub


    ''' <summary>
    ''' Copies the form's values into the shared globals and refreshes each channel's meter form.
    ''' Graph windows are updated only for channels whose GraphFormExistsFlag is set.
    ''' </summary>
    Private Sub SendSetPointData2Var()
        strColdJuncTempCF = cbCJTCF.Text
        m_SampleInterval_in_ms = CInt(1000 * GetSamplingRateInSec())
        Show_SamplingRate_in_StatusBar()

        For i_Ch As Short = 1 To 8
            ChanName(i_Ch) = txtChannelName(i_Ch).Text
            If GraphFormExistsFlag(i_Ch) = True Then
                ' In Manual mode the setpoint-state label is hidden, because there are no
                ' setpoints to show.
                If (cbxOutputMode(i_Ch).Text = "Manual") Then
                    CurGraph(i_Ch).LbLSPstateD.Visible = False 'not to confuse user
                End If
                CurGraph(i_Ch).Text = ChanName(i_Ch)
                CurGraph(i_Ch).LbLSPstateD.Text = cbxOutputMode(i_Ch).Text
                CurGraph(i_Ch).txtMaxRange.Text = TxtHiTemp(i_Ch).Text
                CurGraph(i_Ch).txtMinRange.Text = TxtLoTemp(i_Ch).Text
            End If
            CurTCfrm(i_Ch).mtrxSPstate.Text = cbxOutputMode(i_Ch).Text
            SP_text(i_Ch) = cbxOutputMode(i_Ch).Text
            TC_TypeStr(i_Ch) = CBTypeTC(i_Ch).Text
            ' gstrOutputMode gets the mode's code from GetOutputModeChar here, while SaveConfig
            ' stores the full combo text.
            gstrOutputMode(i_Ch) = GetOutputModeChar(cbxOutputMode(i_Ch).Text)
            MinTemp(i_Ch) = TxtLoTemp(i_Ch).Text
            MaxTemp(i_Ch) = TxtHiTemp(i_Ch).Text

            CurTCfrm(i_Ch).lblDviceType.Text = "Device Type: " & TC_TypeStr(i_Ch)
            CurTCfrm(i_Ch).GrBxChannelName.Text = ChanName(i_Ch)

            ' The meter's Tag holds the channel number as a string, e.g. "3".
            CurTCfrm(i_Ch).MtrTemp.Tag = i_Ch.ToString

            ' Meter scaling takes, in this order: on/max setpoint, off/min setpoint, low limit,
            ' high limit. CSng throws if any box holds non-numeric text.
            SetMeterScaleParam(CurTCfrm(i_Ch).MtrTemp, CSng(txtSP_OnMax(i_Ch).Text), CSng(txtSP_OffMin(i_Ch).Text), _
                                CSng(TxtLoTemp(i_Ch).Text), CSng(TxtHiTemp(i_Ch).Text))
        Next i_Ch
        MDIGenForm.DefInstance.LbL_CJT_unit.Text = strColdJuncTempCF
    End Sub

    ''' <summary>
    ''' Writes the config file in this order: library name, cold-junction unit, sampling rate,
    ''' filter level, caption, one line per channel, then a trailer line.
    ''' </summary>
    Public Sub SaveConfig()

        Dim Output As Integer
        Dim i_Ch As Integer
        Dim TempStr As String
        Dim strFileName As String = csConfig_txt


        ' FreeFile gives an unused VB file number. FileOpen in Output mode creates or truncates
        ' the file.
        Output = FreeFile()
        FileOpen(Output, strFileName, OpenMode.Output)
        ' When saved from the "Card Settings" form, the stored library name is blank.
        If Me.Text = "Card Settings" Then LastLibraryFileName = ""

        PrintLine(Output, LastLibraryFileName)

        Try
            Dim k As Integer = cbCJTCF.Text.Length
            ' The unit letter is read from the second character of the combo text. Anything other
            ' than C or F, or text shorter than two characters, is written as C.
            If k > 1 Then
                TempStr = cbCJTCF.Text.Substring(1, 1)
                If TempStr <> "C" And TempStr <> "F" Then
                    TempStr = "C"
                End If
            Else
                TempStr = "C"
            End If

            PrintLine(Output, "Cold JuncTemp, 20, " & TempStr)

            PrintLine(Output, "Sampling Rate in sec, " & GetSamplingRateInSec())

            ' The raw filter text is written to the file, then normalised for runtime use.
            ' Non-numeric values, or numbers of 1 or less, become "Off". A level of 4 sets both
            ' buffer-size variables to 4, with the fixed 255 filter buffer, and reinitialises the
            ' filter data.
            PrintLine(Output, "Filter Level, " & cbxFilter.Text)
            gsFilterLevel = cbxFilter.Text

            If IsNumeric(gsFilterLevel) = False Then
                gsFilterLevel = "Off"
            Else
                If CInt(gsFilterLevel) > 1 Then
                    iFilterBufferSize = 255
                    iLastNumer = CInt(gsFilterLevel)
                    iLocalBufferSize = CInt(gsFilterLevel)
                    MDIGenForm.DefInstance.Init_FilterData()
                Else
                    gsFilterLevel = "Off"
                End If
            End If
            PrintLine(Output, sConfigCaption)

            For i_Ch = 1 To 8
                ' Decimal commas in the limits become dots, so each line keeps exactly five
                ' comma-separated fields. For example, "12,5" is written as "12.5".
                PrintLine(Output, txtChannelName(i_Ch).Text & ", " & CBTypeTC(i_Ch).Text & ", " & TxtLoTemp(i_Ch).Text.Replace(",", ".") _
                    & ", " & TxtHiTemp(i_Ch).Text.Replace(",", ".") & ", " & cbxOutputMode(i_Ch).Text)
                gstrOutputMode(i_Ch) = cbxOutputMode(i_Ch).Text
                ' Clearing MeterAutoLimits_Flag makes each meter use the saved limits, not
                ' automatic ones.
                MeterAutoLimits_Flag(i_Ch) = False

            Next i_Ch
            ' This trailer line ends the file.
            PrintLine(Output, "Thermocouple TCIC")
            FileClose(Output)
            ' The settings are applied to the other forms only after the file has been closed.
            UpDate_After_Card_Settings = True
            SendSetPointData2Var()
            MDIGenForm.DefInstance.StartSP_parameters = False

        Catch exc As Exception
            FileClose(Output)
            MessageBox.Show ("--->" + exc.ToString)
        End Try

    End Sub

End Class

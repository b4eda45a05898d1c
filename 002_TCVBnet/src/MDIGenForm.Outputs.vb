' Builds the eight manual output controls, refreshes each temperature channel's on-screen state,
' and advances multi-step setpoint writes to the card one reply at a time. The Update methods read
' the card's last reply from curReturnString and accept only "OK" plus CRLF. On success they place
' the next command in curSentString and, in some branches, the expected reply length in iLenTstr.
' Fast_SAving_On_Card_Flag, Save2CardAllSetings_Flag and SaveFromLibrary_Flag choose which write
' sequence is running, and LibraryChannel carries its progress between calls. The remaining
' methods lay out FrmSetPoint instances.
Option Strict Off
Option Explicit On 
Imports System
Imports System.Diagnostics
Imports System.Drawing
Imports System.Windows.Forms
Imports NineRays.Win.Widgets
Imports NineRays
Imports IMSSwitch

Partial Public Class MDIGenForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Offset added to the channel when on-max fast saving hands its step to frmSetup, which keeps
    ''' on-max steps apart from the plain off-min channel numbers (channel 3 becomes step 13).
    ''' </summary>
    Private Const ciCurTimeMSSize2 As Integer = 10
    ''' <summary>
    ''' Tooltip shown on every output switch built by InitOutputButtons.
    ''' </summary>
    Private Const csTooltipfor_GrOutputs As String = "Only the outputs whose 'Output Mode' = 'Manual' may be changed manually." & vbCrLf & "'To Change current 'Output Mode' use menu ->'Setup' ->'Card Settings'."

    Private Sub btnCheckModems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckModems.Click
        CheckModems()
    End Sub

    ''' <summary>
    ''' Switches one channel form between its connected and unconnected look and keeps its state
    ''' tooltip current. The channel index comes from the form's Tag, so Tag must hold a valid index
    ''' into the per-channel arrays.
    ''' </summary>
    Private Sub SetConnectViewStatus(ByRef Cur_TCform As Current_TC_Form, ByVal VisStatus As Boolean)
        Dim i_Cur_form_Index As Byte
        i_Cur_form_Index = Cur_TCform.Tag
        Cur_TCform.LbLDegrees.Visible = VisStatus
        Cur_TCform.MtrTemp.Visible = VisStatus
        Cur_TCform.LbLGradCF.Visible = VisStatus
        Cur_TCform.btnShowGraph.Visible = VisStatus
        Dim TextInToolTipSPstate As String
        ' When unconnected, the readout controls are hidden and the label shows "Open" for a
        ' configured sensor type or "Not in Use" when the type is "None".
        If VisStatus = False Then
            If TC_TypeStr(i_Cur_form_Index) <> "None" Then
                Cur_TCform.lblDviceType.Text = "Open"
                Cur_TCform.mtrxSPstate.ScrollText = False
            Else
                Cur_TCform.lblDviceType.Text = "Not in Use"
                Cur_TCform.mtrxSPstate.ScrollText = False
            End If
            Cur_TCform.mtrxSPstate.Text = Cur_TCform.lblDviceType.Text
        Else
            Cur_TCform.lblDviceType.Text = TCtotal_TypeStr(i_Cur_form_Index)
            ' Substring(0, 6) needs SP_text to be at least six characters long. A manual setpoint
            ' shows only the device type, and any other setpoint shows its text, two spaces, then
            ' the type.
            If SP_text(i_Cur_form_Index).Substring(0, 6) = "Manual" Then
                Cur_TCform.mtrxSPstate.Text = Cur_TCform.lblDviceType.Text
            Else
                Cur_TCform.mtrxSPstate.Text = SP_text(i_Cur_form_Index) & "  " & Cur_TCform.lblDviceType.Text
            End If
            Cur_TCform.mtrxSPstate.ScrollText = ScrollText_Flag
            ' The meter's raw limits are divided by NumberScale to get degrees, so Maximum 1000
            ' with NumberScale 10 gives a top of 100, and a reading of 120 counts as out of range.
            If CDbl(Cur_TCform.LbLDegrees.Text) > CDbl(Cur_TCform.MtrTemp.Maximum / Cur_TCform.MtrTemp.NumberScale) Or CDbl(Cur_TCform.LbLDegrees.Text) < CDbl(Cur_TCform.MtrTemp.Minimum / Cur_TCform.MtrTemp.NumberScale) Then
                ' The rescale happens at most once per channel, because MeterAutoLimits_Flag stays
                ' True afterwards. A stored limit of zero on either side leaves the scale
                ' unchanged.
                If MeterAutoLimits_Flag(i_Cur_form_Index) = False Then
                    Dim max As String, min As String
                    max = MaxTemp(i_Cur_form_Index)
                    min = MinTemp(i_Cur_form_Index)
                    If CDbl(min) <> 0.0 And CDbl(max) <> 0.0 Then
                        With Cur_TCform
                            SetMeterScaleParam(.MtrTemp, 0, 0, min, max)
                            MeterAutoLimits_Flag(i_Cur_form_Index) = True
                        End With
                    End If
                End If
            End If
        End If
        ' The text is read back from CurTCfrm at the Tag index, not from the passed form. The
        ' tooltip is rewritten only when that text changes, and the last value is kept in
        ' ToolTipSPstateOld and MDI_ToolTip.
        TextInToolTipSPstate = CurTCfrm(i_Cur_form_Index).mtrxSPstate.Text
        If TextInToolTipSPstate <> ToolTipSPstateOld(i_Cur_form_Index) Then
            ToolTipSPstateOld(i_Cur_form_Index) = TextInToolTipSPstate
            MDI_ToolTip(i_Cur_form_Index) = TextInToolTipSPstate
            ' "Open" is recorded as the latest state but not set as a tooltip, so the control
            ' keeps its previous tooltip text.
            If TextInToolTipSPstate <> "Open" Then
                toolTip1.SetToolTip(CurTCfrm(i_Cur_form_Index).mtrxSPstate, TextInToolTipSPstate)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates outputs 1 to 8, each a yellow, disabled Label sent behind a switch of the same left
    ''' edge and width. The switch's Tag holds the output number as text so that the shared click
    ''' handler can identify it.
    ''' </summary>
    Private Sub InitOutputButtons()
        Dim OutputIndex As Integer
        btnOutBase.Visible = False
        Dim cHeight As Integer
        Dim cWidth As Integer
        Dim cTop As Integer
        For OutputIndex = 1 To 8
            btnOutput(OutputIndex) = New Windows.Forms.Label
            GrOutputs.Controls.Add(btnOutput(OutputIndex))
            Dim cyHeight As Integer
            Dim cxWidth As Integer
            ' Each slot is one ninth of the panel width. With a panel 900 wide, cWidth is 891 and
            ' cxWidth is 99, so output 1 starts at kW*3+99 and output 8 at kW*3+792.
            cWidth = CInt(0.99 * GrOutputs.Width)
            cHeight = CInt(0.99 * GrOutputs.Height)
            ' The top edge is 20% of the panel height and the control height is three times that.
            ' A panel 100 high gives a top of 20 and a height of 60.
            cTop = CInt(0.2 * GrOutputs.Height)
            cyHeight = 3 * cTop
            cxWidth = CInt(cWidth / 9.0)
            btnOutput(OutputIndex).Location = New System.Drawing.Point(CSng(kW * 3 + OutputIndex * cxWidth), CSng(kW * 14))
            btnOutput(OutputIndex).Location = New System.Drawing.Point(CSng(kW * 3 + OutputIndex * cxWidth), cTop)
            btnOutput(OutputIndex).Name = "btnOutput"
            btnOutput(OutputIndex).Size = New System.Drawing.Size(CSng(kW * 30), CSng(kW * 48))
            btnOutput(OutputIndex).Size = New System.Drawing.Size(CSng(kW * 30 + 6), cyHeight)
            btnOutput(OutputIndex).TabIndex = 20 + OutputIndex
            btnOutput(OutputIndex).Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
            btnOutput(OutputIndex).Text = OutputIndex.ToString
            btnOutput(OutputIndex).Tag = OutputIndex.ToString
            btnOutput(OutputIndex).BackColor = Color.Yellow
            btnOutput(OutputIndex).FlatStyle = FlatStyle.Flat
            GrOutputs.Controls.Add(btnOutput(OutputIndex))
            btnOutput(OutputIndex).Visible = True
            btnOutput(OutputIndex).Enabled = False

            swtOutput(OutputIndex) = New IMSSwitch.IMSSwitch
            GrOutputs.Controls.Add(swtOutput(OutputIndex))
            swtOutput(OutputIndex).Location = New System.Drawing.Point(CSng(kW * 3 + OutputIndex * cxWidth), cTop)
            swtOutput(OutputIndex).Size = New System.Drawing.Size(CSng(kW * 30), cyHeight)
            ' The switch takes the label's final left edge and width, so the label, which is 6
            ' wider than kW*30, sits exactly behind it.
            swtOutput(OutputIndex).Left = btnOutput(OutputIndex).Left
            swtOutput(OutputIndex).Width = btnOutput(OutputIndex).Width
            btnOutput(OutputIndex).SendToBack()
            swtOutput(OutputIndex).Name = "swtOutput"
            swtOutput(OutputIndex).Text = OutputIndex.ToString
            swtOutput(OutputIndex).Text_Off = OutputIndex.ToString
            swtOutput(OutputIndex).Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
            swtOutput(OutputIndex).Depth = 6
            swtOutput(OutputIndex).Bevel.Style = NineRays.Win.Widgets.BevelStyle.Contoured
            swtOutput(OutputIndex).ActiveLedColor = Color.OrangeRed
            swtOutput(OutputIndex).Tag = OutputIndex.ToString
            ' Every switch shares btnOut_Click, so the handler must work out the output from
            ' sender rather than from a fixed control.
            AddHandler swtOutput(OutputIndex).Click, AddressOf btnOut_Click
            AddHandler swtOutput(OutputIndex).MouseLeave, AddressOf Me.swtOutput_MouseLeave
            AddHandler swtOutput(OutputIndex).MouseEnter, AddressOf Me.swtOutput_MouseEnter
            toolTip1.SetToolTip(swtOutput(OutputIndex), csTooltipfor_GrOutputs)
        Next
    End Sub

    ''' <summary>
    ''' Queues the "m" request with an expected reply length of 11 and clears SetupTCTypes so the
    ''' reply can fill it. The previous command and length are saved first so they can be restored
    ''' later. Without a running connection, the setup form is hidden and the user is told instead.
    ''' </summary>
    Public Sub ReadCardPrameters()
        If m_StartStopFlag = True Then
            PrevSentString = curSentString
            PrevLength = iLenTstr
            PrevSentString = curSentString
            curSentString = "m"
            iLenTstr = 11
            SetupTCTypes = ""
        Else
            frmSetup.Visible = False
            MessageBox.Show("Unable to communicate with TCIC." & vbCrLf & "Possibly card in use by another application or none is connected.")
        End If
    End Sub

    ''' <summary>
    ''' Single-step form: after an OK reply it queues the prepared on-max command for the channel
    ''' and expects 4 characters. Any other reply is shown with the sent command in the title.
    ''' </summary>
    Private Sub UpdateSPonMaxOld(ByVal channel As Byte)
        If curReturnString = "OK" & vbCrLf Then
            curSentString = NewSP_OnMaxValue(channel)
            iLenTstr = 4
        Else
            MessageBox.Show(curReturnString, "Err " & curSentString)
        End If
    End Sub

    ''' <summary>
    ''' Handles the reply to an on-max write. While a setup menu is disabled, it either hands the
    ''' step to frmSetup's fast saving or continues the save-all chain. Otherwise it either
    ''' continues a library load or ends the session with "&gt;" then "&lt;".
    ''' </summary>
    Private Sub UpdateSPonMax(ByVal channel As Byte)
        If curReturnString = "OK" & vbCrLf Then
            If MenuSetpoints.Enabled = False Or MenuSetup.Enabled = False Then
                If Fast_SAving_On_Card_Flag = True Then
                    MySleep(50)
                    frmSetup.Do_Next_Fast_Saving_On_Card(ciCurTimeMSSize2 + channel)
                    Exit Sub
                ElseIf Save2CardAllSetings_Flag = True Then
                    If channel < 8 Then
                        Dim StrHaddr As String
                        ' Lower-case addresses start at "a", so channel 3 yields "$d", sent with
                        ' the off-min text of channel 4 and a carriage return.
                        StrHaddr = "$" & Chr(Asc("$a".Substring(1)) + channel)
                        curSentString = StrHaddr & frmSetup.txtSP_OffMin(channel + 1).Text & vbCr
                        frmSetup.txtSP_OffMin(channel).BackColor = Color.Green
                        frmSetup.txtSP_OnMax(channel).BackColor = Color.Blue
                        Exit Sub
                    Else
                        ' Channel 8 ends the save-all chain. It clears the flag, re-enables
                        ' saving, optionally stores the configuration to the library with a
                        ' timestamp, closes the transparent overlay if it is open, and closes
                        ' setup. UpDate_After_Card_Settings is left True for later refreshing.
                        curSentString = ">"
                        iLenTstr = cLenTstr
                        curSentString = "<"
                        Save2CardAllSetings_Flag = False
                        frmSetup.btnSaveConfig.Enabled = True
                        frmSetup.txtSP_OnMax(channel).BackColor = Color.Blue
                        frmSetup.txtSP_OffMin(channel).BackColor = Color.Green
                        If Save2Library_Flag = True Then
                            frmSetup.SaveConfig()
                            SaveConfigTime()
                            Save2Library_Flag = False
                            frmTransp.Close()
                            Trans_FormOpened_Flag = False
                        End If
                        UpDate_After_Card_Settings = True
                        If Trans_FormOpened_Flag = True Then
                            frmTransp.Close()
                            Trans_FormOpened_Flag = False
                        End If
                        UserClickedOnSaveConfig = False
                        frmSetup.Close()
                        UpDate_After_Card_Settings = True
                        Exit Sub
                    End If
                End If
                frmSetup.txtSP_OnMax(channel).Enabled = True
                frmSetup.btnSave2Library.Enabled = True
                curSentString = ">"
                iLenTstr = cLenTstr
                curSentString = "<"
            Else
                If SaveFromLibrary_Flag = True Then
                    ' Library loading reaches on-max after the off-min pass in UpdateSPoffMin.
                    ' Each OK advances LibraryChannel, and for channels 2 to 8 it sends "$B" to
                    ' "$H" with that channel's on-max text.
                    LibraryChannel = LibraryChannel + 1
                    If LibraryChannel <= 8 Then
                        curSentString = "$" & Chr(65 + LibraryChannel - 1) & frmSetup.txtSP_OnMax(LibraryChannel).Text & vbCr
                        frmSetup.txtSP_OnMax(LibraryChannel).BackColor = Color.Yellow
                    Else
                        ' After channel 8, all sixteen setpoint boxes return to white and the
                        ' setup form is closed before the closing commands are queued.
                        For i As Integer = 1 To 8
                            frmSetup.txtSP_OffMin(i).BackColor = Color.White
                            frmSetup.txtSP_OnMax(i).BackColor = Color.White
                        Next
                        frmSetup.Close()
                        curSentString = ">"
                        iLenTstr = cLenTstr
                        curSentString = "<"
                    End If
                Else
                    curSentString = ">"
                    iLenTstr = cLenTstr
                    curSentString = "<"
                End If
            End If
        Else
            MessageBox.Show(curReturnString, "Err " & curSentString)
        End If
    End Sub

    ''' <summary>
    ''' Handles the reply to an off-min write and marks the card setup as changed. Its branches
    ''' mirror UpdateSPonMax, and on success it queues the matching on-max write for the same
    ''' channel.
    ''' </summary>
    Private Sub UpdateSPoffMin(ByVal channel As Byte)
        If curReturnString = "OK" & vbCrLf Then
            SetupCard_was_changed_Flag = True
            If MenuSetpoints.Enabled = False Or MenuSetup.Enabled = False Then
                If Fast_SAving_On_Card_Flag = True Then
                    MySleep(50)
                    ' Fast saving passes the bare channel number, unlike UpdateSPonMax, which adds
                    ' ciCurTimeMSSize2. The 50 ms pause comes before the next step.
                    frmSetup.Do_Next_Fast_Saving_On_Card(channel)
                    Exit Sub
                ElseIf Save2CardAllSetings_Flag = True Then
                    If channel < 8 Then
                        Dim StrHaddr As String
                        ' Upper-case addresses start at "A" with channel 1, so channel 3 yields
                        ' "$C", sent with the on-max text of channel 3, and a 4-character reply is
                        ' expected.
                        StrHaddr = "$" & Chr(Asc("$A".Substring(1)) + channel - 1)
                        curSentString = StrHaddr & frmSetup.txtSP_OnMax(channel).Text & vbCr
                        iLenTstr = 4
                        frmSetup.txtSP_OffMin(channel).BackColor = Color.Red
                        frmSetup.txtSP_OnMax(channel).BackColor = Color.Yellow
                        Exit Sub
                    Else
                        ' Channel 8 sends "$H" with its on-max value. Its reply then reaches
                        ' UpdateSPonMax with channel 8, which finishes the chain.
                        curSentString = "$H" & frmSetup.txtSP_OnMax(channel).Text & vbCr
                        frmSetup.txtSP_OffMin(channel).BackColor = Color.Red
                        frmSetup.txtSP_OnMax(channel).BackColor = Color.Yellow
                    End If
                Else
                    frmSetup.txtSP_OffMin(channel).Enabled = True
                    frmSetup.btnSave2Library.Enabled = True
                    curSentString = ">"
                    iLenTstr = cLenTstr
                    curSentString = "<"
                End If
            Else
                If SaveFromLibrary_Flag = True Then
                    LibraryChannel = LibraryChannel + 1
                    If LibraryChannel <= 8 Then
                        ' Off-min values go out in order as "$a" to "$h" for LibraryChannel 1 to
                        ' 8. The box being sent turns yellow.
                        curSentString = "$" & Chr(97 + LibraryChannel - 1) & frmSetup.txtSP_OffMin(LibraryChannel).Text & vbCr
                        frmSetup.txtSP_OffMin(LibraryChannel).BackColor = Color.Yellow
                    Else
                        ' After the eighth off-min write, the counter restarts at 1 and the on-max
                        ' pass begins with "$A". UpdateSPonMax continues it from channel 2.
                        LibraryChannel = 1
                        curSentString = "$A" & frmSetup.txtSP_OnMax(LibraryChannel).Text & vbCr
                        frmSetup.txtSP_OnMax(LibraryChannel).BackColor = Color.Yellow
                    End If
                Else
                    curSentString = ">"
                    iLenTstr = cLenTstr
                    curSentString = "<"
                End If
            End If
        Else
            MessageBox.Show(curReturnString, "Err " & curSentString)
        End If
    End Sub


    ''' <summary>
    ''' Single-step form: after an OK reply it queues the prepared off-min command for the channel
    ''' and expects 4 characters. Any other reply is shown with the sent command in the title.
    ''' </summary>
    Private Sub UpdateSPoffMinOld(ByVal channel As Byte)
        If curReturnString = "OK" & vbCrLf Then
            curSentString = NewSP_OffMinValue(channel)
            iLenTstr = 4
        Else
            MessageBox.Show(curReturnString, "Err " & curSentString)
        End If
    End Sub

    ''' <summary>
    ''' Also attached by InitOutputButtons to every switch. The clicked control is passed on
    ''' unchanged so that ChangeOutputByManualNew can read its Tag.
    ''' </summary>
    Private Sub btnOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOutBase.Click
        ChangeOutputByManualNew(sender)
    End Sub

    ''' <summary>
    ''' Red marks the checked state and purple the unchecked one.
    ''' </summary>
    Private Sub ChkOutputBase_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOutputBase.CheckedChanged
        If ChkOutputBase.CheckState = CheckState.Checked Then
            ChkOutputBase.BackColor = Drawing.Color.Red
        Else
            ChkOutputBase.BackColor = Drawing.Color.Purple
        End If
    End Sub

    ''' <summary>
    ''' Lays out a setpoint form with the save, calibration and reset buttons stacked in one column,
    ''' each the reset button's width. The gap between them is 10% of a button height, so a save
    ''' button at top 100 and height 30 puts calibration at 133, and a 30-high calibration button
    ''' puts reset at 166.
    ''' </summary>
    Private Sub CreateAllSetpointForm(ByVal frm_Setup As FrmSetPoint)
        frm_Setup.btnCalibration.Visible = True
        frm_Setup.btnSaveConfig.Width = frm_Setup.btnReset.Width
        frm_Setup.btnCalibration.Width = frm_Setup.btnReset.Width
        ' The form is made 20% wider than the reset button's right edge. The library group sets
        ' the final width later.
        frm_Setup.Width = 1.2 * (frm_Setup.btnReset.Left + frm_Setup.btnReset.Width)
        frm_Setup.btnCalibration.Left = frm_Setup.btnSaveConfig.Left
        frm_Setup.btnCalibration.Top = frm_Setup.btnSaveConfig.Top + 1.1 * frm_Setup.btnSaveConfig.Height
        frm_Setup.btnCalibration.Visible = False
        frm_Setup.btnReset.Left = frm_Setup.btnSaveConfig.Left
        frm_Setup.btnReset.Top = frm_Setup.btnCalibration.Top + 1.1 * frm_Setup.btnCalibration.Height


        ' The library group lines up with the fifth output-control group. It is shown only while
        ' the form width is derived from it and is then hidden again.
        frm_Setup.GrLibrary.Top = frm_Setup.GBBitOutCntrl(5).Top
        frm_Setup.GrLibrary.Width = frm_Setup.btnReset.Width
        frm_Setup.GrLibrary.Left = frm_Setup.btnReset.Left
        frm_Setup.GrLibrary.Visible = True
        frm_Setup.Width = frm_Setup.GrLibrary.Left + frm_Setup.GrLegend.Width + frm_Setup.GroupBox1.Left
        frm_Setup.GrLibrary.Visible = False
        ' The calibration group sits just below Cancel and is 5% wider than that button.
        frm_Setup.GrCalibration.Top = frm_Setup.btnCancel.Top + frm_Setup.btnCancel.Height + 1.04
        frm_Setup.GrCalibration.Left = frm_Setup.btnCancel.Left
        frm_Setup.GrCalibration.Width = 1.05 * frm_Setup.btnCancel.Width
        frm_Setup.GrCalibration.Visible = True

    End Sub

    ''' <summary>
    ''' Builds and shows a second setpoint form in library mode with a 100 ms sample interval.
    ''' LoadFromLib_Flag is set before Show so the form knows its mode as it opens. Back and Cancel
    ''' are then stacked under the save button, and the same layout as CreateAllSetpointForm
    ''' follows.
    ''' </summary>
    Private Sub CreateAllSetpointFormLib()
        Try
            frmSetupLib = New FrmSetPoint()
            frmSetupLib.Text = "sender.Text"
            ' Removing "&" strips any mnemonic markers from the title text.
            frmSetupLib.Text = frmSetupLib.Text.Replace("&", "")
            m_SampleInterval_in_ms = 100
            Show_SamplingRate_in_StatusBar()
            frmSetupLib.btnBack.Left = frmSetupLib.btnSaveConfig.Left
            frmSetupLib.btnBack.Top = frmSetupLib.btnSaveConfig.Top + 1.1 * frmSetupLib.btnSaveConfig.Height
            frmSetupLib.btnCancel.Left = frmSetupLib.btnSaveConfig.Left
            frmSetupLib.btnCancel.Top = frmSetupLib.btnBack.Top + 1.1 * frmSetupLib.btnBack.Height
            frmSetupLib.LoadFromLib_Flag = True
            frmSetupLib.Show()

            frmSetupLib.btnCalibration.Visible = True
            frmSetupLib.btnSaveConfig.Width = frmSetupLib.btnReset.Width
            frmSetupLib.btnCalibration.Width = frmSetupLib.btnReset.Width
            frmSetupLib.Width = 1.2 * (frmSetupLib.btnReset.Left + frmSetupLib.btnReset.Width)
            frmSetupLib.btnCalibration.Left = frmSetupLib.btnSaveConfig.Left
            frmSetupLib.btnCalibration.Top = frmSetupLib.btnSaveConfig.Top + 1.1 * frmSetupLib.btnSaveConfig.Height
            frmSetupLib.btnCalibration.Visible = False
            frmSetupLib.btnReset.Left = frmSetupLib.btnSaveConfig.Left
            frmSetupLib.btnReset.Top = frmSetupLib.btnCalibration.Top + 1.1 * frmSetupLib.btnCalibration.Height


            frmSetupLib.GrLibrary.Top = frmSetupLib.GBBitOutCntrl(5).Top
            frmSetupLib.GrLibrary.Width = frmSetupLib.btnReset.Width
            frmSetupLib.GrLibrary.Left = frmSetupLib.btnReset.Left
            frmSetupLib.GrLibrary.Visible = True
            frmSetupLib.Width = frmSetupLib.GrLibrary.Left + frmSetupLib.GrLegend.Width + frmSetupLib.GroupBox1.Left
            frmSetupLib.GrLibrary.Visible = False
            frmSetupLib.GrCalibration.Top = frmSetupLib.btnCancel.Top + frmSetupLib.btnCancel.Height + 1.04
            frmSetupLib.GrCalibration.Left = frmSetupLib.btnCancel.Left
            frmSetupLib.GrCalibration.Width = 1.05 * frmSetupLib.btnCancel.Width
            frmSetupLib.GrCalibration.Visible = True
        Catch ex As Exception
            ' Any failure while building the form stops in the debugger instead of being reported
            ' to the user.
            Debugger.Break()
        End Try
    End Sub

End Class

' Handles the library menu actions, lays out the current-temperature form, toggles file logging,
' checks startup conditions and filters eight-channel readings. The library menu handlers share
' one setup form, frmSetup: each builds it through BeforeSetup, CreateAllSetpointForm and
' AfterSetup, then sets a flag for load, save or delete. Each reading is a string of eight fields
' split by chArr, with each column padded to nine characters. FilterWork, FilterWork2 and
' GetFilterPointer store readings in shared arrays, using FilterPointer as the write index. The
' filter functions read those arrays back to build averaged rows in the same column layout.
' MainLoad checks the decimal symbol, loads the configuration and chooses a port.
Partial Public Class MDIGenForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the setup form in library-load mode. The form is built and flagged first.
    ''' LoadFromLibrary_Click then reports whether a file was chosen: on True the form is shown and
    ''' laid out, and on False it is closed and the Library and Setup menus are enabled again.
    ''' MenuLoadLib is disabled on entry, and neither branch here turns it back on.
    ''' </summary>
    Private Sub MenuLoadLib__Click_Old_Old()
        MenuLoadLib.Enabled = False
        BeforeSetup(MenuAllSettings)
        frmSetup.Hide()
        CreateAllSetpointForm(frmSetup)
        AfterSetup()
        ' The flag is set before LoadFromLibrary_Click runs, and set again after a successful
        ' load.
        frmSetup.LoadFromLib_Flag = True
        frmSetup.Timer1.Enabled = False
        frmSetup.Text = "Current Setttings"
        ' The title shows the last library file name when one is recorded; otherwise it keeps
        ' "Current Setttings".
        If LastLibraryFileName <> "" Then frmSetup.Text = LastLibraryFileName
        frmSetup.btnCalibration.Visible = False
        frmSetup.btnReset.Visible = False
        If frmSetup.LoadFromLibrary_Click() Then
            frmSetup.Show()
            frmSetup.cbxFilter.Text = gsFilterLevel
            frmSetup.GrCalibration.Visible = False
            ' Places the form directly under the outputs group. Its width is the library group's
            ' left edge plus the legend width plus GroupBox1's left margin.
            frmSetup.Top = GrOutputs.Top + GrOutputs.Height
            frmSetup.Left = 0
            frmSetup.Width = frmSetup.GrLibrary.Left + frmSetup.GrLegend.Width + frmSetup.GroupBox1.Left
            frmSetup.SetDifferenceColors4Card_MonitorSettings()
            frmSetup.LoadFromLib_Flag = True
            frmSetup.btnSaveConfig.Text = "Save &Settings && Exit"
            frmSetup.btnSaveConfig.Visible() = True
            frmSetup.btnSaveConfig.Enabled() = True
        Else ' No file is choosed
            ' Cancelled load: clears Trans_FormOpened_Flag, closes the form and re-enables the
            ' Library and Setup menus.
            Trans_FormOpened_Flag = False
            frmSetup.Close()
            MenuLibrary.Enabled = True
            MenuSetup.Enabled = True
        End If
        ' After these two assignments, curSentString holds "<".
        curSentString = ">"
        curSentString = "<"
        frmSetup.Timer1.Enabled = False
    End Sub

    Private Sub MenuLoadLib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLoadLib.Click
        MenuLoadLib__Click_Old_Old()
    End Sub

    ''' <summary>
    ''' FT switches the setpoint, setup and library menus, the outputs group and the logging button
    ''' on or off together. The Cancel button of the given setup form is shown in both cases, and
    ''' Invalidate repaints the main form.
    ''' </summary>
    Public Sub DoDisEnableMenuSetupLib(ByVal FT As Boolean, ByVal frm_Setup As FrmSetPoint)
        MenuSetpoints.Enabled = FT
        MenuSetup.Enabled = FT
        MenuLibrary.Enabled = FT
        GrOutputs.Enabled = FT
        btnStartSave2file.Enabled = FT
        frm_Setup.btnCancel.Visible = True
        Invalidate()
    End Sub

    ''' <summary>
    ''' Builds the setup form the same way as the load path and hides calibration and reset.
    ''' Save2Lib_Flag is set only after the form is made visible.
    ''' </summary>
    Private Sub MenuSaveLib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSaveLib.Click
        BeforeSetup(MenuAllSettings)
        CreateAllSetpointForm(frmSetup)
        AfterSetup()
        frmSetup.btnCalibration.Visible = False
        frmSetup.btnReset.Visible = False
        frmSetup.Text = "Current Setttings"
        frmSetup.Visible = True
        frmSetup.Save2Lib_Flag = True
    End Sub

    ''' <summary>
    ''' Runs the whole load handler first, including its file choice, then switches the setup form
    ''' into delete mode. It hides Save, shows the library group, sets DeleteLibraryFlag and clears
    ''' LoadFromLib_Flag before DeLLibFile_Click runs.
    ''' </summary>
    Private Sub MenuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDelete.Click
        MenuLoadLib_Click(MenuLoadLib, e)
        frmSetup.btnSaveConfig.Visible = False
        frmSetup.GrLibrary.Visible = True
        DeleteLibraryFlag = True
        frmSetup.LoadFromLib_Flag = False
        frmSetup.DeLLibFile_Click()
    End Sub

    ''' <summary>
    ''' Lays out every control as a fraction of the form's current size. Example for 400×300: the
    ''' group box top is 0.02×300=6 and its left is 0.015×400=6. Its width is 400−4×6=376 and its
    ''' height is 300−4×6=276.
    ''' </summary>
    Public Sub CreateCurTCForm(ByRef MeTC As Current_TC_Form)
        Dim He As Single
        Dim Wi As Single
        Wi = MeTC.Width
        He = MeTC.Height
        MeTC.LbLGradCF.Top = MeTC.LbLDegrees.Top
        MeTC.GrBxChannelName.Top = Convert.ToInt16(0.02 * He)
        MeTC.GrBxChannelName.Left = Convert.ToInt16(0.015 * Wi)
        MeTC.GrBxChannelName.Width = Convert.ToInt16(Wi) - 4 * MeTC.GrBxChannelName.Left
        MeTC.GrBxChannelName.Height = Convert.ToInt16(He) - 4 * MeTC.GrBxChannelName.Top


        MeTC.LbLDegrees.Top = Convert.ToInt16(0.08 * He)
        MeTC.LbLDegrees.Height = Convert.ToInt16(0.2 * He)
        ' kW = 1.0 selects a wide degrees label near the left edge. Otherwise the label is 0.55 of
        ' the width and placed at 0.4 of the space left beside it and the unit label. Example:
        ' Wi=400 and a unit label 40 wide give width 220 and left 0.4×(400−220−40)=56.
        If kW = 1.0 Then
            MeTC.LbLDegrees.Width = Convert.ToInt16(0.65 * Wi)
            MeTC.LbLDegrees.Left = Convert.ToInt16(0.025 * Wi)
        Else
            MeTC.LbLDegrees.Width = Convert.ToInt16(0.55 * Wi)
            MeTC.LbLDegrees.Left = Convert.ToInt16(0.4 * (Wi - MeTC.LbLDegrees.Width - MeTC.LbLGradCF.Width))
        End If
        ' The unit label sits just right of the degrees label.
        MeTC.LbLGradCF.Left = MeTC.LbLDegrees.Left + MeTC.LbLDegrees.Width

        ' The later assignment wins, so the state matrix starts at 0.68 of the height and takes a
        ' quarter of it.
        MeTC.mtrxSPstate.Top = Convert.ToInt16(0.72 * He)
        MeTC.mtrxSPstate.Top = Convert.ToInt16(0.68 * He)
        MeTC.mtrxSPstate.Left = Convert.ToInt16(0.01 * Wi)
        MeTC.mtrxSPstate.Width = Convert.ToInt16(0.95 * Wi)
        MeTC.mtrxSPstate.Height = Convert.ToInt16(0.25 * He)

        ' The meter starts under the degrees label, and its height is 1.1 times the gap to the
        ' state matrix, so it reaches slightly into the matrix. Example He=300: degrees top 24 and
        ' height 60 put the meter top at 84. With the matrix at 204, the height is 1.1×120=132.
        MeTC.MtrTemp.Top = MeTC.LbLDegrees.Top + MeTC.LbLDegrees.Height
        MeTC.MtrTemp.Left = Convert.ToInt16(0.01 * Wi)
        MeTC.MtrTemp.Width = MeTC.LbLDegrees.Width + 2 * MeTC.LbLDegrees.Left - MeTC.MtrTemp.Left
        MeTC.MtrTemp.Height = Convert.ToInt16(1.1 * (MeTC.mtrxSPstate.Top - MeTC.MtrTemp.Top))

        ' The graph button fills the space from the meter's right edge to the group box width, at
        ' half the meter's height.
        MeTC.btnShowGraph.Top = MeTC.MtrTemp.Top
        MeTC.btnShowGraph.Left = MeTC.MtrTemp.Left + MeTC.MtrTemp.Width
        MeTC.btnShowGraph.Height = Convert.ToInt16(0.5 * MeTC.MtrTemp.Height)
        MeTC.btnShowGraph.Width = MeTC.GrBxChannelName.Width - MeTC.MtrTemp.Width
        MeTC.btnShowGraph.BackColor = MeTC.MtrTemp.BackColor

        MeTC.lblDviceType.Top = MeTC.btnShowGraph.Top - MeTC.LbLGradCF.Height
        ' Re-aligned here because LbLDegrees.Top was moved after the first alignment.
        MeTC.LbLGradCF.Top = MeTC.LbLDegrees.Top
    End Sub

    ''' <summary>
    ''' StartSave2File_Flag decides the direction. Starting also records the configuration time
    ''' through SaveConfigTime; stopping does not.
    ''' </summary>
    Private Sub btnStartSave2file_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartSave2file.Click
        If StartSave2File_Flag = False Then
            StartSave2File()
            SaveConfigTime()
        Else
            StopSave2File()
        End If
    End Sub

    ''' <summary>
    ''' Each tick swaps the logo and the analog clock. While Card_Not_Connected is set, the tick
    ''' clears it and OneTimesOnly and calls Starter to try again.
    ''' </summary>
    Private Sub TimerLogoClock_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLogoClock.Tick
        If AnalogClock1.Visible = True Then
            PicLogo.Visible = True
            AnalogClock1.Visible = False
        Else
            PicLogo.Visible = False
            AnalogClock1.Visible = True
        End If
        If Card_Not_Connected = True Then
            Card_Not_Connected = False
            OneTimesOnly = False
            Starter()

        End If ' Card_not_connected = true 

        ' Reading Top only probes frmSetup. Error 91 (object reference not set) means there is no
        ' setup form. frmTransp is then probed the same way, and Do_Stop runs only when that
        ' second read succeeds.
        Try
            Dim xx As Integer
            xx = frmSetup.Top
        Catch exct As Exception
            If Err().Number = 91 Then 'so form setup was closed
                Try
                    Dim yy As Integer
                    yy = frmTransp.Top
                    Do_Stop()
                Catch exct2 As Exception
                    If Err().Number = 91 Then 'so form setup and Transparency were closed
                    End If
                End Try
            End If
        End Try

    End Sub

    Private Sub swtOutBase_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles swtOutBase2.Leave
        Dim a As Byte
        a = 1
    End Sub

    Private Sub swtOutput_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles swtOutBase.MouseLeave
        Dim a As Byte
        a = 1
    End Sub

    ''' <summary>
    ''' Stops the whole process with End when the system decimal symbol is not ".". The filter code
    ''' parses readings with Convert.ToSingle, which depends on that symbol.
    ''' </summary>
    Private Sub MainLoad()
        DecSym = Get_DecSymbol()
        If DecSym <> "." Then
            MessageBox.Show("The decimal symbol in your System (Regional and Language " & _
                            "Options/Customize) is not '.'" & vbLf & _
                            vbCr & "This version supports only '.' decimal symbol." & vbLf & _
                            vbCr & "You may change the 'Decimal symbol' to '.' " & _
                                   "and the 'Digit grouping symbol' to ',' " & vbLf & _
                            vbCr & "and then try to run this utility again." & vbLf & _
                            vbCr & "(If there is no '.' or ',' in the pop-up list," & _
                                   " type it using your keyboard.)" & vbLf & _
                            vbCr & "Please make sure that this change won't harm" & _
                                   " any of your other applications.", _
                            "Attention!!!", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        ' Disables Files and hides the Setup and Library menus; this method does not show them
        ' again.
        MenuEnableStatus(False)

        ' Constants are initialised before the configuration and time files are loaded.
        Init_Consts()
        LoadConfigFile()
        LoadConfigTimeFile()

        Driver_TYPE = GetTCIC_Driver_Type()
        Driver_TYPE = "COM" 'for setting by hand
        ' USB gathers serial numbers, and COM needs nothing more. Any other value shows a message
        ' and leaves before the port type is assigned.
        Select Case Driver_TYPE
            Case "USB"
                GetUSB_Serial_Numbers()
            Case "COM"
            Case Else
                MessageBox.Show("TCIC driver is not installed.", _
                                     "Sorry...", _
                                     MessageBoxButtons.OK, _
                                     MessageBoxIcon.Information)
                Exit Sub
        End Select
        m_CommPort.sPortType = Driver_TYPE

        ' Fixes the sampling interval at 50 ms and shows the resulting rate in the status bar.
        m_SampleInterval_in_ms = 50
        Show_SamplingRate_in_StatusBar()
        UpDate_After_Card_Settings = True
        ' Flag_welcome_is_Pause is True only while this warning box is open.
        Flag_welcome_is_Pause = True
        MessageBox.Show("This application does not allow to start running with " & _
                        "RS485 group of boards." & vbCrLf & _
                        " Make sure that at this stage no RS485 group of boards is " & _
                        "connected." & vbCrLf & _
                        " Otherwise upredictable results may occur.", _
                                      "Attention!!!", _
                                      MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Flag_welcome_is_Pause = False
        ' With the new port check, a board number of 0 or below reports that no free board exists.
        ' Exactly 1 records that port and its label and hides the port selector. Larger numbers
        ' leave the selector visible. Otherwise the older CheckForPorts is used.
        If CheckForPorts_New() = True Then
            m_ModemPortNumber = Get_TCIC_Board_Number()

            Do_Select_port()

            If m_ModemPortNumber <= 0 Then
                NoFreeTCIC()
            Else
                If m_ModemPortNumber = 1 Then
                    iInitialPort = m_ModemPort
                    PortNumber = " (" & Driver_TYPE & m_ModemPort.ToString & ")"
                    GrSelectPort.Visible = False
                End If
            End If
        Else ' No (old) tcdiv...
            CheckForPorts() ' to be sure that a port is open!!!
        End If
        ' Processes pending window messages before startup returns.
        Application.DoEvents()

    End Sub

    Private Sub MenuEnableStatus(ByVal FT As Boolean)
        MenuFiles.Enabled = FT
        MenuSetup.Visible = FT
        MenuLibrary.Visible = FT
    End Sub

    ''' <summary>
    ''' Saves the Enabled state of output switches 1 to 8 into BeforeOutputClick.
    ''' SetBeforeOutputClickStatus restores it from there.
    ''' </summary>
    Public Sub GetBeforeOutputClickStatus()
        Dim cnt As Byte
        For cnt = 1 To 8
            BeforeOutputClick(cnt) = swtOutput(cnt).Enabled
        Next
    End Sub

    Public Sub SetBeforeOutputClickStatus()
        Dim cnt As Byte
        For cnt = 1 To 8
            swtOutput.GetValue(cnt).Enabled = BeforeOutputClick.GetValue(cnt)
        Next
    End Sub

    ''' <summary>
    ''' FT is written straight to Enabled, so True enables all eight switches.
    ''' </summary>
    Public Sub SetDisableAllOutputs(ByVal FT As Boolean)
        Dim cnt As Byte
        For cnt = 1 To 8
            swtOutput(cnt).Enabled = FT
        Next

    End Sub

    Private Sub MenuLibrary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuLibrary.Click
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Takes a row of nine-character columns and overwrites the listed columns; a 0 entry ends the
    ''' list. Entries 1–8 put "   N/A  " over the first eight characters of that column and keep its
    ''' trailing separator. Example: entry 2 keeps characters 0–8, inserts 8 characters and resumes
    ''' at 17. Entries above 8 write "  Open  " starting at column entry−10; for example, 12 starts
    ''' at character 9.
    ''' </summary>
    Private Function InsertNone(ByVal value As String, ByVal NoneIndexArr() As Byte) As String
        Dim cnt As Byte
        Dim CurTime As Integer
        InsertNone = value
        For cnt = 1 To 8
            If NoneIndexArr(cnt) = 0 Then 'no more N/A or Open
                Exit For
            ElseIf NoneIndexArr(cnt) <= 8 Then 'insert N/A
                Dim NoneStr As String
                NoneStr = "   N/A  "
                InsertNone = _
                    InsertNone.Substring(0, (NoneIndexArr(cnt) - 1) * 9) & _
                    NoneStr & _
                    InsertNone.Substring(NoneIndexArr(cnt) * 9 - 1)

            Else 'for Open
                Dim OpenStr As String
                OpenStr = "  Open  "
                InsertNone = _
                    InsertNone.Substring(0, (NoneIndexArr(cnt) - 11) * 9) & _
                    OpenStr & _
                    InsertNone.Substring((NoneIndexArr(cnt) - ciCurTimeMSSize2) * 9 - 1)
            End If
        Next
        ' LogFileCounter counts rows. On the first row with the ms option checked, StartDateTime
        ' is captured, so the times are elapsed ms since that row.
        LogFileCounter = LogFileCounter + 1
        Dim CurDate As String
        Dim CurTimeStr As String
        Dim DT As System.DateTime
        If chkShowDateTime4eR.CheckState = CheckState.Checked Then
            DT = Now
            CurDate = DT.ToString
            CurDate = CurDate.Trim & vbTab
        Else
            CurDate = ""
        End If
        If chkShowTimeMS4eR.CheckState = CheckState.Checked Then
            If LogFileCounter = 1 Then
                StartDateTime = GetTickCount_Ext()
            End If
            CurTime = GetTickCount_Ext - StartDateTime

            ' For intervals of 1 s or more, the gap between consecutive rows is compared with the
            ' interval, and the difference is clamped to ±3%. Example: a 1000 ms interval and a
            ' 1050 ms gap give −50, which is clamped to −30. The block then sets SampCompensation
            ' to −100.
            If m_SampleInterval_in_ms >= 1000 Then
                GTCP_Prev = GTCP_Curr
                GTCP_Curr = CurTime
                If GTCP_Prev > 0 Then
                    Dim ActInter As Integer
                    ActInter = GTCP_Curr - GTCP_Prev
                    SampCompensation = m_SampleInterval_in_ms - ActInter
                    Dim Med As Single
                    Med = 0.03 'compensation percent
                    If Math.Abs(SampCompensation) > Med * m_SampleInterval_in_ms Then
                        If SampCompensation > 0 Then
                            SampCompensation = Med * m_SampleInterval_in_ms
                        Else
                            SampCompensation = -Med * m_SampleInterval_in_ms
                        End If
                    End If
                End If
                SampCompensation = -100
            End If
            CurTimeStr = CurTime.ToString("0")
            CurTimeStr = CurTimeStr & vbTab
        Else
            CurTimeStr = ""
        End If
        ' Row layout: optional date and tab, two spaces, optional elapsed ms and tab, two spaces,
        ' then the data columns.
        InsertNone = CurDate & "  " & CurTimeStr & "  " & InsertNone

    End Function

    ''' <summary>
    ''' Circular store: FilterPointer runs 1..FilterBufferSize and then wraps to 1, and the first
    ''' wrap sets BufferIsFull. Each new string overwrites the oldest.
    ''' </summary>
    Private Sub FilterWork2(ByVal CurString As String)
        FilterPointer = FilterPointer + 1
        If FilterPointer > FilterBufferSize Then
            FilterPointer = 1
            BufferIsFull = True
        End If
        FilterArrStr(FilterPointer) = CurString
    End Sub

    ''' <summary>
    ''' Growing store: the array is enlarged on every call with ReDim Preserve, and the pointer
    ''' never wraps.
    ''' </summary>
    Private Sub FilterWork(ByVal CurString As String)

        FilterPointer = FilterPointer + 1
        ReDim Preserve FilterArrStr(FilterPointer)
        FilterArrStr(FilterPointer) = CurString

    End Sub

    ''' <summary>
    ''' Trimmed mean of the newest LastNumber+1 rows (StartFrom through FilterPointer) for each
    ''' column. Trimming uses the fixed 20 percent constant, not FilterPercent. Example
    ''' LastNumber=50: FilterLenght=5, so sorted positions 5 to 45 are averaged, 41 values. If the
    ''' pointer has not passed LastNumber, a row of "1111.111" markers is returned. After the size
    ''' message box, the result is Nothing.
    ''' </summary>
    Private Function GetStringAfterFilter(ByVal LastNumber As Integer, ByVal FilterPercent As Single) As String

        If LastNumber > FilterBufferSize Then
            MessageBox.Show("LastNumber > FilterBufferSize", "Filter Error")
            Exit Function
        Else
            Dim TempArr() As Single
            Dim TempStrArr() As String
            ReDim TempArr(8)
            ReDim TempStrArr(8)

            Dim AverageText As String
            Dim NumStr As String
            Dim cnt As Integer
            Dim cnt_str As Byte
            Dim cnt_1_4, cnt_5_8 As Integer

            Const FilterPercent2 As Single = 20
            ' Integer conversion of this Double rounds to even; for example, 12.5 becomes 12.
            Dim FilterLenght As Integer = 0.5 * LastNumber * FilterPercent2 / 100
            cnt_1_4 = FilterLenght
            cnt_5_8 = LastNumber - FilterLenght

            Dim TempArr_1(LastNumber + 1) As Single
            Dim TempArr_2(LastNumber + 1) As Single
            Dim TempArr_3(LastNumber + 1) As Single
            Dim TempArr_4(LastNumber + 1) As Single
            Dim TempArr_5(LastNumber + 1) As Single
            Dim TempArr_6(LastNumber + 1) As Single
            Dim TempArr_7(LastNumber + 1) As Single
            Dim TempArr_8(LastNumber + 1) As Single
            Dim TempStr2Arr(8) As String
            Dim Avers As Single
            Dim LasAds As Integer
            Dim StartFrom As Integer

            For cnt = 1 To 8
                TempStrArr(cnt) = 0
            Next

            If FilterPointer > LastNumber Then

                StartFrom = FilterPointer - LastNumber
                For cnt = StartFrom To FilterPointer
                    NumStr = FilterArrStr(cnt)
                    TempStr2Arr = NumStr.Split(chArr)
                    For cnt_str = 1 To 8
                        TempArr(cnt_str) = Convert.ToSingle(TempStr2Arr(cnt_str - 1))
                        FilterArrSng(cnt, cnt_str) = TempArr(cnt_str)
                    Next
                    TempArr_1(cnt - StartFrom + 1) = FilterArrSng(cnt, 1)
                    TempArr_2(cnt - StartFrom + 1) = FilterArrSng(cnt, 2)
                    TempArr_3(cnt - StartFrom + 1) = FilterArrSng(cnt, 3)
                    TempArr_4(cnt - StartFrom + 1) = FilterArrSng(cnt, 4)
                    TempArr_5(cnt - StartFrom + 1) = FilterArrSng(cnt, 5)
                    TempArr_6(cnt - StartFrom + 1) = FilterArrSng(cnt, 6)
                    TempArr_7(cnt - StartFrom + 1) = FilterArrSng(cnt, 7)
                    TempArr_8(cnt - StartFrom + 1) = FilterArrSng(cnt, 8)

                Next cnt

                For cnt_str = 1 To 8
                    System.Array.Sort(TempArr_1)
                    System.Array.Sort(TempArr_2)
                    System.Array.Sort(TempArr_3)
                    System.Array.Sort(TempArr_4)
                    System.Array.Sort(TempArr_5)
                    System.Array.Sort(TempArr_6)
                    System.Array.Sort(TempArr_7)
                    System.Array.Sort(TempArr_8)
                    Avers = 0
                    For LasAds = cnt_1_4 To cnt_5_8
                        Avers = Avers + CType(Choose(cnt_str, TempArr_1, TempArr_2, TempArr_3, TempArr_4, TempArr_5, TempArr_6, TempArr_7, TempArr_8), Single())(LasAds)
                    Next LasAds
                    Avers = Avers / (cnt_5_8 - cnt_1_4 + 1)
                    ' Each column is padded on the left to nine characters, its tab included, to
                    ' match the row layout used elsewhere.
                    TempStrArr(cnt_str) = Format(Avers, "0.000") & vbTab

                    Dim NumsLen As Integer
                    NumsLen = Len(TempStrArr(cnt_str))
                    AverageText = AverageText & Space(9 - NumsLen) & TempStrArr(cnt_str)

                Next cnt_str
                GetStringAfterFilter = AverageText
            Else
                GetStringAfterFilter = "1111.111" & vbTab & "1111.111" & vbTab & "1111.111" _
                    & vbTab & "1111.111" & vbTab & "1111.111" & vbTab & "1111.111" & vbTab _
                    & "1111.111" & vbTab & "1111.111" & vbTab
            End If
        End If

    End Function

    ''' <summary>
    ''' Plain mean of every stored row from 1 to FilterPointer for each column, in the same
    ''' nine-character layout. Min and max per column are collected but are not part of the result.
    ''' With FilterPointer = 0, each column is 0/0, which formats as NaN.
    ''' </summary>
    Private Function GetStringAfterMeanFilter(ByVal LastNumber As Integer, ByVal FilterPercent As Single) As String

        If LastNumber > FilterBufferSize Then
            MessageBox.Show("LastNumber > FilterBufferSize", "Filter Error")
            Exit Function
        Else
            Dim TempArr() As Single
            ReDim TempArr(8)
            Dim SumArr() As Single
            ReDim SumArr(8)
            Dim NumStr As String
            Dim cnt As Integer
            Dim cnt_str As Byte
            Dim TempStrArr() As String
            Dim MinBufArr As Single()
            Dim MaxBufArr As Single()
            ReDim MinBufArr(8)
            ReDim MaxBufArr(8)

            Dim MinMaxBufArr As String
            Dim AverageOnPointer As Single
            Dim AverageText As String


            ReDim TempStrArr(8)
            For cnt = 1 To 8
                MinBufArr(cnt) = 9999
                MaxBufArr(cnt) = -9999
                SumArr(cnt) = 0
            Next

            Dim LowLimit As Integer

            LowLimit = 1

            For cnt = LowLimit To FilterPointer
                NumStr = FilterArrStr(cnt)
                TempStrArr = NumStr.Split(chArr)
                For cnt_str = 1 To 8
                    TempArr(cnt_str) = Convert.ToSingle(TempStrArr(cnt_str - 1))
                    SumArr(cnt_str) = SumArr(cnt_str) + TempArr(cnt_str)
                    If MinBufArr(cnt_str) > TempArr(cnt_str) Then MinBufArr(cnt_str) = TempArr(cnt_str)
                    If MaxBufArr(cnt_str) < TempArr(cnt_str) Then MaxBufArr(cnt_str) = TempArr(cnt_str)
                Next cnt_str
            Next cnt

            AverageText = ""
            For cnt = 1 To 8
                AverageOnPointer = SumArr(cnt) / (FilterPointer)
                MinMaxBufArr = Format(AverageOnPointer, "0.000") & vbTab

                Dim NumsLen As Integer
                NumsLen = Len(MinMaxBufArr)
                AverageText = AverageText & Space(9 - NumsLen) & MinMaxBufArr

            Next cnt
            GetStringAfterMeanFilter = AverageText
        End If

    End Function

    ''' <summary>
    ''' Same wrap rule as FilterWork2, but sized by iFilterBufferSize and writing FilterBuffer,
    ''' which getValueAfterFilter8 reads.
    ''' </summary>
    Private Sub GetFilterPointer(ByVal CurString As String)
        FilterPointer = FilterPointer + 1
        If FilterPointer > iFilterBufferSize Then
            BufferIsFull = True
            FilterPointer = 1
        End If
        FilterBuffer(FilterPointer) = CurString
    End Sub

    ''' <summary>
    ''' Multiplies each of the eight fields by Num. The input must have length cMaxStringLength.
    ''' Each product is formatted to three decimals, cut or padded to eight characters and followed
    ''' by a tab. Example: Num=2 and field "1.5" give "3.000   ". A wrong length, in or out, or a
    ''' parse error returns Nothing.
    ''' </summary>
    Private Function MuL_NumberByString(ByVal Num As Single, ByVal CurStr As String) As String
        If CurStr.Length <> cMaxStringLength Then
            Exit Function
        Else
            Try
                Dim TmpStr As String
                Dim TmpStrArr(8) As String
                Dim NumOfc As Integer
                Dim NumLen As Integer
                Dim NumStr As String
                TmpStrArr = CurStr.Split(chArr)
                TmpStr = ""
                For NumOfc = 1 To 8
                    NumStr = Format((Num * CSng(TmpStrArr(NumOfc - 1))), "0.000")
                    NumLen = Len(NumStr)
                    If NumLen >= 8 Then
                        NumStr = NumStr.Substring(0, 8)
                    Else
                        NumStr = NumStr & Space(8 - NumLen)
                    End If
                    TmpStr = TmpStr & NumStr & vbTab
                Next NumOfc
                If TmpStr.Length = cMaxStringLength Then
                    MuL_NumberByString = TmpStr
                    Exit Function
                End If
            Catch exct As Exception
            End Try
        End If
    End Function

    ''' <summary>
    ''' Adds two rows field by field, using the same length check and field format as
    ''' MuL_NumberByString. It has no Try, so a parse error goes to the caller.
    ''' </summary>
    Private Function String1_Plus_String2(ByVal CurStr1 As String, ByVal CurStr2 As String) As String
        If CurStr1.Length <> cMaxStringLength Then
            Exit Function
        Else
            If CurStr2.Length <> cMaxStringLength Then
                Exit Function
            Else
                Dim TmpStr As String
                Dim TmpStrArr1(8) As String
                Dim TmpStrArr2(8) As String
                Dim NumOfc As Integer
                Dim NumLen As Integer
                Dim NumStr As String
                TmpStrArr1 = CurStr1.Split(chArr)
                TmpStrArr2 = CurStr2.Split(chArr)
                TmpStr = ""
                For NumOfc = 1 To 8
                    NumStr = Format((CSng(TmpStrArr1(NumOfc - 1)) + _
                                     CSng(TmpStrArr2(NumOfc - 1))), "0.000")
                    NumLen = Len(NumStr)
                    If NumLen >= 8 Then
                        NumStr = NumStr.Substring(0, 8)
                    Else
                        NumStr = NumStr & Space(8 - NumLen)
                    End If
                    TmpStr = TmpStr & NumStr & vbTab
                Next NumOfc
                If TmpStr.Length = cMaxStringLength Then
                    String1_Plus_String2 = TmpStr
                    Exit Function
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Smooths FilterBuffer around FilterPointer. Min8 and Max8 are reset to sentinels before each
    ''' getAverage8 call receives them. Any exception, including a Nothing row reaching
    ''' String1_Plus_String2, makes the result Nothing.
    ''' </summary>
    Private Function getValueAfterFilter8() As String

        Dim cnt As Integer
        Dim OneValue As Single = 0

        Try 'for not to stop the program later 
            For cnt = 1 To 8 'set the Min and Max values to "Zero" bufers
                Min8(cnt) = 99999
                Max8(cnt) = -99999
            Next

            If BufferIsFull = True Then 'Yes
                Dim TmpStr As String
                Dim ValueStr2 As String
                Dim NewNumberValue As Single
                ' Just wrapped to slot 1: averages the last iLastNumer−1 slots, weights them by
                ' iLastNumer−2, adds slot 1 and divides by iLastNumer−1. Example iLastNumer=10:
                ' eight times that average, plus slot 1, divided by 9.
                If FilterPointer = 1 Then ' it is the 1st element
                    ValueStr2 = MuL_NumberByString(iLastNumer - 2, getAverage8(Min8, Max8, iFilterBufferSize - iLastNumer + 2, iFilterBufferSize))
                    TmpStr = String1_Plus_String2(FilterBuffer(1), ValueStr2)
                    NewNumberValue = 1 / (iLastNumer - 1)
                    getValueAfterFilter8 = MuL_NumberByString(NewNumberValue, TmpStr)
                ElseIf FilterPointer >= iLastNumer Then 'Last part of the Buffer
                    getValueAfterFilter8 = getAverage8(Min8, Max8, FilterPointer - iLastNumer + 1, FilterPointer)
                Else 'NOT Last part of the Buffer
                    TmpStr = MuL_NumberByString(FilterPointer - 2, getAverage8(Min8, Max8, 1, FilterPointer))
                    ValueStr2 = MuL_NumberByString(iLastNumer - FilterPointer - 1, getAverage8(Min8, Max8, iFilterBufferSize - iLastNumer + FilterPointer + 1, iFilterBufferSize))
                    ValueStr2 = String1_Plus_String2(TmpStr, ValueStr2)
                    NewNumberValue = 1 / (iLastNumer - 3)
                    getValueAfterFilter8 = MuL_NumberByString(NewNumberValue, ValueStr2)
                End If
            Else ' No
                ' Before the first wrap, the first two entries are returned raw. After that, all
                ' entries so far are averaged until the pointer passes iLastNumer, and then the
                ' window from FilterPointer−iLastNumer onward is used.
                If FilterPointer <= iLastNumer Then 'Yes
                    If FilterPointer - 2 > 0 Then
                        getValueAfterFilter8 = getAverage8(Min8, Max8, 1, FilterPointer)
                    Else
                        getValueAfterFilter8 = FilterBuffer(FilterPointer)
                    End If
                Else ' No
                    getValueAfterFilter8 = getAverage8(Min8, Max8, FilterPointer - iLastNumer, FilterPointer)
                End If
            End If

        Catch exct As Exception
            Exit Function
        End Try

    End Function

End Class

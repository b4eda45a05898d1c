' Turns incoming eight-channel temperature lines into displayed, filtered and optionally saved
' samples, and handles the main form's window, button and output-switch housekeeping. Do_Great
' handles lines of exactly 72 characters, while Do_Less handles longer lines that also carry
' cold-junction, output-state and card-filter fields. Both throttle output by the sampling
' interval and periodically refresh the cold-junction reading. Filtering in Do_Less keeps a moving
' average over a ring buffer shared through FilterPointer, OldestPointer, znamen and the running
' sums. Init_FilterData must reset that state before Get_FilterPointer, Get_OldestPointer and
' get_Average8 are used in that order for each line.
Option Explicit On
Imports System.IO.Ports



Imports System.Threading
Imports System.Runtime.InteropServices

Imports Microsoft.Win32

Partial Public Class MDIGenForm
Inherits System.Windows.Forms.Form


    ''Cold Junction - related:

    Private Const ColdJunctionTimeInterval As Integer = 10000
    ''' <summary>
    ''' Do_Great accepts only lines of exactly this length, and both averaging routines return a
    ''' result only when their assembled text reaches it.
    ''' </summary>
    Private Const cMaxStringLength As Integer = 72                          ' eight 9-character fields
    Private Const cMaxGlobalBufferPointer As Integer = iGlobBufferSize      ' last index of the global filter buffer

    ''' <summary>
    ''' Trimmed mean of FilterBuffer rows startInd..EndInd per channel: the sum minus the channel's
    ''' max and min, divided by the row count minus two. For exactly two rows it is half the sum.
    ''' Arrays are references, so MinP and MaxP are updated in the caller's arrays and start from
    ''' the caller's values. Example: rows 10, 12, 11 and 30 give (63 - 30 - 10) / 2 = 11.5, which
    ''' becomes "11.500  ". If any step throws or the text is not 72 characters, no string is
    ''' returned.
    ''' </summary>
    Private Function getAverage8(ByVal MinP() As Single, ByVal MaxP() As Single, ByVal startInd As Integer, ByVal EndInd As Integer) As String
        Dim sd As String ' string to divide
        Dim j As Integer
        Dim i As Single
        Dim ss As String
        Dim sLen As Int32
        Dim st As String
        Dim inArr(8) As String
        Dim summaArr(8) As Single
        Dim curValueArr(8) As Single
        Try
            For i = startInd To EndInd
                sd = GlobalObjects.FilterBuffer(i)
                inArr = sd.Split(chArr)
                For j = 1 To 8
                    curValueArr(j) = CType(inArr(j - 1), Single)
                    If MaxP(j) < curValueArr(j) Then MaxP(j) = curValueArr(j)
                    If MinP(j) > curValueArr(j) Then MinP(j) = curValueArr(j)
                    summaArr(j) += curValueArr(j)
                Next
            Next
            For j = 1 To 8
                If EndInd - startInd = 1 Then
                    ss = Format(summaArr(j) * 0.5, "0.000")
                Else
                    ss = Format((summaArr(j) - MaxP(j) - MinP(j)) / (EndInd - startInd - 1), "0.000")
                End If
                ' Each value is cut or space-padded to 8 characters, so eight fields plus tabs
                ' make 72.
                sLen = Len(ss)
                If sLen >= 8 Then
                    ss = ss.Substring(0, 8)
                Else
                    ss += Space(8 - sLen)
                End If
                st += ss & vbTab
            Next
            If st.Length = cMaxStringLength Then Return st
        Catch ex As System.Exception
        End Try
    End Function

    ''' <summary>
    ''' True shows all eight output switches, and False hides them.
    ''' </summary>
    Public Sub OutputAreDisabled2(ByVal FT As Boolean)
        Dim i As Int32
        For i = 1 To 8
            swtOutput(i).Visible = FT
        Next
    End Sub

    ''' <summary>
    ''' Pins the form to the top-left corner whenever it is moved.
    ''' </summary>
    Private Sub MDIGenForm_Move(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Move
        Me.Top = 0
        Me.Left = 0
    End Sub

    ''' <summary>
    ''' Clears the flag on every resize, then sets it again if the window is now minimized, so it
    ''' tracks the current state.
    ''' </summary>
    Private Sub MDIGenForm_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        If FormWindowStateMinimized Then FormWindowStateMinimized = False
        If WindowState = FormWindowState.Minimized Then FormWindowStateMinimized = True
    End Sub

    Public Sub RestoreMemuLoadLibStartSave()
        btnStartSave2file.Enabled = True
        MenuLoadLib.Enabled = True
        MenuSetpoints.Enabled = True
        MenuSetup.Enabled = True
    End Sub

    Private Sub btnStartSave2file_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStartSave2file.MouseLeave

        ' Needs a caption of at least four characters.
        If btnStartSave2file.Text.Substring(0, 4) = "Stop" Then
            btnStartSave2file.FaceColor = Color.Lime
        End If
    End Sub

    Private Sub btnStartSave2file_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles btnStartSave2file.MouseMove
        Dim i As Byte = 1
    End Sub

    ''' <summary>
    ''' Returns 1 when it consumes the line early (after a card-settings update or on a
    ''' cold-junction turn), otherwise the Byte default 0. The GTCP argument is overwritten with the
    ''' current tick count.
    ''' </summary>
    Private Function Do_Great(ByVal sd As String, ByVal GTCP As Int32) As Byte
        If Len(sd) = cMaxStringLength Then
            CounterGr = CounterGr + 1


            ' After a card-settings change, the first line is shown at once without throttling or
            ' saving, followed by a 500 ms pause.
            If UpDate_After_Card_Settings Then
                WriteMessage(sd, False)
                UpDate_After_Card_Settings = False
                MySleep(500)

                Return 1
            End If


            If gsFilterLevel <> "Off" Then
                If m_SampleInterval_in_ms > 1000 Then
                    If (CounterGr Mod m_SampleInterval_in_sec) = 0 Then
                        GetFilterPointer(sd)
                        sd = getValueAfterFilter8()
                    End If
                Else
                    GetFilterPointer(sd)
                    sd = getValueAfterFilter8()
                End If
            End If
            GTCP = GetTickCount_Ext()

            Dim Time_Step As Int32 = 1
            ' Below 100 ms the gate uses half the interval (50 ms gives 25), otherwise the full
            ' interval.
            If m_SampleInterval_in_ms < 100 Then
                Time_Step = CType(0.5 * m_SampleInterval_in_ms, Int32)
            Else
                Time_Step = m_SampleInterval_in_ms
            End If

            ' A line is written only once Time_Step ms have passed since the last written sample.
            If ((m_StartSampleTime_in_ms + Time_Step) <= GTCP) Then
                ' At most about every Time_Step + 10000 ms, the line is dropped, the pending
                ' command is saved in PrevSentString and replaced by "T". The sample start time is
                ' not reset, so the next line passes the gate.
                If GTCP > (ColdJunctionStartTime + Time_Step + ColdJunctionTimeInterval) Then
                    ColdJunctionStartTime = GTCP
                    PrevSentString = curSentString
                    curSentString = "T"
                    Return 1
                End If
                WriteMessage(sd, False)
                If StartSave2File_Flag Then
                    PrintLine(iFnum, InsertNone(sd, NoneNumberArr))
                    btnStartSave2file.FaceColor = Color.Lime
                End If
                ' The sample clock restarts only after a line has actually been written.
                m_StartSampleTime_in_ms = APIFunc.GetTickCount_Ext()
            Else
            End If
        Else
        End If
    End Function
    ''' <summary>
    ''' The first 72 characters are channel fields, 72–79 hold the cold-junction value, 81–88 hold
    ''' eight output states and 89 holds the card filter. The method returns 1 after a card-settings
    ''' update, otherwise 0. Any exception drops the line.
    ''' </summary>
    Private Function Do_Less(ByVal sd As String, ByVal GTCP As Int32) As Byte

        Dim curSDline As String
        If Len(sd) = cLSL Then
            Try
                curSDline = sd.Substring(0, cMaxStringLength)

                If Control_O Then
                    ' Cycles the counter through 0–4 once per Control_O_Time_Interval. Counter
                    ' value 2 leaves curSentString unchanged.
                    If GetTickCount_Ext() > Control_O_Start_Time + Control_O_Time_Interval Then
                        Control_O_Start_Time = GetTickCount_Ext()
                        Control_O_Counter += 1
                        If Control_O_Counter >= 5 Then
                            Control_O_Counter = 0
                        End If
                        Select Case Control_O_Counter
                            Case 0 : curSentString = c_1357_outON
                            Case 1 : curSentString = c_2468_outON
                            Case 3 : curSentString = c_ALL_outON
                            Case 4 : curSentString = c_ALL_outOFF
                        End Select

                    End If
                End If

                Dim ScanInputPortValue As String = sd.Substring(81, 8)

                CurOutputString = ScanInputPortValue

                ' In virtual mode the switches are not refreshed from the line.
                If Not Virtual_TCIC_Flag Then
                    ShowOutputsStatus(ScanInputPortValue)
                End If

                gsCardFilter = sd.Substring(89, 1)
                Dim curColdJSTR As String = sd.Substring(cMaxStringLength, 8)
                ' On the first line after a card-settings change, the method shows the raw line,
                ' updates the cold-junction label and status bar, and, when saving, prepares a new
                ' caption for the file. That caption is written before the next saved line.
                If UpDate_After_Card_Settings Then
                    WriteMessage(curSDline, False)
                    UpDate_After_Card_Settings = False
                    MySleep(500)
                    LbL_CJT_Data.Text = curColdJSTR
                    sbpColdJunction.Text = "    " & LColdJuncT.Text & ": " & LbL_CJT_Data.Text & LbL_CJT_unit.Text
                    If StartSave2File_Flag Then New_Inputs_Caption_in_File = Get_Input_Caption()
                    Return 1
                End If

                If gsFilterLevel <> "Off" Then
                    ' Get_FilterPointer must run before Get_OldestPointer, and both before
                    ' get_Average8, because the average reads the FilterPointer and OldestPointer
                    ' fields they set. The new line is stored before averaging so the average
                    ' includes it.
                    Dim filterLev As Integer = Get_FilterPointer()
                    Dim OldestLevel As Integer = Get_OldestPointer()
                    FilterBuffer(filterLev) = curSDline
                    If Not Virtual_TCIC_Flag Then
                        ' In virtual mode the stored raw line is kept unaveraged.
                        curSDline = get_Average8()
                    End If
                End If

                GTCP = GetTickCount_Ext()
                Dim Time_Step As Int32 = 1
                ' Short intervals also zero the compensation term used in the gate below.
                If m_SampleInterval_in_ms < 100 Then
                    Time_Step = CType(0.5 * m_SampleInterval_in_ms, Int32)
                    SampCompensation = 0
                Else
                    Time_Step = m_SampleInterval_in_ms
                End If
                ' Virtual mode forces a 100 ms interval on every line.
                If Virtual_TCIC_Flag Then
                    m_SampleInterval_in_ms = 100
                    Show_SamplingRate_in_StatusBar()
                End If
                If ((m_StartSampleTime_in_ms + SampCompensation + Time_Step) <= GTCP) Then
                    m_StartSampleTime_in_ms = APIFunc.GetTickCount_Ext()
                    ' The cold-junction display is refreshed at most every Time_Step + 10000 ms,
                    ' without dropping the line.
                    If GTCP > (ColdJunctionStartTime + Time_Step + ColdJunctionTimeInterval) Then
                        ColdJunctionStartTime = GTCP
                        LbL_CJT_Data.Text = curColdJSTR
                        sbpColdJunction.Text = "    " & LColdJuncT.Text & ": " & LbL_CJT_Data.Text & LbL_CJT_unit.Text

                    End If

                    WriteMessage(curSDline, False)
                    If StartSave2File_Flag Then
                        ' A caption line goes into the file only when one has been prepared and it
                        ' differs from the last one written.
                        If New_Inputs_Caption_in_File <> "" Then
                            If New_Inputs_Caption_in_File <> Inputs_Caption_in_File Then
                                PrintLine(iFnum, New_Inputs_Caption_in_File)
                                Inputs_Caption_in_File = New_Inputs_Caption_in_File
                            End If
                        End If
                        PrintLine(iFnum, InsertNone(curSDline, NoneNumberArr))
                    End If
                Else
                End If
            Catch ex As Exception
            End Try
        Else
        End If
    End Function

    ''' <summary>
    ''' Builds the settings header and the channel column titles, and rebuilds
    ''' GlobalObjects.NoneNumberArr from index 1. Example: channel 2 set to None and channel 5
    ''' showing "Open" give entry 1 = 2 and entry 2 = 5 + ciCurTimeMSSize2. Each slot is reset to 0
    ''' only at or beyond the count of entries already written, so later slots end as 0.
    ''' </summary>
    Public Function Get_Input_Caption() As String
        Dim i As Byte
        Dim none_Counter As Byte = 0
        Dim inOutCpation As String
        inOutCpation = ""
        inOutCpation &= "Port:" & PortNumber & c_CRLF

        inOutCpation &= cSamplingRateInSeconds & (m_SampleInterval_in_sec).ToString() & c_CRLF

        ' In virtual mode the card filter is forced to "0" before its name is looked up.
        If Virtual_TCIC_Flag Then gsCardFilter = "0"

        inOutCpation &= "Card Filter: " & GetCardFilter_Name(gsCardFilter) & c_CRLF
        inOutCpation &= "TCIC-Monitor Filter: " & gsFilterLevel & c_CRLF
        Dim cCurTimeMS2 As String = System.DateTime.Now.ToString()
        Dim cCurTimeMS2_Len As Integer = cCurTimeMS2.Length
        inOutCpation &= cStartDateANDtime & cCurTimeMS2 & c_CRLF
        inOutCpation &= cTemperatureUnit & LbL_CJT_unit.Text & c_CRLF

        inOutCpation = inOutCpation & LColdJuncT.Text & ": " & LbL_CJT_Data.Text & c_CRLF

        ' The optional date/time and timer column titles precede the channel titles.
        If chkShowDateTime4eR.CheckState = CheckState.Checked Then
            inOutCpation &= "<< Date & Time >>" & vbTab
        End If
        If chkShowTimeMS4eR.CheckState = CheckState.Checked Then
            inOutCpation &= "Timer (ms.)" & vbTab
        End If


        For i = 1 To 8
            GlobalObjects.NoneNumberArr(i) = 0
            If TC_TypeStr(i) = "None" Then
                none_Counter = CType(none_Counter + 1, Byte)
                GlobalObjects.NoneNumberArr(none_Counter) = i
                inOutCpation &= "CH#" & i & " " & "None" & vbTab
            Else
                If CurTCfrm(i).mtrxSPstate.Text = "Open" Then
                    inOutCpation &= "CH#" & i & " " & GetTCTypeNameFromChar(TC_TypeStr(i)) & "  " & vbTab
                    none_Counter = CType(none_Counter + 1, Byte)
                    GlobalObjects.NoneNumberArr(none_Counter) = CByte(i + ciCurTimeMSSize2)
                Else
                    inOutCpation &= "CH#" & i & " " & GetTCTypeNameFromChar(TC_TypeStr(i)) & "  " & vbTab

                End If


            End If
        Next i
        Get_Input_Caption = inOutCpation
    End Function
    ''' <summary>
    ''' Reads the first eight characters: "1" checks a switch, and any other character unchecks it.
    ''' Outside virtual mode, button enablement then follows NewSP_SL_OutputModeString.
    ''' </summary>
    Private Sub ShowOutputsStatus(ByVal curReturnStringP As String)
        Dim i As Byte
        Dim curRetrOutStr As String ' String of 8 symbols with last returned output states 
        For i = 1 To 8
            curRetrOutStr = curReturnStringP.Substring(i - 1, 1)
            If curRetrOutStr = "1" Then
                swtOutput(i).Checked = True
            Else
                swtOutput(i).Checked = False
            End If
        Next
        If Virtual_TCIC_Flag Then Exit Sub
        SetEnableStatus4OutButtons(NewSP_SL_OutputModeString)
    End Sub
    ''' <summary>
    ''' Writes the settings lines and channel titles at the top of the open file iFnum. It also
    ''' recomputes the millisecond interval from seconds (2 gives 2000). Storing the caption in
    ''' Inputs_Caption_in_File stops Do_Less from writing it again unless it changes.
    ''' </summary>
    Public Sub CreateFileCaption()

        PrintLine(iFnum, cSamplingRateInSeconds & (m_SampleInterval_in_sec).ToString())
        m_SampleInterval_in_ms = m_SampleInterval_in_sec * 1000
        Show_SamplingRate_in_StatusBar()
        PrintLine(iFnum, "Card Filter: " & GetCardFilter_Name(gsCardFilter))
        PrintLine(iFnum, "TCIC-Monitor Filter: " & gsFilterLevel)
        PrintLine(iFnum, cStartDateANDtime & System.DateTime.Now.ToString())
        PrintLine(iFnum, cTemperatureUnit & LbL_CJT_unit.Text)
        PrintLine(iFnum, LColdJuncT.Text & ": " & LbL_CJT_Data.Text)

        Inputs_Caption_in_File = Get_Input_Caption()

        PrintLine(iFnum, Inputs_Caption_in_File)
    End Sub
    ''' <summary>
    ''' Saves the position of each open graph window so RestoreGraphLocattion can put it back.
    ''' Closed graphs keep their earlier values.
    ''' </summary>
    Public Sub RememberGraphLocattion()
        Dim CurGraphNumber As Int32
        For CurGraphNumber = 1 To 8
            If GraphFormIsOpened(CurGraphNumber) Then
                TopGraph(CurGraphNumber) = CurGraph(CurGraphNumber).Top
                LeftGraph(CurGraphNumber) = CurGraph(CurGraphNumber).Left


            End If
        Next
    End Sub

    Public Sub RestoreGraphLocattion()
        Dim CurGraphNumber As Int32
        For CurGraphNumber = 1 To 8
            If GraphFormIsOpened(CurGraphNumber) Then
                CurGraph(CurGraphNumber).Top = TopGraph(CurGraphNumber)
                CurGraph(CurGraphNumber).Left = LeftGraph(CurGraphNumber)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Advances the ring pointer and sets znamen, the averaging factor. Until the window is first
    ''' filled, znamen is 1 over the lines seen so far: with a size of 4, pointers 1, 2 and 3 give
    ''' 1, 1/2 and 1/3, and pointer 4 fixes it at 1/4 once. Past cMaxGlobalBufferPointer the pointer
    ''' wraps to 1 and GlobalBufferIsFull is set.
    ''' </summary>
    Private Function Get_FilterPointer() As Integer
        FilterPointer = FilterPointer + 1
        If FilterPointer >= iLocalBufferSize Then
            LocalBufferIsFull = True
            If Not znamen_Flag Then
                znamen = 1.0F / iLocalBufferSize
                znamen_Flag = True
            End If
        Else
            If Not LocalBufferIsFull Then
                znamen = 1.0F / FilterPointer
                Return FilterPointer
            End If
        End If
        If FilterPointer > cMaxGlobalBufferPointer Then
            GlobalBufferIsFull = True
            FilterPointer = 1
        End If
        Return FilterPointer
    End Function

    ''' <summary>
    ''' Finds the slot leaving the moving window and stores it in OldestPointer. The value 0 means
    ''' nothing is subtracted yet. With a size of 4, pointer 4 gives 0 and pointer 5 gives 1. After
    ''' a wrap, pointer 1 gives cMaxGlobalBufferPointer - 3, following on from the slots before the
    ''' wrap. A zero window size calls Do_Stop first.
    ''' </summary>
    Private Function Get_OldestPointer() As Integer
        If iLocalBufferSize = 0 Then Do_Stop()
        If LocalBufferIsFull Then
            If GlobalBufferIsFull Then
                If FilterPointer <= iLocalBufferSize Then
                    'They are in the beginning of Buffer,   GlobalBufferLastIndex = cMaxGlobalBufferPointer = 512
                    OldestPointer = cMaxGlobalBufferPointer - iLocalBufferSize + FilterPointer
                    Return OldestPointer
                Else
                    OldestPointer = FilterPointer - iLocalBufferSize
                    Return OldestPointer
                End If
            Else
                OldestPointer = FilterPointer - iLocalBufferSize
                Return OldestPointer
            End If
        Else
            OldestPointer = 0
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Keeps a running sum per channel: the newest value is added and the value at OldestPointer is
    ''' subtracted, then the sum is scaled by znamen. Example: a window of 4 holding 10, 12, 14 and
    ''' 16 sums to 52. Adding 18 and dropping 10 gives 60, and 60 × 0.25 = 15. A channel that fails
    ''' to parse is skipped, so the result is "" because it is no longer 72 characters.
    ''' </summary>
    Private Function get_Average8() As String
        Dim inPoint As String
        Dim OldestPoint As String
        Dim FilterSTR As String
        Dim ss As String
        Dim ind As Int32
        Dim inArr(8), oldestArr(8) As String
        inPoint = GlobalObjects.FilterBuffer(FilterPointer)
        inArr = inPoint.Split(chArr)
        If OldestPointer > 0 Then
            Try
                OldestPoint = GlobalObjects.FilterBuffer(OldestPointer)
                oldestArr = OldestPoint.Split(chArr)
            Catch ex As System.Exception
            End Try
        End If
        For ind = 1 To 8
            Try

                CurValue8(ind) = CType(inArr(ind - 1), Single)
                If OldestPointer > 0 Then
                    OldestValue8(ind) = CType(oldestArr(ind - 1), Single)
                Else
                    OldestValue8(ind) = 0
                End If

                ' sumPrev8 carries the sum to the next line, so Init_FilterData must zero it when
                ' filtering restarts.
                SumForAver8(ind) = sumPrev8(ind) + CurValue8(ind) - OldestValue8(ind)
                sumPrev8(ind) = SumForAver8(ind)

                If znamen = 0 Then
                End If
                ss = CType(SumForAver8(ind) * znamen, String)
                Dim sLen As Int32 = Len(ss)
                If sLen >= 8 Then
                    ss = ss.Substring(0, 8)
                Else
                    ss += Space(8 - sLen)

                End If
                FilterSTR &= ss & vbTab
            Catch ex As System.Exception
            End Try
        Next
        If FilterSTR.Length = cMaxStringLength Then
            Return FilterSTR
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Resets the pointers, flags, running sums and buffer so the next Get_FilterPointer call
    ''' starts the window at slot 1.
    ''' </summary>
    Public Sub Init_FilterData()
        LocalBufferIsFull = False
        GlobalBufferIsFull = False
        znamen_Flag = False
        FilterPointer = 0
        OldestPointer = 0
        znamen = 1 / iLocalBufferSize
        Dim ind As Int32
        For ind = 1 To 8
            SumForAver8(ind) = 0
            sumPrev8(ind) = 0
        Next
        For ind = 0 To UBound(GlobalObjects.FilterBuffer)
            GlobalObjects.FilterBuffer(ind) = ""
        Next
    End Sub

End Class

' Starter brings the main form up once: it records the window handle, sizes the form from the
' screen, and lays out the channel forms, output group, clock, logo, log button and check boxes.
' It then polls the card with "r" until the reply is numeric and between c_Calib_Min and
' c_Calib_Max, offering up to three initializations, and reads "V" to set the title and enforce
' the minimum card version. Output clicks are turned either into an "N" command stored in
' curSentString or into a single letter written to m_CommPort. StartSave2File opens the log file
' whose handle iFnum StopSave2File later writes to and closes, and each of them appends a line to
' cSavedFiles. The timer tick starts and stops logging when cStartFile or cStopFile appears, and
' the group flags make each event fire once and arm the other.
Imports System.IO
Imports System.Threading

Imports System.Security.Permissions

Partial Public Class MDIGenForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "RS232"
#End Region

#Region "TCiCFile_IsOpen"
#End Region

    Private Sub Starter()

        'check for One time run
        If OneTimesOnly Then Exit Sub
        ' The guard is set before any work, so a second call exits at once, even one made from
        ' events handled while the message boxes below are open.
        OneTimesOnly = True

        Dim cInput, cCompare As String
        Dim i, k, ii As Integer
        Dim xx As Double
        Dim SingleByte As Byte
        Dim Msg As String
        Dim Response As DialogResult


        ' Appends this window's handle as a decimal line to Handles.txt in the current directory,
        ' creating the file if it does not exist.
        Dim iHandle As Integer = Me.Handle.ToInt32()
        i = FreeFile()
        FileOpen(i, "Handles.txt", OpenMode.Append)
        PrintLine(i, iHandle)
        FileClose(i)
        btnStartSave2file.Visible = True
        GrOutputs.Visible = True
        Me.Top = 0
        Me.Left = 0

        ' SetParam4ScreenResolusion must run first because it fills ScrWidth and ScrHeight. For
        ' example, 1920 x 1080 gives Width 1900.8, rounded to 1901, and Height 972.
        SetParam4ScreenResolusion()
        Me.Width = 0.99 * ScrWidth
        Me.Height = 0.9 * ScrHeight

        GrOutputs.Top = ciCurTimeMSSize2

        ' The channel forms start right below the output group, so the group's top and height must
        ' be final before CreateChannelForms is called.
        Dim iCurTop4Channels As Integer = GrOutputs.Top + GrOutputs.Height

        CreateChannelForms(Me.Width, Me.ClientSize.Height, iCurTop4Channels)

        CurTCfrm(1).Top = CurTCfrm(1).Top
        ' The clock and the logo are made square with side GrOutputs.Height. The "+ 2" height is
        ' overwritten two lines later.
        AnalogClock1.Top = GrOutputs.Top
        AnalogClock1.Height = GrOutputs.Height + 2
        AnalogClock1.Width = GrOutputs.Height
        AnalogClock1.Height = GrOutputs.Height
        AnalogClock1.Visible = True

        AnalogClock1.Text = "TCIC"

        PicLogo.Top = GrOutputs.Top
        PicLogo.Height = GrOutputs.Height + 2
        PicLogo.Width = GrOutputs.Height
        PicLogo.Height = GrOutputs.Height
        PicLogo.Visible = True

        GrOutputs.Left = CurTCfrm(1).Left + 4
        ' The group spans four channel-form widths, minus the log button, the clock and 2 pixels,
        ' so both fit to its right. With channel width 300, button 80 and clock 100 this gives
        ' 1200 - 80 - 100 - 2 = 1018.
        GrOutputs.Width = CurTCfrm(1).Width * 4 - btnStartSave2file.Width - AnalogClock1.Width - 2

        btnStartSave2file.Left = GrOutputs.Width + GrOutputs.Left + 2
        btnStartSave2file.Top = GrOutputs.Top
        ' The button takes the upper half of the group height, and the two check boxes below it
        ' take 24% each, with 1-pixel gaps.
        btnStartSave2file.Height = 0.5 * GrOutputs.Height
        toolTip1.SetToolTip(Me.btnStartSave2file, "Start log samplings into a file")
        toolTip1.SetToolTip(Me.GrOutputs, csTooltipfor_GrOutputs)
        chkShowDateTime4eR.Top = btnStartSave2file.Top + btnStartSave2file.Height + 1
        chkShowDateTime4eR.Left = btnStartSave2file.Left
        chkShowDateTime4eR.Height = 0.24 * GrOutputs.Height
        chkShowDateTime4eR.Width = btnStartSave2file.Width
        chkShowDateTime4eR.Text = csShowDateTime4ER_Short
        toolTip1.SetToolTip(Me.chkShowDateTime4eR, csShowDateTime4ER)
        chkShowDateTime4eR.Visible = True

        chkShowTimeMS4eR.Top = chkShowDateTime4eR.Top + chkShowDateTime4eR.Height + 1
        chkShowTimeMS4eR.Left = btnStartSave2file.Left
        chkShowTimeMS4eR.Height = chkShowDateTime4eR.Height
        chkShowTimeMS4eR.Width = btnStartSave2file.Width
        chkShowTimeMS4eR.Text = csShowTimeMS4ER_Short
        chkShowTimeMS4eR.Visible = True
        toolTip1.SetToolTip(Me.chkShowTimeMS4eR, csShowTimeMS4ER)

        AnalogClock1.BringToFront()
        AnalogClock1.Left = btnStartSave2file.Width + btnStartSave2file.Left + 2
        ' The logo gets the same left and top as the clock, so both occupy one spot.
        PicLogo.Left = AnalogClock1.Left

        ' The timer is only enabled later, in btnSelectPortOK_Click.
        TimerLogoClock.Interval = 3000

        'Putting first 9 blank outputs names
        For SingleByte = 0 To 8
            ' Convert.ToChar(9) is the tab character, used for each of the nine slots 0 to 8.
            chArr(SingleByte) = Convert.ToChar(9)
        Next
        Init_FilterData()
        InitOutputButtons()


        cCompare = "1"
        '
        ii = 0
        ' Each pass waits 50 ms and sends "r" with a 50 ms reply window. The loop ends only
        ' through an Exit Do or through Do_End_Application.
        Do
            Threading.Thread.Sleep(50)
            GetStartInformation("r", cCompare, 50)
            If Virtual_TCIC_Flag Then
                i = 1
                InitVirtualParameters()
                GetTemperatureVirtual(m_StartStopFlag)
                Do_End_Application()
            End If
            ' An empty reply gets a bare carriage return. If that answer contains "ERR", "r" is
            ' sent once more in the same pass.
            If cCompare = "" Then
                cInput = ""
                GetStartInformation(ControlChars.Cr, cInput, 50)
                If cInput <> "" Then
                    If cInput.IndexOf("ERR") >= 0 Then
                        GetStartInformation("r", cCompare, 50)
                    End If
                End If
            End If
            If IsNumeric(cCompare) Then
                xx = Convert.ToDouble(cCompare)
                ' Both bounds are exclusive failures. A numeric reply equal to c_Calib_Min or
                ' c_Calib_Max counts as in range and leaves the loop at the Exit Do below.
                If xx < c_Calib_Min Or xx > c_Calib_Max Then
                    ' The attempt shown is ii + 1, and ii only counts initializations that got
                    ' "OK" to "X", so a refused unlock does not advance it.
                    Msg = "Some Card parameters are not defined" & ControlChars.CrLf & _
                             "Would you like to initialize the card (attempt #" + (ii + 1).ToString + " of 3)? "

                    Response = MessageBox.Show(Msg, "Notification!!!", MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    If Response = DialogResult.Yes Then
                        ' After the unlock, the resent command must answer "OK" (read up to its CR)
                        ' before "X" is sent, and "X" gets a 1500 ms reply window.
                        DoUnlock("unL_X")
                        GetStartInformation(curSentString, cCompare, 50)
                        ' Only an exact "OK" followed by a carriage return continues. Any other
                        ' reply leaves the loop without a warning.
                        If cCompare = "OK" & ControlChars.Cr Then
                            curSentString = "X"
                            ' Clearing the variable keeps the earlier "OK" from being seen as the
                            ' answer to "X".
                            cCompare = Nothing
                            GetStartInformation("X", cCompare, 1500)
                            MySleep(30)
                            If cCompare = "OK" & ControlChars.Cr Then
                                ii = ii + 1
                                ' The attempt counter only grows after "X" is answered with "OK".
                                ' After that the loop asks "r" again, and the third
                                ' successful initialization that still reads out of range stops
                                ' with the warning.
                                If ii >= 3 Then
                                    MessageBox.Show("The board is not initialized." & ControlChars.CrLf & _
                                                 "Use main menu 'Setup'->'Calibration and Defaults' to define new parameters.", _
                                                "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Do
                                End If
                            Else
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If
                    Else

                        ' Answering No ends the application.
                        Do_End_Application()
                        Exit Do

                    End If
                Else
                    Exit Do
                End If
            Else
                ' Any non-numeric reply to "r", including one still empty after the retry above,
                ' lands here and ends the application.
                MessageBox.Show("This TCIC-Monitor version may support only one board on the same RS485 line," & ControlChars.Cr & _
                    "but possibly more than one board are connected to the same line. " & ControlChars.Cr & _
                    "So, if this is the case, please leave only one board on the RS485 line," & ControlChars.Cr + _
                    "disconnecting the other one(s), and run again." & ControlChars.Cr, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Do_End_Application()
                Exit Do
            End If
        Loop

        ' The version reply must be over 9 characters and start with c_TCIC_V. Otherwise the
        ' title, the version check, zast.Close and CheckModems are all skipped.
        GetStartInformation("V", cCompare, 50)
        If cCompare.Length > 9 Then
            If cCompare.Substring(0, 6) = c_TCIC_V Then
                Me.Text = cCompare.Substring(0, 4) & "-MONITOR " & cAppVersionPlusCardV & cCompare.Substring(4, 6) & PortNumber
                ' For a reply "TCIC V2.05", Substring(6, 4) is "2.05", so k is 205. The title gets
                ' " V2.05" from Substring(4, 6). Both calls need the 10 characters checked above.
                k = 100.0 * CDbl(cCompare.Substring(6, 4))

                ' The minimum is scaled the same way as k. For cSupportCardVersion "2.05", CSng
                ' gives about 204.99998, which CInt rounds to 205, so card 2.05 passes and 2.04 is
                ' rejected.
                If k < CInt(100 * CSng(cSupportCardVersion)) Then
                    MessageBox.Show("This TCIC-Monitor does not support Card-Version less than 2.05" & ControlChars.CrLf _
                                   + "Program terminates.", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Do_End_Application()
                End If
                zast.Close()

                CheckModems()
                OneTimesOnly = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' The second character picks the channel and its case picks the action. "A" to "H" call
    ''' UpdateSPonMax for channels 1 to 8, "a" to "h" call UpdateSPoffMin, and any other value does
    ''' nothing.
    ''' </summary>
    Public Sub SetNewSetpoints(ByVal TwoFirstChars As String)
        Select Case TwoFirstChars
            Case "$A"
                UpdateSPonMax(1)
            Case "$B"
                UpdateSPonMax(2)
            Case "$C"
                UpdateSPonMax(3)
            Case "$D"
                UpdateSPonMax(4)
            Case "$E"
                UpdateSPonMax(5)
            Case "$F"
                UpdateSPonMax(6)
            Case "$G"
                UpdateSPonMax(7)
            Case "$H"
                UpdateSPonMax(8)

            Case "$a"
                UpdateSPoffMin(1)
            Case "$b"
                UpdateSPoffMin(2)
            Case "$c"
                UpdateSPoffMin(3)
            Case "$d"
                UpdateSPoffMin(4)
            Case "$e"
                UpdateSPoffMin(5)
            Case "$f"
                UpdateSPoffMin(6)
            Case "$g"
                UpdateSPoffMin(7)
            Case "$h"
                UpdateSPoffMin(8)
        End Select

    End Sub
    ''' <summary>
    ''' Builds the "N" command that flips one output, keeping "L" and "S" markers from
    ''' NewSP_SL_OutputModeString. The command is only stored in curSentString here, not written to
    ''' the port.
    ''' </summary>
    Private Sub ChangeOutputByManual(ByVal sender As Object)
        'send new output to TCiC string according to bits
        Dim SrcOutputNumber As Byte
        SrcOutputNumber = sender.tag
        'SO I WILL CREATE "N" OUTPUT SET COMMAND and ==>
        GetBeforeOutputClickStatus()
        ClickOutputNumber = sender.tag
        Dim chOLDBit As Byte
        Dim chNEWBit As String
        Dim SP_SL_OutputModeStringPart, LeftPart, RightPart, NewOutputString As String
        Dim ii As Byte
        Dim tLocalChar As String
        ' GetBeforeOutputClickStatus and ClickOutputNumber have already run or been set when this
        ' length check exits.
        If CurOutputString.Length <> 8 Then Exit Sub
        GetLeftRight(ClickOutputNumber, NewSP_SL_OutputModeString, LeftPart, RightPart)
        chOLDBit = CurOutputString.Substring(ClickOutputNumber - 1, 1)
        ' The stored character "0" or "1" converts to a byte, so 1 - old gives the opposite bit.
        ' In "00100000", clicking output 3 reads 1 and yields "0".
        chNEWBit = CStr((1 - chOLDBit))
        NewOutputString = LeftPart & chNEWBit & RightPart
        SP_SL_OutputModeStringPart = ""
        tLocalChar = ""
        ' For each position, an "L" or "S" mode marker is kept, and any other position takes the
        ' current output bit. With mode "xLxxxxxx" and outputs "00100000" this gives "0L100000".
        For ii = 1 To 8
            tLocalChar = NewSP_SL_OutputModeString.Substring(ii - 1, 1)
            If tLocalChar = "L" Or tLocalChar = "S" Then
                SP_SL_OutputModeStringPart = SP_SL_OutputModeStringPart & tLocalChar
            Else
                SP_SL_OutputModeStringPart = SP_SL_OutputModeStringPart & CurOutputString.Substring(ii - 1, 1)
            End If

        Next
        ' The left and right parts are recomputed from the merged string, so the sent command
        ' carries the markers around the new bit. NewOutputString, built from the first split, is
        ' kept only in NewSPOutputModeString.
        GetLeftRight(ClickOutputNumber, SP_SL_OutputModeStringPart, LeftPart, RightPart)

        ' The previous command and its length are saved before curSentString and iLenTstr are
        ' replaced.
        PrevSentString = curSentString
        PrevLength = iLenTstr
        NewSPOutputModeString = NewOutputString

        curSentString = "N" & LeftPart & chNEWBit & RightPart & ControlChars.Cr
        NewSP_SL_OutputModeString = SP_SL_OutputModeStringPart

        iLenTstr = 4
        SetDisableAllOutputs(False)

    End Sub
    ''' <summary>
    ''' Toggles one output by writing a single letter. An output at "0" sends upper case "A" plus
    ''' (output - 1), and one at "1" sends lower case. For output 3, "C" turns it on and "c" turns
    ''' it off.
    ''' </summary>
    Private Sub ChangeOutputByManualNew(ByVal sender As Object)
        'send new output to TCiC string according to bits
        Dim SrcOutputNumber As Byte
        Dim SumString As String = ""
        Dim SerialString As String = ""
        If CurOutputString.Length < 8 Then Exit Sub
        GetBeforeOutputClickStatus()
        ClickOutputNumber = sender.tag
        SrcOutputNumber = sender.tag
        If CurOutputString.Substring(SrcOutputNumber - 1, 1) = "0" Then
            SerialString = Chr(Asc("A") + SrcOutputNumber - 1)
            SumString = CurOutputString.Substring(0, SrcOutputNumber - 1) & "1" & CurOutputString.Substring(SrcOutputNumber)
        Else
            SerialString = Chr(Asc("a") + SrcOutputNumber - 1)
            SumString = CurOutputString.Substring(0, SrcOutputNumber - 1) & "0" & CurOutputString.Substring(SrcOutputNumber)
        End If

        If Not Virtual_TCIC_Flag Then
            m_CommPort.Write(SerialString)
        End If
        ' The 50 ms pause happens in virtual mode too, even though nothing is written then.
        MySleep(50)

    End Sub
    ''' <summary>
    ''' Requires m_StartStopFlag. Scrolling is switched off on all eight channel set-point matrices
    ''' before the address form opens between BeforeSetup and AfterSetup.
    ''' </summary>
    Private Sub MenuCardAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCardAddress.Click
        If Not m_StartStopFlag Then
            MessageBox.Show("Unable to communicate with TCIC." + ControlChars.CrLf + _
                "Possibly card in use by another application or none is connected.")
            Exit Sub
        End If
        ScrollText_Flag = False
        Dim ii As Byte
        For ii = 1 To 8
            CurTCfrm(ii).mtrxSPstate.ScrollText = ScrollText_Flag
        Next
        BeforeSetup(MenuCardAddress)
        frmSetup.CreateCardAddressForm()

        AfterSetup()
    End Sub

    ''' <summary>
    ''' Sends c_aColon and then "z", and decides by the first character of the reply. "a" needs
    ''' nothing more, "b" is followed by ":c", and anything else is followed by ":b". Every branch
    ''' returns True.
    ''' </summary>
    Private Function DeSelectCardAddress() As Boolean
        ' The flag is set to True before any exchange with the card.
        m_StartStopFlag = True

        MySleep(100)
        Dim cInput, cCompare As String
        GetStartInformation(c_aColon, cInput, 100)
        GetStartInformation("z", cInput, 100)
        cCompare = Strings.Left(cInput, 1)
        Select Case cCompare
            Case "a"
                Return True
            Case "b"
                GetStartInformation(":c", cInput, 100)
                Return True
            Case Else
                GetStartInformation(":b", cInput, 100)
                Return True
        End Select
    End Function
    Public Sub GetMDIToolTips()

    End Sub
    ''' <summary>
    ''' Index 0 of MDI_ToolTip belongs to the log button, and indexes 1 to 8 belong to the channel
    ''' forms in the same order.
    ''' </summary>
    Public Sub SetMDIToolTips()
        toolTip1.SetToolTip(Me.btnStartSave2file, MDI_ToolTip(0))

        Dim ii As Byte
        For ii = 1 To 8
            toolTip1.SetToolTip(CurTCfrm(ii).mtrxSPstate, MDI_ToolTip(ii))
        Next

    End Sub
    Private Sub btnSelectPortOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectPortOpen.Click
        Dim SelectPortOpen As String
        ' The list is only consulted when more than one modem port exists. Otherwise the current
        ' m_ModemPort is kept.
        If m_ModemPortNumber > 1 Then
            m_ModemPort = chlstbxTCIC.SelectedIndex
            SelectPortOpen = chlstbxTCIC.Items(m_ModemPort)
            ' The first three characters of the item are dropped and the rest is assigned to the
            ' numeric port, so "COM5" gives 5.
            m_ModemPort = SelectPortOpen.Substring(3)
            iInitialPort = m_ModemPort
        End If
        SelectPortOK = m_ModemPort
        ' PortNumber becomes " (" & Driver_TYPE & port & ")". It also tags group log file names
        ' and the "Close" line in cSavedFiles.
        PortNumber = " (" & WinAPI.Driver_TYPE & m_ModemPort.ToString & ")"
        GrSelectPort.Visible = False
        ' Enabling TimerLogoClock here is what starts the 3000 ms timer set up in Starter.
        TimerLogoClock.Enabled = True
    End Sub

    Private Sub chlstbxTCIC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chlstbxTCIC.SelectedIndexChanged
        btnSelectPortOpen.Visible = True
    End Sub

    ''' <summary>
    ''' Polls for the two marker files. Each flag stops its action from repeating on later ticks
    ''' while the file stays, and each action clears the other flag so start and stop alternate.
    ''' </summary>
    Private Sub TmrStartSave2File_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrStartSave2File.Tick
        If File.Exists(cStartFile) Then
            If Not StartSave2FileInGroup_Flag Then
                Dim iFnum As Integer
                iFnum = FreeFile()
                ' Without LastPath.txt (no folder chosen yet) StartSave2File uses the current folder.
                If File.Exists("LastPath.txt") Then
                    FileOpen(iFnum, "LastPath.txt", OpenMode.Input)
                    LastPath = LineInput(iFnum)
                    FileClose(iFnum)
                End If


                FileOpen(iFnum, cStartFile, OpenMode.Input)
                AutoFileName = LineInput(iFnum)
                ' The first line of cStartFile is read and discarded. The second line becomes the
                ' log file name.
                AutoFileName = LineInput(iFnum)
                FileClose(iFnum)
                StartSave2FileInGroup_Flag = True
                StartSave2File()
                StopSave2FileInGroup_Flag = False
            End If
        End If
        If File.Exists(cStopFile) Then
            If Not StopSave2FileInGroup_Flag Then
                StopSave2FileInGroup_Flag = True
                StopSave2File()
                StartSave2FileInGroup_Flag = False
            End If
        End If


    End Sub
    Private Sub StartSave2File()
        Dim bCloseFile As Boolean
        Dim cColor As System.Drawing.Color

        ' In group mode the file-name dialog is skipped and AutoFileName comes from cStartFile.
        If Not StartSave2FileInGroup_Flag Then
            Dim SelectName As Boolean
            SelectName = SelectFileName()
            If Not SelectName Then Exit Sub
        End If


        ' Each log starts its time base and counters afresh, so its Timer column starts near 0.
        StartDateTime = GetTickCount_Ext()
        LogFileCounter = 0
        Time_MS_Prev = 0
        Time_MS_Curr = 0
        Do_Show_DateTime_Enabled(False)

        iFnum = FreeFile()
        ' Defaults apply when no name or folder is known: TCIC_data.txt in the current directory,
        ' with a trailing backslash added so the concatenation below forms a path.
        If AutoFileName = "" Then AutoFileName = "TCIC_data.txt"
        If LastPath = "" Then LastPath = System.IO.Directory.GetCurrentDirectory() & "\"
        If Not StartSave2FileInGroup_Flag Then
            FileName = LastPath & AutoFileName
        Else
            ' In group mode the port tag goes before the extension, so "run.txt" becomes "run" &
            ' PortNumber & ".txt". Every ".txt" in the name is replaced.
            AutoFileName = AutoFileName.Replace(".txt", PortNumber & ".txt")
            FileName = LastPath & AutoFileName
        End If
        ' Output mode replaces any existing file of that name.
        FileOpen(iFnum, FileName, OpenMode.Output)

        TCiCFile_is_Open = True
        btnStartSave2file.BackColor = System.Drawing.Color.Red

        Inputs_Caption_in_File = Get_Input_Caption()
        ' The input caption line is the file's header, written before any samples.
        PrintLine(iFnum, Inputs_Caption_in_File)
        New_Inputs_Caption_in_File = ""


        ' StopSave2File checks this flag and does nothing while it is False.
        StartSave2File_Flag = True
        btnStartSave2file.Text = cStopSave2file
        btnStartSave2file.FaceColor = System.Drawing.Color.Lime
        btnStartSave2file.ActiveLedColor = System.Drawing.Color.Lime

        btnStartSave2file.HighlightColor = System.Drawing.Color.Lime
        toolTip1.SetToolTip(Me.btnStartSave2file, csdataAreSaving)
        MDI_ToolTip(0) = csdataAreSaving
        cColor = btnStartSave2file.FaceColor
        SS2Ffc = cColor.ToString
        btnStartSave2file.LedShape = NineRays.Win.Widgets.ShapeKinds.Flash

        bCloseFile = False
        Dim ii As Integer
        ' Keeps retrying the append of FileName to cSavedFiles, pumping window messages between
        ' tries, until one succeeds. The loop does not end while the open keeps failing.
        While Not bCloseFile
            Try
                'This code saves file name to the file for all opened
                'Charts outside of this program, to enable open these files in "Report" program
                ii = FreeFile()
                FileOpen(ii, cSavedFiles, OpenMode.Append)
                PrintLine(ii, FileName)
                FileClose(ii)
                bCloseFile = True
            Catch ex As Exception
                FileClose(ii)
                Application.DoEvents()
            End Try
        End While


    End Sub
    ''' <summary>
    ''' Writes the stop time and a version line to the open log, closes it, and resets the flags and
    ''' StartDateTime so the next start begins fresh.
    ''' </summary>
    Private Sub StopSave2File()
        If StartSave2File_Flag = False Then Exit Sub
        Dim ii As Integer
        Dim bCloseFile As Boolean

        btnStartSave2file.BackColor = System.Drawing.SystemColors.Control
        btnStartSave2file.FaceColor = System.Drawing.SystemColors.Control
        btnStartSave2file.HighlightColor = System.Drawing.SystemColors.Control
        btnStartSave2file.Text = cStartSave2file
        toolTip1.SetToolTip(Me.btnStartSave2file, "")
        MDI_ToolTip(0) = ""
        btnStartSave2file.LedShape = NineRays.Win.Widgets.ShapeKinds.TopLight
        ' These lines go to iFnum, the handle opened by StartSave2File, so it must still be open
        ' when this runs.
        PrintLine(iFnum, cStopDateANDtime & Date.Now.ToString)
        PrintLine(iFnum, "Application Version: " & cAppVersionPlusCardV.Trim() & _
                                   ": " & sBoardVersion & ".")


        FileClose(iFnum)

        toolTip1.SetToolTip(Me.btnStartSave2file, "")
        MDI_ToolTip(0) = ""

        StartSave2File_Flag = False
        TCiCFile_is_Open = False
        StartDateTime = 0
        Do_Show_DateTime_Enabled(True)

        'This code close file names to the file for all opened
        'Charts outside of this program, to disable this file open file in "Report" program
        ii = FreeFile()
        bCloseFile = False
        While Not bCloseFile
            Try
                'This code close file name to the file for all opened
                'Charts outside of this program, to disable this file open file in "Report" program
                FileOpen(ii, cSavedFiles, OpenMode.Append)
                ' The "Close" line, tagged with PortNumber, follows the file-name lines that
                ' StartSave2File appended.
                PrintLine(ii, "Close" & PortNumber)
                FileClose(ii)
                bCloseFile = True
            Catch ex As Exception
                FileClose(ii)
                Application.DoEvents()
            End Try
        End While
    End Sub
End Class

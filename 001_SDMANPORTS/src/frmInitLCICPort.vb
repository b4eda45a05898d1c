' Finds the COM port the board is attached to and remembers it between runs. ShowPorts enumerates
' the "Ports" device class. Is_USB2COM filters each device name and records, by COM number,
' whether it is USB or SCI and its short name. Send_Port_Numbers_to_Array then splits the listed
' numbers into per-mode arrays. Get_Port_NumberFromFile first tries the port saved in
' ..\LastPortConfig.txt; failing that, it shows F_SEL_PRT and pumps messages until a port is
' picked, either by unplug/replug detection in UserAction or manually through Port_LIST and
' btnStart. Save_LastPort_Config writes the file format that Get_Port_NumberFromFile reads back.
Option Strict On
Option Explicit On

Imports System.IO
Imports SDMan.GlobalConsts
Imports SDMan

Public Class frmInitLCICPort

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Const cCOMM_Connect_Timeout As Int32 = 10000

    ''' <summary>
    ''' Case codes compared against iFoundAt in the Select Case of Get_Port_NumberFromFile.
    ''' </summary>
    Const cExit_For As Integer = 1
    Const cCaseSerialPortAddr0 As Integer = 2
    Const cClose_Port_File As Integer = 3
    Const cDo_Select_port_Dialog As Integer = 4

    ''' <summary>
    ''' User-facing message texts for detection results.
    ''' </summary>
    Const cCardWasNotDetected As String = "Card was not detected"
    Const cPC_PortUSB As String = "USB"
    Const cPC_PortSCI As String = "SCI"

    Dim Disconnect_Flag As Boolean
    ''' <summary>
    ''' Upper COM number accepted; every per-port array below has cMax_PortNumber + 1 = 256 slots,
    ''' indexed directly by COM number or, for the mode arrays, by position.
    ''' </summary>
    Const cMax_PortNumber As Integer = 255

    Private sLast_PortsConfig(cMax_PortNumber) As String
    Private sLast_LCI_WIM_PortsConfig(cMax_PortNumber) As String
    ''' <summary>
    ''' Listed USB port numbers packed from index 0 in list order, with zeros after the last one;
    ''' one array per mode so UserAction can compare the listing taken while unplugged with the one
    ''' taken after re-plugging.
    ''' </summary>
    Private USB_PortsIn_Disconnected_Mode(cMax_PortNumber) As Integer
    Private USB_PortsIn_Connected_Mode(cMax_PortNumber) As Integer

    ''' <summary>
    ''' Non-USB port numbers from the latest listing, packed from index 0; only the first
    ''' Comm_Ports_Number entries belong to the current listing because this array is not cleared
    ''' between listings.
    ''' </summary>
    Private COMM_Ports(cMax_PortNumber) As Integer
    ''' <summary>
    ''' Indexed by COM number; a non-zero entry keeps that port out of Port_LIST in ShowPorts.
    ''' </summary>
    Public COMM_PortsNotLCIC_WIM(cMax_PortNumber) As Integer
    ''' <summary>
    ''' Both indexed by COM number and filled by Is_USB2COM: the "USB"/"SCI" kind and the short
    ''' name, e.g. "SCI port COM4".
    ''' </summary>
    Private PC_PortUSB_or_SCI(cMax_PortNumber) As String
    Private PC_PortName(cMax_PortNumber) As String
    Private LbLMsg_OLD_Text As String

    Const cCardWasDetected_in_port As String = "Card was detected in port #"
    Const cButThePortDoesNotResponse_AsLCIC_WIM As String = "The port does not respond as LCIC-WIM"
    ''' <summary>
    ''' Item counts of Port_LIST at the last disconnected and connected listings; equal counts make
    ''' UserAction fall back to manual selection.
    ''' </summary>
    Private ALL_Ports_In_Disconneted_Mode As Integer
    Private ALL_Ports_In_Conneted_Mode As Integer
    Private Comm_Ports_Number As Integer
    Private LbLMsg_counter As Long


    ''' <summary>
    ''' Mode argument of ShowPorts, ShowPortsInDemoMode and Send_Port_Numbers_to_Array.
    ''' </summary>
    Const Disconnect_mode As Integer = 0
    Const Connect_mode As Integer = 1

    Const cLastPortConfig_txt As String = "LastPortConfig.txt"

    Private Color10 As System.Drawing.Color = Color.Red
    Private Color5 As System.Drawing.Color = Color.Green

    Private Color_Discon1 As System.Drawing.Color = Color.Red
    Private Color_Discon2 As System.Drawing.Color = Color.Green
    Private Color_connect1 As System.Drawing.Color = Color.OrangeRed
    Private Color_connect2 As System.Drawing.Color = Color.Yellow

    Private Start_CommPort_Test As Boolean = False
    Private Last_LCIC_WIM_port_Not_Exists As Boolean = False
    Private Two_Selected_Ports_Flag As Boolean = False
    Private User_clicked_When_Connect_Flag As Boolean = False
    Private COMM_detected_Flag As Boolean = False
    Private USB_detected_Flag As Boolean = False
    Private USB_Selected_Port As Integer
    Private COMM_Selected_Port As Integer
    Private mFirstLCIC_WIM_response(cMax_PortNumber) As String
    Private CommPort_is_Open(cMax_PortNumber) As Boolean
    Private ManualSelectedPort As Integer
    Public ManualSelectedPort_flag As Boolean

    ''' <summary>
    ''' Selector values for ManualPortSelection, which choose the prompt text and whether the
    ''' checkbox stays enabled.
    ''' </summary>
    Const Selector_Board_canot_detect_automatically As Integer = 1
    Const Selector_User_detects_manually As Integer = 2

    Private Sub frmInitLCICPort_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Blinks the prompt: the counter alternates colours and fonts every 5 ticks, with
    ''' green/regular on multiples of 10 and red/italic on the other multiples of 5. After 10000 it
    ''' wraps to 0, and 0 is a multiple of 10, so the pattern continues.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        LbLMsg_counter += 1
        If LbLMsg_counter > 10000 Then
            LbLMsg_counter = 0
        End If
        If LbLMsg_counter Mod 10 = 0 Then
            LbLMsg.ForeColor = Color.Green
            ' The Using block disposes the old font only after the button has been given the new
            ' one.
            Using replacedFont As Font = btnUserAction.Font
                btnUserAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
            End Using
            btnUserAction.ForeColor = Color.Green
        Else
            If LbLMsg_counter Mod 5 = 0 Then
                LbLMsg.ForeColor = Color.Red
                Using replacedFont As Font = btnUserAction.Font
                    btnUserAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
                End Using
                btnUserAction.ForeColor = Color.OrangeRed
            Else
            End If

        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the port-number arrays for one mode from the current Port_LIST items. Names whose
    ''' number is outside 1..255, including the -1 returned for unparsable names, are skipped. Each
    ''' port goes to the mode's USB array or to COMM_Ports depending on PC_PortUSB_or_SCI, which
    ''' Is_USB2COM must already have set for that number.
    ''' </summary>
    Private Sub Send_Port_Numbers_to_Array(ByVal Dis_Connect_mode As Integer)
        Dim i, USB_PortCount, j, Device_Found_in_Port_Number As Integer
        Dim PortName As String
        USB_PortCount = 0
        j = 0
        ' Each listing replaces the earlier listing of its mode.
        Array.Clear(If(Dis_Connect_mode = Connect_mode, USB_PortsIn_Connected_Mode, USB_PortsIn_Disconnected_Mode), 0, cMax_PortNumber + 1)
        If Dis_Connect_mode = Connect_mode Then
            ' Counts all list items, not only USB ones, so UserAction's equal-count test sees any
            ' change in the whole list.
            ALL_Ports_In_Conneted_Mode = Port_LIST.Items.Count
        Else
            ALL_Ports_In_Disconneted_Mode = Port_LIST.Items.Count
        End If
        For i = 0 To Port_LIST.Items.Count - 1
            PortName = Convert.ToString(Port_LIST.Items.Item(i))
            Device_Found_in_Port_Number = Me.GetPortNumber_From_Name(PortName)

            If Device_Found_in_Port_Number >= 1 And Device_Found_in_Port_Number <= cMax_PortNumber Then

                If PC_PortUSB_or_SCI(Device_Found_in_Port_Number) = cPC_PortUSB Then
                    If Dis_Connect_mode = Connect_mode Then
                        USB_PortsIn_Connected_Mode(USB_PortCount) = Device_Found_in_Port_Number
                    Else
                        USB_PortsIn_Disconnected_Mode(USB_PortCount) = Device_Found_in_Port_Number
                    End If
                    USB_PortCount += 1
                Else
                    COMM_Ports(j) = Device_Found_in_Port_Number
                    j += 1
                End If
            Else
            End If
        Next
        ' Stores the count of valid entries in COMM_Ports.
        Comm_Ports_Number = j
    End Sub
    ''' <summary>
    ''' Parses the number between "(COM" and the first ")". For "USB Serial Port (COM35)", iL = 16 +
    ''' 4 = 20 and iR = 22 - 20 = 2, so Substring(20, 2) gives 35. If the name has no "(COM", or the
    ''' text in between is not a number, the result is -1 either through iR &lt;= 0 or through the
    ''' caught conversion error.
    ''' </summary>
    Public Function GetPortNumber_From_Name(ByVal PortName As String) As Integer
        Dim iL, iR As Integer

        Try
            iL = PortName.IndexOf("(COM") + 4
            iR = PortName.IndexOf(")") - iL
            GetPortNumber_From_Name = -1
            If iR > 0 Then
                GetPortNumber_From_Name = System.Convert.ToInt32(PortName.Substring(iL, iR))
                ' Side effect: the first successful parse after sShortPortName_defined_Flag is
                ' cleared also fixes the global sShortPortName, e.g. "USB port COM" & "35". Later
                ' parses leave it alone until the flag is reset.
                If Not sShortPortName_defined_Flag Then
                    sShortPortName = GetPortName(PortName)
                    sShortPortName += GetPortNumber_From_Name.ToString("0")
                    sShortPortName_defined_Flag = True
                End If
            End If

        Catch ex As Exception
            GetPortNumber_From_Name = -1
        End Try


    End Function
    ''' <summary>
    ''' Adds fixed sample entries only while Virtual_LCIC_Flag is set, so the form can be exercised
    ''' without hardware. The connected listing has one more USB entry (COM3) than the disconnected
    ''' one.
    ''' </summary>
    Public Sub ShowPortsInDemoMode(ByVal Dis_Connect_mode As Integer)

        If Not Virtual_LCIC_Flag Then Return
        Port_LIST.Items.Add("Communications Port (COM41)")
        Port_LIST.Items.Add("Communications Port (COM11)")
        Port_LIST.Items.Add("ComPrinter munications Port (LPT1)")
        Port_LIST.Items.Add("Communications Port (COM4)")
        Port_LIST.Items.Add("ComPrinter munications Port (LPT3)")
        If Dis_Connect_mode = Connect_mode Then
            Port_LIST.Items.Add("USB Serial Port (COM3)")
            Port_LIST.Items.Add("USB Serial Port (COM35)")
            Port_LIST.Items.Add("USB Serial Port (COM135)")
        Else
            Port_LIST.Items.Add("USB Serial Port (COM35)")
            Port_LIST.Items.Add("USB Serial Port (COM135)")
        End If

        Dim iVariant As Integer
        Dim i, iFound As Integer
        Dim PortName As String
        PortName = ""
        ' Removes entries without "(COM" one at a time. The scan restarts after each RemoveAt
        ' because removal shifts the later indices, and it ends on the first full pass that
        ' removes nothing; both LPT samples are removed this way.
        Do
            iFound = 0
            For i = 0 To Port_LIST.Items.Count - 1
                PortName = Convert.ToString(Port_LIST.Items.Item(i))
                iVariant = PortName.IndexOf("(COM")
                If iVariant = -1 Then
                    Port_LIST.Items.RemoveAt(i)
                    iFound = iFound + 1
                    Exit For
                End If
            Next i
            If Not iFound > 0 Then Exit Do
        Loop

    End Sub

    ''' <summary>
    ''' Returns the port to use. The saved port from ..\LastPortConfig.txt is returned only if it is
    ''' still listed and MasterForm.Is_LCIC_Port accepts it. Otherwise the method falls through to
    ''' the selection dialog and busy-waits for a choice. The file holds four lines: the header
    ''' "LastPortsConfigLCIC-WIM", the full device name, the "EndLastPortsNumberConfig" marker, and
    ''' "RS485StartBaudrate:&lt;n&gt;".
    ''' </summary>
    Public Function Get_Port_NumberFromFile() As Integer
        Dim iFoundAt, PortNumber_In_File, FileNum As Integer
        Dim LastPortsNumberConfig, LastLCIC_WIM_BaudRateLine As String
        Dim Lci_Wim_Port_Found, sFoundLCIC_Port_in_Select_Port_list As String
        Dim i, LastLCIC_WIM_PortNumber, FoundLCIC_PortNumber As Integer
        Dim Found_Port_number As Boolean
        Dim str As String
        Dim ex, ex2 As Exception
        Dim mReturn As DialogResult
        Dim iColonAt As Integer

        PortNumber_In_File = 1
        ' This path is relative to the current directory, as in Save_LastPort_Config.
        str = "..\" & cLastPortConfig_txt
        ' The Do loop exists so that a damaged file can be deleted and the read retried, and so
        ' that a "No" (retry) answer re-reads the file and re-checks the port; every other path
        ' leaves through Exit Do, a Return or a GoTo.
        Do
            If File.Exists(str) Then
                Try
                    PortNumber_In_File = 1
                    ' Lists the ports in connected mode first, because the saved name is matched
                    ' against Port_LIST and GetPortName relies on PC_PortName entries filled
                    ' during that listing.
                    ShowPorts(Connect_mode)
                    FileNum = FreeFile()
                    FileOpen(FileNum, str, OpenMode.Input)
                    i = 0
                    Found_Port_number = False
                    LastPortsNumberConfig = LineInput(FileNum)

                    ' A wrong first line is a hard stop: the method returns -2 without offering
                    ' the selection dialog.
                    If LastPortsNumberConfig <> "LastPortsConfigLCIC-WIM" Then
                        FileClose(FileNum)
                        Me.LbLMsg.Text = "invalid file structure"
                        MessageBox.Show(Me.LbLMsg.Text, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return -2
                    End If

                    LastPortsNumberConfig = LineInput(FileNum)
                    ' Third line is the end marker; it is read only to reach the baud-rate line
                    ' after it.
                    Lci_Wim_Port_Found = LineInput(FileNum)
                    LastLCIC_WIM_BaudRateLine = LineInput(FileNum)
                    FileClose(FileNum)
                    LastLCIC_WIM_PortNumber = GetPortNumber_From_Name(LastPortsNumberConfig)
                    For i = 0 To Port_LIST.Items.Count - 1
                        sFoundLCIC_Port_in_Select_Port_list = Convert.ToString(Port_LIST.Items.Item(i))
                        FoundLCIC_PortNumber = GetPortNumber_From_Name(sFoundLCIC_Port_in_Select_Port_list)
                        ' Matches by COM number rather than by full name, so a renamed device on
                        ' the same number still counts as the saved port.
                        If FoundLCIC_PortNumber = LastLCIC_WIM_PortNumber Then
                            PortNumber_In_File = LastLCIC_WIM_PortNumber
                            sShortPortName = GetPortName(sFoundLCIC_Port_in_Select_Port_list)
                            sShortPortName &= PortNumber_In_File
                            gSelectedPort = PortNumber_In_File
                            Found_Port_number = True
                            ' A plain USB port (short name containing "USB" but not "USB2SCI")
                            ' always runs at 921600. The config is rewritten through F_SEL_PRT,
                            ' and the search stops here before the saved baud rate is read.
                            If sShortPortName.IndexOf(cPC_PortUSB) >= 0 Then
                                If sShortPortName.IndexOf("USB2SCI") < 0 Then
                                    iBaudRateCur = 921600
                                    F_SEL_PRT.Save_LastPort_Config(FoundLCIC_PortNumber)
                                    Exit For
                                End If
                            End If
                            iColonAt = LastLCIC_WIM_BaudRateLine.IndexOf(":")
                            ' "SCI port COM" and "USB2SCI port COM" names both contain "SCI" and
                            ' take the saved rate, capped at 115200. For
                            ' "RS485StartBaudrate:57600", iColonAt = 18 and Substring(19) gives
                            ' 57600; a saved 230400 becomes 115200, and a missing colon or
                            ' unparsable number also gives 115200.
                            If sShortPortName.IndexOf(cPC_PortSCI) >= 0 Then
                                Try
                                    If iColonAt > 0 Then


                                        iBaudRateCur = System.Convert.ToInt32(LastLCIC_WIM_BaudRateLine.Substring(iColonAt + 1))
                                        If iBaudRateCur > 115200 Then iBaudRateCur = 115200

                                    Else
                                        iBaudRateCur = 115200
                                    End If
                                Catch ex2
                                    iBaudRateCur = 115200
                                End Try
                            End If

                            Select Case iFoundAt
                                Case cExit_For
                                    Exit For
                                Case cCaseSerialPortAddr0
                                    GoTo GO_TO__btnUserAction_Click
                                Case cClose_Port_File
                                    Exit For
                                Case cDo_Select_port_Dialog
                                    Me.User_clicked_When_Connect_Flag = False
                                    Me.ManualSelectedPort_flag = False
                                    GoTo GO_TO__Select_Port_Dialog
                            End Select
                        End If
                    Next
                    FileClose(FileNum)
                    ' In RS232 address-0 scan mode, the address form is hidden before the port
                    ' check below.
                    If gsAddressScanString = "RS232adr0" Then
                        F_SEL_RS485Address.Hide()
                        GoTo GO_TO__btnUserAction_Click
                    End If

                Catch ex
                    FileClose(FileNum)
                    ' Matches the runtime's end-of-file message text. A short file, such as one
                    ' saved when the chosen port was not in the list so the device-name line is
                    ' missing, makes the fourth LineInput fail. The file is then deleted and the
                    ' loop retried; the retry finds no file and goes to the selection dialog.
                    If ex.Message = "Input past end of file." Then
                        sShortPortName_defined_Flag = False
                        File.Delete(str)
                        Continue Do
                    Else
                        Call DoStop()
                    End If

                End Try
GO_TO__btnUserAction_Click:
                ' The "does not exist" warning is shown only once per form instance; after that, a
                ' missing saved port goes straight to the dialog through Exit Do.
                If Not Found_Port_number Then

                    If Not Last_LCIC_WIM_port_Not_Exists Then
                        PortNumber_In_File = GetPortNumber_From_Name(LastPortsNumberConfig)
                        MessageBox.Show("Last LCIC-WIM port " & PortNumber_In_File & " does not exist.", _
                         "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Last_LCIC_WIM_port_Not_Exists = True
                        iBaudRateCur = 115200
                        GoTo GO_TO__Select_Port_Dialog
                    End If

                Else
                    If MasterForm.Is_LCIC_Port(PortNumber_In_File) Then
                        Return PortNumber_In_File

                    ElseIf Not Last_LCIC_WIM_port_Not_Exists Then

                        ' 19 is the length of "Communications Port", so only a remembered port with an
                        ' SCI name gets this retry prompt.
                        If LastPortsNumberConfig.Substring(0, 19) = "Communications Port" Then
                            mReturn = MessageBox.Show("Last LCIC-WIM port " & PortNumber_In_File & " exists. But the port does not respond." _
                             & vbCr & "Possible problem:" _
                             & vbCr & "                 the board is in use by another application." _
                             & vbCr & "                 the board is not connected to (COM " & PortNumber_In_File & ")." _
                             & vbCr & "                 the board is in unknown state (Disconnect the USB cable." _
                             & vbCr & "                                 and connect it again then select 'No' for retry)." _
                             & vbCr & "         Options: " _
                             & vbCr & "                 Select another port: 'Yes' " _
                             & vbCr & "                 Retry communication with (COM " & PortNumber_In_File & "): 'No'" _
                             & vbCr & "                 Terminate program: 'Cancel'.", "Attention!!!", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                            Select Case mReturn
                                Case Windows.Forms.DialogResult.Yes
                                    Me.User_clicked_When_Connect_Flag = False
                                    Me.ManualSelectedPort_flag = False
                                    GoTo GO_TO__Select_Port_Dialog
                                Case Windows.Forms.DialogResult.No
                                    Continue Do

                                Case Else
                                    Me.Close()
                                    End
                            End Select
                        Else
                        End If

                    Else
                    End If
                End If

                Exit Do

            Else
                Exit Do
            End If

        Loop

GO_TO__Select_Port_Dialog:
        ' Sets gSelectedPort to -1 so that only a new choice ends the waits below.
        gSelectedPort = -1
        Call F_SEL_PRT.Show()
        ' Busy-waits with DoEvents, keeping the UI responsive, until UserAction reports a re-plug
        ' or btnStart sets ManualSelectedPort_flag; a manual choice returns immediately.
        Do While User_clicked_When_Connect_Flag = False
            Application.DoEvents()
            If ManualSelectedPort_flag = True Then
                User_clicked_When_Connect_Flag = True
                Return ManualSelectedPort

            End If
        Loop
        If ManualSelectedPort_flag = True Then
            Return ManualSelectedPort
        Else

            ' After a re-plug, waits until a positive port number has been set. UserAction leaves
            ' gSelectedPort at 0 when no new USB port appeared, so in that case this wait
            ' continues until some other code sets a port.
            Do While gSelectedPort <= 0
                Application.DoEvents()

            Loop
        End If

        ' When both a COMM and a USB port were detected, the user picks one. Each loop repeats its
        ' warning until the port not chosen no longer answers as the board and the chosen one
        ' does. The choice is then saved, and Two_Selected_Ports_Flag makes sure this happens only
        ' once.
        If Me.COMM_detected_Flag And Me.USB_detected_Flag Then
            If Not Me.Two_Selected_Ports_Flag Then
                mReturn = MessageBox.Show("Board connected with 2 ports simultaneously:" _
              & vbCr & "Please, Select only one port: Communication Port (COM" _
              & COMM_Selected_Port & ") or USB Serial Port (COM" _
              & USB_Selected_Port & ")" _
              & vbCr & "and disconnect the other one 'Yes' - COMM, 'No' - USB ", _
              "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                If mReturn = Windows.Forms.DialogResult.Yes Then
                    gSelectedPort = COMM_Selected_Port
                    Do
                        If MasterForm.Is_LCIC_Port(USB_Selected_Port) Then
                            MessageBox.Show("You selected Communication Port (COM" & COMM_Selected_Port & ")." & _
                            "But USB Serial Port (COM" & USB_Selected_Port & ") is still connected.", _
                            "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                        Else
                            If Not MasterForm.Is_LCIC_Port(COMM_Selected_Port) Then
                                MessageBox.Show("Your board is not connected." & vbCr & _
                                 " But you selected Communication Port (COM" & COMM_Selected_Port & _
                                 ").Please, Connect this port.", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Else
                                Exit Do
                            End If
                        End If
                    Loop

                Else
                    gSelectedPort = USB_Selected_Port
                    Do
                        If MasterForm.Is_LCIC_Port(COMM_Selected_Port) Then
                            MessageBox.Show("You selected USB serial Port (COM" & USB_Selected_Port & ")." & _
                            "But Communication Port (COM" & COMM_Selected_Port & ") is still connected.", _
                            "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            If Not MasterForm.Is_LCIC_Port(USB_Selected_Port) Then
                                MessageBox.Show("Your board is not connected." & vbCr & _
                                  " But you selected USB Serial Port (COM" & USB_Selected_Port & _
                                  ").Please, Connect this port.", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Else
                                Exit Do
                            End If
                        End If
                    Loop

                End If
                Me.Refresh()
                Call Save_LastPort_Config(gSelectedPort)
                Two_Selected_Ports_Flag = True
            End If
        End If
        PortNumber_In_File = gSelectedPort
        Return PortNumber_In_File

    End Function
    ''' <summary>
    ''' Writes the four-line file read by Get_Port_NumberFromFile, unless "remember port" is
    ''' unchecked. The device-name line is written only if PortNumber is still in Port_LIST. Only
    ''' SCI-type short names save the current rate; all others save 115200.
    ''' </summary>
    Public Sub Save_LastPort_Config(ByVal PortNumber As Integer)
        Dim FileNum, FoundLCIC_PortNumber As Integer
        Dim sFoundLCIC_Port As String
        Dim i As Integer

        FileNum = FreeFile()
        If chkRememberPort.CheckState = CheckState.Unchecked Then Exit Sub

        ' Closes the handle first in case the number is still open, then creates or overwrites
        ' ..\LastPortConfig.txt, relative to the current directory.
        FileClose(FileNum)
        FileOpen(FileNum, "..\" & cLastPortConfig_txt, OpenMode.Output)
        PrintLine(FileNum, "LastPortsConfigLCIC-WIM")
        For i = 0 To Port_LIST.Items.Count - 1
            sFoundLCIC_Port = Convert.ToString(Port_LIST.Items.Item(i))
            FoundLCIC_PortNumber = GetPortNumber_From_Name(sFoundLCIC_Port)
            If FoundLCIC_PortNumber = PortNumber Then
                PrintLine(FileNum, sFoundLCIC_Port)
                Exit For
            End If
        Next i
        PrintLine(FileNum, "EndLastPortsNumberConfig")
        If sShortPortName.IndexOf(cPC_PortSCI) >= 0 Then
            PrintLine(FileNum, "RS485StartBaudrate:" & iBaudRateCur)
        Else
            PrintLine(FileNum, "RS485StartBaudrate:" & 115200)
        End If

        FileClose(FileNum)
    End Sub
    ''' <summary>
    ''' Switches between the unplug/replug prompt and the manual list. Both selector values show
    ''' Port_LIST instead of LbLRelama and put btnStart where btnUserAction was. When automatic
    ''' detection failed, the checkbox is also disabled so the user cannot switch back. Start stays
    ''' disabled until a list item is selected.
    ''' </summary>
    Private Sub ManualPortSelection(ByVal Selector As Integer)
        btnStart.Left = btnUserAction.Left
        btnStart.Top = btnUserAction.Top

        If chkManualPortSelection.CheckState = CheckState.Checked Then
            btnUserAction.Visible = False
            LbLMsg_OLD_Text = LbLMsg.Text
            If Selector = Selector_User_detects_manually Then
                LbLMsg.Text = "Select Port in the List Box and Click 'Start' button"
            Else
                LbLMsg.Text = "Board cannot be detected automatically," & vbLf & vbCr & "please select it manually:"
                chkManualPortSelection.Enabled = False
            End If
            LbLRelama.Visible = False
            Port_LIST.Visible = Not LbLRelama.Visible
        Else
            btnUserAction.Visible = True
            ' Unchecking restores the message saved when manual mode was entered.
            LbLMsg.Text = LbLMsg_OLD_Text
            LbLRelama.Visible = True
            Port_LIST.Visible = Not LbLRelama.Visible
        End If
        btnStart.Visible = Not btnUserAction.Visible
        btnStart.Enabled = False
    End Sub

    ''' <summary>
    ''' Records the picked port and its short name; SelectedIndex is -1 when the list is cleared or
    ''' deselected, and that case is ignored.
    ''' </summary>
    Private Sub Port_LIST_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Port_LIST.SelectedValueChanged
        Dim sManualSelectPort As String
        Dim index As Integer = Me.Port_LIST.SelectedIndex
        If index < 0 Then Exit Sub
        sManualSelectPort = Me.Port_LIST.Items(index).ToString
        ManualSelectedPort = GetPortNumber_From_Name(sManualSelectPort)

        sShortPortName = GetPortName(sManualSelectPort)
        sShortPortName += ManualSelectedPort.ToString("0")

        btnStart.Enabled = True
    End Sub

    ''' <summary>
    ''' Setting the flag ends the wait loop in Get_Port_NumberFromFile, which returns
    ''' ManualSelectedPort.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Me.ManualSelectedPort_flag = True
        gSelectedPort = ManualSelectedPort
    End Sub
    ''' <summary>
    ''' Two-click detection driven by the button caption: the first click lists ports while
    ''' unplugged, and the second lists them again after re-plugging. The selected port is a USB
    ''' port present in the second listing but not the first. For example, disconnected {35, 135}
    ''' and connected {3, 35, 135} give 3; if several ports are new, the last one found is kept.
    ''' </summary>
    Private Sub UserAction()

        Dim Selected_Port As Integer
        If btnUserAction.Text = "Click when disconnected" Then

            Call ShowPorts(Disconnect_mode)
            btnUserAction.BackColor = SystemColors.ControlLight
            LbLMsg.Text = "Please re-connect the  USB cable."
            btnUserAction.Text = "Click when connected"
            Selected_Port = -19
        Else
            Call ShowPorts(Connect_mode)

            btnUserAction.BackColor = SystemColors.ControlDark
            ' Setting this flag releases the first wait loop in Get_Port_NumberFromFile, whether
            ' or not a port was found.
            User_clicked_When_Connect_Flag = True
            If ALL_Ports_In_Disconneted_Mode = ALL_Ports_In_Conneted_Mode Then
                ' Checking the box raises CheckedChanged, which runs the manual-selection prompt
                ' first; the explicit call afterwards overrides it with the "cannot be detected"
                ' text and disables the checkbox.
                chkManualPortSelection.CheckState = CheckState.Checked
                Call ManualPortSelection(Selector_Board_canot_detect_automatically)
            Else
                ' The selected port is the USB port that appeared since the disconnected listing.
                For Each ConnectedPort As Integer In USB_PortsIn_Connected_Mode
                    ' The > 0 test skips the zero padding at the end of the connected array.
                    If ConnectedPort > 0 AndAlso Array.IndexOf(USB_PortsIn_Disconnected_Mode, ConnectedPort) < 0 Then Selected_Port = ConnectedPort
                Next
                gSelectedPort = Selected_Port
                If gSelectedPort > 0 Then
                    USB_Selected_Port = gSelectedPort
                    USB_detected_Flag = True
                End If
            End If


        End If
    End Sub
    Private Sub btnTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTest.Click
    End Sub

    Private Sub btnUserAction_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUserAction.Click
        UserAction()
    End Sub

    Private Sub chkManualPortSelection_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkManualPortSelection.CheckedChanged
        Call ManualPortSelection(Selector_User_detects_manually)
    End Sub

    ''' <summary>
    ''' Closing this form ends the whole program unless MasterForm_Flag is set.
    ''' </summary>
    Private Sub frmInitLCICPort_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Not MasterForm_Flag Then
            End
        End If
    End Sub
    ''' <summary>
    ''' The prefix Is_USB2COM gave the port named in PortName_p, e.g. "USB port COM" for
    ''' "USB Serial Port (COM7)".
    ''' </summary>
    Private Function GetPortName(ByVal PortName_p As String) As String

        ' Takes the digits after "(COM" and cuts that many characters off the stored name, so it
        ' depends on Is_USB2COM having filled PC_PortName for that number. For "(COM135)" with
        ' PC_PortName(135) = "SCI port COM135", it returns "SCI port COM". On any error DoStop
        ' runs and the function returns Nothing.
        Try
            Dim sNumber As String = PortName_p.Substring(PortName_p.IndexOf("(COM") + 4).TrimEnd(")"c)
            GetPortName = PC_PortName(CInt(sNumber)).Substring(0, PC_PortName(CInt(sNumber)).Length - sNumber.Length)

        Catch ex As Exception
            DoStop()
        End Try

    End Function
    ''' <summary>
    ''' Accepts a device name as a candidate port and records its kind and short name by COM number.
    ''' The exclusion checks run first, so a name containing one of those texts is rejected even if
    ''' it has "(COM". After that, the first matching text decides the kind. A name matching no
    ''' known text is still accepted as USB and keeps whatever sShortPortNameLeftPart the previous
    ''' call left in that shared variable.
    ''' </summary>
    Private Function Is_USB2COM(ByVal DevMan_PortName As String) As Boolean
        Dim iFoundAt, DeviceFoundPortNum As Integer
        iFoundAt = DevMan_PortName.IndexOf("BT Port")
        If iFoundAt >= 0 Then
            Return False

        End If
        'Huawei Mobile Connect
        iFoundAt = DevMan_PortName.IndexOf("HUAWEI Mobile Connect")
        If iFoundAt >= 0 Then
            Return False

        End If
        iFoundAt = DevMan_PortName.IndexOf("Nokia")
        If iFoundAt >= 0 Then
            Return False

        End If
        iFoundAt = DevMan_PortName.IndexOf("ECP Printer Port")
        If iFoundAt >= 0 Then
            Return False

        End If
        iFoundAt = DevMan_PortName.IndexOf("LPT")
        If iFoundAt >= 0 Then
            Return False

        End If
        'Bluetooth
        iFoundAt = DevMan_PortName.IndexOf("Bluetooth")
        If iFoundAt >= 0 Then
            Return False

        End If

        iFoundAt = DevMan_PortName.IndexOf("(COM")
        If iFoundAt < 0 Then
            Return False
        End If

        DeviceFoundPortNum = GetPortNumber_From_Name(DevMan_PortName)
        ' A COM number outside 1..255, or one that cannot be parsed (-1), is logged and ends the
        ' program, because the per-port arrays cannot index it.
        If DeviceFoundPortNum < 1 Or DeviceFoundPortNum > cMax_PortNumber Then
            PrintLine(iFnumLog, "Unexpected Port Name: " & DevMan_PortName)
            MessageBox.Show("Unexpected Port Name: " & DevMan_PortName & vbLf & vbCr & _
            "Sorry, application will terminate. " & vbLf & vbCr & _
            "Please, send to developer1@vendor.example, developer2@vendor.example  the file " & Appldir & "\" & sFileNameLog, _
            "Attention!!!", MessageBoxButtons.OK)

            End
        End If

        iFoundAt = DevMan_PortName.IndexOf("USB TO serial Comm Port")
        If iFoundAt >= 0 Then
            PC_PortUSB_or_SCI(DeviceFoundPortNum) = cPC_PortUSB
            sShortPortNameLeftPart = "USB2SCI port COM"
            PC_PortName(DeviceFoundPortNum) = sShortPortNameLeftPart & DeviceFoundPortNum.ToString
            Return True
        Else
            iFoundAt = DevMan_PortName.IndexOf("USB Serial Port ")
            If iFoundAt >= 0 Then
                PC_PortUSB_or_SCI(DeviceFoundPortNum) = cPC_PortUSB
                sShortPortNameLeftPart = "USB port COM"
                PC_PortName(DeviceFoundPortNum) = sShortPortNameLeftPart & DeviceFoundPortNum.ToString
                Return True
            Else
                ' Only names containing "Communications P" are classed as SCI; every accepted name
                ' that does not match this text is classed as USB.
                iFoundAt = DevMan_PortName.IndexOf("Communications P")
                If iFoundAt >= 0 Then
                    PC_PortUSB_or_SCI(DeviceFoundPortNum) = cPC_PortSCI
                    sShortPortNameLeftPart = "SCI port COM"
                    PC_PortName(DeviceFoundPortNum) = sShortPortNameLeftPart & DeviceFoundPortNum.ToString
                    Return True
                Else
                    'Prolific USB-to-Serial Comm Port (COM97)
                    'Prolific USB-to-Serial Comm Port (COM102)
                    iFoundAt = DevMan_PortName.IndexOf("Prolific USB-to-")
                    If iFoundAt >= 0 Then
                        PC_PortUSB_or_SCI(DeviceFoundPortNum) = cPC_PortUSB
                        sShortPortNameLeftPart = "USB port COM"
                        PC_PortName(DeviceFoundPortNum) = sShortPortNameLeftPart & DeviceFoundPortNum.ToString
                        Return True
                    Else

                        iFoundAt = DevMan_PortName.IndexOf("USB232/422/485")
                        If iFoundAt >= 0 Then
                            PC_PortUSB_or_SCI(DeviceFoundPortNum) = cPC_PortUSB
                            sShortPortNameLeftPart = "USB2SCI port COM"
                            PC_PortName(DeviceFoundPortNum) = sShortPortNameLeftPart & DeviceFoundPortNum.ToString
                            Return True
                        Else

                            PC_PortUSB_or_SCI(DeviceFoundPortNum) = cPC_PortUSB
                            PC_PortName(DeviceFoundPortNum) = sShortPortNameLeftPart & DeviceFoundPortNum.ToString
                            Return True
                        End If
                    End If
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Rebuilds Port_LIST from the system's "Ports" device class and then derives the per-mode
    ''' arrays. Device indexes are enumerated from 0 until status -1 or -2; any other non-zero
    ''' status skips that index. Accepted names are listed unless COMM_PortsNotLCIC_WIM marks their
    ''' number.
    ''' </summary>
    Public Sub ShowPorts(ByVal Dis_Connect_mode As Integer)
        Dim m_oSB As New System.Text.StringBuilder("")
        Dim m_index As UInteger
        Dim Num_For_Iter As Long = 0

        'Get device name
        Dim Status As Int32 = 0
        Port_LIST.Items.Clear()
        Do
            m_index = Convert.ToUInt32(Num_For_Iter)
            Status = DevInfo.DeviceInfo.EnumerateDevices(m_index, "Ports", m_oSB)
            Num_For_Iter += 1
            If Status = -2 Then Exit Do
            If Status = -1 Then Exit Do

            If Status = 0 Then
                Dim DeviceFoundPortName As String = Convert.ToString(m_oSB)
                Dim DeviceFoundPortNum As Integer
                Dim FoundPortLine As Integer
                Dim PortNumberInComm_PortsNotLCIC_WIM As Integer
                ' process string here
                If Is_USB2COM(DeviceFoundPortName) Then
                    FoundPortLine = DeviceFoundPortName.IndexOf("(COM")
                    If FoundPortLine > 0 Then
                        DeviceFoundPortNum = GetPortNumber_From_Name(DeviceFoundPortName)
                        PortNumberInComm_PortsNotLCIC_WIM = COMM_PortsNotLCIC_WIM(DeviceFoundPortNum)
                        If PortNumberInComm_PortsNotLCIC_WIM = 0 Then
                            Port_LIST.Items.Add(DeviceFoundPortName)
                        End If
                    End If
                End If

            End If

        Loop
        ' Sample entries are added after the real ones and do not pass through Is_USB2COM.
        Call ShowPortsInDemoMode(Dis_Connect_mode)

        ' An empty list ends the program only in connected mode; in disconnected mode it is
        ' allowed because the board's port may be gone while unplugged.
        If Port_LIST.Items.Count = 0 Then
            If Dis_Connect_mode = Connect_mode Then
                MessageBox.Show("Board is not detected.", "Attention!!!", MessageBoxButtons.OK)
                End
            Else
            End If
        End If
        Port_LIST.Refresh()
        ' Order matters: the list file and the arrays are both built from the final list,
        ' including any sample entries.
        Call SaveLCIC_WIM_PortListToFile()
        Call Send_Port_Numbers_to_Array(Dis_Connect_mode)
    End Sub
    ''' <summary>
    ''' Overwrites LCIC_WIM_PortList.txt in the current directory with one list entry per line on
    ''' every listing.
    ''' </summary>
    Private Sub SaveLCIC_WIM_PortListToFile()
        Dim i, FileNum As Integer

        FileNum = FreeFile()
        FileOpen(FileNum, "LCIC_WIM_PortList.txt", OpenMode.Output)
        For i = 0 To Port_LIST.Items.Count - 1
            PrintLine(FileNum, Port_LIST.Items.Item(i))
        Next i
        FileClose(FileNum)

    End Sub
End Class

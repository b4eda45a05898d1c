Imports SDMan.GlobalConsts
Imports SDMAN_PORTS

''' <summary>SDMAN-PORTS: the port list, manual selection, the remembered port and finding the port by unplugging.</summary>
Module SdmanTests

    ''' <summary>The port-selection form as the start of SDMAN-PORTS makes it.</summary>
    Function PortSelection() As frmInitLCICPort
        MasterForm = New SDMAN_PORTS.Form1
        F_SEL_PRT = New frmInitLCICPort
        F_SEL_PRT.btnUserAction.Text = "Click when disconnected"
        Return F_SEL_PRT
    End Function

    Private ReadOnly Shown As New List(Of String)

    ''' <summary>Answers the message boxes with answer, keeping their texts in Shown, and once f is shown does what act does on it.</summary>
    Function AnswerBoxes(ByVal answer As DialogResult, Optional ByVal f As Form = Nothing, Optional ByVal act As Action = Nothing) As Timer
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                   If open.GetType().Name <> "MessageBoxForm" Then Continue For
                                   Shown.Add(GetField(open, "msgbox_text"))
                                   open.DialogResult = answer
                               Next
                               If f IsNot Nothing AndAlso f.Visible Then
                                   t.Stop()
                                   act()
                               End If
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Runs Get_Port_NumberFromFile while act does what the user does on the form, once it is shown.</summary>
    Function SelectPort(ByVal f As frmInitLCICPort, ByVal act As Action, Optional ByVal answer As DialogResult = DialogResult.OK) As Integer
        AnswerBoxes(answer, f, act)
        Return f.Get_Port_NumberFromFile()
    End Function

    Public Sub TestPortListHoldsTheComPorts()
        StartCard(4)
        SilentPort(9)
        Dim f As frmInitLCICPort = PortSelection()
        f.ShowPorts(0)
        Dim expected As String() = {"USB Serial Port (COM4)", "USB Serial Port (COM9)"}
        AssertEqual(String.Join(",", expected), String.Join(",", f.Port_LIST.Items.Cast(Of String)()), "port list")
        AssertEqual(String.Join(",", expected), String.Join(",", File.ReadAllLines("LCIC_WIM_PortList.txt")), "list file")
        ' The demo ports are added and the ones that are no COM port left out.
        Virtual_LCIC_Flag = True
        f.ShowPorts(1)
        Dim names As String = String.Join(",", f.Port_LIST.Items.Cast(Of String)())
        AssertTrue(names.Contains("USB Serial Port (COM3)") And names.Contains("Communications Port (COM41)") And Not names.Contains("LPT"), "demo list: " & names)
    End Sub

    Public Sub TestManualSelectionIsRemembered()
        StartCard(4)
        StartCard(6)
        Dim f As frmInitLCICPort = PortSelection()
        f.ShowPorts(0)
        Dim port As Integer = SelectPort(f, Sub()
                                                f.chkManualPortSelection.Checked = True
                                                f.Port_LIST.SelectedIndex = 1
                                                f.btnStart.PerformClick()
                                            End Sub)
        AssertEqual(6, port, "selected port")
        f.Save_LastPort_Config(port)
        AssertEqual("LastPortsConfigLCIC-WIM|USB Serial Port (COM6)|EndLastPortsNumberConfig|RS485StartBaudrate:115200",
                    String.Join("|", File.ReadAllLines("../LastPortConfig.txt")), "remembered port")
        ' With Remember Port unchecked the file stays as it was.
        f.chkRememberPort.Checked = False
        f.Save_LastPort_Config(4)
        AssertTrue(File.ReadAllText("../LastPortConfig.txt").Contains("(COM6)"), "file kept")
    End Sub

    Public Sub TestRememberedPortIsUsedWhenTheBoardAnswers()
        StartCard(4, "--name", "LCIC")
        File.WriteAllLines("../LastPortConfig.txt", {"LastPortsConfigLCIC-WIM", "USB Serial Port (COM4)", "EndLastPortsNumberConfig", "RS485StartBaudrate:57600"})
        Dim f As frmInitLCICPort = PortSelection()
        AssertEqual(4, f.Get_Port_NumberFromFile(), "remembered port")
        AssertTrue(Not f.Visible, "no dialog")
        AssertEqual(921600, iBaudRateCur, "USB baud rate")
        ' A wrong first line: the start says so and leaves the file as it is.
        Dim wrong As String() = {"Ports", "USB Serial Port (COM4)", "EndLastPortsNumberConfig", "RS485StartBaudrate:57600"}
        File.WriteAllLines("../LastPortConfig.txt", wrong)
        Dim answering As Timer = AnswerBoxes(DialogResult.OK)
        GetType(frmInitLCICPort).Assembly.GetType("SDMAN_PORTS.StartUp").GetMethod("Main").Invoke(Nothing, Nothing)
        answering.Stop()
        AssertEqual("invalid file structure", String.Join("|", Shown), "messages")
        AssertEqual(String.Join("|", wrong), String.Join("|", File.ReadAllLines("../LastPortConfig.txt")), "file kept")
        ' A remembered SCI port that does not answer: the user is asked, and Yes shows the dialog.
        Process.Start("ln", "-s /dev/ttyS2 COM2").WaitForExit()
        File.WriteAllLines("../LastPortConfig.txt", {"LastPortsConfigLCIC-WIM", "Communications Port (COM2)", "EndLastPortsNumberConfig", "RS485StartBaudrate:57600"})
        Dim h As frmInitLCICPort = PortSelection()
        AssertEqual(4, SelectPort(h, Sub()
                                         h.chkManualPortSelection.Checked = True
                                         h.Port_LIST.SelectedIndex = 1
                                         h.btnStart.PerformClick()
                                     End Sub, DialogResult.Yes), "port chosen after the question")
        AssertTrue(Shown.Last().StartsWith("Last LCIC-WIM port 2 exists. But the port does not respond."), "question: " & Shown.Last())
        ' A file cut short is deleted and the dialog shown.
        File.WriteAllLines("../LastPortConfig.txt", {"LastPortsConfigLCIC-WIM", "USB Serial Port (COM4)"})
        Dim g As frmInitLCICPort = PortSelection()
        g.ShowPorts(0)
        AssertEqual(4, SelectPort(g, Sub()
                                         g.chkManualPortSelection.Checked = True
                                         g.Port_LIST.SelectedIndex = 1
                                         g.btnStart.PerformClick()
                                     End Sub), "port chosen in the dialog")
        AssertTrue(Not File.Exists("../LastPortConfig.txt"), "the short file was deleted")
    End Sub

    Public Sub TestUnpluggingFindsThePort()
        StartCard(4)
        StartCard(5)
        Dim f As frmInitLCICPort = PortSelection()
        f.ShowPorts(0)   ' the board on COM5 is plugged in at the start
        Dim port As Integer = SelectPort(f, Sub()
                                                File.Move("COM5", "COM5.unplugged")
                                                f.btnUserAction.PerformClick()   ' disconnected
                                                File.Move("COM5.unplugged", "COM5")
                                                f.btnUserAction.PerformClick()   ' connected
                                            End Sub)
        AssertEqual(5, port, "the port that appeared")
        ' With no new port the user is asked to choose.
        f = PortSelection()
        f.ShowPorts(0)
        f.Show()
        f.btnUserAction.PerformClick()
        f.btnUserAction.PerformClick()
        AssertTrue(f.chkManualPortSelection.Checked And f.LbLMsg.Text.StartsWith("Board cannot be detected automatically"), "message: " & f.LbLMsg.Text)
    End Sub

    Public Sub TestPortNamesAreClassified()
        Dim f As frmInitLCICPort = PortSelection()
        AssertEqual(35, f.GetPortNumber_From_Name("USB Serial Port (COM35)"), "number")
        AssertEqual(-1, f.GetPortNumber_From_Name("Printer Port (LPT1)"), "no COM port")
        For Each notAPort As String In {"Standard Serial over BT Port (COM12)", "ECP Printer Port (LPT1)", "Bluetooth Link (COM8)", "Nokia modem (COM9)"}
            AssertTrue(Not CallPrivate(f, "Is_USB2COM", notAPort), notAPort)
        Next
        ' Each port keeps its own kind, whatever was classified after it.
        AssertTrue(CallPrivate(f, "Is_USB2COM", "Communications Port (COM3)"), "COM3")
        AssertTrue(CallPrivate(f, "Is_USB2COM", "USB Serial Port (COM7)"), "COM7")
        AssertEqual("SCI port COM", CallPrivate(f, "GetPortName", "Communications Port (COM3)"), "COM3 prefix")
        AssertEqual("USB port COM", CallPrivate(f, "GetPortName", "USB Serial Port (COM7)"), "COM7 prefix")
    End Sub
End Module

''' <summary>TCIC-MONITOR with the card stand-in: finding the card, the start checks, live readings and outputs.</summary>
Module CardTests

    ''' <summary>Runs the program's start (Starter) on the card at COM{port}, as after the port is found, until done says so.</summary>
    Function StartOnCard(ByVal port As Integer, ByVal answer As DialogResult, ByVal done As Func(Of MDIGenForm, Boolean)) As MDIGenForm
        Driver_TYPE = "COM"
        LoadConfigFile()
        UpDate_After_Card_Settings = True ' as MainLoad leaves it
        Dim f As MDIGenForm = MDIGenForm.DefInstance
        SetField(f, "m_ModemPort", port)
        SetField(f, "PortNumber", " (COM" & port & ")")
        zast = New frmWelcome
        ' The watcher goes in before Starter is called: its timer answers each message box with
        ' the given button and, once done(f) holds, clears m_StartStopFlag to end the polling.
        Watch(f, answer, Function() done(f))
        CallPrivate(f, "Starter")
        Return f
    End Function

    Public Sub TestFindingTheCardPassesOverASilentPort()
        SilentPort(5)
        StartCard(7)
        Driver_TYPE = "COM"
        Dim f As New MDIGenForm
        CallPrivate(f, "CheckForPorts")
        AssertEqual(7, GetField(f, "m_ModemPort"), "card port")
        AssertEqual(1, GetField(f, "m_ModemPortNumber"), "cards found")
        ' A second card on another port: both are listed for the user to choose.
        StartCard(8)
        f = New MDIGenForm
        CallPrivate(f, "CheckForPorts")
        AssertEqual(2, GetField(f, "m_ModemPortNumber"), "cards found")
        AssertEqual("COM7,COM8", String.Join(",", f.chlstbxTCIC.Items.Cast(Of String)()), "port list")
        AssertEqual(8, GetField(f, "m_ModemPort"), "the port until the user chooses: the last card found")
    End Sub

    Public Sub TestStartChecksResetAnUncalibratedCard()
        StartCard(6, "--calibration", "1.3")
        Dim f As MDIGenForm = StartOnCard(6, DialogResult.Yes, Function(m) m.Counter > 3)
        AssertTrue(f.Text.StartsWith("TCIC-MONITOR V3.11, Card-Version") And f.Text.Contains("V2.05") And f.Text.EndsWith("(COM6)"), "title: " & f.Text)
        AssertTrue(CardCommand(6, ":a", "r").StartsWith("1.250000"), "calibration after the reset")
    End Sub

    Public Sub TestDataLineReachesTheChannelWindows()
        StartCard(6, "--readings", "21.5,150,open,24,25,26,27,28", "--cj", "19.5")
        ' ":a" selects card a. "M" takes eight type letters and a unit up to the CR, so every
        ' channel becomes type J in Celsius, as channel 4's label shows.
        CardCommand(6, ":a", "MJJJJJJJJC" & vbCr)
        Dim f As MDIGenForm = StartOnCard(6, DialogResult.OK, Function(m) m.Counter > 20)
        AssertTrue(Math.Abs(CDbl(CurTCfrm(1).LbLDegrees.Text) - 21.5) < 0.2, "channel 1 shows " & CurTCfrm(1).LbLDegrees.Text)
        AssertTrue(Math.Abs(CDbl(CurTCfrm(2).LbLDegrees.Text) - 150) < 0.2, "channel 2 shows " & CurTCfrm(2).LbLDegrees.Text)
        AssertEqual("Open", CurTCfrm(3).lblDviceType.Text, "channel 3")
        AssertEqual("Input Type: TC-J", CurTCfrm(4).lblDviceType.Text, "channel 4")
        AssertTrue(f.sbpColdJunction.Text.Contains("19.5"), "status bar: " & f.sbpColdJunction.Text)
        ' A log's end lines give the card version on one line.
        File.WriteAllLines("LastPath.txt", {""})
        File.WriteAllLines("StartFile.txt", {"group", "log.txt"})
        CallPrivate(f, "TmrStartSave2File_Tick", Nothing, EventArgs.Empty)
        File.WriteAllLines("StopFile.txt", {"stop"})
        CallPrivate(f, "TmrStartSave2File_Tick", Nothing, EventArgs.Empty)
        AssertEqual("Application Version: V3.11, Card-Version: TCIC V2.05.", File.ReadAllLines("log (COM6).txt").Last(), "end line")
    End Sub

    Public Sub TestOutputClickReachesTheCard()
        StartCard(6, "--readings", "21.5,150,24,24,25,26,27,28")
        ' Output 3 follows its reading in SP-Auto mode: on at 20, off at 10.
        CardCommand(6, ":a", "NMMSMMMMM" & vbCr, "$C20" & vbCr, "$c10" & vbCr)
        Dim clicked As Boolean = False
        Dim f As MDIGenForm = StartOnCard(6, DialogResult.OK,
            Function(m)
                ' The clicked flag lets the click run only once. It comes after ten polls, so the
                ' card is already being read.
                If m.Counter > 10 And Not clicked Then
                    clicked = True
                    CallPrivate(m, "btnOut_Click", m.swtOutput(2), EventArgs.Empty)
                End If
                Return m.Counter > 30
            End Function)
        ' Switches count from 1. Output 2 is on from the click on swtOutput(2), and output 3 is on
        ' from its setpoint, so "O" gives 01100000.
        AssertTrue(CardCommand(6, ":a", "O").StartsWith("01100000"), "card outputs")
        AssertTrue(f.swtOutput(2).Checked And f.swtOutput(3).Checked And Not f.swtOutput(1).Checked, "switches show the outputs")
        AssertTrue(Not f.swtOutput(3).Enabled And f.swtOutput(2).Enabled, "an SP-Auto output can't be clicked")
        ' The reply to the click came out of turn; the readings went on all the same.
        AssertTrue(Math.Abs(CDbl(CurTCfrm(1).LbLDegrees.Text) - 21.5) < 0.2, "channel 1 shows " & CurTCfrm(1).LbLDegrees.Text)
    End Sub

    Public Sub TestRememberedCardPortIsChecked()
        StartCard(7)
        Dim f As New MDIGenForm
        ' Ports 3 and 7 are known, but only 7 has a card, so each file below changes one entry
        ' from the good case, which returns 1.
        f.iTCIC_ports(1) = 3 : f.iTCIC_ports(2) = 7
        RealNumberOfPorts = 2
        File.WriteAllLines("TCIC_port_Config_File.txt", {"m_IsModemFound: True", "m_ModemPort: 7", "TCIC_Board_Number: 1"})
        AssertEqual(1, f.Read_TCIC_port_Config_File(), "a good file")
        File.WriteAllLines("TCIC_port_Config_File.txt", {"m_IsModemFound: Yes", "m_ModemPort: 7", "TCIC_Board_Number: 1"})
        AssertEqual(-1, f.Read_TCIC_port_Config_File(), "a flag that is no Boolean")
        File.WriteAllLines("TCIC_port_Config_File.txt", {"m_IsModemFound: True", "m_ModemPort: 3", "TCIC_Board_Number: 1"})
        ' Nothing answers on COM3, and the expected code for that is -8.
        AssertEqual(-8, f.Read_TCIC_port_Config_File(), "a port where no card answers")
        File.WriteAllLines("TCIC_port_Config_File.txt", {"m_IsModemFound: True", "m_ModemPort: 7", "TCIC_Board_Number: 2"})
        ' Board number 2 with only the one card on COM7 is expected to give -5.
        AssertEqual(-5, f.Read_TCIC_port_Config_File(), "two cards")
    End Sub
End Module

''' <summary>TCIC-MONITOR's Setup and Library menus, run against the card stand-in.</summary>
Module SetupTests
    Private ReadOnly Steps As New List(Of Func(Of MDIGenForm, Boolean))
    Private StepIndex As Integer
    Private InStep As Boolean

    ''' <summary>
    ''' Starts the program on the card at COM{port} and, once it polls, runs the steps in turn: each is called
    ''' between polling cycles until it returns True. The loop stops after the last step; message boxes get answer.
    ''' </summary>
    Function RunSteps(ByVal port As Integer, ByVal answer As DialogResult, ByVal ParamArray more() As Func(Of MDIGenForm, Boolean)) As MDIGenForm
        Steps.AddRange(more)
        Return StartOnCard(port, answer,
            Function(m)
                ' A step that waits in a dialog lets this timer tick again; that tick does nothing.
                If m.Counter < 5 Or InStep Then Return False
                InStep = True
                If StepIndex < Steps.Count AndAlso Steps(StepIndex)(m) Then StepIndex += 1
                InStep = False
                Return StepIndex = Steps.Count
            End Function)
    End Function

    ''' <summary>Runs the polling loop again for more steps.</summary>
    Sub RunMore(ByVal f As MDIGenForm, ByVal ParamArray more() As Func(Of MDIGenForm, Boolean))
        Steps.AddRange(more)
        SetField(f, "m_StartStopFlag", True)
        CallPrivate(f, "GetTemperature", True)
    End Sub

    ''' <summary>The limits of the input types, as the program's start sets them.</summary>
    Function InitConsts(ByVal m As MDIGenForm) As Boolean
        CallPrivate(m, "Init_Consts")
        Return True
    End Function

    ''' <summary>Opens a setup menu as the user does; the form reads the card when it is activated.</summary>
    Function OpenMenu(ByVal handler As String) As Func(Of MDIGenForm, Boolean)
        Return Function(m)
                   MenuStep(handler)(m)
                   CallPrivate(frmSetup, "FrmSetPoint_Activated", Nothing, EventArgs.Empty)
                   Return True
               End Function
    End Function

    ''' <summary>True once the open setup form has been filled from the card.</summary>
    Function Filled(ByVal m As MDIGenForm) As Boolean
        Return frmSetup.SetupFormAlreadyLoaded
    End Function

    Function SetupClosed(ByVal m As MDIGenForm) As Boolean
        Return frmSetup.IsDisposed
    End Function

    Public Sub TestCardAddressShowsAndChangesTheCardsAddress()
        StartCard(6)
        Dim shown As New List(Of String)
        Dim f As MDIGenForm = RunSteps(6, DialogResult.OK,
            MenuStep("MenuCardAddress_Click"),
            Function(m) ShownAddress(shown),
            Function(m)
                frmSetup.cbxAddresColl.Text = "c"
                CallPrivate(frmSetup, "btnOKnewAddress_Click", Nothing, EventArgs.Empty)
                Return True
            End Function,
            AddressOf SetupClosed,
            MenuStep("MenuCardAddress_Click"),
            Function(m) ShownAddress(shown))
        ' The address is read after the data line of the "<" that went out for ":a" has been dropped.
        AssertEqual("a,c", String.Join(",", shown), "addresses shown")
        AssertEqual("c", CardCommand(6, ":c", "z"), "the card's address")
        ' On exit the program asks the card at ":a" for its address, then selects another address: the card answers no more.
        CallPrivate(f, "DeSelectCardAddress")
        AssertEqual("", CardCommand(6, "V"), "reply after exit")
    End Sub

    Private Function ShownAddress(ByVal shown As List(Of String)) As Boolean
        If frmSetup.cbxAddresColl.Text = "" Then Return False
        shown.Add(frmSetup.cbxAddresColl.Text)
        Return True
    End Function

    Public Sub TestSetpointsAreCheckedThenSavedOnTheCard()
        StartCard(6)
        CardCommand(6, ":a", "MJMMMMMMMC" & vbCr) ' channel 1 TC-J: setpoints within -210..1200 degrees C
        Dim f As MDIGenForm = RunSteps(6, DialogResult.OK, AddressOf InitConsts, OpenMenu("MenuSetConfig_Click"), AddressOf Filled)
        frmSetup.cbxOutputMode(1).Text = "SP-Auto"
        ' No number, outside the input type's limits, and On equal to Off: each marks its box and is refused.
        For Each values As String() In {New String() {"abc", "20"}, New String() {"1300", "20"}, New String() {"20", "20"}}
            frmSetup.txtSP_OnMax(1).Text = values(0)
            frmSetup.txtSP_OffMin(1).Text = values(1)
            AssertTrue(Not frmSetup.SetPointGlobalTest(), "setpoints " & String.Join("/", values) & " accepted")
            AssertEqual(Drawing.Color.Yellow, frmSetup.txtSP_OnMax(1).BackColor, "On box of " & String.Join("/", values))
        Next
        frmSetup.txtSP_OnMax(1).Text = "30"
        frmSetup.txtSP_OffMin(1).Text = "20"
        RunMore(f, Function(m)
                       frmSetup.btnSaveConfig_Click_1(Nothing, EventArgs.Empty)
                       Return True
                   End Function, AddressOf SetupClosed)
        AssertTrue(CardCommand(6, ":a", "n").StartsWith("SMMMMMMM"), "output modes on the card")
        Dim onOff As String = CardCommand(6, ":a", "S", "s")
        AssertEqual("30.0|20.0", CSng(onOff.Substring(0, 8)).ToString("0.0") & "|" & CSng(onOff.Substring(72, 8)).ToString("0.0"), "setpoints on the card")
        AssertTrue(CurTCfrm(1).mtrxSPstate.Text.Contains("SP-Auto"), "channel 1 shows " & CurTCfrm(1).mtrxSPstate.Text)
    End Sub

    Public Sub TestAllSettingsReachTheCardAndConfig()
        StartCard(6)
        RunSteps(6, DialogResult.OK, AddressOf InitConsts, OpenMenu("MenuAllSettings_Click"), AddressOf Filled,
            Function(m)
                frmSetup.CBTypeTC(2).Text = "TC-K"
                frmSetup.cbCJTCF.Text = Chr(176) & "F"
                frmSetup.txtChannelName(2).Text = "Kiln"
                frmSetup.btnSaveConfig_Click_1(Nothing, EventArgs.Empty)
                Return True
            End Function,
            AddressOf SetupClosed)
        AssertTrue(CardCommand(6, ":a", "m").StartsWith("MKMMMMMMF"), "input types and unit on the card")
        AssertTrue(File.ReadAllText("Config.txt").Contains("Kiln, TC-K,") And File.ReadAllText("Config.txt").Contains("Cold JuncTemp, 20, F"), "Config.txt: " & File.ReadAllText("Config.txt"))
        AssertTrue(CurTCfrm(2).lblDviceType.Text.EndsWith("TC-K"), "channel 2: " & CurTCfrm(2).lblDviceType.Text)
    End Sub

    Public Sub TestCalibrationChangeReachesTheCard()
        StartCard(6)
        RunSteps(6, DialogResult.OK, OpenMenu("MenuCalibration_Click"), AddressOf Filled,
            Function(m)
                frmSetup.txtCalibration.Text = "1.2510"
                CallPrivate(frmSetup, "btnCalibration_Click", Nothing, EventArgs.Empty)
                Return True
            End Function,
            AddressOf SetupClosed)
        AssertTrue(CardCommand(6, ":a", "r").StartsWith("1.251"), "calibration on the card")
    End Sub

    ''' <summary>Answers the dialog whose title starts with title (an input box, a file dialog or a message box) with text and its button.</summary>
    Sub AnswerDialog(ByVal title As String, ByVal text As String, ByVal button As String)
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick,
            Sub()
                For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                    If Not open.Visible OrElse Not open.Text.StartsWith(title) Then Continue For
                    Dim all As New List(Of Control)
                    Dim add As Action(Of Control) = Sub(c)
                                                        all.Add(c)
                                                        For Each child As Control In c.Controls : add(child) : Next
                                                    End Sub
                    add(open)
                    Dim target As Control = all.FirstOrDefault(Function(c) TypeOf c Is Button AndAlso c.Text.Replace("&", "") = button)
                    If target Is Nothing Then Continue For
                    t.Stop()
                    If text IsNot Nothing Then all.First(Function(c) TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)).Text = text
                    CType(target, Button).PerformClick()
                    Exit For
                Next
            End Sub
        t.Start()
    End Sub

    Function MenuStep(ByVal handler As String) As Func(Of MDIGenForm, Boolean)
        Return Function(m)
                   CallPrivate(m, handler, Nothing, EventArgs.Empty)
                   Return True
               End Function
    End Function

    Public Sub TestLibrarySaveLoadAndDelete()
        StartCard(6)
        Directory.CreateDirectory("TCIC_Lib")
        AnswerDialog("Saving Card- & TCIC-Monitor Settings into Library", "lib1.txt", "OK")
        Dim f As MDIGenForm = RunSteps(6, DialogResult.Yes, AddressOf InitConsts, OpenMenu("MenuSaveLib_Click"), AddressOf SetupClosed)
        Dim lines As String() = File.ReadAllLines(Path.Combine("TCIC_Lib", "lib1.txt"))
        AssertEqual("TCIC-Lib File", lines(0), "header")
        AssertEqual("2, Channel Name 2, mV, M, 0.0, 0.0, 0, 100", lines(6), "channel 2")
        ' A copy with channel 2 and the unit changed is loaded and saved: the card and Config.txt get its settings.
        lines(6) = "2, Kiln, TC-K, M, 0.0, 0.0, 0, 300"
        lines(4) = lines(4).Replace("C", "F")
        File.WriteAllLines(Path.Combine("TCIC_Lib", "lib2.txt"), lines)
        AnswerDialog("Select TCIC Library File", "lib2.txt", "Open")
        RunMore(f, MenuStep("MenuLoadLib_Click"),
            Function(m)
                ' The user clicks Save on the overlay Form1, which lies over the settings form.
                SetField(frmTransp, "m_X", frmTransp.x1Save2L + 1)
                SetField(frmTransp, "m_Y", frmTransp.y1Save2L + 1)
                CallPrivate(frmTransp, "Form1_Click", Nothing, EventArgs.Empty)
                Return True
            End Function,
            AddressOf SetupClosed)
        AssertTrue(frmTransp.IsDisposed, "the overlay is closed")
        Dim types As String = CardCommand(6, ":a", "m")
        AssertTrue(types.StartsWith("MKMMMMMMF"), "input types on the card: " & types & " Config.txt: " & File.ReadAllText("Config.txt"))
        AssertTrue(File.ReadAllText("Config.txt").Contains("Kiln, TC-K, 0, 300"), "Config.txt: " & File.ReadAllText("Config.txt"))
        ' Delete asks (answered Yes) and deletes the chosen file.
        AnswerDialog("Select TCIC Library File", "lib1.txt", "Open")
        AnswerDialog("Attention!!!", Nothing, "Yes")
        RunMore(f, MenuStep("MenuDelete_Click"), AddressOf SetupClosed)
        AssertTrue(Not File.Exists(Path.Combine("TCIC_Lib", "lib1.txt")), "lib1.txt deleted")
        AssertTrue(frmTransp.IsDisposed And f.MenuSetup.Enabled, "overlay closed, menus back")
    End Sub

    Public Sub TestInputSettingsWriteConfigThatTheNextStartReads()
        StartCard(6)
        Dim f As MDIGenForm = RunSteps(6, DialogResult.OK, AddressOf InitConsts, OpenMenu("MenuInputSettings_Click"), AddressOf Filled)
        ' Min not below Max, a limit that is no number, a manual rate above 1000: each is refused.
        frmSetup.txtChannelName(1).Text = "Oven"
        frmSetup.TxtLoTemp(1).Text = "300"
        frmSetup.TxtHiTemp(1).Text = "200"
        AssertTrue(Not CallPrivate(frmSetup, "TestMinMaxTempF"), "min above max accepted")
        frmSetup.TxtLoTemp(1).Text = "1,5"
        AssertTrue(Not CallPrivate(frmSetup, "TestMinMaxTempF"), "a limit with a comma accepted")
        frmSetup.TxtLoTemp(1).Text = "0"
        frmSetup.rdbSampRManual.Checked = True
        frmSetup.txtSamplingRate.Text = "2000"
        AssertTrue(Not CallPrivate(frmSetup, "TestMinMaxTempF"), "manual rate 2000 accepted")
        frmSetup.txtSamplingRate.Text = "2"
        frmSetup.cbxFilter.Text = "16"
        frmSetup.btnSaveConfig_Click_1(Nothing, EventArgs.Empty)
        AssertTrue(frmSetup.IsDisposed, "the form closes")
        AssertTrue(f.sbpSamplingRate.Text.Contains("2.0"), "status bar: " & f.sbpSamplingRate.Text)
        Dim until As Integer = f.Counter + 5
        RunMore(f, Function(m) m.Counter > until)
        ' The meter's scale is widened around the new limits 0..200 (SetMeterScaleParam).
        AssertEqual("Oven|225", CurTCfrm(1).GrBxChannelName.Text & "|" & CurTCfrm(1).MtrTemp.Maximum, "channel 1 window")
        ' The next start reads them back.
        ChanName(1) = ""
        MaxTemp(1) = ""
        gsFilterLevel = ""
        LoadConfigFile()
        AssertEqual("Oven|200|16|2000", ChanName(1) & "|" & MaxTemp(1) & "|" & gsFilterLevel & "|" & MdlGraphEDG.m_SampleInterval_in_ms, "read back")
    End Sub

    Public Sub TestLibraryFilesOfWrongStructure()
        StartCard(6, "--readings", "21.5,150,open,24,25,26,27,28")
        Directory.CreateDirectory("TCIC_Lib")
        Dim lines As New List(Of String) From {"TCIC-Lib File", "SamplingRate: ,0.5", "TCIC-Monitor Filter, 64", "Card Filter, Std", "Degree Unit:, " & Chr(176) & "C"}
        For i As Integer = 1 To 8 : lines.Add(i & ", Channel " & i & ", mV, M, 0.0, 0.0, 0, 100") : Next
        lines.AddRange({"RefCalibration: ,1.250000", "Made in Example Labs"})
        lines(7) = "3, Channel 3, mV, M, hot, 0.0, 0, 100"
        File.WriteAllLines(Path.Combine("TCIC_Lib", "setpoint.txt"), lines)
        File.WriteAllLines(Path.Combine("TCIC_Lib", "header.txt"), {"TCIC Library", "SamplingRate: ,0.5"})
        ' A wrong first line: asked whether to delete the file (Yes). A setpoint that is no number: only told.
        AnswerDialog("Select TCIC Library File", "header.txt", "Open")
        AnswerDialog("Attention!!!", Nothing, "Yes")
        Dim f As MDIGenForm = RunSteps(6, DialogResult.Yes, AddressOf InitConsts, MenuStep("MenuLoadLib_Click"), AddressOf SetupClosed)
        AssertTrue(Not File.Exists(Path.Combine("TCIC_Lib", "header.txt")), "header.txt deleted")
        AnswerDialog("Select TCIC Library File", "setpoint.txt", "Open")
        AnswerDialog("Attention!!!", Nothing, "OK")
        AnswerDialog("Attention!!!", Nothing, "Yes") ' settings have changed: quit anyway
        RunMore(f, MenuStep("MenuLoadLib_Click"), AddressOf SetupClosed)
        AssertTrue(File.Exists(Path.Combine("TCIC_Lib", "setpoint.txt")), "setpoint.txt kept")
        AssertTrue(f.MenuLibrary.Enabled And f.MenuSetup.Enabled, "menus back")
        Dim until As Integer = f.Counter + 20
        RunMore(f, Function(m) m.Counter > until)
        ' The settings from before the load are back: channel 1 is still read in mV, to three decimals.
        AssertTrue(TC_TypeStr(1) = "mV" And CurTCfrm(1).LbLDegrees.Text Like "21.###", "channel 1 after the failed loads: " & TC_TypeStr(1) & " " & CurTCfrm(1).LbLDegrees.Text)
    End Sub

    Public Sub TestFastSavingSendsOnlyChangesInSlotOrder()
        StartCard(6)
        CardCommand(6, ":a", "MJMMMMMMMC" & vbCr)
        RunSteps(6, DialogResult.OK, AddressOf InitConsts, OpenMenu("MenuAllSettings_Click"), AddressOf Filled)
        ' Setpoint limits follow the unit: 1300 is above TC-J's 1200 degrees C, but within its 2000 degrees F.
        frmSetup.cbxOutputMode(1).Text = "SP-Auto"
        frmSetup.txtSP_OnMax(1).Text = "1300"
        frmSetup.txtSP_OffMin(1).Text = "20"
        AssertTrue(Not frmSetup.SetPointGlobalTest(), "1300 degrees C accepted")
        frmSetup.cbCJTCF.Text = Chr(176) & "F"
        AssertTrue(frmSetup.SetPointGlobalTest(), "1300 degrees F refused")
        ' Off setpoint (slot 1), on setpoint (slot 11), types with the unit (slot 9) and modes (slot 19) changed:
        ' they go out one after another in slot order, each when the card has confirmed the one before.
        Dim sent As New List(Of String)
        frmSetup.Init_Fast_Saving_On_Card()
        For Each slot As Byte In {1, 9, 11, 19}
            sent.Add(curSentString.Replace(vbCr, ""))
            frmSetup.Do_Next_Fast_Saving_On_Card(slot)
        Next
        AssertEqual("$a20|MJMMMMMMMF|$A1300|NSMMMMMMM|<", String.Join("|", sent) & "|" & curSentString, "commands")
    End Sub
End Module

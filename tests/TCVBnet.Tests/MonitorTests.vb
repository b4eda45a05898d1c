''' <summary>TCIC-MONITOR started in demo mode, its settings file and the rules its readings rest on.</summary>
Module MonitorTests

    ''' <summary>The main window with its channel windows and outputs, laid out as Starter does.</summary>
    Function DemoMainWindow() As MDIGenForm
        Virtual_TCIC_Flag = True
        LoadConfigFile()
        Dim f As MDIGenForm = MDIGenForm.DefInstance
        CallPrivate(f, "CreateChannelForms", 1200, 800, 100)
        Dim chArr As Char() = GetField(f, "chArr")
        For i As Integer = 0 To 8 : chArr(i) = Convert.ToChar(9) : Next
        CallPrivate(f, "Init_FilterData")
        CallPrivate(f, "InitOutputButtons")
        CallPrivate(f, "InitVirtualParameters")
        Return f
    End Function

    ''' <summary>Runs the demo polling loop for a while, as Starter does in demo mode.</summary>
    Sub RunDemoLoop(ByVal f As MDIGenForm, ByVal ms As Integer)
        Dim stopper As New Timer With {.Interval = ms}
        AddHandler stopper.Tick, Sub()
                                     stopper.Stop()
                                     SetField(f, "m_StartStopFlag", False)
                                 End Sub
        stopper.Start()
        CallPrivate(f, "GetTemperatureVirtual", False)
    End Sub

    Public Sub TestDemoReadingsReachTheChannelWindows()
        Dim f As MDIGenForm = DemoMainWindow()
        RunDemoLoop(f, 1500)
        AssertTrue(f.Text.EndsWith("DEMO Mode"), "title: " & f.Text)
        ' Channel n reads about 10 * n + 12.35; channel 5 about 625.35 mV; channel 3 is open.
        Dim first As Double = CDbl(CurTCfrm(1).LbLDegrees.Text)
        AssertTrue(Math.Abs(first - 22.35) < 1, "channel 1 shows " & CurTCfrm(1).LbLDegrees.Text)
        AssertTrue(Math.Abs(CDbl(CurTCfrm(8).LbLDegrees.Text) - 92.35) < 1, "channel 8 shows " & CurTCfrm(8).LbLDegrees.Text)
        AssertTrue(Math.Abs(CDbl(CurTCfrm(5).LbLDegrees.Text) - 625.35) < 1, "channel 5 shows " & CurTCfrm(5).LbLDegrees.Text)
        AssertEqual("mV", CurTCfrm(5).LbLGradCF.Text, "channel 5 unit")
        AssertTrue(CurTCfrm(3).mtrxSPstate.Text.Contains("Open"), "channel 3 shows " & CurTCfrm(3).mtrxSPstate.Text)
        AssertTrue(Math.Abs(CurTCfrm(1).MtrTemp.ScaledValue - first) < 1, "meter 1 at " & CurTCfrm(1).MtrTemp.ScaledValue)
    End Sub

    Public Sub TestConfigWrittenWithDefaultsAndReadBack()
        ' A first start finds no Config.txt: it is written with defaults and read.
        LoadConfigFile()
        AssertTrue(File.Exists("Config.txt"), "Config.txt written")
        AssertEqual("64", gsFilterLevel, "filter level")
        AssertEqual(500, MdlGraphEDG.m_SampleInterval_in_ms, "sampling interval")
        AssertEqual("Channel Name 3", ChanName(3), "channel name")
        AssertEqual("100", MaxTemp(8), "max of channel 8")
        ' A channel line whose limit is no number sends the file back to its defaults.
        Dim lines As String() = File.ReadAllLines("Config.txt")
        lines(5) = "Mine, K, 10, hot, Manual"
        lines(3) = "Filter Level, 1"
        File.WriteAllLines("Config.txt", lines)
        LoadConfigFile()
        AssertEqual("Channel Name 1", ChanName(1), "channel name after the bad file")
        AssertEqual("64", gsFilterLevel, "filter level after the bad file")
        ' A good file is read as written; a filter level of 1 is Off.
        lines(5) = "Mine, K, 10, 300, Manual"
        File.WriteAllLines("Config.txt", lines)
        LoadConfigFile()
        AssertEqual("Mine", ChanName(1), "channel name")
        AssertEqual("300", MaxTemp(1), "max of channel 1")
        AssertEqual("Off", gsFilterLevel, "filter level 1")
    End Sub

    Public Sub TestReplyLengthsOfTheCommands()
        Dim cmd As String = "<"
        AssertEqual(92, GetReturnStringLength(cmd), "data line")
        For Each c As String In {"V", "m", "n", "S", "z", "$A12.5", "U3.1420"}
            cmd = c
            AssertEqual(New Integer() {12, 11, 10, 72, 1, 4, 4}(Array.IndexOf(New String() {"V", "m", "n", "S", "z", "$A12.5", "U3.1420"}, c)), GetReturnStringLength(cmd), c)
        Next
        ' An unknown command, such as the address selection ":a", is replaced by the data request.
        cmd = ":a"
        AssertEqual(92, GetReturnStringLength(cmd), ":a")
        AssertEqual("<", cmd, "command put in place of :a")
    End Sub

    Public Sub TestMeterScaleFitsAroundTheLimits()
        Dim m As New NineRays.Win.Widgets.Meter
        SetMeterScaleParam(m, 0, 0, 0, 100)
        AssertEqual(1, m.NumberScale, "scale")
        AssertEqual(-25, m.Minimum, "minimum")
        AssertEqual(100, m.Maximum, "maximum")
        AssertEqual(25, m.LargeTickFrequency, "large ticks")
        AssertEqual(101, m.DangerValue, "danger")
        ' A span of half a degree is drawn in thousandths.
        SetMeterScaleParam(m, 0, 0, 20, 20.5)
        AssertEqual(1000, m.NumberScale, "narrow scale")
        AssertTrue(m.Minimum <= 20000 And m.Maximum >= 20500, "narrow range " & m.Minimum & ".." & m.Maximum)
    End Sub

    Public Sub TestGraphLimitsWidenAroundTheReadings()
        Dim min As String = "0", max As String = "0"
        GetGraphAutoLimits(min, max, 20, 30)
        AssertEqual(10.0, CDbl(min), "min of 20..30")
        AssertEqual(40.0, CDbl(max), "max of 20..30")
        GetGraphAutoLimits(min, max, 40, 40)
        AssertEqual(20.0, CDbl(min), "min of 40..40")
        AssertEqual(60.0, CDbl(max), "max of 40..40")
        ' Readings in the wrong order leave the limits as they are.
        GetGraphAutoLimits(min, max, 50, 10)
        AssertEqual(20.0, CDbl(min), "min kept")
    End Sub

    Public Sub TestFilterAveragesTheLastSamples()
        Dim f As MDIGenForm = MDIGenForm.DefInstance
        Virtual_TCIC_Flag = False
        iLocalBufferSize = 2
        f.Init_FilterData()
        Dim chArr As Char() = GetField(f, "chArr")
        For i As Integer = 0 To 8 : chArr(i) = Convert.ToChar(9) : Next
        Dim result As String = ""
        ' Each sample goes through the filter as Do_Less sends it: pointer, oldest pointer, buffer, average.
        For Each v As String In {"10.0", "20.0", "40.0", "80.0"}
            Dim line As String = ""
            For c As Integer = 1 To 8 : line &= v.PadLeft(8) & vbTab : Next
            Dim p As Integer = CallPrivate(f, "Get_FilterPointer")
            CallPrivate(f, "Get_OldestPointer")
            FilterBuffer(p) = line
            result = CallPrivate(f, "get_Average8")
        Next
        AssertEqual(60.0, CDbl(result.Split(Convert.ToChar(9))(0)), "average of the last two samples")
        ' The pointer runs to the buffer's last index and wraps to 1.
        SetField(f, "FilterPointer", 512)
        AssertEqual(1, CallPrivate(f, "Get_FilterPointer"), "pointer after 512")
        AssertEqual(512 - 2 + 1, CallPrivate(f, "Get_OldestPointer"), "oldest after the wrap")
    End Sub
    Public Sub TestNewDataTakesWholeLinesAndShowsOpenChannels()
        Dim f As MDIGenForm = DemoMainWindow()
        Virtual_TCIC_Flag = False
        For i As Integer = 1 To 8 : TC_TypeStr(i) = "J" : SP_text(i) = "Manual" : Next
        Dim fields As String() = {"   30.00", "   31.00", "   32.00", " 18030.2", "   34.00", "   35.00", "   36.00", "   37.00"}
        Dim line As String = String.Join(vbTab, fields) & vbTab & "23.4    " & vbTab & "00000000" & "0" & vbCrLf
        AssertEqual(92, line.Length, "data line length")
        ' A line cut short is dropped without touching the windows.
        CallPrivate(f, "GetNewData", line.Substring(0, 91), 0, 0, False)
        AssertTrue(CurTCfrm(1).LbLDegrees.Text <> "30.0", "a short line was shown")
        CallPrivate(f, "GetNewData", line, 0, 0, False)
        AssertEqual("30.0", CurTCfrm(1).LbLDegrees.Text, "channel 1")
        AssertEqual("Open", CurTCfrm(4).lblDviceType.Text, "a reading of 18030.2")
        ' The eight readings alone (">") are a whole line too.
        CallPrivate(f, "GetNewData", line.Substring(0, 72).Replace("30.00", "40.00"), 0, 0, False)
        AssertEqual("40.0", CurTCfrm(1).LbLDegrees.Text, "channel 1 from a 72-character line")
    End Sub
End Module

''' <summary>TCIC-MONITOR's readings log and graph windows.</summary>
Module LogTests

    Public Sub TestGroupLoggingWritesHeaderAndSamples()
        Dim f As MDIGenForm = DemoMainWindow()
        ' A log started and stopped with the button first: its dialog writes LastPath.txt, which the group start reads.
        f.chkShowTimeMS4eR.Checked = True
        AnswerDialog("Select File Name", "first.txt", "Save")
        CallPrivate(f, "btnStartSave2file_Click_1", Nothing, EventArgs.Empty)
        RunDemoLoop(f, 1500)
        CallPrivate(f, "btnStartSave2file_Click_1", Nothing, EventArgs.Empty)
        File.WriteAllLines("StartFile.txt", {"group", "log.txt"})
        RunDemoLoop(f, 500)
        CallPrivate(f, "TmrStartSave2File_Tick", Nothing, EventArgs.Empty)
        RunDemoLoop(f, 1500)
        ' New card settings while logging put a new caption into the file before the next sample.
        UpDate_After_Card_Settings = True
        RunDemoLoop(f, 1500)
        File.WriteAllLines("StopFile.txt", {"stop"})
        CallPrivate(f, "TmrStartSave2File_Tick", Nothing, EventArgs.Empty)
        ' The port goes into the name; the file has its header, a caption per channel, the samples and the stop lines.
        Dim lines As String() = File.ReadAllLines("log COM13.txt")
        AssertEqual("Port: COM13", lines(0), "first header line")
        AssertTrue(lines.Any(Function(l) l.Contains("CH#1 TC-J")), "caption line: " & String.Join("/", lines.Take(9)))
        Dim samples As String() = lines.Where(Function(l) l.Contains(Convert.ToChar(9) & "  22.3")).ToArray()
        AssertTrue(samples.Length >= 5, samples.Length & " samples")
        ' The Timer column starts again near 0.
        AssertTrue(CInt(samples(0).Split(Convert.ToChar(9))(0)) < 1000, "first time stamp: " & samples(0))
        AssertEqual("  Open  ", samples(0).Split(Convert.ToChar(9))(3), "open channel 3")
        AssertTrue(lines(lines.Length - 2).StartsWith("Stop date & time: "), "stop line")
        AssertEqual(2, lines.Count(Function(l) l = "Port: COM13"), "captions")
        AssertTrue(File.ReadAllText("SavedFiles.txt").Contains("Close COM13"), "saved files list")
        AssertTrue(f.chkShowDateTime4eR.Enabled And f.chkShowTimeMS4eR.Enabled, "the column boxes after the stop")
    End Sub

    Public Sub TestReadingReachesTheGraph()
        Dim f As MDIGenForm = DemoMainWindow()
        CallPrivate(CurTCfrm(1), "btnShowGraph_Click", Nothing, EventArgs.Empty)
        RunDemoLoop(f, 1500)
        AssertTrue(CurGraph(1).TimeCounter > 5, "samples on the graph: " & CurGraph(1).TimeCounter)
        ' New limits restart this graph's count.
        CurGraph(1).txtMaxRange.Text = "500"
        AssertEqual(0, GraphCounter(1), "channel 1's graph count after new limits")
        AssertTrue(Not CurTCfrm(1).btnShowGraph.Enabled, "the graph button waits for the graph to close")
        CurGraph(1).Close()
        AssertTrue(CurTCfrm(1).btnShowGraph.Enabled, "the graph button again")
    End Sub

    Public Sub TestLogRules()
        Dim f As MDIGenForm = DemoMainWindow()
        Dim line As String = String.Join(vbTab, Enumerable.Repeat("   10.00", 8)) & vbTab
        ' Channel 2 not in use, channel 5 open (codes: n for N/A, 10 + n for Open, 0 ends).
        Dim codes As Byte() = {0, 2, 15, 0, 0, 0, 0, 0, 0}
        Dim result As String = CallPrivate(f, "InsertNone", line, codes)
        ' The line keeps its length after the prefix of four spaces (no date or time columns).
        AssertEqual("       10.00|   N/A  |   10.00|   10.00|  Open  |   10.00", String.Join("|", result.Split(Convert.ToChar(9)).Take(6)), "fields")
        AssertEqual(line.Length + 4, result.Length, "length")
        AssertTrue(Text.RegularExpressions.Regex.IsMatch(GetAutoDateTimeMame(), "^\d{1,2}_[A-Z][a-z]{2}_\d{4}_\d\d_\d\d_\d\d$"), GetAutoDateTimeMame())
    End Sub
End Module

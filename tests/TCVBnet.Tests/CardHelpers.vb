''' <summary>The card stand-in and silent ports in the test's working folder, and commands sent to them.</summary>
Module CardHelpers
    Private ReadOnly Started As New List(Of Process)

    ''' <summary>Starts a card stand-in on COM{port} in the working folder and waits until it is ready.</summary>
    Function StartCard(ByVal port As Integer, ByVal ParamArray options() As String) As Process
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TcicCard.exe")
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ . " & port & " " & String.Join(" ", options)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        Started.Add(p)
        p.StandardOutput.ReadLine()
        Return p
    End Function

    ''' <summary>A serial port COM{port} whose device answers nothing.</summary>
    Sub SilentPort(ByVal port As Integer)
        Started.Add(Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=COM" & port & " pty,raw,echo=0,link=.silent" & port) With {.UseShellExecute = False}))
        While Not File.Exists("COM" & port) : Threading.Thread.Sleep(20) : End While
    End Sub

    ''' <summary>Sends commands to COM{port} and returns what comes back within a short time.</summary>
    Function CardCommand(ByVal port As Integer, ByVal ParamArray commands() As String) As String
        Dim serial As New IO_Class_ud.COMport_DirectUSB With {.ReadTimeout = 300}
        Dim reply As String = ""
        serial.Open(port, 115200, 8, IO_Class_ud.COMport_DirectUSB.DataParity.Parity_None, IO_Class_ud.COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
        Try
            For Each c As String In commands
                serial.Write(c)
                Try
                    While serial.Read(1) = 1 : reply &= serial.InputStreamString : End While
                Catch ex As Exception
                End Try
            Next
        Finally
            serial.Close()
        End Try
        Return reply
    End Function

    Sub StopHelpers()
        For Each p As Process In Started
            If Not p.HasExited Then p.Kill()
        Next
    End Sub

    ''' <summary>Answers the program's message boxes with the given button while it runs, and stops its polling loop once done says so.</summary>
    Function Watch(ByVal f As MDIGenForm, ByVal answer As DialogResult, ByVal done As Func(Of Boolean)) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                   If open.GetType().Name = "MessageBoxForm" Then open.DialogResult = answer
                               Next
                               If done() Then SetField(f, "m_StartStopFlag", False)
                           End Sub
        t.Start()
        Return t
    End Function
End Module

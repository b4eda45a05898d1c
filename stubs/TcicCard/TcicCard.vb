' Stand-in for the TCIC card, a device this machine lacks: it makes serial port COM<PORT> in FOLDER (a pseudo-terminal
' pair made by socat, as ../shared/NOTES.md describes) and answers the card's commands there from its own state.
'
'   mono TcicCard.exe FOLDER PORT [--address a,b,...] [--readings r1,...,r8] [--cj 23.4]
'                                 [--name TCIC] [--version 2.05] [--calibration 1.25000]
'
' --address   the RS485 addresses of the cards sharing this port (a); a card answers only while ":" and its address selected it (but for "z")
' --readings  each channel's reading: a number, which varies a little from line to line, or "open" (read as 9999.0)
' --cj        the cold-junction temperature; --name, --version and --calibration what V and r answer at first
Imports System.Collections.Concurrent
Imports System.Globalization
Imports System.IO

Module TcicCard
    Private ReadOnly Tab As String = Chr(9)
    Private ReadOnly OK As String = "OK" & vbCrLf
    Private ReadOnly ERR As String = "ERR" & vbCrLf
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    ''' <summary>One card on the line, with the settings its commands read and change.</summary>
    Class Card
        Public Address As Char
        Public Name As String = "TCIC"
        Public Version As String = "2.05"
        Public Calibration As Double = 1.25
        Public Types As String = "MMMMMMMM"
        Public Unit As Char = "C"c
        Public Modes As String = "MMMMMMMM"
        Public SetOn(7), SetOff(7) As Double
        Public Outputs(7) As Boolean
        Public HighFilter As Boolean
        Public Unlocked As Boolean

        Sub Reset()
            Types = "MMMMMMMM" : Unit = "C"c : Modes = "MMMMMMMM" : Calibration = 1.25 : HighFilter = False
            For i As Integer = 0 To 7 : SetOn(i) = 0 : SetOff(i) = 0 : Next
        End Sub
    End Class

    Private Cards As New List(Of Card)
    Private Selected As Char = "a"c
    Private Readings(7) As String
    Private ColdJunction As Double = 23.4
    Private ReadOnly Rand As New Random()
    Private ReadOnly Incoming As New BlockingCollection(Of Char)
    Private Port As FileStream
    Private Pending As String     ' a character read ahead that begins the next command

    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: TcicCard FOLDER PORT [--address a,b] [--readings r1,...,r8] [--cj t] [--name n] [--version v] [--calibration c]")
            Return 2
        End If
        Dim folder As String = Path.GetFullPath(args(0)), com As String = "COM" & args(1)
        Dim addresses As String = "a", name As String = "TCIC", version As String = "2.05", calibration As Double = 1.25
        Dim readingList As String = "25,30,35,40,45,50,55,60"
        For i As Integer = 2 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--address" : addresses = args(i + 1)
                Case "--readings" : readingList = args(i + 1)
                Case "--cj" : ColdJunction = Double.Parse(args(i + 1), Inv)
                Case "--name" : name = args(i + 1)
                Case "--version" : version = args(i + 1)
                Case "--calibration" : calibration = Double.Parse(args(i + 1), Inv)
            End Select
        Next
        Readings = readingList.Split(","c)
        For Each a As String In addresses.Split(","c)
            Cards.Add(New Card With {.Address = a(0), .Name = name, .Version = version, .Calibration = calibration})
        Next

        Dim cardEnd As String = Path.Combine(folder, "." & com & ".card")
        Dim socat As Process = Process.Start(New ProcessStartInfo("socat", _
            "pty,raw,echo=0,link=" & Path.Combine(folder, com) & " pty,raw,echo=0,link=" & cardEnd) With {.UseShellExecute = False})
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() If Not socat.HasExited Then socat.Kill()
        While Not (File.Exists(cardEnd) And File.Exists(Path.Combine(folder, com))) : Threading.Thread.Sleep(20) : End While
        Threading.Thread.Sleep(200) ' socat sets both ends raw
        Port = New FileStream(cardEnd, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
        Dim reader As New Threading.Thread(AddressOf ReadPort) With {.IsBackground = True}
        reader.Start()
        Console.WriteLine("card ready on " & Path.Combine(folder, com))

        Do
            Dim reply As String = Answer(NextChar(-1)(0))
            If reply <> "" Then
                Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes(reply)
                Port.Write(bytes, 0, bytes.Length) : Port.Flush()
            End If
        Loop Until socat.HasExited
        Return 0
    End Function

    Private Sub ReadPort()
        Dim buf(255) As Byte
        Do
            Dim n As Integer = Port.Read(buf, 0, buf.Length)
            For i As Integer = 0 To n - 1 : Incoming.Add(Chr(buf(i))) : Next
        Loop
    End Sub

    ''' <summary>The next character of a command, or Nothing when none comes within the time.</summary>
    Private Function NextChar(ByVal ms As Integer) As String
        Dim c As Char
        If Pending IsNot Nothing Then
            NextChar = Pending : Pending = Nothing : Return NextChar
        End If
        If Incoming.TryTake(c, ms) Then Return c
        Return Nothing
    End Function

    ''' <summary>The rest of a command up to its CR.</summary>
    Private Function UpToCR() As String
        Dim s As String = "", c As String
        Do
            c = NextChar(500)
            If c Is Nothing OrElse c = vbCr Then Return s
            s &= c
        Loop
    End Function

    ''' <summary>Reads the command that begins with c and returns the selected card's reply ("" for none).</summary>
    Private Function Answer(ByVal c As Char) As String
        Select Case c
            Case Chr(0), vbCr, vbLf
                Return ""
            Case ":"c
                Dim a As String = NextChar(500)
                If a IsNot Nothing Then Selected = a(0)
                Return ""
        End Select
        Dim card As Card = Cards.Find(Function(k) k.Address = Selected)
        Dim command As String = c
        If "MN$URZ".IndexOf(c) >= 0 Then
            command &= If(c = "Z"c, NextChar(500), UpToCR())
        ElseIf IsOutputLetter(c) Then
            ' An eight-letter pattern is one command; a single letter is one too.
            Dim more As String = NextChar(60)
            While more IsNot Nothing AndAlso IsOutputLetter(more(0)) AndAlso command.Length < 8
                command &= more
                If command.Length < 8 Then more = NextChar(60) Else more = Nothing
            End While
            Pending = more
        End If
        ' "z" is answered by the selected card or, when no card has the selected address, the port's first card.
        If card Is Nothing AndAlso c = "z"c Then card = Cards(0)
        If card Is Nothing Then Return ""
        FollowSetpoints(card)
        Return Execute(card, command)
    End Function

    Private Function IsOutputLetter(ByVal c As Char) As Boolean
        Return (c >= "A"c AndAlso c <= "H"c) OrElse (c >= "a"c AndAlso c <= "h"c)
    End Function

    Private Function Execute(ByVal card As Card, ByVal command As String) As String
        Dim c As Char = command(0), rest As String = command.Substring(1)
        Select Case c
            Case "V"c : Return card.Name & " V" & card.Version & vbCrLf
            Case "r"c : Return card.Calibration.ToString("0.000000", Inv) & vbCrLf
            Case "m"c : Return card.Types & card.Unit & vbCrLf
            Case "n"c : Return card.Modes & vbCrLf
            Case "S"c : Return Fields(card.SetOn)
            Case "s"c : Return Fields(card.SetOff)
            Case "T"c : Return ColdJunction.ToString("0.0", Inv).PadLeft(8) & vbCrLf
            Case "O"c : Return OutputStates(card) & vbCrLf
            Case "z"c : Return card.Address
            Case "<"c : Return DataLine() & ColdJunction.ToString("0.0", Inv).PadRight(8) & Tab & OutputStates(card) & If(card.HighFilter, "1", "0") & vbCrLf
            Case ">"c : Return DataLine()
            Case "M"c
                If rest.Length <> 9 OrElse rest.Substring(0, 8).Trim("MJKERTS".ToCharArray()) <> "" OrElse "CF".IndexOf(rest(8)) < 0 Then Return ERR
                card.Types = rest.Substring(0, 8) : card.Unit = rest(8) : Return OK
            Case "N"c
                If rest.Length <> 8 OrElse rest.Trim("MSL".ToCharArray()) <> "" Then Return ERR
                card.Modes = rest : Return OK
            Case "$"c
                Dim v As Double
                If rest.Length < 2 OrElse Not IsOutputLetter(rest(0)) OrElse Not Double.TryParse(rest.Substring(1), NumberStyles.Float, Inv, v) Then Return ERR
                If Char.IsUpper(rest(0)) Then card.SetOn(Asc(rest(0)) - Asc("A")) = v Else card.SetOff(Asc(rest(0)) - Asc("a")) = v
                Return OK
            Case "U"c
                card.Unlocked = (rest = "3.1420") : Return If(card.Unlocked, OK, ERR)
            Case "R"c
                Dim v As Double
                If Not card.Unlocked OrElse Not Double.TryParse(rest, NumberStyles.Float, Inv, v) Then Return ERR
                card.Calibration = v : card.Unlocked = False : Return OK
            Case "X"c
                If Not card.Unlocked Then Return ERR
                card.Reset() : card.Unlocked = False : Return OK
            Case "Q"c, "q"c : card.HighFilter = (c = "Q"c) : Return OK
            Case "Z"c
                If rest.Length <> 1 OrElse rest(0) < "a"c OrElse rest(0) > "z"c Then Return ERR
                card.Address = rest(0) : Selected = rest(0) : Return OK
            Case Else
                If Not IsOutputLetter(c) Then Return ERR
                For Each letter As Char In command
                    Dim i As Integer = Asc(Char.ToUpper(letter)) - Asc("A")
                    If card.Modes(i) = "M"c Then card.Outputs(i) = Char.IsUpper(letter)
                Next
                Return OK
        End Select
    End Function

    ''' <summary>Eight values of 8 characters, each followed by a tab (72 characters).</summary>
    Private Function Fields(ByVal values As Double()) As String
        Dim s As String = ""
        For Each v As Double In values : s &= v.ToString("0.0", Inv).PadLeft(8) & Tab : Next
        Return s
    End Function

    Private Function Reading(ByVal i As Integer) As Double
        Dim r As String = Readings(Math.Min(i, Readings.Length - 1)).Trim()
        If r.ToLowerInvariant() = "open" Then Return 9999.0
        Return Double.Parse(r, Inv) + (Rand.NextDouble() - 0.5) * 0.1
    End Function

    Private Function DataLine() As String
        Dim s As String = ""
        For i As Integer = 0 To 7
            Dim v As Double = Reading(i)
            s &= If(v = 9999.0, "9999.0", v.ToString("0.00", Inv)).PadLeft(8) & Tab
        Next
        Return s
    End Function

    Private Function OutputStates(ByVal card As Card) As String
        Dim s As String = ""
        For i As Integer = 0 To 7 : s &= If(card.Outputs(i), "1", "0") : Next
        Return s
    End Function

    ''' <summary>Outputs in SP-Auto switch on at the on setpoint and off at the off setpoint; in SP-Latch they stay on.</summary>
    Private Sub FollowSetpoints(ByVal card As Card)
        For i As Integer = 0 To 7
            If card.Modes(i) = "M"c Then Continue For
            Dim v As Double = Reading(i)
            If v >= card.SetOn(i) Then
                card.Outputs(i) = True
            ElseIf card.Modes(i) = "S"c AndAlso v <= card.SetOff(i) Then
                card.Outputs(i) = False
            End If
        Next
    End Sub
End Module

' Stand-in for DevInfo, Windows' device list, which this machine lacks. It lists the serial ports of this machine as
' Device Manager names them: a port is a device named COM<n> in the working folder (the card stand-in makes them);
' one that links to a /dev/ttyS device is a "Communications Port (COMn)", any other a "USB Serial Port (COMn)".
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices

Namespace Global.DevInfo
    Public Class DeviceInfo
        Private Declare Function readlink Lib "libc" (ByVal path As String, ByVal buf As Byte(), ByVal size As IntPtr) As IntPtr

        ''' <summary>Puts the name of device number Index of ClassName ("Ports") into Name and returns 0; -1 past the last.</summary>
        Public Shared Function EnumerateDevices(ByVal Index As UInteger, ByVal ClassName As String, ByVal Name As StringBuilder) As Integer
            Dim ports As New List(Of Integer)
            If ClassName = "Ports" Then
                For Each f As String In Directory.GetFiles(Directory.GetCurrentDirectory(), "COM*")
                    Dim n As Integer
                    If Integer.TryParse(Path.GetFileName(f).Substring(3), n) Then ports.Add(n)
                Next
            End If
            ports.Sort()
            If Index >= ports.Count Then Return -1
            Dim port As Integer = ports(CInt(Index))
            Dim target(255) As Byte
            Dim length As Integer = readlink("COM" & port, target, New IntPtr(target.Length)).ToInt32()
            Dim device As String = If(length > 0, Encoding.ASCII.GetString(target, 0, length), "")
            Name.Length = 0
            Name.Append(If(device.StartsWith("/dev/ttyS"), "Communications Port", "USB Serial Port") & " (COM" & port & ")")
            Return 0
        End Function
    End Class
End Namespace

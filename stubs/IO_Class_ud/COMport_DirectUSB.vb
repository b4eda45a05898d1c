' Stand-in for IO_Class_ud, the serial port class that TCIC-MONITOR and SDMAN-PORTS talk to the card through.
' Serial port COM<n> is the device named COM<n> in the working folder (a serial device or a link to one,
' such as the pseudo-terminal the card stand-in makes). It is driven through the C library, which Mono's
' SerialPort can't do for a pseudo-terminal. The USB direct driver is not on this machine: it lists no devices.
Imports System.Runtime.InteropServices

Namespace Global.IO_Class_ud

    Public Class COMport_DirectUSB
        Public Enum DataParity
            Parity_None
            Parity_Odd
            Parity_Even
            Parity_Mark
        End Enum

        Public Enum DataStopBit
            StopBit_1
            StopBit_2
        End Enum

        Private Const cRead_Error_Timeout_error As String = "Read Error: Timeout error"
        ''' <summary>How long Read waits for its bytes, in milliseconds.</summary>
        Public ReadTimeout As Integer = 500
        Public sPortType As String = "COM"
        Public SerialNumber As String = ""
        Public InputStream As Byte() = New Byte() {}
        Private m_Handle As Integer = -1

        Private Const O_RDWR As Integer = 2, O_NOCTTY As Integer = &H100, O_NONBLOCK As Integer = &H800
        Private Const TCIFLUSH As Integer = 0
        Private Const POLLIN As Short = 1, POLLOUT As Short = 4
        Private Const EAGAIN As Integer = 11

        <StructLayout(LayoutKind.Sequential)>
        Private Structure PollFd
            Public fd As Integer
            Public events As Short
            Public revents As Short
        End Structure

        Private Declare Function sys_open Lib "libc" Alias "open" (ByVal path As String, ByVal flags As Integer) As Integer
        Private Declare Function sys_close Lib "libc" Alias "close" (ByVal fd As Integer) As Integer
        Private Declare Function sys_read Lib "libc" Alias "read" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
        Private Declare Function sys_write Lib "libc" Alias "write" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
        Private Declare Function sys_poll Lib "libc" Alias "poll" (ByRef fds As PollFd, ByVal nfds As UInteger, ByVal timeout As Integer) As Integer
        Private Declare Function tcflush Lib "libc" (ByVal fd As Integer, ByVal queue As Integer) As Integer

        ''' <summary>Opens serial port COM{Port} with an empty input buffer; throws when it can't.</summary>
        Public Sub Open(ByVal Port As Integer, ByVal BaudRate As Integer, ByVal DataBits As Integer, ByVal Parity As DataParity, ByVal StopBits As DataStopBit, ByVal BufferSize As Integer)
            Close()
            Dim fd As Integer = sys_open(IO.Path.Combine(Environment.CurrentDirectory, "COM" & Port), O_RDWR Or O_NOCTTY Or O_NONBLOCK)
            If fd < 0 Then Throw New IO.IOException("Unable to open COM" & Port)
            tcflush(fd, TCIFLUSH)
            m_Handle = fd
        End Sub

        Public Sub Close()
            If m_Handle >= 0 Then sys_close(m_Handle)
            m_Handle = -1
        End Sub

        Public Sub Write(ByVal Data As Byte())
            If m_Handle < 0 Then Throw New IO.IOException("Port not open")
            Dim done As Integer = 0
            While done < Data.Length
                Dim rest(Data.Length - done - 1) As Byte
                Array.Copy(Data, done, rest, 0, rest.Length)
                Dim n As Integer = sys_write(m_Handle, rest, New IntPtr(rest.Length)).ToInt32
                If n < 0 Then
                    ' Only a full output buffer is waited for (EAGAIN); a port that went away fails the write.
                    If Marshal.GetLastWin32Error() <> EAGAIN OrElse Not WaitFor(POLLOUT, ReadTimeout) Then
                        Throw New IO.IOException("Write Error - Bytes Written " & done & " of " & Data.Length)
                    End If
                Else
                    done += n
                End If
            End While
        End Sub

        Public Sub Write(ByVal Data As String)
            Write(System.Text.Encoding.ASCII.GetBytes(Data))
        End Sub

        ''' <summary>Reads Count bytes into InputStream and returns Count; throws the timeout error when they don't come in time.</summary>
        Public Function Read(ByVal Count As Integer) As Integer
            If m_Handle < 0 Then Throw New IO.IOException("Port not open")
            Dim got As New List(Of Byte)
            Dim until As DateTime = DateTime.Now.AddMilliseconds(ReadTimeout)
            Dim buf(Count - 1) As Byte
            While got.Count < Count
                Dim n As Integer = sys_read(m_Handle, buf, New IntPtr(Count - got.Count)).ToInt32
                If n > 0 Then
                    For i As Integer = 0 To n - 1 : got.Add(buf(i)) : Next
                Else
                    Dim left As Integer = CInt((until - DateTime.Now).TotalMilliseconds)
                    If left <= 0 OrElse Not WaitFor(POLLIN, left) Then
                        InputStream = got.ToArray
                        Throw New Exception(cRead_Error_Timeout_error)
                    End If
                End If
            End While
            InputStream = got.ToArray
            Return Count
        End Function

        Public ReadOnly Property InputStreamString() As String
            Get
                Return System.Text.Encoding.ASCII.GetString(InputStream)
            End Get
        End Property

        Public Sub ClearInputBuffer()
            If m_Handle >= 0 Then tcflush(m_Handle, TCIFLUSH)
        End Sub

        Private Function WaitFor(ByVal events As Short, ByVal milliseconds As Integer) As Boolean
            Dim p As New PollFd With {.fd = m_Handle, .events = events}
            Return sys_poll(p, 1, milliseconds) > 0
        End Function

        ''' <summary>The USB direct driver's device count: none on this machine.</summary>
        Public Shared Function FT_CreateDeviceInfoList(ByRef NumDevs As Integer) As Integer
            NumDevs = 0
            Return 0
        End Function

        ''' <summary>The USB direct driver's device details; with no devices every index is invalid (status 1).</summary>
        Public Shared Function FT_GetDeviceInfoDetail(ByVal Index As Integer, ByRef Flags As Integer, ByRef TheType As Integer, ByRef ID As Integer, ByRef LocId As Integer, ByRef SerialNumber As String, ByRef Description As String, ByRef Handle As Integer) As Integer
            Return 1
        End Function
    End Class

End Namespace

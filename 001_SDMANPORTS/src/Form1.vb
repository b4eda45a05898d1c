Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' True when the board answers on that port as an LCIC board does: ":a" selects it, and its reply to "V" and CR
    ''' begins with "LCIC".
    ''' </summary>
    Public Function Is_LCIC_Port(ByVal USB_Selected_Port As Object) As Boolean
        Dim CommPort As New IO_Class_ud.COMport_DirectUSB
        Dim StrTemp As String = ""
        Try
            CommPort.Open(USB_Selected_Port, iBaudRateCur, 8, IO_Class_ud.COMport_DirectUSB.DataParity.Parity_None, _
                          IO_Class_ud.COMport_DirectUSB.DataStopBit.StopBit_1, 72)
            CommPort.Write(System.Text.Encoding.ASCII.GetBytes(":a"))
            System.Threading.Thread.Sleep(200)
            CommPort.Write(System.Text.Encoding.ASCII.GetBytes("V" & vbCr))
            System.Threading.Thread.Sleep(200)
            While StrTemp <> "LCIC"
                CommPort.Read(1)
                StrTemp &= Chr(CommPort.InputStream(0))
            End While
            CommPort.ClearInputBuffer()
            Return True
        Catch ex As Exception
            Return False
        Finally
            CommPort.Close()
        End Try
    End Function

End Class

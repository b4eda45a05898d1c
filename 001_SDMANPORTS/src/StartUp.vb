''' <summary>The start of SDMAN-PORTS: lists the serial ports, then finds the board's port and keeps it.</summary>
Module StartUp
    <STAThread()> Public Sub Main()
        Appldir = Application.StartupPath
        MasterForm = New Form1
        F_SEL_PRT = New frmInitLCICPort
        iFnumLog = FreeFile()
        FileOpen(iFnumLog, Appldir & "\" & sFileNameLog, OpenMode.Append)
        ' The list file is written at once, for TCIC-MONITOR, which waits for it.
        F_SEL_PRT.ShowPorts(0)
        F_SEL_PRT.btnUserAction.Text = "Click when disconnected"
        Dim port As Integer = F_SEL_PRT.Get_Port_NumberFromFile()
        ' A file that could not be read gives no port (-2); it is left as it is.
        If port > 0 Then F_SEL_PRT.Save_LastPort_Config(port)
        FileClose(iFnumLog)
    End Sub
End Module

Namespace Global.SDMan
    ''' <summary>What the port-selection form shares with the start of SDMAN-PORTS.</summary>
    Public Module GlobalConsts
        Public sShortPortName As String = ""             ' the selected port's short name, e.g. "USB port COM7"
        Public sShortPortName_defined_Flag As Boolean
        Public sShortPortNameLeftPart As String = ""     ' the prefix Is_USB2COM gave the port it classified last
        Public Virtual_LCIC_Flag As Boolean              ' demo ports are listed too
        Public gSelectedPort As Integer
        Public iBaudRateCur As Integer = 115200
        Public gsAddressScanString As String = ""
        Public F_SEL_PRT As SDMAN_PORTS.frmInitLCICPort
        Public F_SEL_RS485Address As Form
        Public MasterForm As SDMAN_PORTS.Form1
        Public MasterForm_Flag As Boolean                ' set, closing the port-selection form does not end the program
        Public iFnumLog As Integer
        Public Appldir As String = ""
        Public sFileNameLog As String = "SDMAN-PORTS_log.txt"

        Public Sub DoStop()
        End Sub
    End Module
End Namespace

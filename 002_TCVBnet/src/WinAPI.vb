''' <summary>
''' Holds shared driver tags, title-bar detection texts, the error caption, and ANSI declarations
''' from kernel32 and FTD2XX.dll. Both declared functions take ByVal String buffers that native code
''' writes into, so callers must pass strings already long enough. Driver_TYPE and
''' sCurrentStopMessage are mutable module-wide state.
''' </summary>
Module WinAPI
    Public Const Driver_NONE As String = "NONE"
    Public Const Direct_Driver As String = "USB"
    Public Const COM_Port_Driver As String = "COM"
    Public Const Detected_Direct_Driver As String = " (detected: Direct USB Driver)"
    Public Const Detected_COM_Port_Driver As String = " (detected: VCP (Virtual COM Port) Driver)"
    Public Const sCritical_Error As String = "Critical error"

    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Function FT_GetDeviceInfoDetail Lib "FTD2XX.dll" (ByVal Index As Integer, ByRef Flags As Integer, ByRef TheType As Integer, ByRef ID As Integer, _
                                                ByRef LocId As Integer, ByVal SerialNumber As String, ByVal Description As String, _
                                                ByRef Handle As Integer) As Integer
    Public Driver_TYPE As String = ""
    Public sCurrentStopMessage As String = ""

End Module

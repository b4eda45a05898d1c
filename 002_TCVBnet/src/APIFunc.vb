''' <summary>
''' Wraps Win32 calls for a tick count and for window stacking, plus a timer built from the system
''' clock. SetTopmost moves a form into or out of the topmost band. GetTickCount_Ext counts
''' milliseconds from its own first call, keeping that start time in module state.
''' </summary>
Module APIFunc
#Region "api"
    Public Declare Function GetTickCount Lib "KERNEL32" () As Integer
    Public Const HWND_TOPMOST As Short = -1
    Public Const HWND_NOTOPMOST As Short = -2
    Public Const SWP_NOSIZE As Short = &H1
    Public Const SWP_NOMOVE As Short = &H2
    Public Const SWP_NOACTIVATE As Short = &H10
    Public Declare Function SetWindowPos Lib "user32" _
        (ByVal hWnd As Integer, _
        ByVal hWndInsertAfter As Integer, _
        ByVal x As Integer, ByVal y As Integer, _
        ByVal cx As Integer, _
        ByVal cy As Integer, _
        ByVal uFlags As Integer) As Integer

#End Region
    Public Sub SetTopmost(ByRef Form As System.Windows.Forms.Form, ByVal Topmost As Boolean)
        Dim lTopmost As Integer
        If Topmost Then
            lTopmost = HWND_TOPMOST
        Else
            lTopmost = HWND_NOTOPMOST
        End If
        ' The three flags make SetWindowPos ignore the zero position and size and leave focus as
        ' it is, so only the stacking order changes.
        SetWindowPos(Form.Handle.ToInt32, lTopmost, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE Or SWP_NOACTIVATE)
    End Sub

#Region "get tick count for old version"
    Public iStartGetTickCount As Integer
    Public L_StartDate As Date
    Public Function GetTickCount_Ext() As Integer
        Dim L_Date As Date

        L_Date = Now

        ' The first call finds the start date unset and records the current time, so that call
        ' returns 0.
        If L_StartDate = CDate(Nothing) Then
            L_StartDate = L_Date
        End If

        ' A call made 1.5 seconds after the first one returns 1500.
        GetTickCount_Ext = L_Date.Subtract(L_StartDate).TotalMilliseconds

    End Function
#End Region

End Module

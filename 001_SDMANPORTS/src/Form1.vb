Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Always returns False, the default value of a VB Boolean.
    ''' </summary>
    Public Function Is_LCIC_Port(ByVal USB_Selected_Port As Object) As Boolean

    End Function

End Class

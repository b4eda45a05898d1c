' Stand-in for IMSSwitch.dll, the output switch control that TCIC-MONITOR places for each output.
' Built on the NineRays switch stand-in (its LED is lit while Checked); it adds the members TCIC-MONITOR sets.
Namespace Global.IMSSwitch

    ''' <summary>An output switch. Text_Off is its caption while off; Depth the depth of its face.</summary>
    Public Class IMSSwitch
        Inherits Global.NineRays.Win.Widgets.Switch
        Public Text_Off As String = ""
        Public Depth As Integer
    End Class

End Namespace

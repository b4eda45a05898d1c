Option Strict Off
Option Explicit On
Public Class frmWelcome
	Inherits System.Windows.Forms.Form
	Dim User_Clicked_OK As Boolean = False
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		
		' Once paused with the bar past 20, the bar stops. Otherwise it steps by 10 every 500 ms
		' tick and wraps from 90 back to 0.
		If (Flag_welcome_is_Pause = True) AndAlso (ProgressBar1.Value > 20) Then
		Else
			ProgressBar1.Value = ProgressBar1.Value + 10
            If ProgressBar1.Value > 80 Then
                ProgressBar1.Value = 0
            End If
            Me.Text = LbLWelcome.Text
        End If

    End Sub
	
    Private Sub frmWelcome_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        zast.Top = 0
        zast.Left = 0
        LbLWelcome.Text = "Welcome to TCIC-MONITOR V3.11"

    End Sub

    Private Sub frmWelcome_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Cancel As Boolean = e.Cancel

        ' Closing always goes ahead. Do_End_Application runs only when User_Clicked_OK is False,
        ' and otherwise Cancel is cleared again before the handler returns.
        e.Cancel = User_Clicked_OK
        If e.Cancel = False Then 'if not unload welcome form then End application
            Do_End_Application() 'end application

        Else 'cancel unload welcome form 
            e.Cancel = False
        End If

    End Sub
	
    Public Sub Do_End_Application()

        SaveConfigTime() ' save InfoFile config each time when value change


    End Sub
	Public Sub New()
		
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		
	End Sub
End Class

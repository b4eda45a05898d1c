' Form1 is an overlay kept on MDIGenForm's position that turns pointer positions into hot boxes:
' one near frmSetup's top-right corner, boxes around frmSetup's save and cancel buttons, and the
' top-right corner of MDIGenForm. Load computes every box from the current frmSetup and MDIGenForm
' bounds. MouseMove records the pointer offset by MDIGenForm's Left and Top and sets the tooltip
' and cursor, and Click tests the same boxes to act. Trans_FormOpened_Flag, FinalExit and
' FinalExit2 are shared with the close logic and decide whether frmSetup and MDIGenForm close too.
Option Strict Off
Option Explicit On 
Public Class Form1

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	''' <summary>
	''' Last pointer position, taken as the event point minus MDIGenForm's Left and Top; every hit
	''' test compares against these.
	''' </summary>
	Dim m_X As Int32
	Dim m_Y As Int32
	Public FinalExit As Boolean = True
	Public FinalExit2 As Boolean = False
	Dim toolTip1 As New ToolTip()
	Dim toolTip2 As New ToolTip()
	Dim CurToolTip As String
	Dim StartDelay As Int32
	''' <summary>
	''' Top-right 30 by 30 box of MDIGenForm, set in Load; e.g. Left 200, Width 800 and Top 100 give
	''' x 970 to 1000 and y 100 to 130.
	''' </summary>
	Dim x1ExitMDI, x2ExitMDI, y1ExitMDI, y2ExitMDI As Int32
	''' <summary>
	''' Box bounds are exclusive, so edge points miss; Get_Coordinates_for_Save_Cansel overwrites
	''' these starting values during Load.
	''' </summary>
	Public x1Exit As Int32 = 644
	Public x2Exit As Int32 = 675
	Public y1Exit As Int32 = 100
	Public y2Exit As Int32 = 134
	Public x1Save2L As Int32 = 644
	Public x2Save2L As Int32 = 675
	Public y1Save2L As Int32 = 100
	Public y2Save2L As Int32 = 134
	''' <summary>
	''' The Cancel box has only its own y range and reuses the Save box's x range.
	''' </summary>
	Public y1Cancel1L As Int32 = 275
	Public y2Cancel2L As Int32 = 302
	''' <summary>
	''' This runs on every close path and clears the flag. frmSetup is closed here only while the flag
	''' is set: FrmSetPoint_Closed clears it before closing this form, so frmSetup is not closed again
	''' from inside its own Closed event.
	''' </summary>
	Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		Dim SetupStillOpen As Boolean = Trans_FormOpened_Flag
		Trans_FormOpened_Flag = False
		If SetupStillOpen Then frmSetup.Close()
		If FinalExit2 = True Then
			MDIGenForm.DefInstance.Close()
		End If
	End Sub

	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		Me.Top = MDIGenForm.DefInstance.Top
		Me.Left = MDIGenForm.DefInstance.Left
		
		' Once StartDelay is more than 10000 GetTickCount_Ext units behind, the stored tooltip
		' text is cleared and the interval restarts.
		If (StartDelay + 10000) < GetTickCount_Ext Then
			CurToolTip = ""
			StartDelay = GetTickCount_Ext
		End If
	End Sub

	Private Sub Form1_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
		' Boxes are tested in the same order as in MouseMove, so where boxes overlap the earlier
		' one wins.
		If (m_X > x1Exit) And (m_X < x2Exit) And (m_Y > y1Exit) And (m_Y < y2Exit) Then
			FinalExit = False
			frmSetup.Close()
			Trans_FormOpened_Flag = False
			Me.Close()
		ElseIf (m_X > x1ExitMDI) And (m_X < x2ExitMDI) And (m_Y > y1ExitMDI) And (m_Y < y2ExitMDI) Then 
			' FinalExit is False only while frmSetup.Close runs; FinalExit2 makes Form1_Closing
			' close MDIGenForm as well.
			FinalExit = False
			FinalExit2 = True
			frmSetup.Close()
			FinalExit = True
			Trans_FormOpened_Flag = False
			Me.Close()
		Else
			If (m_X > x1Save2L) And (m_X < x2Save2L) And (m_Y > y1Save2L) And (m_Y < y2Save2L) Then
				FinalExit = False
				' When frmSetup came from the library, a click in the Save box returns here
				' whether or not the save button is enabled, so the Cancel test is skipped.
				If frmSetup.LoadFromLib_Flag Then
					If frmSetup.btnSaveConfig.Enabled = True Then
						Save2Library_Flag = True
						frmSetup.Save2CardAllSetings()
						Trans_FormOpened_Flag = False
					End If
					Exit Sub
				End If
			End If
			If (m_X > x1Save2L) And (m_X < x2Save2L) And (m_Y > y1Cancel1L) And (m_Y < y2Cancel2L) Then
				FinalExit = False
				' This form closes while Trans_FormOpened_Flag is still set, so Form1_Closing
				' closes frmSetup before the next line runs.
				Me.Close()
				frmSetup.Close()
				Trans_FormOpened_Flag = False
			Else
				' A click outside all boxes keeps this text as the tooltip until Timer1 clears it.
				CurToolTip = "Here you can only read settings"
				toolTip1.SetToolTip(Me, CurToolTip)
			End If
		End If
	End Sub

	Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
		
		m_X = e.X - MDIGenForm.DefInstance.Left
		m_Y = e.Y - MDIGenForm.DefInstance.Top
		
		
		Me.Text = ".          ______________________                                    " & CStr(m_X) & "  " & CStr(m_Y)
		If (m_X > x1Exit) And (m_X < x2Exit) And (m_Y > y1Exit) And (m_Y < y2Exit) Then
			toolTip1.SetToolTip(Me, "Close")
			Me.Cursor = System.Windows.Forms.Cursors.Hand
		ElseIf (m_X > x1ExitMDI) And (m_X < x2ExitMDI) And (m_Y > y1ExitMDI) And (m_Y < y2ExitMDI) Then 
            toolTip1.SetToolTip(Me, "[Close]")
            Me.Cursor = System.Windows.Forms.Cursors.Hand
            ' Merely hovering over the MDI corner box sets FinalExit back to True.
            FinalExit = True
        Else
            If (m_X > x1Save2L) And (m_X < x2Save2L) And (m_Y > y1Save2L) And (m_Y < y2Save2L) Then
                FinalExit = False
                If frmSetup.LoadFromLib_Flag Then
                    ' This flag is set on hover over the Save box even when the save button is
                    ' disabled.
                    SaveFromLibrary_Flag = True
                    If frmSetup.btnSaveConfig.Enabled = True Then
                        toolTip1.SetToolTip(Me, "Saving Card- and TCIC-Monitor Settings")
                        Me.Cursor = System.Windows.Forms.Cursors.Hand
                    End If
                    Exit Sub
                End If
            End If
            If (m_X > x1Save2L) And (m_X < x2Save2L) And (m_Y > y1Cancel1L) And (m_Y < y2Cancel2L) Then
                toolTip1.SetToolTip(Me, "Close")
                Me.Cursor = System.Windows.Forms.Cursors.Hand
            Else
                ' Outside every box the tooltip falls back to the last click text.
                toolTip1.SetToolTip(Me, CurToolTip)
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        y1ExitMDI = MDIGenForm.DefInstance.Top
        y2ExitMDI = y1ExitMDI + 30
        x2ExitMDI = MDIGenForm.DefInstance.Left + MDIGenForm.DefInstance.Width
        x1ExitMDI = x2ExitMDI - 30
        Get_Coordinates_for_Save_Cansel()

        ' Set up the ToolTip text for the Object.
        toolTip1 = New ToolTip
        ' AutomaticDelay derives the other delays from 3000, and the InitialDelay and ReshowDelay
        ' lines after it override those; toolTip2 sets AutoPopDelay instead.
        toolTip1.AutomaticDelay = 3000
        toolTip1.InitialDelay = 100
        toolTip1.ReshowDelay = 50
        toolTip1.ShowAlways = False

        toolTip2 = New ToolTip
        toolTip2.AutoPopDelay = 3000
        toolTip2.InitialDelay = 100
        toolTip2.ReshowDelay = 50
        toolTip2.ShowAlways = False

        CurToolTip = ""
    End Sub

    ''' <summary>
    ''' Derives the Close, Save and Cancel boxes from frmSetup's bounds and button positions, so
    ''' frmSetup must already be placed; with Top 50, Left 100 and Width 500 the Close box is y 80
    ''' to 120 and x 565 to 615.
    ''' </summary>
    Private Sub Get_Coordinates_for_Save_Cansel()
        Dim TempControlHe As Int32 = 40
        '-----------------------------------------
        'Exit from "Setup Forms"
        Dim lCursorOffset, lIncrement, lMessageHe As Int32
        lMessageHe = 50
        lIncrement = 15
        lCursorOffset = 15
        y1Exit = frmSetup.Top + 30
        y2Exit = frmSetup.Top + 30 + TempControlHe
        x2Exit = frmSetup.Left + frmSetup.Width + lCursorOffset
        x1Exit = x2Exit - lMessageHe
        '------------------------------------------
        'Save 2 Library
        y1Save2L = y1Exit + frmSetup.btnSaveConfig.Top + TempControlHe - lIncrement
        y2Save2L = y1Save2L + frmSetup.btnSaveConfig.Height + lIncrement
        x1Save2L = frmSetup.Left + frmSetup.btnSaveConfig.Left - lCursorOffset
        x2Save2L = x1Save2L + frmSetup.btnSaveConfig.Width + (2 * lCursorOffset)
        '-----------------------------------------
        'Cancel from "Setup Forms"
        y1Cancel1L = y1Exit + frmSetup.btnCancel.Top + TempControlHe - lIncrement
        ' The check that follows stops in the debugger when the Save box reaches into the Cancel
        ' box, since both share one x range.
        y2Cancel2L = y1Cancel1L + frmSetup.btnCancel.Height + lIncrement
        '-------------------------
        If y2Save2L > y1Cancel1L Then Stop
    End Sub
End Class

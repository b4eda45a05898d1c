' Shows one channel's live graph as an MDI child form, where Tag holds the channel index that
' selects its slots in global arrays such as CurTCfrm, GraphFormExistsFlag and MaxTemp. Loading
' runs Start_Form_Initialize, then Start_Form_Load, then InitRTGraph, which lays out the plot
' (OscGraph), the Y scale and the X scale relative to Frame1. The Y scale is painted from the
' min/max range text boxes. The X scale is painted from the TimeX label array, which InitXscale
' resets, tmrGraph advances once a second and DoPaint_Xscale draws. The resize, move and button
' handlers keep the form below the parent's GrOutputs bar and switch it between saved and
' maximized bounds.
Imports System.ComponentModel

Public Class frmGraph

	Private NumberOfPoints As Integer
	Private FCW As Integer
	Private FCH As Integer
	Public TaskBarHeight As Short
	Private curWidthPixelNumber As Long

	Public m_Points As New System.Collections.ArrayList
	Public CurToolTipText_FlagUp As Boolean
	Private m_SingleTemper() As Single
	Public TimeCounter As Integer
	Private iRightIndReSise As Long
	Private picHnew, picHold As Single
	Private MaxT As Object, MinT As Object
	Private m_MaxPointsOnGraph As Integer = 50

	Private mPen As Pen = New Pen(Color.GreenYellow, 2)
	Private mPenG As Pen = New Pen(Color.Green, 1)
	Private mPen4Limits As Pen = New Pen(Color.Blue, 1)
	Private oldTop As Integer
	Private oldLeft As Integer
	Private oldWidth As Integer
	Private oldHeight As Integer
	''' <summary>
	''' Toggle read by frmGraph_Resize: 0 means the next resize tries MaximizeMe, and 1 means it
	''' tries DoFormLocationAndSize with the remembered bounds.
	''' </summary>
	Private clickCounter As Integer = 0
	''' <summary>
	''' Told/Lold/Wold/Hold store the bounds saved by ChangeFormSize before maximizing, so the next
	''' toggle can restore them.
	''' </summary>
	Private Told As Integer
	Private Lold As Integer
	Private Wold As Integer
	Private Hold As Integer
	''' <summary>
	''' Maximized bounds are read from the MDI parent when field initializers run, before the
	''' constructor body, so the parent instance must already exist.
	''' </summary>
	Private TMax As Integer = MDIGenForm.DefInstance.GrOutputs.Height
	Private LMax As Integer = 0
	Private WMax As Integer = 0.95 * MDIGenForm.DefInstance.Width
	Private HHMax As Integer = 0.7 * MDIGenForm.DefInstance.Height
	Private toolTip1 As New ToolTip
	Private Paint_XscaleCounter As Integer = 0
	''' <summary>
	''' Reset on every resize by Me_Resize; ChangeXscale0 measures elapsed seconds from it.
	''' </summary>
	Private StartTimeForGraph As Integer = 0

	Private Const MaxScale As Short = 30
	''' <summary>
	''' X-axis tick labels in seconds, in slots 0 to MaxScale (31 slots); -1 marks an empty slot
	''' that DoPaint_Xscale leaves unlabeled.
	''' </summary>
	Public TimeX(MaxScale) As Integer
	Public XscaleCounter As Integer
	''' <summary>
	''' Tick count set by DoPaint_Xscale from the scale width; InitXscale and ChangeXscale2 use it
	''' as the index of the rightmost label.
	''' </summary>
	Public XscaleMax As Integer
	Public XscaleIsReady As Boolean

	Private blnSetNewYScale As Boolean
	Private blnConnected_Line As Boolean
	Private LoldMax As Long
	Private LoldMin As Long
	Private pctH As Long
	Private px As Long
	Private py As Long
	Private p2x As Long
	Private p2y As Long
	Private PreVp2x As Long
	Private PreVp2y As Long
	Private prevX As Long
	Private prevY As Long
	Private GlobTime As Long
	Private MyPointColor As System.Drawing.Color
	Private dp2x As Long
	Private dp2y As Long
	Private pctGraphLeft As Long
	Private NewQ As Long
	Private Xmin As Double
	Private Xmax As Double
	Private Hmin As Double
	Private Hmax As Double
	Private Ymin As Double
	Private Ymax As Double
	Private Xsteps As Byte
	Private Ysteps As Byte
	Private DeltaTime As Single
	Private MyXscaleColor As Long
	Private NumberOfChan As Byte
	Private Const AddUbound As Integer = 100
	Private UboundOfArrTemp As Long
	Private ResultMessage As Integer
	Private mblnUpdateGraphFirstTime As Boolean
	Private iCurMinMax As Integer
	Private intPctXscaleStatus As Integer
	Private vbGreen As System.Drawing.Color = System.Drawing.Color.Green
	Private lngGraphBackColor As System.Drawing.Color
	Private mbytNumberType As Byte
	Private mLxOpt As Long
	Private mlngArrA2DValueOpt As Long
	Private mstrExtremumTypeOpt As String

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call.
		MdiParent = System.Windows.Forms.Form.ActiveForm
	End Sub

	''' <summary>
	''' Tag is the channel index. This re-enables that channel's show-graph button and clears
	''' its exists and opened flags, so the setup forms no longer move this graph.
	''' </summary>
	Private Sub frmGraph_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
		With Me
			' Tag must convert to Short and lie within the bounds of the global per-channel
			' arrays, or closing throws.
			Dim Ind As Short = Me.Tag
			CurTCfrm(Ind).btnShowGraph.Enabled = True
			GraphFormExistsFlag(Ind) = False
			GraphFormIsOpened(Ind) = False
		End With
	End Sub

	Private Sub frmGraph_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Start_Form_Initialize()
	End Sub
	Sub Start_Form_Initialize()
		' The global graph count is reset before the layout runs.
		bytNumOfGraphics = 0
		Start_Form_Load()
	End Sub
	Sub Start_Form_Load()
		InitRTGraph()
		' MinT/MaxT are captured only after InitRTGraph has written the range text boxes.
		MinT = txtMinRange.Text
		MaxT = txtMaxRange.Text
		tmrGraph.Interval = GetGraphTimerInterval(m_SampleInterval_in_ms)
	End Sub
	Sub InitRTGraph()
		Dim gIndex As Byte
		' gIndex is never assigned, so it is 0: only slot 0 of the extremum arrays is seeded, with
		' 65536 as the starting minimum, and MaxTemp(0) becomes 2^16 = 65536.
		LCurMax(gIndex) = 0 : LCurMin(gIndex) = 65536 : LNextMax(gIndex) = 0 : LNextMin(gIndex) = 65536 : LGlobMaxReading(gIndex) = 0 : LGlobMinReading(gIndex) = 65536
		MaxTemp(gIndex) = 2 ^ (16 - gIndex)
		MinTemp(gIndex) = 0

		FCW = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
		' FCH is half the screen height, and the taskbar allowance is 15% of that; a 1080-pixel
		' screen gives FCH 540 and TaskBarHeight 81.
		FCH = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / 2
		TaskBarHeight = 0.15 * FCH

		NumberOfPoints = 100

		Dim xmax, ymax As Integer
		xmax = Screen.PrimaryScreen.Bounds.Width
		ymax = Screen.PrimaryScreen.Bounds.Height
		If xmax > 800 And ymax > 600 Then
		End If
		' The form starts at 300x200, and every placement below is derived from this size, so
		' changing it moves the whole layout.
		Width = 300
		Height = 200

		With Me
			Frame1.Height = 0.5 * .Height
			Dim pctGraphT As Integer = pctGraph.Top
			Dim Frame1T As Integer = Frame1.Top
			Frame1.Left = 60
			pctGraph.Top = 0
			pctGraph.Left = 0
			' The X scale sits directly under Frame1, and pctGraph's height is set to reach
			' exactly down to it.
			pctXscale.Top = Frame1.Height + Frame1.Top
			pctXscale.Left = Frame1.Left
			pctXscale.Width = Frame1.Width
			pctXscale.Height = txtMinRange.Height
			pctGraph.Height = pctXscale.Top

			'Temperature axis and related stuff:
			pctYscale.Top = Frame1.Top
			pctYscale.Left = 0
			pctYscale.Width = Frame1.Left
			pctYscale.Height = Frame1.Height

			' The max box sits just above the Y scale and the min box just below it, so they label
			' the two ends of the axis.
			txtMaxRange.Top = pctYscale.Top - txtMaxRange.Height
			txtMinRange.Top = pctYscale.Top + pctYscale.Height

			txtMaxRange.Left = 0
			txtMinRange.Left = 0
			txtMaxRange.Width = pctYscale.Width
			txtMinRange.Width = txtMaxRange.Width
			' The range boxes are filled from the MaxTemp/MinTemp slots selected by this form's
			' Tag.
			txtMaxRange.Text = MaxTemp(.Tag)
			txtMinRange.Text = MinTemp(.Tag)

			TxtMaxTime.Top = pctXscale.Top + pctXscale.Height
			TxtMinTime.Top = TxtMaxTime.Top
			TxtMaxTime.Height = txtMinRange.Height : TxtMinTime.Height = TxtMaxTime.Height
			TxtMinTime.Left = pctXscale.Left
			TxtMaxTime.Left = pctXscale.Left + pctXscale.Width - TxtMaxTime.Width
			TxtMaxTime.Enabled = False : TxtMinTime.Enabled = False
			LbLSPstateD.Top = 0 : LbLSPstateD.Left = Me.Width - 2 * LbLSPstateD.Width

			LbLUnit.Top = txtMaxRange.Top : LbLUnit.Height = txtMaxRange.Height
			LbLUnit.Left = txtMaxRange.Left + txtMaxRange.Width

			LbLTimeUnit.Top = TxtMaxTime.Top : LbLTimeUnit.Height = TxtMaxTime.Height
			LbLTimeUnit.Left = TxtMaxTime.Left - 1.9 * LbLTimeUnit.Width
			' Passing False hides the auxiliary text boxes and labels; the routine then forces the
			' axis boxes, unit labels and OscGraph back on.
			DoVisible_State_For_Auxiliary_Controls(False)
			OscGraph.Top = pctGraph.Top : OscGraph.Left = pctGraph.Left : OscGraph.Width = Frame1.Width : OscGraph.Height = pctGraph.Height
			' The plot grid divides the X scale into 10 columns and the Y scale into 9 rows, until
			' the paint handlers resize the grid.
			OscGraph.GridStepX = pctXscale.Width / 10 : OscGraph.GridStepY = pctYscale.Height / 9
		End With
		btnRestore.Top = 0 : btnRestore.Width = 25 : btnRestore.Height = 25
		btnMaximize.Width = 25 : btnMaximize.Height = 25
		' Both buttons share one spot; the click handlers keep exactly one of them visible.
		btnMaximize.Location = btnRestore.Location

		toolTip1 = New System.Windows.Forms.ToolTip()
		With toolTip1
			.AutoPopDelay = 5000
			.InitialDelay = 100
			.ReshowDelay = 50
			.ShowAlways = True
			.SetToolTip(btnMaximize, "Restore Down")
			.SetToolTip(btnRestore, "Maximize")
		End With

	End Sub
	''' <summary>
	''' Sets the visibility of every TextBox and Label directly on the form to FT, plus three
	''' picture boxes. It then forces the range and time boxes, unit labels and OscGraph visible
	''' whatever FT is, and returns the window to Normal state.
	''' </summary>
	Private Sub DoVisible_State_For_Auxiliary_Controls(ByVal FT As Boolean)
		Dim ctrl As System.Windows.Forms.Control
		Dim controlname As String
		For Each ctrl In Me.Controls
			controlname = ctrl.Name
			If TypeOf ctrl Is TextBox Then
				ctrl.Visible = FT
			End If
			If TypeOf ctrl Is Label Then
				ctrl.Visible = FT
			End If
		Next ctrl
		pctA2D.Visible = FT : pctTime.Visible = FT : pctGraph2.Visible = FT
		txtMinRange.Visible = True : txtMaxRange.Visible = True
		TxtMinTime.Visible = True : TxtMaxTime.Visible = True
		OscGraph.Visible = True : LbLUnit.Visible = True : LbLTimeUnit.Visible = True
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
	End Sub

	Private Sub pctGraph_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pctGraph.Paint
		DoPoint(e)
	End Sub

	''' <summary>
	''' Only records Frame1.Width in curWidthPixelNumber on each repaint; ChangeXscale and
	''' ChangeXscale0 multiply that width by the sample interval to get the visible time span.
	''' </summary>
	Private Sub DoPoint(ByVal e As System.Windows.Forms.PaintEventArgs)

		' get the Graphics object
		Dim aGraphicsObj As Graphics = e.Graphics
		aGraphicsObj = e.Graphics
		Dim ThicknessOfPoint As Single = CSng(0.1)
		aGraphicsObj = e.Graphics
		Dim scorrect As Long
		Dim gIndex As Short = Me.Tag
		scorrect = Frame1.Width
		curWidthPixelNumber = scorrect
	End Sub

	''' <summary>
	''' Draws 6 labels with tick marks at sevenths of the scale height, from the bottom up. For
	''' height 140, min 0 and max 70, step 1 sits at y = 120 and is labeled "10.0". Each tick runs 5
	''' px in from the right edge.
	''' </summary>
	Private Sub pctXorYscale_Paint(ByVal pctScale As PictureBox, ByVal txtMn As Single, ByVal txtMx As Single, ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
		Dim G As Graphics = e.Graphics
		Dim i As Short
		Dim Pen_Black As New Pen(Color.Black)
		Dim Str As String
		Dim sngFW As Font = pctScale.Font
		Dim brushRed As New SolidBrush(Color.Red)
		Dim Steps, StepSize, x1, y1, y2 As Single, sngHeight As Single, MaxW, MidW As Single
		sngHeight = pctScale.Height
		Steps = 7
		StepSize = sngHeight / Steps

		Dim YminV As Single = txtMn : Dim YmaxV As Single = txtMx
		Dim Ytmp As Single
		MaxW = pctScale.Width
		MidW = pctScale.Width - 5
		For i = 1 To Steps - 1
			y1 = i * StepSize
			y2 = sngHeight - y1
			x1 = y2
			Ytmp = YminV + i * (YmaxV - YminV) / Steps
			Str = Ytmp.ToString("0.0")
			G.DrawString(Str, sngFW, brushRed, 20, y2 - 6)
			y2 = sngHeight - y1
			x1 = y2
			G.DrawLine(Pen_Black, MaxW, y2, MidW, x1)
		Next

	End Sub

	''' <summary>
	''' Also resizes OscGraph to the Y scale height and sets its row spacing to 14.5% of the height,
	''' close to the 1/7 label step, so grid lines line up with labels.
	''' </summary>
	Private Sub pctYscale_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pctYscale.Paint
		Dim Dif, sngMx, sngMn As Single
		Dim G As Graphics, G2 As Graphics
		G2 = pctGraph.CreateGraphics
		G = e.Graphics
		Dim i As Short
		Dim Pen_Black As New Pen(Color.Black)
		Dim Pen_Yellow As New Pen(Color.Yellow)
		Dim Str As String
		Dim sngFW As Font = pctYscale.Font
		Dim brushGray As New SolidBrush(Color.Black)
		Dim GridStepsValue, StepSize, x1, y1, y2 As Single, sngHeight As Single, MaxW, MidW As Single
		GridStepsValue = 7
		sngHeight = pctYscale.Height
		OscGraph.Top = 0
		OscGraph.Height = sngHeight
		OscGraph.Maximum = sngHeight
		OscGraph.GridStepY = 0.145 * sngHeight
		StepSize = sngHeight / GridStepsValue

		' CSng throws if either range box holds non-numeric text when the scale repaints.
		sngMn = CSng(txtMinRange.Text) : sngMx = CSng(txtMaxRange.Text)
		Dif = sngMx - sngMn
		MaxW = pctYscale.Width
		MidW = pctYscale.Width - 5
		For i = 1 To GridStepsValue - 1
			y1 = i * StepSize
			y2 = sngHeight - y1
			x1 = y2
			' Label i shows min + i*(max-min)/7, so the bottom and top values come from the text
			' boxes rather than being drawn here.
			Str = GetAutoFormat(sngMn + i * (sngMx - sngMn) / GridStepsValue)
			G.DrawString(Str, sngFW, brushGray, 10, y2 - 6)
			y2 = sngHeight - y1
			x1 = y2
			G.DrawLine(Pen_Black, MaxW, y2, MidW, x1)
		Next
		G2.Dispose()

	End Sub

	''' <summary>
	''' Also invoked from MinMaxRange_TextChanged with Me as sender, so sender.tag is always this
	''' form's channel. It restarts this channel's counter and start time, clears the X labels, and
	''' shifts the Y-scale height history.
	''' </summary>
	Private Sub frmGraph_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		pctGraph.Invalidate()
		pctYscale.Invalidate()
		pctXscale.Invalidate()
		Dim gIndex As Byte = sender.tag
		GraphCounter(gIndex) = 0
		GraphStartTime(gIndex) = GetTickCount_Ext()

		InitXscale()
		picHold = picHnew
		picHnew = pctYscale.Height
		' The maximize and restore helpers act only when Top is at or above 0 and exactly -30,
		' respectively, so most resizes just flip clickCounter.
		If clickCounter = 0 Then
			MaximizeMe()
			clickCounter = 1
		Else
			DoFormLocationAndSize(oldTop, oldLeft, oldWidth, oldHeight)
			clickCounter = 0
		End If
		' A form smaller than 70% height and 90% width of the parent, sitting below GrOutputs,
		' counts as normal-sized: its bounds become the restore target, and the next resize tries
		' to maximize.
		If Me.Height < 0.7 * MDIGenForm.DefInstance.Height Then
			If Me.Width < 0.9 * MDIGenForm.DefInstance.Width Then
				If Me.Top > MDIGenForm.DefInstance.GrOutputs.Height Then
					RememberFormLocationAndSize(oldTop, oldLeft, oldWidth, oldHeight)
					clickCounter = 0
				End If
			End If
		End If
	End Sub

	Private Sub txtMinRange_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMinRange.TextChanged
		MinMaxRange_TextChanged(sender, e)
	End Sub

	Private Sub txtMaxRange_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaxRange.TextChanged
		MinMaxRange_TextChanged(sender, e)
	End Sub

	''' <summary>
	''' Only numeric text triggers the rescale; the empty Catch swallows any failure, including the
	''' late-bound Text access on the label sender.
	''' </summary>
	Private Sub MinMaxRange_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Try
			If IsNumeric(sender.Text) Then
				frmGraph_Resize(Me, e)
			End If
		Catch

		End Try
	End Sub

	Private Sub lblMaxTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMaxTime.Click
		MinMaxRange_TextChanged(sender, e)
	End Sub

	Private Sub TxtMinTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMinTime.TextChanged

	End Sub
	Private Sub TxtMaxTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMaxTime.TextChanged

	End Sub
	Private Sub pctXscale_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pctXscale.Paint
		Dim gIndex As Integer = Convert.ToInt32(Me.Tag)
		DoPaint_Xscale(e)
	End Sub

	''' <summary>
	''' Window span = ScaleFactor * width * interval in seconds. The final factor is 0.8 below a 0.5
	''' s interval and 1 otherwise. For example, 300 px at 0.2 s gives 0.8*300*0.2 = 48, so the min
	''' label reads elapsed seconds minus 48.
	''' </summary>
	Public Sub ChangeXscale0()
		Dim DeltaTimeInPixels As Integer
		Dim ScaleFactor As Single = 1

		Dim curTime2 As Integer
		If m_SampleInterval_in_sec >= 0.5 Then
			ScaleFactor = 1
		Else
			ScaleFactor = 0.5
			ScaleFactor = 0.75
			ScaleFactor = 0.7
			ScaleFactor = 0.8
		End If
		DeltaTimeInPixels = ScaleFactor * curWidthPixelNumber * m_SampleInterval_in_sec
		tmrGraph.Interval = GetGraphTimerInterval(m_SampleInterval_in_sec * 1000)

		curTime2 = 0.001 * (GetTickCount_Ext - StartTimeForGraph)
		TxtMaxTime.Text = CStr(curTime2)
		TxtMinTime.Text = CStr(curTime2 - DeltaTimeInPixels)
	End Sub

	''' <summary>
	''' Timer tick: the interval is fixed at 1 s, and every label already counting (not -1) gains 1,
	''' so labels show seconds since InitXscale. The Try absorbs an out-of-range index when
	''' XscaleMax exceeds MaxScale.
	''' </summary>
	Public Sub ChangeXscale2()
		Dim i As Byte
		tmrGraph.Interval = 1000

		For i = 1 To XscaleMax
			Try
				If TimeX(i) >= 0 Then
					TimeX(i) += 1
				End If
			Catch ex As Exception
			End Try
		Next

		TxtMinTime.Text = CDbl(TxtMinTime.Text) + 1
		TxtMaxTime.Text = CDbl(TxtMaxTime.Text) + 1
		pctXscale.Invalidate()
	End Sub


	Public Sub ChangeXscale()
		' Holds seconds: the millisecond difference is scaled by 0.001.
		curTime_ms = 0.001 * (m_StartSampleTime_in_ms - StartTime_ms)

		Dim DeltaTimeInPixels As Double

		DeltaTimeInPixels = 0.5 * curWidthPixelNumber * m_SampleInterval_in_sec
		' Window span in seconds is width times sample interval; 300 px at 0.1 s gives 30.
		DeltaTimeInPixels = curWidthPixelNumber * m_SampleInterval_in_sec

		Dim ScaleFactor As Single = 1.1

		' Before a full window has elapsed, the axis is pinned to 0..33 (1.1 * 30) the first time,
		' or to -33..0 afterwards. Later, with 100 s elapsed, it reads 80..110.
		If DeltaTimeInPixels > curTime_ms Then
			If TxtMinTime.Enabled Then
				TxtMaxTime.Text = Convert.ToInt32(ScaleFactor * DeltaTimeInPixels)
				TxtMinTime.Text = 0
				TxtMinTime.Enabled = False
				TxtMaxTime.Enabled = False
			Else
				TxtMaxTime.Text = 0
				TxtMinTime.Text = 0 - CInt(ScaleFactor * DeltaTimeInPixels)
			End If
			pctXscale.Invalidate()
		Else
			If curTime_ms = 0 Then
				TxtMaxTime.Text = Convert.ToInt32(ScaleFactor * curTime_ms)
				TxtMinTime.Text = 0
			Else
				TxtMaxTime.Text = Convert.ToInt32(ScaleFactor * curTime_ms)
				TxtMinTime.Text = Convert.ToInt32(ScaleFactor * curTime_ms - DeltaTimeInPixels)
			End If
			pctXscale.Invalidate()
		End If
	End Sub

	''' <summary>
	''' Widths under 120 px draw nothing. Otherwise Steps = 1 + CInt(W/100) using banker's rounding,
	''' so W = 450 gives CInt(4.5) = 4, Steps 5, and StepSize 90. Labels TimeX(1..4) go at x = 90,
	''' 180, 270, 360.
	''' </summary>
	Private Sub DoPaint_Xscale(ByVal e As System.Windows.Forms.PaintEventArgs)

		Dim G As Graphics = e.Graphics

		Dim sngFW As Font = pctYscale.Font

		Dim i As Short
		Dim Pen_Black As New Pen(Color.Black)
		Dim Str As String
		Dim Steps As Single
		Dim brushBlack As New SolidBrush(Color.Black)
		Dim Height As Single = 20
		Dim Width As Single = pctXscale.Width
		If Width < 120.0F Then
			Exit Sub
		End If
		' XscaleMax is refreshed on every paint, so it follows the current width.
		Steps = 1 + CInt(Width / 100.0F) : XscaleMax = Steps
		Dim gIndex As Short = Me.Tag

		Dim StepSize As Single = Width / Steps
		Dim y1, y2, x1 As Single
		Dim xmin2 As Single = CSng(TxtMinTime.Text)
		Dim xmax2 As Single = CSng(TxtMaxTime.Text)

		Dim top As Single = 0
		Dim bot As Single = 5

		For i = 1 To Steps - 1
			y1 = i * StepSize
			y2 = y1
			x1 = y2
			Str = TimeX(i)

			If CDbl(Str) >= 0 Then
				G.DrawString(Str, sngFW, brushBlack, y2, 0)
			End If

			' Ticks are placed at Width - y1; the step positions are symmetric, so they fall on
			' the same x positions as the labels.
			y2 = Width - y1
			x1 = y2
			G.DrawLine(Pen_Black, y2, top, x1, bot)
		Next
		' Plot columns are matched to the tick spacing.
		OscGraph.GridStepX = StepSize

	End Sub

	''' <summary>
	''' Alternative layout sized from the screen rather than the fixed 300x200. It also resets the
	''' extremum-label strings and selection flag for the channel shown in lblChanNumber.
	''' </summary>
	Private Sub Form_Load2()

		Limits_Changed_Flag = False

		ShpPointRadius = ShpPoint.Width / 2

		lblChanNumber.Text = CStr(bytCurGraphNumber)
		mblnUpdateGraphFirstTime = True
		strExtremumType(1) = "Min Value = "
		strExtremumType(2) = "Max Value = "
		strExtremumType(3) = "Time(ms)= "

		Dim index As Byte = CByte(lblChanNumber.Text)

		blnConnected_Line = False
		pctA2D.Visible = False
		pctTime.Visible = False
		ShpPoint.Visible = False
		blnSetNewYScale = False
		boolSelectedPoint(CInt(lblChanNumber.Text)) = False

		intPctXscaleStatus = 1
		lngGraphBackColor = pctGraph.BackColor
		Application.DoEvents()

		pctGraph.Width = 50000
		mbytNumberType = 2
		Xmin = 0 : Xmax = 2000
		iCurMinMax = 0

		pctYscale.Width = 0.07 * FCW
		lblChanNumber.Text = CStr(1)
		pctGraph2.Width = 0.9 * FCW - pctYscale.Width
		' The per-point horizontal step splits the plot width over NumberOfPoints (100), and the
		' width is then rebuilt from that step.
		frmGraphSetTxtDX = pctGraph2.Width / NumberOfPoints

		pctGraph2.Width = frmGraphSetTxtDX * NumberOfPoints
		pctGraph2.Height = 1.1 * FCH
		pctXscale.Height = 0.09 * FCH
		If bytNumOfGraphics <> 0 Then
			' With other graphs counted, the space of twice FCH minus the taskbar allowance is
			' shared among them after reserving each one's X-scale height plus 500.
			pctGraph2.Height = (2 * FCH - TaskBarHeight - bytNumOfGraphics * (pctXscale.Height + 500)) / bytNumOfGraphics
		End If
		pctXscale.Width = 3 * pctGraph2.Width

		pctXscale.Left = pctGraph.Left
		pctH = pctGraph.Height
		p2x = 0 : p2y = 0 : dp2x = frmGraphSetTxtDX : dp2y = 10
		txtMaxRange.Visible = False : txtMinRange.Visible = False
		MyPointColor = vbGreen
		pctGraphLeft = pctGraph.Left
		pctGraph.Height = pctGraph2.Height
		pctGraph.Top = 0
		pctGraph.Left = 0
		pctXscale.Left = pctGraph.Left
		pctGraph2.Visible = False
		Frame1.Top = 0
		Frame1.Left = pctYscale.Width
		Frame1.Height = pctGraph2.Height
		Frame1.Width = 1.075 * pctGraph2.Width
		Frame1.Height = pctGraph2.Height + pctXscale.Height
		pctYscale.Left = Frame1.Left - pctYscale.Width
		LfrmGraphframe1Width = Frame1.Width
		Dim txtH As Integer = Frame1.Height / 4

		pctYscale.Height = pctGraph.Height
		pctXscale.Top = pctGraph.Top + pctGraph.Height
		pctYscale.Top = Frame1.Top
		GlobTime = 0
		Me.Width = Frame1.Left + Frame1.Width
		If Screen.PrimaryScreen.Bounds.Height > 9000 Then
			Me.Height = Frame1.Top + Frame1.Height + pctXscale.Height
		Else
			Me.Height = Frame1.Top + Frame1.Height + pctXscale.Height + 50
		End If
		GraphHeight = Me.Height
		GraphPlusMoreHeight = GraphHeight + FCH * 0.15
		Me.Visible = True
		Me.Width = 2.8 * FCH

	End Sub

	Private Sub tmrGraph_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrGraph.Tick
		ChangeXscale2()
	End Sub
	''' <summary>
	''' Clamps the form so its top edge never rises above the bottom of the parent's GrOutputs bar.
	''' </summary>
	Private Sub frmGraph_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
		Dim minTop As Integer = MDIGenForm.DefInstance.GrOutputs.Top + MDIGenForm.DefInstance.GrOutputs.Height
		If Me.Top < minTop Then
			Me.Top = minTop
		End If
	End Sub

	''' <summary>
	''' Acts only when the form sits at or above the top edge. It then fills 90% of the parent's
	''' width and 70% of its height, just below GrOutputs.
	''' </summary>
	Public Sub MaximizeMe()
		If Me.Top <= 0 Then
			Me.WindowState = System.Windows.Forms.FormWindowState.Normal
			Me.Top = 100
			Me.Top = MDIGenForm.DefInstance.GrOutputs.Height
			Me.Left = 0
			Me.Width = 0.9 * MDIGenForm.DefInstance.Width
			Me.Height = 0.7 * MDIGenForm.DefInstance.Height
			clickCounter = 1
		End If
	End Sub

	''' <summary>
	''' Applies the saved bounds only when Top is exactly -30; otherwise nothing changes.
	''' </summary>
	Public Sub DoFormLocationAndSize(ByVal Top As Integer, ByVal Left As Integer, ByVal Width As Integer, ByVal Height As Integer)
		If Me.Top = -30 Then
			Me.WindowState = System.Windows.Forms.FormWindowState.Normal
			Me.Top = Top
			Me.Left = Left
			Me.Width = Width
			Me.Height = Height
		End If
	End Sub

	Public Sub RememberFormLocationAndSize(ByRef Top As Integer, ByRef Left As Integer, ByRef Width As Integer, ByRef Height As Integer)
		Top = Me.Top
		Left = Me.Left
		Width = Me.Width
		Height = Me.Height
	End Sub

	''' <summary>
	''' btnRestore_Click makes btnMaximize visible before calling this, so that click saves the
	''' current bounds and applies the maximized ones; btnMaximize_Click restores the saved bounds.
	''' </summary>
	Private Sub ChangeFormSize()
		If btnMaximize.Visible Then
			GetLocation(Told, Lold, Wold, Hold)
			SetLocation(TMax, LMax, WMax, HHMax)
		Else
			SetLocation(Told, Lold, Wold, Hold)
		End If
	End Sub

	Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
		btnRestore.Visible = False
		btnMaximize.Visible = True
		ChangeFormSize()
		' XscaleMax is forced to 30 so InitXscale seeds slot 30. The next X-scale paint recomputes
		' XscaleMax from the width.
		XscaleMax = MaxScale : InitXscale()
	End Sub

	Private Sub btnMaximize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaximize.Click
		btnMaximize.Visible = False
		btnRestore.Visible = True
		ChangeFormSize() : InitXscale()
	End Sub

	Private Sub GetLocation(ByRef T As Integer, ByRef L As Integer, ByRef W As Integer, ByRef H As Integer)
		T = Me.Top
		L = Me.Left
		W = Me.Width
		H = Me.Height
	End Sub

	Private Sub SetLocation(ByVal T As Integer, ByVal L As Integer, ByVal W As Integer, ByVal H As Integer)
		Me.Top = T
		Me.Left = L
		Me.Width = W
		Me.Height = H
	End Sub

	Private Sub Me_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		' Keeps whichever toggle button is visible 33 px from the right edge.
		btnRestore.Left = Me.Width - 33
		btnMaximize.Left = Me.Width - 33
		' Each resize restarts the graph clock used by ChangeXscale0.
		Paint_XscaleCounter += 1 : StartTimeForGraph = GetTickCount_Ext
	End Sub

	''' <summary>
	''' Shifts labels right within slots 0..9, moving higher slots first so no value is overwritten
	''' before it is copied. It stops at the first empty (-1) source slot.
	''' </summary>
	Sub Do_Shiftyyy()
		Dim i As Integer
		For i = 9 To 1 Step -1
			If TimeX(i - 1) < 0 Then Exit For
			TimeX(i) = TimeX(i - 1)
		Next
	End Sub

	''' <summary>
	''' Repeated bubble passes over slots 0..XscaleMax until one pass makes no swap, which leaves
	''' empty -1 slots on the left. The largest label then goes to the max time box. XscaleMax must
	''' not exceed MaxScale.
	''' </summary>
	Sub Do_Sortiii()
		If XscaleMax < 2 Then Exit Sub
		Dim i As Short
		Dim Flag_Is_Sorted As Boolean
		Dim temp As Integer
		Do
			Flag_Is_Sorted = True
			For i = 1 To XscaleMax
				If TimeX(i) < TimeX(i - 1) Then
					temp = TimeX(i - 1)
					TimeX(i - 1) = TimeX(i)
					TimeX(i) = temp
					Flag_Is_Sorted = False
				End If
			Next
		Loop While Flag_Is_Sorted = False
		TxtMaxTime.Text = CStr(TimeX(XscaleMax))
	End Sub

	''' <summary>
	''' Blanks all 31 slots. When more than one tick exists, the rightmost slot is set to 0 so the
	''' timer counts it up from there.
	''' </summary>
	Public Sub InitXscale()
		Dim i As Byte
		For i = 0 To MaxScale
			TimeX(i) = -1
		Next i
		iRightIndReSise = TimeCounter
		XscaleIsReady = False
		XscaleCounter = 0
		If XscaleMax > 1 Then
			TimeX(XscaleMax) = 0
			TxtMaxTime.Text = CStr(0)
		End If
		TxtMinTime.Visible = False
	End Sub

	Private Sub OscGraph_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OscGraph.MouseDown

		' Press and release are both forwarded, flagged True and False, with half the plot width.
		ActivateRightButton(sender, e, True, Me, sender.Width * 0.5)

	End Sub

	Private Sub OscGraph_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OscGraph.MouseUp

		ActivateRightButton(sender, e, False, Me, sender.Width * 0.5)

	End Sub
	Private Sub OscGraph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OscGraph.MouseMove
		Dim gIndex As Integer = Me.Tag
		' A "mV" unit switches the shared tooltip wording from temperature to voltage.
		If LbLUnit.Text = "mV" Then
			sTemperature_Or_Voltage = " voltage"
		Else
			sTemperature_Or_Voltage = " temperature"
		End If
		ActivateCurrentToolTip(sender, e, CurToolTipText_FlagUp, Me, MDIGenForm.DefInstance.toolTip1, sender.Width)
	End Sub

	Private Sub frmGraph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

	End Sub
End Class

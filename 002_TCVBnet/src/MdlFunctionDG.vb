''' <summary>
''' Holds shared constants for save modes and layout sizes, along with module-level state for graph
''' limits, sampling settings and card names that other code reads and sets. GetCurDateTimeStr joins
''' today's date and the time of day as text, parses the result back with CDate, adds zero seconds
''' and returns it as a string.
''' </summary>
Module MdlFunctionDG
	
	'*********************************************************
	'*******************CONSTANT**************************
	'*********************************************************
	
	Public Const gcREAL As Short = 1 ' Pressure Mode
	Public Const gcSaveModeAuto As Byte = 0
	Public Const gcSaveModeAll As Byte = 1
	Public Const gcSaveModeGraph As Byte = 2
	
	Public Limits_Changed_Flag As Boolean
	
	Public Const cgTaskBarHeight As Short = 500
	Public Const GraphCaptionHeight As Short = 500
	
	Public Const gcGainBiasResolCaption As String = "Gain Bias Resol. Units LoLimit HiLimit "
	
	'*********************************************************
	'*******************GLOBAL**************************
	'*********************************************************
	Public gstrLeftCardName As String
	
	'graph variable
	Public gsngActLoLimit(0) As Single
	''' <summary>
	''' Declared with upper bound 0, so each of these arrays holds a single element unless it is
	''' resized elsewhere.
	''' </summary>
	Public gsngActHiLimit(0) As Single
	Public gsngA2d_Coef(0) As Single
	Public gXGF As Single
	Public gLCardName As Integer
	Public gbytSelectChannel(0) As Byte
	Public gstrRightCardName As String
	Public giTxtNumberOfPoints As Short
	Public giTxtSampling_timerInterval As Short
	Public gsngTxtProcentMinMax As Single
	Public gitxtMinMaxMiss As Short
	Public LMinMaxCounterTime_mls As Integer
	Public giTxtRound As Short
	Public DoUnload(0) As Boolean
	Public bytTimeDivision As Byte
	Public LfrmGraphframe1Width As Integer
	Public L_LCIC_A2D As String
	Public Min As Integer
	Public Max As Integer
	Public Dmin As Integer
	Public Dmax As Integer
	Public Cmin As Integer
	Public Cmax As Integer
	
	Public Function GetCurDateTimeStr() As String
		Dim test_Str As String
		test_Str = Today
		test_Str = test_Str & " " & TimeOfDay
		GetCurDateTimeStr = DateAdd(DateInterval.Second, 0, CDate(test_Str))
	End Function
End Module

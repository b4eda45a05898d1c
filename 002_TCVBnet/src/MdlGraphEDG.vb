''' <summary>
''' Shared state for graph and history display: per-channel extremum tracking, window-open flags,
''' history-file buffers, sampling-interval settings, colour constants and the text shown for
''' temperatures and times. Other code reads and writes these module fields directly, so values
''' persist between calls and are shared across forms.
''' </summary>
Module MdlGraphEDG
Public bytFirstHistoryFile As Byte
Public bytHistoryGraphCounter As Byte
Public sngOnePointProcent As Single
Public gsngYmaxInHst As Single
Public gsngYminInHst As Single
Public bytNumOfGraphics As Byte        'Number Of Graphics
Public bytCurGraphNumber As Byte        'Current Graph Number
Public StrNumbers2format() As String        ' written numbers
Public GraphPlusMoreHeight As Short    'Extra Height for graph
Public GraphHeight As Short        'Graph Height
Public ShpPointRadius As Byte
Public strLblChannelname As String
Public LpctGraph2Width As Integer
Public Lpctgraph2Height As Integer
Public glngNumberOfPointInHistFile As Integer
Public gbytFrmStartWorks As Byte
Public gstrYminMaxFormat As String
''' <summary>
''' A bound of 8 gives nine slots, indexed 0 through 8.
''' </summary>
Public CurGraph(8) As frmGraph
''' <summary>
''' With cNumOfChan at 0, this and every per-channel array below holds a single element for channel
''' 0.
''' </summary>
Public boolfrmHistoryGraph(cNumOfChan) As Boolean
''' <summary>
''' In Windows colour values red is the low byte, so 255 is pure red.
''' </summary>
Public Const glngColorRED As Short = 255
Public giMinMaxDeviation As Short

Public LCurCounterTime_mls As Integer
Public LRound As Integer


Public frmListHistGraphIndex(cNumOfChan) As Byte
Public blnFrmListHistOpen(cNumOfChan) As Boolean
Public blnfrmGraphChanShowed(cNumOfChan) As Boolean
Public blnfrmGraphOpened(cNumOfChan) As Boolean
Public LNewStartIndex(cNumOfChan) As Integer
Public LCurMax(cNumOfChan) As Integer
Public LCurMin(cNumOfChan) As Integer
Public LNextMax(cNumOfChan) As Integer
Public LNextMin(cNumOfChan) As Integer
Public LCurMaxIndex(cNumOfChan) As Integer
Public LCurMinIndex(cNumOfChan) As Integer
Public LGlobMaxIndex(cNumOfChan) As Integer
Public LGlobMinIndex(cNumOfChan) As Integer
Public LGlobMaxReading(cNumOfChan) As Integer
Public LGlobMinReading(cNumOfChan) As Integer
Public L_oldMaxIndex(cNumOfChan) As Integer
Public L_oldMinIndex(cNumOfChan) As Integer
Public boolSelectedPoint(cNumOfChan) As Boolean
Public LogCh(cNumOfChan) As String
Public LMaxIndex(cNumOfChan) As Integer
Public LMinIndex(cNumOfChan) As Integer
Public LLeftIndex(cNumOfChan) As Integer
Public LRightIndex(cNumOfChan) As Integer
Public LStaticVertLine(cNumOfChan) As Integer
''' <summary>
''' A bound of 1 gives two entries.
''' </summary>
Public gstrChannelScanned(1) As String

Public ArrTempForHistoryFile0() As Integer
Public ArrTimeForHistoryFile0() As Integer
Public ArrTempForHistoryFile1() As Integer
Public ArrTimeForHistoryFile1() As Integer
Public ArrTempForHistoryFile2() As Integer
Public ArrTimeForHistoryFile2() As Integer
Public ArrTempForHistoryFile3() As Integer
Public ArrTimeForHistoryFile3() As Integer
Public TimeRateInSec As Integer
Public m_SampleInterval_in_sec As Single = 0.99 ' in second
Public m_SampleInterval_in_secCh As Single = 0.99
''' <summary>
''' Field initializers run in declaration order, so this is computed once from the line above: 1000
''' × 0.99 converts to 990, and the doubled field below is 1980. Later changes to the seconds field
''' update neither value.
''' </summary>
Public m_SampleInterval_in_ms As Integer = 1000 * m_SampleInterval_in_sec
Public m_SampleInterval_in_ms2 As Integer = m_SampleInterval_in_ms * 2
Public m_SampleIntervalFromConfig_in_ms As Integer 'in milisecond for config   or  visible configuration
Public m_StartSampleTime_in_ms As Integer
Public m_StartTimeTCIC_IMS_in_ms2 As Integer

Public mblnShowDataOpen(cNumOfChan) As Boolean
''' <summary>
''' A bound of 3 gives four entries, indexed 0 to 3.
''' </summary>
Public strExtremumType(3) As String
Public gLMimDif(cNumOfChan) As Integer
Public curTime_ms As Integer
Public StartTime_ms As Integer
Public StartDate As String
Public StartTime As String
Public EndDate As String
Public EndTime As String
''' <summary>
''' Declared without a type, so it is an Object and can hold a value of any type.
''' </summary>
Public varRealEndTime

Public varStartDateTimeDG As String
''' <summary>
''' These colour values have the high bit set, which is the VB convention for a system colour index
''' rather than an RGB value.
''' </summary>
Public Const BACKColor0 = &H8000000F
Public Const HIGHLIGHT = &H80000014
Public Const GRAYColor = &H80000013
Public glngFrmStartTCBackColor As Integer
Public sngXminLst As Single
Public sngXmaxLst As Single
Public strMaxTemperature As String
Public strMinTemperature As String
Public strTemperature As String
Public strTime As String
Public strTotalNumberOfsecond As String
Public strTemperatureInCF As String
Public strPctGraphToolTipText As String
Public bytExtremumType As Byte
End Module

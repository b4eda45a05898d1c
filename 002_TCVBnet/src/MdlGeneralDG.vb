''' <summary>
''' Holds program-wide state shared through module scope: sample buffers for eight thermocouple
''' channels, time and A/D value arrays, per-channel indices and settings, and a user32 SetWindowPos
''' import with its flags. Nothing here runs on its own. Other code sizes the dynamic arrays with
''' ReDim and reads and writes these fields directly, so every caller sees the same values.
''' </summary>
Module MdlGeneralDG
Public strCurrentSaveDir As String
Public LNoise As Integer


Dim TypeVersion As Byte
Public giEEChannelsScanned As Short

Public frmGraphSetTxtDX As Integer
Public strTimeInSecond As String
Public bytChannel As Byte
Public PublicLAsLong As Integer
Public x As Integer
''' <summary>
''' Capacity bound for the sample arrays; the LCIC bound below is four times it, 800000.
''' </summary>
Public Const cLMaxNumber As Integer = 200000
Public Const cLMaxNumberLCIC As Integer = 4 * cLMaxNumber
Public DeltaTimeLargeGraph As Integer
Public TimeDivision As Short
''' <summary>
''' Used as an upper array bound, so each array declared with it has exactly one element, at index
''' 0.
''' </summary>
Public Const cNumOfChan = 0

Public Structure ThermoC
    Public Temperature As String
    Public CurTime As Long
    Public Channel As Integer
    ''' <summary>
    ''' Being Private, this constructor can be called only from inside the structure. Elsewhere a
    ''' new value starts with Nothing as the temperature text and zero numbers, and its fields are
    ''' then assigned one by one.
    ''' </summary>
    Private Sub New(ByVal Temp As String, ByVal CTime As Long, ByVal iChannel As Integer)
        Temperature = Temp
        CurTime = CTime
        Channel = iChannel
    End Sub
End Structure

Public ThermoCoupleChannel_1() As ThermoC
Public ThermoCoupleChannel_2() As ThermoC
Public ThermoCoupleChannel_3() As ThermoC
Public ThermoCoupleChannel_4() As ThermoC
Public ThermoCoupleChannel_5() As ThermoC
Public ThermoCoupleChannel_6() As ThermoC
Public ThermoCoupleChannel_7() As ThermoC
Public ThermoCoupleChannel_8() As ThermoC
Public L_Last_CurIndexAll As Integer
Public L_CurIndexAll(cNumOfChan) As Integer
Public LStartmSec As Integer
Public lngArrTimeMiliSec() As Integer
Public lngArrTimeMiliSecAll() As Integer
Public lngArrA2DValue(,) As String
Public lngArrA2DValueAll(,) As Integer
Public LCurTime As Integer
Public lngOLDmSec As Integer
Public lngNEWmSec As Integer

''' <summary>
''' The flags combine with Or. For example, SWP_NOSIZE Or SWP_NOMOVE is 3, which keeps size and
''' position so that passing HWND_TOPMOST changes only the z-order.
''' </summary>
Public Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Integer
Public Const HWND_TOPMOST As Short = -1
Public Const HWND_NOTOPMOST As Short = -2
Public Const SWP_NOSIZE As Short = &H1S
Public Const SWP_NOMOVE As Short = &H2S
Public Const SWP_NOACTIVATE As Short = &H10S

''' <summary>
''' A bound of 0 gives one-element arrays here, matching the single channel that cNumOfChan allows.
''' </summary>
Public gstrResolution(0) As String

Public gbytEEGain(0) As Byte
Public gbytEEBias(0) As Byte
Public gbytResolIndex(0) As Byte
Public gbytUnitIndex(0) As Byte
Public gbytCalib(0) As Byte
Public gstrCurrentDir As String
Public gblnFrmSetPointTMPisOpened As Boolean
Public L_A2DValueForGraphMax(0) As String
Public L_A2DValueForGraphMin(0) As String

Public L_CurIndexForGraphMax(0) As Integer
Public L_CurIndexForGraphMin(0) As Integer

Public iMinMaxMiss(0) As Short
Public iCurMinMaxMiss(0) As Short
Public LCurIndex(0) As Integer
Public LCurA2DValue(0) As Integer
Public lngOLDmSecAutoSave As Integer
End Module

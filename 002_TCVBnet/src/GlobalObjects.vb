' Holds the application-wide state of an eight-channel thermocouple monitor and the routines
' around it. It defines the command letters, reply lengths and message texts used with the card,
' along with per-channel arrays that forms read and write. LoadConfigTimeFile and LoadConfigFile
' read ConfigTime.txt and Config.txt at startup. When a file is missing or unreadable they write
' defaults and read again. The Send*ToSetupForm routines slice fixed-width card replies into
' per-channel globals. SetMeterScaleParam turns a channel's limits into meter ticks.
' GetReturnStringLength maps the first character of an outgoing command to the number of reply
' bytes expected. Do_End_Application saves ConfigTime.txt before ending the process.
Imports System.Runtime.InteropServices
Imports System.Drawing.Point
Imports System.Drawing.Color



Module GlobalObjects

    ''' <summary>
    ''' Win32 high-resolution counter. It fills the ByRef argument with the current tick count and
    ''' returns nonzero on success. TakeTime is the only caller in this module.
    ''' </summary>
    Public Declare Function QueryPerformanceCounter Lib "KERNEL32" (ByRef lpPerformanceCount As Long) As Int32
    ''' <summary>
    ''' Win32 counter rate in ticks per second. TakeTime caches it in gFrequency so that tick
    ''' differences can be turned into seconds.
    ''' </summary>
    Public Declare Function QueryPerformanceFrequency Lib "KERNEL32" (ByRef lpPerformanceFrequency As Long) As Int32
    ''' <summary>
    ''' Header row of the channel table. SaveConfigDefault and SaveLibraryDefault write it just
    ''' before the eight channel records, and LoadConfigFile skips it with a LineInput before
    ''' reading channels.
    ''' </summary>
    Public Const sConfigCaption As String = "Caption TCType MinTemp MaxTemp OutputMode "

    ''' <summary>
    ''' Shared reference to the welcome form, so any form can reach it. Nothing in this module
    ''' assigns it.
    ''' </summary>
    Public zast As frmWelcome
  
    Public Flag_welcome_is_Pause As Boolean
    Public Zast_Close_Flag As Boolean = False

    Public Const C_Stop As Boolean = False
    Public SaveFromLibrary_Flag As Boolean

    Public LibraryChannel As Integer
    ''' <summary>
    ''' Bare file names carry no folder, so they resolve against the current working directory at
    ''' the time of each open.
    ''' </summary>
    Public Const csConfig_txt As String = "Config.txt"
    Public Const csConfigTime_txt As String = "ConfigTime.txt"
    ''' <summary>
    ''' The quotes are part of the token. LoadConfigTimeFile checks IndexOf(csYES) &gt; 0, so the
    ''' token must follow a label, as in the "label: 'Yes'" lines that SaveConfigTime writes.
    ''' </summary>
    Public Const csYES As String = "'Yes'"
    Public Const csNO As String = "'No'"
    Public Const csShowDateTime4ER As String = "Show Date-Time for each Sampling"
    Public Const csShowTimeMS4ER As String = "Show Timer (ms.) for each Sampling"
    Public Const csShowDateTime4ER_Short As String = "Show Date-Time"
    Public Const csShowTimeMS4ER_Short As String = "Show Timer (ms.)"
    Public Const cRead_Error_Timeout_error As String = "Read Error: Timeout error"
    Public Const cInitOpen_Error_BeforeUsingMethod As String = "Please initialize and open port before using this method"
    Public Const cErrWrite_Error_Bytes_Written_0_of_1 As String = "Write Error - Bytes Written 0 of 1"
    Public Const cErrUnable_to_open As String = "Unable to open"
    Public iInitialPort As Integer = 1
    ''' <summary>
    ''' Declared with upper bound 8, so there are nine slots (0 to 8). Channel numbers 1 to 8, taken
    ''' from a form's Tag, index these arrays directly.
    ''' </summary>
    Public RightMouseButton_Down(8) As Boolean 'Right mouse button state for 8 channels
    Public VirtTemperatureIsMax(8) As Boolean
    Public VirtTemperatureIsMin(8) As Boolean
    ''' <summary>
    ''' ActivateRightButton sets this to True when the right-button click lands on the right half of
    ''' the control, and False on the left half.
    ''' </summary>
    Public VirtTemperaturePlus(8) As Boolean ' mouse Left/Right psition state for 8 channels: True for Right
    ''' <summary>
    ''' Global mirror of the per-control flag that ActivateCurrentToolTip passes ByRef. It is True
    ''' while the pointer is on the "increase" half.
    ''' </summary>
    Public gCurToolTipText_FlagUp As Boolean = False ' Pressing right mouse button CurToolTipText_Flag_channel(i) for all channels will be changed.
    Public LeftShiftKey_Down(8) As Boolean
    Public DT(8) As Single
    ''' <summary>
    ''' Demo-mode switch. ActivateRightButton and ActivateCurrentToolTip do nothing while it is
    ''' False.
    ''' </summary>
    Public Virtual_TCIC_Flag As Boolean = False
    Public UpDate_After_Card_Settings As Boolean = False
   
    Public UserClickedOnSaveConfig As Boolean 'FC
    Public UserClickedOnSaveConfigMonitor As Boolean 'FC

    ''' <summary>
    ''' Set by TakeTime on its first successful frequency query. It stays 0 until then, so divide
    ''' counter differences by it only after TakeTime has run.
    ''' </summary>
    Public gFrequency As Long
    ''' <summary>
    ''' The primary screen is captured once when the module initializes. ScrWidth and ScrHeight
    ''' below are read from it at the same time.
    ''' </summary>
    Public Screens As Screen = Screen.PrimaryScreen 'Forms "Fit the Screen Resulution"
    '-------------frmWelcome------------

    Public stekloTop As Single = 1.3
    Public stekloLeft As Single = 0.01
    Public Wscr As Integer = 800
    Public Hscr As Integer = 600

    ''' <summary>
    ''' These four values are computed once, at module initialization. A later change of resolution
    ''' is not reflected in kW and kH.
    ''' </summary>
    Public ScrWidth As Single = Screens.Bounds.Width
    Public ScrHeight As Single = Screens.Bounds.Height
    ''' <summary>
    ''' Scale factors against an 800x600 design. For example, 1024x768 gives kW = 1.28 and kH =
    ''' 1.28, and SetControlsWithCurrResolution multiplies control positions and sizes by them.
    ''' </summary>
    Public kW As Single = ScrWidth / 800
    Public kH As Single = ScrHeight / 600


    '-------------FtnDecl------------

    Public LastLibraryFileName As String = ""
    ''' <summary>
    ''' Every loader and default writer copies LastLibraryFileName here before replacing or
    ''' rewriting it, so the previous choice remains available.
    ''' </summary>
    Public LastLibraryFileNamePrev As String = ""
    Public ReadCardPrameters_flag As Boolean
    Public Inputs_Caption_in_File As String = ""
    Public New_Inputs_Caption_in_File As String = ""
    '-------------Global Varibles Decl------------

    Public Const MaxNumberOfChannels As Short = 8
    ''' <summary>
    ''' One form per channel. The Send*SPvalue routines write into its mtrxSPstate and MtrTemp
    ''' controls, so slots 1 to 8 must be filled before those routines run.
    ''' </summary>
    Public CurTCfrm(MaxNumberOfChannels) As Current_TC_Form
    Public sStartOutputTooltip(MaxNumberOfChannels) As String
    Public SP_text(MaxNumberOfChannels) As String
    Public MeterAutoLimits_Flag(MaxNumberOfChannels) As Boolean
    ''' <summary>
    ''' Filled with synthetic values by Generator. Elsewhere it holds each channel's latest reading.
    ''' </summary>
    Public CurTemperature(MaxNumberOfChannels) As Single
    Public NotConnectedCounterFlag_C(MaxNumberOfChannels) As Boolean
    Public NotConnectedCounterFlag_F(MaxNumberOfChannels) As Boolean
    Public NotConnected_Start_C(MaxNumberOfChannels) As Integer
    Public NotConnected_Start_F(MaxNumberOfChannels) As Integer
    Public MDI_ToolTip(MaxNumberOfChannels) As String
    ''' <summary>
    ''' One byte per channel, indexed 1 to 8 like the other per-channel arrays.
    ''' </summary>
    Public NoneNumberArr(MaxNumberOfChannels) As Byte

    Public frmSetup As FrmSetPoint
    Public frmSetupLib As FrmSetPoint

    Public frmTransp As Form1


    Public GlobalStop As Boolean = False
    Public GraphFormExistsFlag(MaxNumberOfChannels) As Boolean
    Public Const cBaudRate As Integer = 115200
    Public Const CELSIUS_SCALE As Short = 1
    Public Const FAHRENHEIT_SCALE As Short = 2
    ''' <summary>
    ''' RealNumberOfPorts starts equal to this upper limit.
    ''' </summary>
    Public Const cNumberOfPorts As Integer = 255  'Max 255 from 0...254
    Public RealNumberOfPorts As Integer = cNumberOfPorts
    ''' <summary>
    ''' Outgoing command text. DoUnlock moves it to PrevSentString before replacing it, and
    ''' GetReturnStringLength derives the reply length from its first character.
    ''' </summary>
    Public curSentString As String
    Public GlobalTime_sec As Integer
    Public firstCharOfcurSentString As String
    Public Two_First_Chars As String
    Public PrevSentString As String
    Public PrevLength As Integer
    Public curReturnString As String
    Public g_curRefCalib As String
    Public Save2Library_Flag As Boolean = False
    Public SetupFormOpened As Boolean = False
   
    Public SetupCard_was_changed_Flag As Boolean = False
    Public SetupGraph_was_changed_Flag As Boolean = False
    Public DeleteLibraryFlag As Boolean = False
    Public LastLibraryFullFileName As String = ""
    Public SetupTCTypes As String
    Public SetupOutputModeString As String 'Var to Initialiaze combo boxes				
    Public SetupLoSPvalues As String
    Public SetupUpSPvalues As String
    Public NewFileDefined As Boolean
    Public StartPortWork As Boolean
    Public r_Flag As Boolean = False
    ''' <summary>
    ''' Text is built by plain concatenation, so the leading space in TCIC_IMS is part of the value.
    ''' </summary>
    Public Const TCIC_IMS As String = " TCIC-IMS"

    ''' <summary>
    ''' Current card address letter. c_aColon pairs the same letter with a leading colon.
    ''' </summary>
    Public curCARD_Address As String = "a"
    Public Const c_aColon As String = ":a"
    Public Const c_TCIC_V As String = "TCIC V"

    Public Const cApplName As String = "TCIC-MONITOR"
    Public Const cAppVersion As String = "V3.11"
    Public Const cAppVersionPlusCardV As String = "V3.11, Card-Version "


    ''' <summary>
    ''' Control characters for building and parsing serial strings. The card replies end in CR LF,
    ''' as c_OK shows.
    ''' </summary>
    Public Const cTab As String = Chr(9)
    Public Const c_CR As String = Chr(13)
    Public Const c_LF As String = Chr(10)
    Public Const c_CRLF As String = Chr(13) + Chr(10)
    Public Const c_MM As String = "M"
    Public Const c_m As String = "m"
    ''' <summary>
    ''' c_mL, c_nL, c_QQL, c_zL, c_ZZL, c_rL, c_OOL, c_VVL and c_TTL repeat the reply lengths that
    ''' GetReturnStringLength returns as literals. If one changes, the other must change with it.
    ''' </summary>
    Public Const c_mL As Byte = 11
    Public Const c_NN As String = "N"
    Public Const c_n As String = "n"
    Public Const c_nL As Byte = 10
    Public Const c_NNL As Byte = 10
    Public Control_O As Boolean
    Public Control_R As Boolean 'Ctrl + R pressed
    ''' <summary>
    ''' One letter per output, A to H, in order. Going by these names, an uppercase letter turns
    ''' that output on and a lowercase letter turns it off. For example, "aBcDeFgH" turns on outputs
    ''' 2, 4, 6 and 8.
    ''' </summary>
    Public Const c_2468_outON As String = "aBcDeFgH"
    Public Const c_1357_outON As String = "AbCdEfGh"
    Public Const c_ALL_outON As String = "ABCDEFGH"
    Public Const c_ALL_outOFF As String = "abcdefgh"
    Public Control_O_Counter As Integer
    Public Control_O_Start_Time As Integer
    ''' <summary>
    ''' Milliseconds, compared against Control_O_Start_Time.
    ''' </summary>
    Public Control_O_Time_Interval As Integer = 1000    '1 sec
    Public Const c_AA As String = "A"
    Public Const c_a As String = "a"
    Public Const c_BB As String = "B"
    Public Const c_b As String = "b"
    Public Const c_CC As String = "C"
    Public Const c_c As String = "c"
    Public Const c_DD As String = "D"
    Public Const c_d As String = "d"
    Public Const c_EE As String = "E"
    Public Const c_e As String = "e"
    Public Const c_FF As String = "F"
    Public Const c_f As String = "f"
    Public Const c_GG As String = "G"
    Public Const c_g As String = "g"
    Public Const c_HH As String = "H"
    Public Const c_h As String = "h"
    Public Const c_DOLLAR As String = "$"
    ''' <summary>
    ''' "$"-prefixed commands. GetReturnStringLength reaches its "$" case through the first
    ''' character, which returns 4.
    ''' </summary>
    Public Const c_SAA As String = "$A"
    Public Const c_Sa As String = "$a"
    Public Const c_SBB As String = "$B"
    Public Const c_Sb As String = "$b"
    Public Const c_SCC As String = "$C"
    Public Const c_Sc As String = "$c"
    Public Const c_SDD As String = "$D"
    Public Const c_Sd As String = "$d"
    Public Const c_SEE As String = "$E"
    Public Const c_Se As String = "$e"
    Public Const c_SFF As String = "$F"
    Public Const c_Sf As String = "$f"
    Public Const c_SGG As String = "$G"
    Public Const c_Sg As String = "$g"
    Public Const c_SHH As String = "$H"
    Public Const c_Sh As String = "$h"
    Public Const c_SS As String = "S"
    Public Const c_LL As String = "L"
    Public Const c_NULL As String = "0"

    Public Const c_QQ As String = "Q"
    Public Const c_QQL As Byte = 4
    Public Const c_q As String = "q"
    Public Const c_qL As Byte = 4
    Public Const c_z As String = "z"
    Public Const c_ZZ As String = "Z"
    Public Const c_zL As Byte = 1
    Public Const c_ZZL As Byte = 4

    Public Const c_s As String = "s"       'Activating TCIC-Monitor commands set" 

    Public Const c_RR As String = "R"
    Public Const c_r As String = "r"
    Public Const c_rL As Byte = 10    'RETURN
    Public Const c_UU As String = "U"
    Public Const c_OO As String = "O"
    Public Const c_OOL As Byte = 10    'RETURN
    Public Const c_VV As String = "V"
    Public Const c_VVL As Byte = 12    'RETURN
    Public Const c_TT As String = "T"
    Public Const c_TTL As Byte = 10    'RETURN
    Public Const c_PP As String = "P"
    Public Const c_p As String = "p"
    Public Const c_YY As String = "Y"
    Public Const c_XX As String = "X"

    ''' <summary>
    ''' "OK" plus CR LF is four characters, which matches c_OKL.
    ''' </summary>
    Public Const c_OK As String = "OK" & c_CR & c_LF
    Public Const c_OKL As Byte = 4
    Public Const c_ERR As String = "ERR" & c_CR & c_LF
    Public Const cGR As String = ">"
    Public Const cLS As String = "<"
    Public Const cSP_Auto As String = "SP-Auto"
    Public Const cSP_Latch As String = "SP-Latch"
    Public Const cManual As String = "Manual"
    Public ClickOutputNumber As Byte = 0

    ''' <summary>
    ''' A full-settings reply is 72 characters: eight channels times 9 characters each. iLenTstr
    ''' starts at this value, and DoUnlock lowers it to 4.
    ''' </summary>
    Public Const cLenTstr As Integer = 72
    Public Const cGrL As Integer = 72
    ''' <summary>
    ''' Reply length for "&lt;" commands. It is also the fallback that GetReturnStringLength uses
    ''' for empty or unknown commands.
    ''' </summary>
    Public Const cLSL As Integer = 92

    Public curUnLockCommand As String
    Public Const c_unL_XX As String = "unL_X"
    Public Const c_unL_RR As String = "unL_R"
    Public Const c_unL_r As String = "unL_r"
    ''' <summary>
    ''' Chr(176) is the degree sign in the default code page, giving "°C" and "°F".
    ''' </summary>
    Public DegC As String = Chr(176) & "C"
    Public DegF As String = Chr(176) & "F"

    Public g_curChannel As Integer
    ''' <summary>
    ''' The calibration range is the default plus or minus 1%. For example, 1.25 times 0.01 is
    ''' 0.0125, giving 1.2375 to 1.2625.
    ''' </summary>
    Public Const c_Calib_Default As String = "1.2500"
    Public Const c_Calib_Min As Double = 1.2375
    Public Const c_Calib_Max As Double = 1.2625

    ''' <summary>
    ''' Setpoints are accepted between -2000 and 2000.
    ''' </summary>
    Public Const cSPonMax As Single = 2000
    Public Const cSPonMin As Single = -2000
    Public Const cSPoffMax As Single = 2000
    Public Const cSPoffMin As Single = -2000
    Public Const c_Send2CardAndExit As String = "&Save on Card && Exit"
    Public Const c_ValidateSettingsAndExit As String = "Save &Settings && Exit"
    

    Public Const cCurrent_Setttings As String = "Current Setttings"

    Public g_SP_OnMax_Err_Flag(MaxNumberOfChannels) As Boolean
    Public g_SP_OffMin_Err_Flag(MaxNumberOfChannels) As Boolean
    Public iLenTstr As Integer = cLenTstr
    Public NewSPOutputModeString As String
    Public Save2CardAllSetings_Flag As Boolean = False
    ''' <summary>
    ''' The Integer 0 is converted to Boolean, so the flag starts as False.
    ''' </summary>
    Public Fast_SAving_On_Card_Flag As Boolean = 0
    Public CurOutputString As String = ""
    Public NewSP_OnMaxValue(MaxNumberOfChannels) As String
    Public NewSP_OffMinValue(MaxNumberOfChannels) As String
    '======================================
    'QUERY RESPONSES
    'Response to Q00(CR)X(CR)(LF)   
    'Response to Q01(CR)TC-X(CR)(NUL)(LF) where X is T, J, K, E, R, S and 
    'Response To Q02(CR)Y(CR)(LF) where Y is C for Celsius or F for Fahrenheit
    '=================================================
    Public Const TC_TypeE As Short = 1
    Public Const TC_TypeJ As Short = 2
    Public Const TC_TypeK As Short = 3
    Public Const TC_TypeR As Short = 4
    Public Const TC_TypeS As Short = 5
    Public Const TC_TypeT As Short = 6
    Public Const TC_TypeM As Short = 7

    Public Const cTC_J As String = "TC-J"
    Public Const cTC_E As String = "TC-E"
    Public Const cTC_K As String = "TC-K"
    Public Const cTC_S As String = "TC-S"
    Public Const cTC_T As String = "TC-T"
    Public Const cTC_R As String = "TC-R"
    Public Const cmV As String = "mV"
    Public Const cNone As String = "None"
    ''' <summary>
    ''' Text shown for a channel whose thermocouple is not connected.
    ''' </summary>
    Public Const cNot_Connected As String = "Open"
    Public Const cNot_in_use As String = "Not in Use"
    Public Const cAttention As String = "Attention!!!"
    Public Const cSettingsHaveChanged As String = "Settings have changed."
    Public Const cMonitorSettingsWereChanged As String = "TCIC-Monitor settings have changed."
    Public Const cCardSettingsWereChanged As String = "TCIC-CARD settings have changed."
    Public Const cPressRightMouseBottonUp As String = "Press right mouse to 'increase' "
    Public Const cPressRightMouseBottonDown As String = "Press right mouse to 'decrease' "
    ''' <summary>
    ''' Not a constant. ActivateCurrentToolTip rebuilds it from the up or down prefix plus
    ''' sTemperature_Or_Voltage.
    ''' </summary>
    Public cPressRightMouseBotton As String = "Press right mouse to 'change' "
    Public Const cTemperature As String = " temperature"
    Public Const cVoltage As String = " voltage"
    Public Const cGraph_Limit_Exceeded As String = "Graph limit exceeded."
    Public sTemperature_Or_Voltage As String ' temperature/voltage
   
    Public Const cSettingsWereNotSaved As String = "But the changes were not saved."
    Public Const cDoYouWantSaveThem As String = "Do you want to save them? "
    Public Const cReadingLibraryError As String = "Error during reading TCIC-Library file "
    Public Const cInvalidLibraryFileStructure As String = "Invalid Library File Structure! "
    Public Const cTCICLibraryFile As String = "TCIC Library File: "
    Public Const cAreUsureUwant2DeleteFile As String = "Are you sure you want to delete file: "
    Public Const cAreUsureUwant2DeleteThisFile As String = "Are you sure you want to delete this file?"
    Public Const cTCIC_Lib_ As String = "TCIC_Lib\"
    Public Const c_TCIC_Lib_ As String = "\TCIC_Lib\"

    Public Const cTCIC_Readings As String = "\TCIC_Readings"
    Public Const cReset2Factory As String = "&Reset to Factory Default Values"
    Public Const cInvalidData As String = "Invalid Data"
    Public Const cItIsPossiblyCardInUse As String = vbNewLine & "Possibly card in use by another application or none is connected."
    Public Const cUnable2commWithTCIC As String = "Unable to communicate with TCIC." & vbNewLine & "Possibly card in use by another application or none is connected."
    Public Const cWorkWithVirtualTCIC As String = "Do you want to continue in Demo mode?"
    Public Const cUnable2commWithTCICinStart As String = "No free TCIC detected." & vbNewLine & "Possibly card in use by another application or none is connected."
    Public Const cTCIC_MONITORdetected As String = "TCIC-MONITOR detected more than one free TCIC card." & vbCr & "Select one of them to continue."
    Public Const cInputValMustB_number As String = "Input value should be numerical"
    Public Const cErrInvalidSPSwitchData As String = "Error: Invalid Setpoint Switch Data"
    Public Const cAlreadyExists As String = " already exists! "
    Public Const cDoUwantOverwrite As String = "Do you want to overwrite it? "
    Public Const cFileExistsWarning As String = "File exists warning..."
    Public Const cSPnumberOutOfRange As String = "Set point Number out of Range: "
    Public Const cSelectTCICLibraryFile As String = "Select TCIC Library File"
    Public Const cAreUsureUwant2ExitFromTM As String = "Are you sure you want to Exit from TCIC-MONITOR?"
    Public Const cAreUsureUwant2ExitWithoutSaving As String = "Are you sure you want to Exit without saving?"
    Public Const cTCICisLocked As String = "TCIC is locked"
    Public Const cUnlock_err As String = "Unlock error"
    Public Const cCalibrationWasntChanged As String = "Calibration was not changed."
    Public Const cCalibrationErr As String = "Calibration Error"
    Public Const cTakeIntoConsideration As String = "Take into consideration! "
    Public Const cAllDataSavedInFile As String = " Last data produced by TCIC-MONITOR now are saved in the file: "
    Public Const cNotification As String = "Notification!!!"
    Public Const cAfterResetSetiingWillBe As String = " After reset the settings for each channel will be: "
    Public Const cIt_is_recommended As String = "It is recommended first to save the parameters in library,        "
    Public Const cPleaseNote As String = "Please note:"
    Public Const cAreUsureUwant2reset As String = "Are you sure you want to reset this TCIC-CARD?"
    Public Const cAcceptFileNameOrChange As String = "Accept the following file name or change it, then press 'OK' "
    Public Const cSave2Library As String = "Save to Library"
    Public Const cDoUwant2DeleteThisFile As String = "Do you want to delete this file?"
    Private ffgg As Integer = 2099999999
    Public cSamplingRateInSeconds As String = "Sampling Rate in seconds: "
    Public cStartDateANDtime As String = "Start date & time: "
    Public cStopDateANDtime As String = "Stop date & time: "
    Public cTemperatureUnit As String = "Temperature unit: "
    Public Const cStopSave2file As String = "Stop Save to File"
    Public Const cStartSave2file As String = "Start Save to File"
    Public Const cQuitAnyway As String = "Quit anyway?"
    ''' <summary>
    ''' Holds "Off" or a numeric string. LoadConfigFile turns any non-numeric value, and any value
    ''' of 1 or less, into "Off".
    ''' </summary>
    Public gsFilterLevel As String = "Off"
    Public gsFilterLevelCh As String
    Public gsCardFilter As String = "0"
    Public gsCardFilterCh As String = "0"
    Public cStd As String = "Std"
    Public cHigh As String = "High"

    Public Const cOutputsAreNotFunctioning As String = "At this mode Outputs are not functioning."
    Public Const cOutputAreDisabled As String = "Outputs  are  disabled,  as  Sampling  Rate = Max." & vbCrLf & "To  use  the  Outputs  select  another  Sampling  Rate."

    Public Const cFile_structureIsNtValid As String = "File structure is not valid"
    Public Const cSave2LibCap As String = "Saving Card- & TCIC-Monitor Settings into Library"
    Public Const cSavingCardAndMonSet As String = "Saving Card- and TCIC-Monitor Settings"
    Public Const cTypeValueGR0_5 As String = "Manual Sampling Rate should be >= 0.5 and <= 1000"
    Public Const cValueOutOfRange As String = "Value out of range"
    Public Const cMaximal_len_of_value_8 As String = "Maximal length of value=8"
    Public Const cHereYouCanReadSettingOnly As String = "Here you can only read settings"
    Public Const cSamplingRateMax As String = "1000"
    Public Const c_SamplingRateMax As String = "Maximal Sampling Rate = 1000"
    Public Const cSP_On_Off_Should_be_diff As String = "Setpoints: On and Off should be different."
    Public Const cSupportCardVersion As String = "2.05"
    Public Const cDoesNotSupport As String = "This TCIC-Monitor does not support Card-Version less than 2.05" & vbCrLf & "Program terminates."
    Public Const csdataAreSaving As String = "Data now saved to the file"
    Public Const cMulty_Card_ServiceIsNotSupported As String = "This TCIC-Monitor version may support only one board on the same RS485 line," & _
            vbCr & "but possibly more than one board are connected to the same line. " & _
            vbCr & "So, if this is the case, please leave only one board on the RS485 line," & vbCr & _
            "disconnecting the other one(s), and run again." & vbCr
    Public Trans_FormOpened_Flag As Boolean = False

    Public WhiteColor As Color = White
    Public GrayBlueColor As Color = Silver
    ''' <summary>
    ''' Formats 0.6 with the current culture and takes the second character, which is the decimal
    ''' separator. For example, "0.6" gives "." and "0,6" gives ",".
    ''' </summary>
    Public strDecSeparator As String = (LTrim(Convert.ToString(0.6))).Substring(1, 1)

    Public SS2Ffc As String 'Grid Setup Form: Temp. in the column header.


    Public TC_TypeStr(MaxNumberOfChannels) As String
    Public TC_TypeStrCh(MaxNumberOfChannels) As String
    Public TCtotal_TypeStr(MaxNumberOfChannels) As String
    Public ChanName(MaxNumberOfChannels) As String
    Public ChanNameCh(MaxNumberOfChannels) As String
    Public MinTemp(MaxNumberOfChannels) As String
    Public MaxTemp(MaxNumberOfChannels) As String
    Public MinTempAuto(MaxNumberOfChannels) As String
    Public MaxTempAuto(MaxNumberOfChannels) As String
    Public MinTempCh(MaxNumberOfChannels) As String
    Public MaxTempCh(MaxNumberOfChannels) As String

    Public gstrOutputMode(MaxNumberOfChannels) As String
    Public gstrOutputModeCh(MaxNumberOfChannels) As String
    Public iLocalBufferSize As Integer
    Public Const iGlobBufferSize As Integer = 512
    Public Const NumberOfTypeTC As Short = 7
    ''' <summary>
    ''' Declared with MaxNumberOfChannels - 1, so these two arrays have slots 0 to 7, one fewer than
    ''' the other per-channel arrays.
    ''' </summary>
    Public TempAbsMin(MaxNumberOfChannels - 1) As Single
    Public TempAbsMax(MaxNumberOfChannels - 1) As Single
    Public GraphFormIsOpened(MaxNumberOfChannels) As Boolean

    Public strColdJuncTempCF As String
    Public strColdJuncTempCFCh As String
    Public sgnCJTemperature As String
    Public gtxtSP_OnMax(MaxNumberOfChannels) As String
    Public gtxtSP_OffMin(MaxNumberOfChannels) As String
    Public gcbxOutputMode(MaxNumberOfChannels) As String
    Public gtxtSP_On(MaxNumberOfChannels) As String
    Public gtxtSP_Off(MaxNumberOfChannels) As String
    Public gtxtSP_OnCh(MaxNumberOfChannels) As String
    Public gtxtSP_OffCh(MaxNumberOfChannels) As String
    Public gtxtRefCalib As String
    Public gCBTypeTC(MaxNumberOfChannels) As String
    Public gcbCJTCF As String
    ''' <summary>
    ''' Default filter buffer size. LoadConfigFile raises it to 256 whenever the configured filter
    ''' level is greater than 1.
    ''' </summary>
    Public iFilterBufferSize As Integer = 200
    Public iLastNumer As Integer = 200
    ''' <summary>
    ''' Buffer of 1001 string slots (0 to 1000).
    ''' </summary>
    Public FilterBuffer(1000) As String
    Public GraphTimerInterval As Integer = 1000
    Public CardAddress_Form As Boolean
    ''' <summary>
    ''' Fast_Saving_On_Card has slots 0 to 19. The byte constants below take values from 1 to 19.
    ''' </summary>
    Public Const CardSet_number As Byte = 19
    Public Fast_Saving_On_Card(CardSet_number) As Byte
    Public Const c_MMM As Byte = 9
    Public Const c_QQQ As Byte = 10
    Public Const c_NNN As Byte = 19

    ''' <summary>
    ''' Each output's "on" code is its "off" code plus 10. For example, output A is 1 off and 11 on,
    ''' and output H is 8 off and 18 on.
    ''' </summary>
    Public Const c_Aon As Byte = 11
    Public Const c_Aoff As Byte = 1
    Public Const c_Bon As Byte = 12
    Public Const c_Boff As Byte = 2
    Public Const c_Con As Byte = 13
    Public Const c_Coff As Byte = 3
    Public Const c_Don As Byte = 14
    Public Const c_Doff As Byte = 4

    Public Const c_Eon As Byte = 15
    Public Const c_Eoff As Byte = 5
    Public Const c_Fon As Byte = 16
    Public Const c_Foff As Byte = 6
    Public Const c_Gon As Byte = 17
    Public Const c_Goff As Byte = 7
    Public Const c_Hon As Byte = 18
    Public Const c_Hoff As Byte = 8

    '===================================================================
    Public GraphCounter(MaxNumberOfChannels) As Integer
    Public GraphStartTime(MaxNumberOfChannels) As Integer


    ''' <summary>
    ''' Fills channels 1 to 8 with synthetic readings of 11 times the channel number plus a random
    ''' fraction in [0,1). For example, channel 3 gets a value from 33 up to, but not including, 34.
    ''' </summary>
    Public Sub Generator()
        Dim i As Short
        For i = 1 To 8
            CurTemperature(i) = i * 10 + i + Rnd()
        Next
    End Sub

    ''' <summary>
    ''' Restores the two main-form check boxes from the first two lines of ConfigTime.txt. If the
    ''' file is missing or any read throws, it writes defaults and loops to read again. The loop
    ''' ends only through the Exit Do after a successful read.
    ''' </summary>
    Public Sub LoadConfigTimeFile()
     
        Dim FileNumber As Integer
        Dim fs As String = GlobalObjects.csConfigTime_txt
        Dim STR As String
        Do
            Try
                If System.IO.File.Exists(fs) = True Then

                    FileNumber = FreeFile()
                    FileOpen(FileNumber, fs, OpenMode.Input)


                    ' Each line is checked only for the quoted Yes token after its label. Any
                    ' other text leaves the box unchecked.
                    STR = LineInput(FileNumber)
                    If STR.IndexOf(csYES) > 0 Then
                        MDIGenForm.DefInstance.chkShowDateTime4eR.CheckState = CheckState.Checked
                    Else
                        MDIGenForm.DefInstance.chkShowDateTime4eR.CheckState = CheckState.Unchecked
                    End If
                    STR = LineInput(FileNumber)
                    If STR.IndexOf(csYES) > 0 Then
                        MDIGenForm.DefInstance.chkShowTimeMS4eR.CheckState = CheckState.Checked
                    Else
                        MDIGenForm.DefInstance.chkShowTimeMS4eR.CheckState = CheckState.Unchecked
                    End If
                    FileClose(FileNumber)
                Else
                    ' No file was opened on this path. The defaults are written and the Continue
                    ' Do sends control back to read them.
                    FileClose(FileNumber)
                    SaveConfigTimeDefault()
                    Continue Do
                End If

            Catch ex As System.Exception
                ' Shows the error in a message box on the default desktop, then rewrites the
                ' defaults and retries the read.
                MessageBox.Show(Err.Description.ToString(), "Error during reading Config file: " & fs, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                FileClose(FileNumber)
                SaveConfigTimeDefault()
                Continue Do
            End Try
            Exit Do
        Loop
    End Sub
    ''' <summary>
    ''' Reads Config.txt into globals in this order: the library file name line, cold-junction
    ''' fields, sampling rate, filter level, the caption line, then eight records of name, type,
    ''' min, max and output mode. Input reads comma-separated fields across line breaks. If a file
    ''' is missing or malformed it is rewritten with defaults and read again.
    ''' </summary>
    Public Sub LoadConfigFile()
        Dim FileNumber As Integer
        Dim GoodReading As Boolean
        Dim fs As String = GlobalObjects.csConfig_txt
        Dim STR As String
        Dim temp As String
        GoodReading = False
        Dim i As Integer
        Dim CurrentDir As String
        Do
            Try
                If System.IO.File.Exists(fs) = True Then
                    FileNumber = FreeFile()
                    GoodReading = False
                    FileOpen(FileNumber, fs, OpenMode.Input)

                    STR = LineInput(FileNumber)

                    ' The stored library name is kept only if the file exists under the current
                    ' directory plus "\TCIC_Lib\". For example, "Run1.txt" must be found at
                    ' "<cwd>\TCIC_Lib\Run1.txt"; otherwise the name is cleared.
                    LastLibraryFileNamePrev = LastLibraryFileName
                    LastLibraryFileName = STR
                    CurrentDir = System.IO.Directory.GetCurrentDirectory()
                    CurrentDir &= c_TCIC_Lib_ & LastLibraryFileName

                    If System.IO.File.Exists(CurrentDir) = True Then
                    Else
                        LastLibraryFileName = ""
                    End If

                    ' Each settings line starts with a label field that is read into temp and
                    ' discarded. For example, "Cold JuncTemp, 20, C" gives sgnCJTemperature "20"
                    ' and strColdJuncTempCF "C".
                    Input(FileNumber, temp)
                    Input(FileNumber, sgnCJTemperature)
                    Input(FileNumber, strColdJuncTempCF)

                    Input(FileNumber, temp)
                    Input(FileNumber, MdlGraphEDG.m_SampleInterval_in_sec)
                    ' CInt rounds to the nearest value. For example, 0.5 s becomes 500 ms, while
                    ' 0.0005 s rounds to 0 ms. The status bar is updated after this line because
                    ' it reads the millisecond value, and the config value is then kept
                    ' separately.
                    MdlGraphEDG.m_SampleInterval_in_ms = CInt(1000 * MdlGraphEDG.m_SampleInterval_in_sec)
                    Show_SamplingRate_in_StatusBar()
                    MdlGraphEDG.m_SampleIntervalFromConfig_in_ms = MdlGraphEDG.m_SampleInterval_in_ms
                    Input(FileNumber, temp)
                    Input(FileNumber, gsFilterLevel)
                    ' With the default "64", the buffer size becomes 256 and iLastNumer and
                    ' iLocalBufferSize both become 64. Values "0" and "1" turn the filter off.
                    If Not IsNumeric(gsFilterLevel) Then
                        gsFilterLevel = "Off"
                    Else
                        If CInt(gsFilterLevel) > 1 Then
                            iFilterBufferSize = 256
                            iLastNumer = gsFilterLevel
                            iLocalBufferSize = gsFilterLevel
                        Else
                            gsFilterLevel = "Off"
                        End If
                    End If

                    ' Skips the caption row written from sConfigCaption.
                    STR = LineInput(FileNumber)

                    For i = 1 To MaxNumberOfChannels
                        Input(FileNumber, ChanName(i))
                        Input(FileNumber, TC_TypeStr(i))
                        Input(FileNumber, MinTemp(i))
                        ' GoodReading set to True marks a non-numeric min or max. Reading stops
                        ' there, and the file is replaced with defaults and read again.
                        If Not IsNumeric(MinTemp(i)) Then
                            GoodReading = True
                            Exit For
                        End If
                        Input(FileNumber, MaxTemp(i))
                        If Not IsNumeric(MaxTemp(i)) Then
                            GoodReading = True
                            Exit For
                        End If
                        Input(FileNumber, gstrOutputMode(i))
                    Next
                    FileClose(FileNumber)

                    If GoodReading Then
                        FileClose(FileNumber)
                        SaveConfigDefault()
                        Continue Do
                    End If
                Else
                    FileClose(FileNumber)
                    SaveConfigDefault()
                    Continue Do
                End If

            Catch ex As System.Exception
                MessageBox.Show(Err.Description.ToString(), "Error during reading Config file: " & fs, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                FileClose(FileNumber)
                ' Error 75 is a path or file access failure. Instead of retrying, the application
                ' is ended through Do_End_Application.
                If Err.Number = 75 Then 'Path/File access error
                    Do_End_Application()
                    Exit Sub
                End If
                SaveConfigDefault()
                Continue Do
            End Try
            Exit Do
        Loop
    End Sub
    ''' <summary>
    ''' Returns the first line of LastPath.txt with commas removed. When the file does not exist, no
    ''' Return runs and the result is Nothing. If reading throws, the current directory is written
    ''' to the file and returned instead.
    ''' </summary>
    Public Function GetLastPath() As String
        Dim fNumberr As Integer
        Dim fs As String = "LastPath.txt"
        Dim STR As String
        Try
            If System.IO.File.Exists(fs) = True Then
                fNumberr = FreeFile()
                FileOpen(fNumberr, fs, OpenMode.Input)
                STR = LineInput(fNumberr)
                FileClose(fNumberr)
                Return (STR.Replace(",", ""))
            End If
        Catch ex As Exception
            STR = System.IO.Directory.GetCurrentDirectory()
            FileClose(fNumberr)

            fNumberr = FreeFile()
            FileOpen(fNumberr, fs, OpenMode.Output)

            ' Commas are stripped before writing as well as after reading, so the stored path is
            ' comparable in both directions.
            Write(fNumberr, STR.Replace(",", ""))

            FileClose(fNumberr)
            Return STR
        End Try
    End Function
    ''' <summary>
    ''' Writes the library name line, then both display options as 'No'. The FileOpen sits outside
    ''' the Try, so a failure to open goes to the caller.
    ''' </summary>
    Public Sub SaveConfigTimeDefault()
        Dim FileNumber As Integer
        Dim fs As String = GlobalObjects.csConfigTime_txt
        FileNumber = FreeFile()
        FileOpen(FileNumber, fs, OpenMode.Output)
        LastLibraryFileNamePrev = LastLibraryFileName
        PrintLine(FileNumber, LastLibraryFileName)

        Try
            PrintLine(FileNumber, csShowDateTime4ER & ": " & csNO)
            PrintLine(FileNumber, csShowTimeMS4ER & ": " & csNO)
            FileClose(FileNumber)

        Catch ex As System.Exception
            MessageBox.Show("Error in SaveConfigTimeDefault  " + ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Writes a complete default Config.txt in the layout LoadConfigFile reads: 20 °C cold
    ''' junction, 0.5 s sampling, filter 64, and every channel type M, range 0 to 100, Manual. The
    ''' open is outside the Try, so an open failure goes to the caller.
    ''' </summary>
    Public Sub SaveConfigDefault()
        Dim FileNumber As Integer
        Dim fs As String = GlobalObjects.csConfig_txt
        Dim i As Integer
        FileNumber = FreeFile()
        FileOpen(FileNumber, fs, OpenMode.Output)
        LastLibraryFileNamePrev = LastLibraryFileName
        PrintLine(FileNumber, LastLibraryFileName)

        Try
            PrintLine(FileNumber, "Cold JuncTemp, 20, C")
            PrintLine(FileNumber, "Sampling Rate in sec, 0.5")
            PrintLine(FileNumber, "Filter Level, 64")

            PrintLine(FileNumber, sConfigCaption)
            For i = 1 To MaxNumberOfChannels
                PrintLine(FileNumber, "Channel Name " & CStr(i) & ", M, 0,   100, Manual")
            Next
            PrintLine(FileNumber, "Thermocouple TCIC")
            FileClose(FileNumber)
        Catch ex As System.Exception
            MessageBox.Show("Error in SaveConfigDefault  " + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Writes Configlib.txt defaults. Each channel gets a range of 10 times its number to 100 times
    ''' its number; for example, channel 3 gets "Channel Name 3, M,30, 300, 0".
    ''' </summary>
    Public Sub SaveLibraryDefault()
        Dim FileNumber As Integer
        Dim fs As String = "Configlib.txt"
        Dim i As Integer
        FileNumber = FreeFile()
        FileOpen(FileNumber, fs, OpenMode.Output)
        LastLibraryFileNamePrev = LastLibraryFileName
        PrintLine(FileNumber, LastLibraryFileName)

        Try
            PrintLine(FileNumber, "USBSelectedPort, 20, C")
            PrintLine(FileNumber, "Sampling Rate in sec, 2")
            PrintLine(FileNumber, "TCIC-Monitor Filter, Off")
            PrintLine(FileNumber, "Card Filter, Std")
            PrintLine(FileNumber, sConfigCaption)
            For i = 1 To MaxNumberOfChannels
                PrintLine(FileNumber, "Channel Name " & CStr(i) & ", M," & CStr(10 * i) & ", " & CStr(100 * i) & ", 0")
            Next
            PrintLine(FileNumber, "Thermocouple TCIC")
            FileClose(FileNumber)

        Catch ex As System.Exception
            MessageBox.Show("Error in SaveConfigDefault  " + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Returns the raw performance-counter tick count as a Double, not seconds. For example, two
    ''' calls 3,000,000 ticks apart at a gFrequency of 10,000,000 are 0.3 s apart. The frequency is
    ''' queried once per process; if that query fails, every call returns 0 and tries the query
    ''' again.
    ''' </summary>
    Public Function TakeTime() As Double
        Dim pc As Long
        Static freq As Long

        If freq = 0 Then
            If QueryPerformanceFrequency(freq) = 0 Then
                TakeTime = 0
                Exit Function
            End If
            gFrequency = freq
        End If

        QueryPerformanceCounter(pc)
        TakeTime = pc
        Return (TakeTime)
    End Function

    ''' <summary>
    ''' Expects at least nine characters: one type letter per channel in positions 0 to 7, then the
    ''' temperature unit letter. For example, "MJKKTTRSC" gives channel 2 "J" and gcbCJTCF "°C". A
    ''' shorter string makes Substring throw.
    ''' </summary>
    Public Sub SendTCTypesToSetupForm(ByVal TCTypesString As String)

        Dim i As Byte
        For i = 1 To MaxNumberOfChannels
            gCBTypeTC(i) = TCTypesString.Substring(i - 1, 1)
            If TC_TypeStr(i) = cNone Then
                ' Shows None on the setup form only while the Setup menu is disabled. frmSetup
                ' must exist whenever that condition can be met.
                If MDIGenForm.DefInstance.MenuSetup.Enabled = False Then
                    frmSetup.CBTypeTC(i).Text = cNone
                End If
            End If
        Next
        gcbCJTCF = Chr(176) & TCTypesString.Substring(8, 1)
    End Sub

    ''' <summary>
    ''' Takes one output-mode letter per channel from the first eight characters.
    ''' GetOutputModeChar2Name turns these letters into display names.
    ''' </summary>
    Public Sub SendOutConfigToSetupForm(ByVal OutputModeString As String)

        Dim i As Byte
        For i = 1 To MaxNumberOfChannels
            gcbxOutputMode(i) = OutputModeString.Substring(i - 1, 1)
        Next
    End Sub

    ''' <summary>
    ''' Splits a 72-character reply into eight 9-character fields and strips tabs and spaces; for
    ''' example, " -12.5" plus a tab becomes "-12.5". The text is appended after the On value, so
    ''' SendUpSPvalueToSetupForm must run first. That order yields ": On = x, Off = y," and lets the
    ''' meter rescale with both setpoints already set.
    ''' </summary>
    Public Sub SendLoSPvalueToSetupForm(ByVal LoSPvalueString As String)

        Dim i As Byte
        Dim s As String

        For i = 1 To MaxNumberOfChannels
            s = LoSPvalueString.Substring(9 * (i - 1), 9)
            s = s.Replace(Chr(9), "") 'Remove Chr(9): Tabulator
            s = s.Replace(" ", "")
            gtxtSP_OffMin(i) = s
            With CurTCfrm(i)
                .mtrxSPstate.Text &= " off: " & s
                SP_text(i) &= " Off = " & s & ","
                ' The string setpoints and limits are converted to Single on the call, so each
                ' must hold a number in the current culture's format.
                SetMeterScaleParam(.MtrTemp, gtxtSP_OnMax(i), gtxtSP_OffMin(i), MinTemp(i), MaxTemp(i))
            End With
        Next
    End Sub

    ''' <summary>
    ''' Uses the same 9-character field layout as the Lo routine. It only appends text and stores
    ''' gtxtSP_OnMax; the meter is rescaled later, once the Off values arrive.
    ''' </summary>
    Public Sub SendUpSPvalueToSetupForm(ByVal UpSPvalueString As String)

        Dim i As Byte
        Dim s As String

        For i = 1 To MaxNumberOfChannels
            s = UpSPvalueString.Substring(9 * (i - 1), 9)
            s = s.Replace(Chr(9), "") 'Remove Chr(9): Tabulator
            s = s.Replace(" ", "")

            gtxtSP_OnMax(i) = s
            With CurTCfrm(i)
                .mtrxSPstate.Text &= " on: " & s
                SP_text(i) &= ": On = " & s & ","
            End With
        Next
    End Sub


    ''' <summary>
    ''' Scales the position and size of each control in curForm.Controls by kW and kH. Controls
    ''' nested inside containers are not visited. For example, at 1024x768 a Left of 100 becomes
    ''' 128. A second call on the same form scales again.
    ''' </summary>
    Public Sub SetControlsWithCurrResolution(ByVal curForm As System.Windows.Forms.Form)
        Dim s As String
        For Each ssControl As Control In curForm.Controls
            s = ssControl.Name
            ssControl.Top = kH * ssControl.Top
            ssControl.Left = kW * ssControl.Left
            ssControl.Width = kW * ssControl.Width
            ssControl.Height = kH * ssControl.Height
        Next
    End Sub

    ''' <summary>
    ''' "S" maps to SP-Auto and "L" to SP-Latch. Every other character, including an empty string,
    ''' maps to Manual.
    ''' </summary>
    Public Function GetOutputModeChar2Name(ByVal sChar As String) As String
        Select Case sChar
            Case "S"
                Return GlobalObjects.cSP_Auto
            Case "L"
                Return GlobalObjects.cSP_Latch
            Case Else
                Return GlobalObjects.cManual
        End Select
    End Function
    ''' <summary>
    ''' Reads Configlib.txt field by field: a skipped first line, then a label and value for
    ''' sampling rate, monitor filter, card filter and cold-junction unit, then a skipped line and
    ''' eight channel records. A missing file leaves the globals unchanged. Only an exception writes
    ''' library defaults and retries.
    ''' </summary>
    Public Sub LoadFromLibrary()
        Dim i As Integer
        Dim FileNumber As Integer
        Dim fs As String = "Configlib.txt"
        Dim STR As String
        Dim temp As String

        Do
            Try
                If System.IO.File.Exists(fs) = True Then
                    FileNumber = FreeFile()
                    FileOpen(FileNumber, fs, OpenMode.Input)
                    STR = LineInput(FileNumber)
                    Input(FileNumber, temp)
                    Input(FileNumber, MdlGraphEDG.m_SampleInterval_in_sec)
                    MdlGraphEDG.m_SampleInterval_in_ms = CInt(1000 * MdlGraphEDG.m_SampleInterval_in_sec)
                    Show_SamplingRate_in_StatusBar()
                    Input(FileNumber, temp)
                    Input(FileNumber, gsFilterLevel)
                    Input(FileNumber, temp)
                    Input(FileNumber, gsCardFilter)
                    Input(FileNumber, temp)
                    Input(FileNumber, strColdJuncTempCF)

                    STR = LineInput(FileNumber)
                    For i = 1 To MaxNumberOfChannels
                        Input(FileNumber, ChanName(i))
                        Input(FileNumber, TC_TypeStr(i))
                        Input(FileNumber, MinTemp(i))
                        Input(FileNumber, MaxTemp(i))
                        Input(FileNumber, gstrOutputMode(i))
                    Next
                    FileClose(FileNumber)
                End If
            Catch ex As System.Exception
                MessageBox.Show(Err.Description.ToString(), "Error during reading Config file: " & fs, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                FileClose(FileNumber)
                SaveLibraryDefault()
                Continue Do
            End Try
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Builds a file-name stamp of the form day_Mon_year_HH_MM_SS, for example 7_Mar_yyyy_09_04_05.
    ''' The day is not zero-padded but the time parts are. Slot 0 of Names is a placeholder because
    ''' Month runs from 1 to 12.
    ''' </summary>
    Public Function GetAutoDateTimeMame() As String
        Dim Temp As String
        Dim sReturn As String
        Dim Names() As String = New String(13) {"_", "Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec", "Jun"}

        Temp = System.DateTime.Now.ToLongDateString
        Dim d As Date = DateAndTime.Today
        sReturn = System.DateTime.Now.Day.ToString & "_" & Names(System.DateTime.Now.Month) & _
        "_" & System.DateTime.Now.Year.ToString

        Temp = System.DateTime.Now.Hour.ToString("00") & "_"
        Temp &= System.DateTime.Now.Minute.ToString("00") & "_"
        Temp &= System.DateTime.Now.Second.ToString("00")
        Temp = Temp.Replace(":", "_")
        Return (sReturn & "_" & Temp)
    End Function

    ''' <summary>
    ''' "M", and any character not listed, both map to mV.
    ''' </summary>
    Public Function GetTCTypeNameFromChar(ByVal TCChar As String) As String
        Select Case TCChar
            Case c_MM
                Return cmV
            Case "J"
                Return cTC_J
            Case "K"
                Return cTC_K
            Case "E"
                Return cTC_E
            Case "R"
                Return cTC_R
            Case "T"
                Return cTC_T
            Case "S"
                Return cTC_S
            Case Else
                Return cmV
        End Select
    End Function
    ''' <summary>
    ''' Fits integer tick settings to a channel range. The range is first scaled by NumberScale,
    ''' widened to a multiple of 25, and then rounded outward to large-tick multiples. For example,
    ''' 0 to 100 gives scale 1, a range of -25 to 100, small tick 5, large tick 25 and DangerValue
    ''' 101. The setpoint parameters do not enter the calculation.
    ''' </summary>
    Public Sub SetMeterScaleParam(ByRef Meter As NineRays.Win.Widgets.Meter, ByVal SP_onValue As Single, ByVal SP_offValue As Single, ByVal MinGraphValue As Single, ByVal MaxGraphValue As Single)
        '************* Just for Meter : 

        Meter.NumberScale = 100
        Dim DY1 As Single = MaxGraphValue - MinGraphValue
        ' Narrow spans are multiplied up so that integer ticks still resolve them. A span of 0.5
        ' or less uses 1000, a span up to 1 uses 10, and anything wider uses 1.
        If DY1 <= 0.5 Then
            Meter.NumberScale = 1000
        ElseIf DY1 <= 1 Then
            Meter.NumberScale = 10
        Else
            Meter.NumberScale = 1
        End If
        Dim Max As Integer = CInt(MaxGraphValue * Meter.NumberScale)
        Dim Min As Integer = CInt(MinGraphValue * Meter.NumberScale)
        Dim RestUpMax As Integer
        Dim RestLowMin As Integer
        Dim DY As Integer = Max - Min
        ' Max moves up by Rest and Min moves down by 25 - Rest. When Rest is 0, Min still drops by
        ' a full 25.
        Dim Rest As Integer = DY Mod 25

        If Rest <> 0 Then
            Max = Max + Rest
            Min = Min - (25 - Rest)
        Else
            Max = Max + Rest
            Min = Min - (25 - Rest)
        End If
        Meter.SmallTickFrequency = (Max - Min) / 25
        Meter.LargeTickFrequency = 5 * Meter.SmallTickFrequency
        Meter.NumberFrequency = Meter.LargeTickFrequency
        ' VB Mod takes the sign of the dividend, so a negative Min needs the second branch. For
        ' example, with range 0 to 0.4: scale 1000, Min -25, large tick 85, -25 Mod 85 = -25, so
        ' Min becomes -85 and Max rounds up from 400 to 425.
        RestLowMin = Min Mod Meter.LargeTickFrequency
        If RestLowMin >= 0 Then
            Min = Min - RestLowMin
        Else
            Min = Min - (Meter.LargeTickFrequency + RestLowMin)
        End If

        RestUpMax = Max Mod Meter.LargeTickFrequency
        If RestUpMax > 0 Then
            Max = Max + Meter.LargeTickFrequency - RestUpMax
        Else
            Max = Max - RestUpMax
        End If
        Meter.Maximum = Max
        Meter.Minimum = Min
        ' Set one step above the maximum, so no reading on the scale reaches the danger value.
        Meter.DangerValue = Max + 1
    End Sub
    ''' <summary>
    ''' Uses the same tick fitting as SetMeterScaleParam, with different scale bands. A span of 0.5
    ''' or less uses 1000. Spans above 0.5 and up to 10 fall through the empty branches and keep
    ''' 100. Spans up to 100 use 10, and wider spans use 1.
    ''' </summary>
    Public Sub SetMeterScaleParamOld(ByRef Meter As NineRays.Win.Widgets.Meter, ByVal SP_onValue As Single, ByVal SP_offValue As Single, ByVal MinGraphValue As Single, ByVal MaxGraphValue As Single)
        '************* Just for Meter : 


        Meter.NumberScale = 100
        Dim DY1 As Single = MaxGraphValue - MinGraphValue
        If DY1 <= 0.5 Then
            Meter.NumberScale = 1000
        ElseIf DY1 <= 6 Then
        ElseIf DY1 <= 10 Then
        ElseIf DY1 <= 100 Then
            Meter.NumberScale = 10
        Else
            Meter.NumberScale = 1
        End If
        Dim Max As Integer = CInt(MaxGraphValue * Meter.NumberScale)
        Dim Min As Integer = CInt(MinGraphValue * Meter.NumberScale)
        Dim RestUpMax As Integer
        Dim RestLowMin As Integer
        Dim DY As Integer = Max - Min
        Dim Rest As Integer = DY Mod 25

        If Rest <> 0 Then
            Max = Max + Rest
            Min = Min - (25 - Rest)
        Else
            Max = Max + Rest
            Min = Min - (25 - Rest)
        End If
        Meter.SmallTickFrequency = (Max - Min) / 25
        Meter.LargeTickFrequency = 5 * Meter.SmallTickFrequency
        Meter.NumberFrequency = Meter.LargeTickFrequency
        RestLowMin = Min Mod Meter.LargeTickFrequency
        If RestLowMin >= 0 Then
            Min = Min - RestLowMin
        Else
            Min = Min - (Meter.LargeTickFrequency + RestLowMin)
        End If

        RestUpMax = Max Mod Meter.LargeTickFrequency
        If RestUpMax > 0 Then
            Max = Max + Meter.LargeTickFrequency - RestUpMax
        Else
            Max = Max - RestUpMax
        End If
        Meter.Maximum = Max
        Meter.Minimum = Min
        Meter.DangerValue = Max + 1
    End Sub
    ''' <summary>
    ''' Searches down from Div2 for the largest divisor of Div1 and returns the quotient. For
    ''' example, (100, 30) finds 25 and returns 4. If Div2 is below 1 the loop never runs and the
    ''' result is 0.
    ''' </summary>
    Public Function GetMaxIntAfterDiv(ByVal Div1 As Integer, ByVal Div2 As Integer) As Integer
        Dim Rest As Integer
        Dim RetVal As Integer
        Dim i As Integer

        Rest = Div2
        For i = Div2 To 1 Step -1
            Rest = Div1 Mod i
            If Rest = 0 Then
                RetVal = CInt(Div1 / i)
                Exit For
            End If
        Next
        Return (RetVal)
    End Function

    ''' <summary>
    ''' Widens the setup limits around the current min and max. Equal values are padded by half the
    ''' magnitude of the max; for example, 40 and 40 become 20 and 60. Otherwise each side moves out
    ''' by the span; for example, 20 to 30 becomes 10 to 40. A max of exactly 0, or a negative span,
    ''' leaves both ByRef strings unchanged.
    ''' </summary>
    Public Sub GetGraphAutoLimits(ByRef MinTemp_from_Setup As String, ByRef MaxTemp_from_Setup As String, ByVal MinTemp_Cur As Single, ByVal MaxTemp_Cur As Single)
        Dim Diff1, Delta2 As Single

        Diff1 = MaxTemp_Cur - MinTemp_Cur
        Delta2 = Math.Abs((MaxTemp_Cur * 0.5))
        If MaxTemp_Cur = 0.0 Then
        ElseIf Diff1 < 0.0 Then
            Exit Sub
        ElseIf Diff1 = 0.0 Then
            MaxTemp_from_Setup = GetAutoFormat(MaxTemp_Cur + Delta2)
            MinTemp_from_Setup = GetAutoFormat(MinTemp_Cur - Delta2)
        Else
            MaxTemp_from_Setup = (MaxTemp_Cur + Diff1).ToString
            MinTemp_from_Setup = (MinTemp_Cur - Diff1).ToString
            Dim DidChabgeFlag As Boolean = False
            If Convert.ToSingle(MinTemp_from_Setup) > MinTemp_Cur Then
                MinTemp_from_Setup = Convert.ToString(MinTemp_Cur)
                DidChabgeFlag = True
            Else
                MinTemp_from_Setup = GetAutoFormat(MinTemp_Cur - Diff1)
            End If
            If Convert.ToSingle(MaxTemp_from_Setup) < MaxTemp_Cur Then
                MaxTemp_from_Setup = Convert.ToString(MaxTemp_Cur)
                DidChabgeFlag = True
            Else
                MaxTemp_from_Setup = GetAutoFormat(MaxTemp_Cur + Diff1)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Chooses decimals by the signed value itself, not by a span. Above 1000 there are no
    ''' decimals, above 100 one, and 1 or below four. Negative values therefore get four decimals;
    ''' for example, -50 formats as "-50.0000".
    ''' </summary>
    Public Function GetAutoFormat(ByVal DY As Single) As String
        Dim AutoFormat As String = "######.#"
        If DY > 1000 Then
            AutoFormat = "#####0"
        ElseIf DY > 100 Then
            AutoFormat = "###0.0"
        ElseIf DY > 10 Then
            AutoFormat = "##0.#0"
        ElseIf DY > 1 Then
            AutoFormat = "#0.##0"
        Else
            AutoFormat = "0.0000"
        End If
        Return (Format(DY, AutoFormat))
    End Function

    Public Sub MySleep(ByVal Ms As Integer)
        System.Threading.Thread.Sleep(Ms)
    End Sub
    ''' <summary>
    ''' Returns the text after the last backslash. For example, "C:\a\b.txt" gives "b.txt". A string
    ''' with no backslash, or with one only at position 0, is returned unchanged.
    ''' </summary>
    Public Function Get_ShortFileName(ByVal ShortFileName As String) As String
        Dim sWork As String
        Dim iLen As Integer
        sWork = ShortFileName
        iLen = sWork.LastIndexOf("\")
        If iLen > 0 Then
            Return sWork.Substring(iLen + 1)
        Else
            Return sWork
        End If
    End Function
    ''' <summary>
    ''' Records the primary screen size in Wscr and Hscr. At a width of 1024 the height is forced to
    ''' 768 regardless of the real height. Every case sets stekloTop to 0.26 and stekloLeft to 0.01.
    ''' </summary>
    Public Sub SetParam4ScreenResolusion()
        Dim iWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim iHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Select Case iWidth  '
            Case 800
                Hscr = 600
                Wscr = 800
                stekloTop = 0.26
                stekloLeft = 0.01
            Case 1024
                Wscr = 1024
                Hscr = 768
                stekloTop = 0.26
                stekloLeft = 0.01
            Case Else
                Wscr = iWidth
                Hscr = iHeight
                stekloTop = 0.26
                stekloLeft = 0.01
        End Select
    
    End Sub
    ''' <summary>
    ''' Chooses the reply byte count from the first character of the outgoing command. For example,
    ''' "Q01" plus CR expects 4 and "V" expects 12. An empty or unrecognised command is rewritten
    ''' ByRef to "&lt;" and gets 92, so the caller then sends "&lt;" in its place.
    ''' </summary>
    Public Function GetReturnStringLength(ByRef SentString As String) As Integer
        Dim Sentfirstchar As String
        ' Len returns 0 for Nothing as well as for an empty string, so both take this branch.
        If Len(SentString) = 0 Then
            SentString = cLS
            Return (cLSL)
        End If

        Sentfirstchar = SentString.Substring(0, 1)

        Select Case Sentfirstchar
            Case cLS
                Return (cLSL)

            Case "Q", "q"   'Digital, 4 bytes"
                Return (4)

            Case "m"   'Digital, 11 bytes"
                Return (11)


            Case "T", "n" 'Digital, 10 bytes
                Return (10)

            ' Eight 9-character fields, as sliced in SendLoSPvalueToSetupForm.
            Case "s", "S"  'FULL STRING SEND
                Return (cLenTstr)

            Case "V"  'Digital, 12 bytes
                Return (12)

            Case "M", "N", "$"    'Digital, 4 bytes"
                Return (4)

            Case c_SAA, c_SBB, c_SCC, c_SDD, c_SEE, c_SFF, c_SGG, c_SHH
                Return (4)

            Case c_Sa, c_Sb, c_Sc, c_Sd, c_Se, c_Sf, c_Sg, c_Sh
                Return (4)

            Case "A", "B", "C", "D", "E", "F", "G", "H"
                Return (4)

            Case "a", "b", "c", "d", "e", "f", "g", "h"
                Return (4)

            Case "X"
                Return (4)

            Case "O"
                Return (10)
            Case "U"
                Return (4)
            Case "r"
                Return (10)
            Case "z"
                Return (1)
            Case "Z"
                Return (4)
            Case "R"
                Return (4)
            Case Else
                SentString = cLS
                Return (cLSL)
        End Select
    End Function
    ''' <summary>
    ''' The result depends only on the global gsCardFilter: "0" gives Std and anything else gives
    ''' High.
    ''' </summary>
    Public Function GetCardFilter_Name(ByVal CardFilterCode As Integer) As String
        If gsCardFilter = "0" Then
            Return (cStd)
        Else
            Return (cHigh)
        End If
    End Function

    ''' <summary>
    ''' The graph timer never runs faster than once per second. For example, 500 ms gives 1000,
    ''' while 2500 ms stays 2500.
    ''' </summary>
    Public Function GetGraphTimerInterval(ByVal SamplingRate_in_ms As Integer) As Integer
        'Related to CMWindow.SamplingTimer.Interval (ms)
        If SamplingRate_in_ms <= 1000 Then
            Return (1000)
        Else
            Return (SamplingRate_in_ms)
        End If
    End Function

    ''' <summary>
    ''' Puts the pending command into PrevSentString and replaces it with the unlock command ending
    ''' in CR. It remembers which command should follow and sets the expected reply length to 4
    ''' bytes.
    ''' </summary>
    Public Sub DoUnlock(ByVal CommandAfterUncock As String)

        PrevSentString = curSentString 'Command to Save params on Card
        curSentString = "U3.1420" & Chr(13)
        curUnLockCommand = CommandAfterUncock
        iLenTstr = 4

    End Sub

    ''' <summary>
    ''' Works only in demo mode, and only for the right button. The channel comes from the form's
    ''' Tag, which must convert to an integer in the 1 to 8 range. A click on or right of HalfWidth
    ''' sets the increase direction.
    ''' </summary>
    Public Sub ActivateRightButton(ByVal sender As System.Windows.Forms.Control, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal UpDown As Boolean, ByVal MyForm As System.Windows.Forms.Form, ByVal HalfWidth As Single)
        Dim MyChann As Integer
        If Virtual_TCIC_Flag Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                MyChann = CInt(MyForm.Tag)
                RightMouseButton_Down(MyChann) = UpDown
                'This code belongs to the Left or Right part of temperature scale (Setup: RefMinTemp < Temperature < RefMaxTemp)
                If e.X < HalfWidth Then
                    VirtTemperaturePlus(MyChann) = False
                Else
                    VirtTemperaturePlus(MyChann) = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Changes the tooltip only when the pointer crosses the middle of the control. The ByRef flag
    ''' records which half the pointer was last on, so repeated moves within the same half do not
    ''' reset the tooltip. The global flag and the shared text are updated together with it.
    ''' </summary>
    Public Sub ActivateCurrentToolTip(ByVal sender As System.Windows.Forms.Control, ByVal e As System.Windows.Forms.MouseEventArgs, ByRef CurToolTipText_FlagUp As Boolean, ByVal MyForm As System.Windows.Forms.Form, ByRef toolTipX As ToolTip, ByVal sender_Width As Single)
        If Virtual_TCIC_Flag Then
            Dim myChann As Integer = CInt(MyForm.Tag)
            If e.X < sender_Width * 0.5 Then
                If CurToolTipText_FlagUp Then
                    CurToolTipText_FlagUp = False
                    gCurToolTipText_FlagUp = False
                    cPressRightMouseBotton = cPressRightMouseBottonDown & sTemperature_Or_Voltage

                    toolTipX.SetToolTip(sender, cPressRightMouseBotton)
                    toolTipX.ShowAlways = True

                End If
            Else
                If CurToolTipText_FlagUp = False Then
                    CurToolTipText_FlagUp = True
                    gCurToolTipText_FlagUp = True
                    cPressRightMouseBotton = cPressRightMouseBottonUp & sTemperature_Or_Voltage
                    toolTipX.SetToolTip(sender, cPressRightMouseBotton)
                    toolTipX.ShowAlways = True
                End If
            End If
        End If
    End Sub


    Public Sub Do_Stop()
    End Sub
    ''' <summary>
    ''' Below 0.1 s two decimals are shown, for example 50 ms as "0.05". Otherwise one decimal is
    ''' shown, for example 2000 ms as "2.0".
    ''' </summary>
    Public Sub Show_SamplingRate_in_StatusBar()
        Dim SamplingRate_in_sec As Single = 0.001 * MdlGraphEDG.m_SampleInterval_in_ms
        Dim sSamplingRate As String
        If SamplingRate_in_sec < 0.1 Then
            sSamplingRate = SamplingRate_in_sec.ToString("0.00")
        Else
            sSamplingRate = SamplingRate_in_sec.ToString("0.0")
        End If
        MDIGenForm.DefInstance.sbpSamplingRate.Text = _
            "  Sampling Rate: " & sSamplingRate & " sec."
    End Sub
    ''' <summary>
    ''' Writes the two check-box lines in the "label: 'Yes'/'No'" layout that LoadConfigTimeFile
    ''' reads. After a successful write it clears StartSP_parameters on the main form. The open is
    ''' outside the Try, so an open failure goes to the caller.
    ''' </summary>
    Public Sub SaveConfigTime()
        Dim FileNumber As Integer
        Dim fs As String = GlobalObjects.csConfigTime_txt
        Dim STR As String

        FileNumber = FreeFile()
        FileOpen(FileNumber, fs, OpenMode.Output)
        Try
            If MDIGenForm.DefInstance.chkShowDateTime4eR.CheckState = CheckState.Checked Then
                STR = csYES
            Else
                STR = csNO
            End If
            PrintLine(FileNumber, csShowDateTime4ER & ": " & STR)

            If MDIGenForm.DefInstance.chkShowTimeMS4eR.CheckState = CheckState.Checked Then
                STR = csYES
            Else
                STR = csNO
            End If
            PrintLine(FileNumber, csShowTimeMS4ER & ": " & STR)
            FileClose(FileNumber)
            MDIGenForm.DefInstance.StartSP_parameters = False
        Catch ex As Exception
            MessageBox.Show("--->" + ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' End stops the process at once, so ConfigTime.txt is saved before it. LoadConfigFile uses
    ''' this routine to exit when the config file cannot be accessed.
    ''' </summary>
    Public Sub Do_End_Application()
        SaveConfigTime()
        End
    End Sub
End Module

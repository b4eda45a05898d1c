Option Strict Off
Option Explicit On
Imports NineRays.Win.Widgets

Partial Public Class MDIGenForm
	Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    Private Shared m_vb6FormDefInstance As MDIGenForm
    Private Shared m_InitializingDefInstance As Boolean

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents swtOutBase2 As NineRays.Win.Widgets.Switch
    Friend WithEvents TimerLogoClock As System.Windows.Forms.Timer
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents AnalogClock1 As NineRays.Win.Widgets.AnalogClock
    Friend WithEvents btnOutBase As System.Windows.Forms.Button
    Friend WithEvents MenuSetpoints As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLoadLib As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSaveLib As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLibrary As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSetup As System.Windows.Forms.MenuItem
    Friend WithEvents GrOutputs As System.Windows.Forms.GroupBox
    Friend WithEvents MenuFiles As System.Windows.Forms.MenuItem
    Friend WithEvents MenuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuAllSettings As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCalibration As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ChkOutputBase As System.Windows.Forms.CheckBox
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents txtSelectedModem As System.Windows.Forms.TextBox
    Friend WithEvents btnCheckFPorts As System.Windows.Forms.Button
    Friend WithEvents btnCheckModems As System.Windows.Forms.Button
    Public WithEvents LbL_CJT_unit As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents LbL_CJT_Data As System.Windows.Forms.Label
    Friend WithEvents LColdJuncT As System.Windows.Forms.Label
    Friend WithEvents btnMaximizeAllChannelFm As System.Windows.Forms.Button
    Friend WithEvents btnMinimizeAllChannelFm As System.Windows.Forms.Button

    <STAThread()> Public Shared Sub Main()
        ' This form is the first constructed, so the constructor also stores it as DefInstance.
        Application.Run(New MDIGenForm())
    End Sub

    Public Shared Property DefInstance() As MDIGenForm
        Get
            ' Builds a new form when there is none yet or the stored one has been disposed, so
            ' callers always get a usable window. m_InitializingDefInstance is True only while
            ' that constructor runs.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New MDIGenForm()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As MDIGenForm)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        ' Only the first form constructed becomes the default instance. Later instances leave it
        ' unchanged unless DefInstance is assigned.
        If m_vb6FormDefInstance Is Nothing Then m_vb6FormDefInstance = Me
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. The finalizer path passes
        ' False and skips them.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' A Byte holds 0 to 255. With VB's default integer overflow checks, going past 255 raises
    ''' OverflowException.
    ''' </summary>
    Private Shared CurIndex As Byte

    Dim SampCompensation As Integer = 0
    Dim Time_MS_Prev As Integer
    Dim Time_MS_Curr As Integer
    Dim GTCP_Prev As Integer
    Dim GTCP_Curr As Integer
    Dim sBoardVersionName As String
    Dim sBoardVersion As String
    Dim StartDateTime As Integer
    Dim CurrDateTime As Integer
    Dim LogFileCounter As Integer
    'sTooltipfor_GrOutputs is a message that is displayed on 'Current Outputs' window 
    'if the type of a channel is other than 'Under manual control'.
    Dim sTooltipfor_GrOutputs As String = ""
    Dim OpenRS485Window_Flag As Boolean = False
    Dim CloseRS485Window_Flag As Boolean = False
    'When User clicks on the corresponding context menu to perform the 'frmRS485Addresses' window close 
    Dim frmRS485Addresses As FrmRS485AddressesWindow

#End Region
    Const ciCurDateTimeSize As Integer = 25
    Public Const cCR As String = Chr(13)            ' Carriage Return
    ''' <summary>
    ''' The bytes are LF then CR (10, 13), the reverse of c_CRLF and vbCrLf. Do not use one in place
    ''' of the other.
    ''' </summary>
    Public Const cLFCR As String = Chr(10) & Chr(13) 'cLCR is line feed carriage return
    ''' <summary>
    ''' Despite its name this is LF followed by CR, the same bytes as cLFCR.
    ''' </summary>
    Public Const cCRLF As String = Chr(10) & Chr(13)  '=cLFCR. Used for TCIC-MONITOR (11/11/05)
	''' <summary>
	''' CR followed by LF (13, 10), the same sequence as vbCrLf. m_Ret is initialised from this
	''' constant.
	''' </summary>
	Public Const c_CRLF As String = Chr(13) & Chr(10) ' This is correct sequence for monitors
    Dim TCIC_test_Flag As Boolean = False    'if 'True' - open 'TCiC_Test_Form'. 
    Dim ScrollText_Flag As Boolean = True    'if 'True' - no incoming text scrolling
    Const cIMSSwitch_dll As String = "IMSSwitch.dll"   'declaration for switches (dll lib)
    Dim Detected_Driver As String
    Dim m_IsTCICFound As Boolean = False      'True if unique TCIC has been fond on one of ports
    Dim m_TCICPort As Integer = 0             'COM port integer number of TCIC USB 

    Public Const cMaxNumberOfPorts As Integer = 255    'Assumed max number of real and virtual ports
    ''' <summary>
    ''' This starts at 255 and is public and writable, unlike the constant it copies.
    ''' </summary>
    Public RealMaxNumberOfPorts As Integer = cMaxNumberOfPorts
    Dim NumDevs As Integer
    ''' <summary>
    ''' The bound is inclusive, so this holds 256 strings, indexes 0 through 255.
    ''' </summary>
    Public Serial_Number(cMaxNumberOfPorts) As String
    Dim PortType As String = "COM"               ' Name under which the COM port appeears in 'Device Manager'. 
    Dim CommunicationStatus As Boolean = False   'If cTRUE communication via serial cable between monitor and tcic is established
    'iTCIC_ports array indicates the number of ports open to boards/devices via serial cable 
    'See cmd 'AutoConnectTCICBoard()' in ComWim.bas file 
    Public iTCIC_ports(255) As Int32
    'This flag is set if the board is disconnected from computer:
    Dim Card_Not_Connected As Boolean
    'The following variables are used only in 'MDIGenForm_Load()'
    Dim VirtStartTime(8) As Integer
    ''' <summary>
    ''' This starts at 25, copied from ciCurDateTimeSize, so changing that constant also changes
    ''' this starting interval.
    ''' </summary>
    Dim VirtTimerInterval As Integer = ciCurDateTimeSize
    'The following flag variables are used in "ShowProcessGrDetails()' proc. of ComWim.bas file
    Dim cGraph_Max_Limit_Exceeded_Flag As Boolean = False
    Dim cGraph_Min_Limit_Exceeded_Flag As Boolean = False
    'This flag variable is set to True only is TCIC MONITOR process has been detected in 'DetectTCIC_MONITOR()'
    Dim TCIC_MONITORdetected_FLAG As Boolean
    Dim cStartFile As String = "StartFile.txt" 'Used only in 'VirtualTimers_()'
    Dim cStopFile As String = "StopFile.txt"  'Used only in 'VirtualTimers_()'
    Dim cSavedFiles As String = "SavedFiles.txt" 'Used only in 'VirtualTimers_()'
    Dim cFreeTCICNumber As String = "FreeTCICNumber.txt" 'Used only in 'MDIGenForm_Load()'
    Public Counter As Long 'This counter value points to array of TCIC_ports(Counter) to find out which TCIC USB is currently sending its tags
    Public CounterGr As Long = 0 ' This counter value points to array of TCIC_ports(Counter) to switch group number through default 'GrNum=0' number
   'A counter variable 'OO_counter' is introduced to come into account for the difference between number of TCIC boards connected on
    '... the same software version at the time t and at the time (t-t1), when the 'Config File' of the current board has been originally created/updated
    Dim OO_counter As Int64 =0
    Dim PortNumber As String = " COM13"
	Dim SelectPortOK As String = ""            'Verifies if the COM port is selected OK without lagging.
    Dim FormWindowStateMinimized As Boolean = False

#Region "Constants, non-loaded variables, and procedures for Multiplexed TCICs"


    ''' <summary>
    ''' In VB the bound is inclusive, so New Boolean(8) {} has nine elements, indexes 0 through 8.
    ''' The same applies to the four arrays below.
    ''' </summary>
    Dim BeforeOutputClick() As Boolean = New Boolean(8) {}   'Flag reg. the OutBase2 clicking or not (if the button has been still pressed )
    Dim swtOutput_n_Checked() As Boolean = New Boolean(8) {} 'Flag reg. the OutBase2 changing the state via switching
    Dim TopGraph() As Integer = New Integer(8) {} 'Top position for graph channel
    Dim LeftGraph() As Integer = New Integer(8) {} 'Up position for graph channel
    Dim ToolTipSPstateOld() As String = New String(8) {} 'a memory cell to copy before changing its inscription


    Public StartSP_parameters As Boolean = False 'True when SP starts in 'SetupDialog' at second  or following starts.

    Public StartSave2File_Flag As Boolean = False
    ' "StartSave2FileInGroup" differs from "StartSave2NthFile" in that it applies to board under Group Mode. 
    '..."StartSave2FileInGroup" is "true" only one time when you start the very first time save all files from all TCIC boards into the file
    Public StartSave2FileInGroup_Flag As Boolean = False
    'The value of StopSave2FileInGroup flag is set "True" only when we want to start clicking near the board to save data in Next file
    Public StopSave2FileInGroup_Flag As Boolean = False
#End Region
#Region "Actions related to Cold Junction time inteval"
    Dim ColdJunctionStartTime As Integer
    Dim UpDateColdJunction As Boolean
    Dim UserLeftsApplifSetupInvalid_Flag As Boolean = True 'If 'True' it is necessary to reupdate
#End Region

#Region "Filter Reading Values Via Range Filtering. USED IN ComWim.bas!"
    Const FilterBufferSize As Integer = 40     'Length of the filter buffer for each channel
    ''' <summary>
    ''' This is a count of readings, not a buffer index, and it is much smaller than the 41-slot
    ''' filter buffer.
    ''' </summary>
    Const LastReadingNumber As Integer = 5     'number of readings used for averaging 
    ''' <summary>
    ''' 20 percent of a reading of 50.0 is 10.0.
    ''' </summary>
    Const ValuePercent As Single = 20          'Data channel acceptance range in %.
    Const RejectPercent As Single = 20         'Data channel rejection range in %.
    ''' <summary>
    ''' This is created by a field initialiser, before the designer components exist. It is not
    ''' added to components, so Dispose does not release it.
    ''' </summary>
    Public toolTip1 As ToolTip = New ToolTip()
    ''' <summary>
    ''' This holds 41 by 9 singles, buffer indexes 0 to 40 and channel indexes 0 to 8.
    ''' </summary>
    Dim FilterArrSng(FilterBufferSize, 8) As Single
    Dim FilterArrStr() As String
    ''' <summary>
    ''' This is sized by FilterBufferSize, giving 41 entries, not by the channel count.
    ''' </summary>
    Dim RejectMinIndex(FilterBufferSize) As Integer   'Number of continuous data reading to be rejected at below value.
    Dim RejectMaxIndex(FilterBufferSize) As Integer   'Number of continuous data reading to be rejected at above value.
#End Region

#Region "Declarations of 'MDIGenForm_Load' Global variables procedure ALREADY USED IN 'MODEM_ModuleComm.bas', 'ComWim.bas' and 'CreateMDIGenForm.bas' "

    ''' <summary>
    ''' This is created by a field initialiser, so it exists before InitializeComponent runs in the
    ''' constructor.
    ''' </summary>
    Dim m_CommPort As New COMport_DirectUSB ' a virtual COM  port (port No. > 65) for File Transfer

    Dim m_IsModemFound As Boolean = False      'True if the modem has been found on one of ports
    Dim m_ModemPort As Integer = 0             'COM port integer number of the modem (real)
    Dim m_ModemPortNumber As Integer = 0       ' COM port real integer (for port 'COM1', pms_ModemPortNumber=1 , 'COM2'-> '2', ...)
    Dim m_StartStopFlag As Boolean             ' A flag to indicate for power supply to start (when True) or stop 
    Dim mInputsType As String                  ' String containing ARRAY OF six variable DataTypes  coded by A... characters
    Dim LastPath As String
    Dim AutoFileName As String
    Dim TCiCFile_is_Open As Boolean            'Open file indicator poipteur' 
#End Region
  
  #Region "Variables used only in 'CreateMDIGen.Form_Load' procdure,  'GetMaxTemps', and 'SetupDialog.EditConfig_event'"
    Public btnOutput(8) As Label
    Public swtOutput(8) As IMSSwitch.IMSSwitch
    Dim mConfig As String        ' variable containing the name of conf file
    Dim mCJT As String           ' The difference between max and min limit values for drop down lists
    Dim mTCtypeStr As String     ' variable containing the details of TC type selected
    Dim iFnum As Integer         ' file reference index
    Dim FileName As String       ' Temporal File name
#End Region
#Region "Variables used only in 'ComWim' "
    Dim m_Ret As String = c_CRLF
    ''' <summary>
    ''' Chr(176) is the degree sign under the Windows ANSI code page, so the label reads "°C". Chr
    ''' depends on the current code page.
    ''' </summary>
    Dim C_unit As String = Chr(176) & "C"
    Dim F_unit As String = Chr(176) & "F"
    Dim OneTimesOnly As Boolean = False
    '***************VARIABLES TO SEND AND RECEIVE COMMANDS FROM SETUP PROGRAM*************************
    Public NewSP_SL_OutputModeString As String  'Variable for test how to change Output mode and overwrite state2
#End Region

#Region "Variables to treat battery indicators with 'NewSP_LSC-4116C_Config' procedure in ComWim.bas"
    Dim FilterBuffer8(8) As String
    Dim FilterPointer As Integer
    Dim BufferIsFull As Boolean
    ''' <summary>
    ''' Changing this constant resizes only chArr. The other per-channel arrays use a literal 8 and
    ''' keep their size.
    ''' </summary>
    Const MaxNumberOfChannels As Integer = 8  'Real number of channels if each TCIC board
    ''' <summary>
    ''' Both Max8 and Min8 are Single arrays of nine elements, because declarators in one Dim share
    ''' the trailing type.
    ''' </summary>
    Dim Max8(8), Min8(8) As Single
    Dim chArr(MaxNumberOfChannels) As Char
    Dim chArrLS(10) As Char
    ''' <summary>
    ''' The oldest-entry pointer starts at 1, not 0.
    ''' </summary>
    Private OldestPointer As Integer = 1
    Dim GlobalBufferIsFull As Boolean
    Dim LocalBufferIsFull As Boolean
    Dim znamen_Flag As Boolean    'Memory of the old value is necessary
    Dim znamen As Single          ' To pass a sign of difference from the old reading to the new arriving reading
#End Region

#Region "Variables used to in 'MODEM_ModuleComm.bas' to read/write serial numbers with 'Veiw4Win.exe'" 
    Dim OldestValue8(8) As Single        ' oldest of Locally averaged reading 
    Dim SumForAver8(8) As Single         ' current paramter to locally average a final reading
    ''' <summary>
    ''' CurValue8 and sumPrev8 are both nine-element Single arrays.
    ''' </summary>
    Dim CurValue8(8), sumPrev8(8) As Single        ' First part of the current/previous power variation for 1 second 

#End Region

   

    Dim PortListFileName As String = "LCIC_WIM_PortList.txt" 'It is to delete 7/23/06

#Region "Definition of the current program name  'SDMAN_PORTS_exe' "
    Dim SDMAN_PORTS_exe As String = "SDMAN-PORTS.exe"
#End Region

#Region "Decimal and digital group separators for TC applications"
    Public DecSym As String
    Public DigGrSym As String
#End Region

    Dim Ixmelix_Flag As Boolean = True
    Dim UserWantToCloseMDIf As Boolean = False

End Class

' Declares the constructor, disposal and per-form state of a Windows Forms window that makes
' itself an MDI child of whichever form is active when it is created. The state is mostly strings,
' flags and control references. Each per-index array is declared with upper bound 8, so it holds
' nine elements, indexed 0 through 8.
#Region "Imports"
Imports System.IO.Ports
Imports System.Math
Imports System.ComponentModel


#End Region

Partial Public Class FrmSetPoint
    Inherits System.Windows.Forms.Form
#Region "Component Designer generated code "
    ''' <summary>
    ''' InitializeComponent must run before any code touches the WithEvents controls. If no form is
    ''' active, ActiveForm is Nothing, so the form opens as a top-level window. If the active form
    ''' is not an MDI container, the MdiParent assignment throws.
    ''' </summary>
    Sub New()
        MyBase.New()
        'Required by the Windows Form Designer
        InitializeComponent()
        MdiParent = System.Windows.Forms.Form.ActiveForm
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose, not from the finalizer
        ' path. The base call runs in both cases.
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblChannelNameH As System.Windows.Forms.Label
    Friend WithEvents TxtLoTempBase As System.Windows.Forms.TextBox
    Friend WithEvents GBBitOutCntrlBase As System.Windows.Forms.GroupBox
    Friend WithEvents txtChannelNameBase As System.Windows.Forms.TextBox
    Friend WithEvents CBTypeTCBase As System.Windows.Forms.ComboBox
    Friend WithEvents LbLChannelNumberBase As System.Windows.Forms.Label
    Friend WithEvents cbxOutputModeBase As System.Windows.Forms.ComboBox
    Friend WithEvents LbLMaxTemp As System.Windows.Forms.Label
    Friend WithEvents GrCommonParam As System.Windows.Forms.GroupBox
    Friend WithEvents btnCalibration As System.Windows.Forms.Button
    Friend WithEvents LbLMessage As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LbLType As System.Windows.Forms.Label
    Friend WithEvents LbLTempUnit As System.Windows.Forms.Label
    Friend WithEvents LbLMinTemp As System.Windows.Forms.Label
    Friend WithEvents txtCalibration As System.Windows.Forms.TextBox
    Friend WithEvents btnChangeCalib As System.Windows.Forms.Button
    Friend WithEvents chkDefault As System.Windows.Forms.CheckBox
    Friend WithEvents LbLNewValue As System.Windows.Forms.Label
    Friend WithEvents GrSamplingRate As System.Windows.Forms.GroupBox
    Friend WithEvents LbLSetPoints As System.Windows.Forms.Label
    Friend WithEvents LbLChannelNumberH As System.Windows.Forms.Label
    Friend WithEvents LbLOutputMode As System.Windows.Forms.Label
    Friend WithEvents rdbSampRateMax As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSampRManual As System.Windows.Forms.RadioButton
    Friend WithEvents txtSamplingRate As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Holds the designer-created components that Dispose releases.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
#End Region

    Private gsCardFilterLib As String
    Private cbxOutputMode_KeyDown As Boolean
    Private backDegreeUnit As String
    Private backSamplingRate As String
    Private backSamplingRateRadioBtn As String
    Private backFilter As String
    Private backCardFilter As String
    Private UserHasClickedOnSaveConfig As Boolean
    Private backColibration As String
    ''' <summary>
    ''' In VB the (8) is an upper bound, not a count, so each of these arrays has nine slots, 0 to
    ''' 8.
    ''' </summary>
    Private backChannelName(8) As String
    Private backOutputMode(8) As String
    Private backInputType(8) As String
    Private backSP_on(8) As String
    Private backSP_off(8) As String
    Private backMinLim(8) As String
    Private backMaxLim(8) As String
    Private ChangingSettingsStart As Boolean = False
    ''' <summary>
    ''' As a field initializer, this runs after MyBase.New and before InitializeComponent, so the
    ''' port object exists before any control does.
    ''' </summary>
    Private m_CommPort As New COMport_DirectUSB()
    Public curSaveLibFile As String = ""
    Private m_IsModemFound As Boolean = False
    Private m_ModemPort As Integer = 3
    Private m_StartStopFlag As Boolean
    Public NoneAndManualMode_flag As Boolean = False
    Public GraphLimitsTest_Err_Flag As Boolean = False
    Private GraphLimitsTest_Err_Flag2 As Boolean = False
    Private OldCalibration As String
    Private oldText As String
    Private FlashFlag As Boolean
    Private FlashCounter As Long
    Private PrevSender As Object
    Private oldSamplingRate As String
    Public LoadFromLib_Flag As Boolean
    Public Save2Lib_Flag As Boolean
    Private StartAddress_Flag As Boolean = False
    Private AllSettingsFromLibraryChanged As Boolean = False
    Public SetupFormAlreadyLoaded As Boolean = False
    ''' <summary>
    ''' Holds the carriage-return and line-feed pair.
    ''' </summary>
    Private m_Ret As String = vbCrLf
    ''' <summary>
    ''' Array elements start as Nothing and stay so until code assigns a control to each slot.
    ''' </summary>
    Private LbLChannelNumber(8) As System.Windows.Forms.Label
    ''' <summary>
    ''' Under common Western ANSI code pages, Chr(176) yields the degree sign, so these read as °C
    ''' and °F.
    ''' </summary>
    Private C_unit As String = Chr(176) & "C"
    Private F_unit As String = Chr(176) & "F"
    Private ErrMmsgStep As Integer = 10
    ''' <summary>
    ''' These public control arrays use the same 0 to 8 range as the string arrays above, so one
    ''' index addresses matching entries across all of them.
    ''' </summary>
    Public txtChannelName(8) As System.Windows.Forms.TextBox
    Public TxtLoTemp(8) As System.Windows.Forms.TextBox
    Public TxtHiTemp(8) As System.Windows.Forms.TextBox
    Public txtSP_OnMax(8) As System.Windows.Forms.TextBox
    Public txtSP_OffMin(8) As System.Windows.Forms.TextBox
    Public cbxOutputMode(8) As System.Windows.Forms.ComboBox
    Public cbxOutputModeCh(8) As System.Windows.Forms.ComboBox
    Public CBTypeTC(8) As System.Windows.Forms.ComboBox
    Public GBBitOutCntrl(8) As System.Windows.Forms.GroupBox
    Private TimerMode As String = ""
    Private Const cErrMessTimerMode As String = "ErrMsg"
    Private mErrMessage As String = ""
    ''' <summary>
    ''' Both tooltips are created with the form but are not added to components, so the Dispose
    ''' override does not release them.
    ''' </summary>
    Private toolTip1 As New System.Windows.Forms.ToolTip()
    Private toolTipRdbSRManual As New System.Windows.Forms.ToolTip()
    Private strToolTikMin(8) As String
    Private strToolTikMax(8) As String
    Private intTempLimitsTest(8) As Integer
    ''' <summary>
    ''' Public defaults that other code may replace before the colors are applied.
    ''' </summary>
    Public CardColor As System.Drawing.Color = System.Drawing.Color.MistyRose
    Public MonitorColor As System.Drawing.Color = System.Drawing.Color.Aqua
    Private curCardAddress As String
    Private Invalid_ExitCardAddress_Flag As Boolean = False
End Class

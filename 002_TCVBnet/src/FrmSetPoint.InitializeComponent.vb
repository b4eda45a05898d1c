Imports System.Drawing.Printing

Imports System.Math
Partial Public Class FrmSetPoint
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmSetPoint))
        Me.btnReset = New System.Windows.Forms.Button
        Me.GBBitOutCntrlBase = New System.Windows.Forms.GroupBox
        Me.TxtHiTempBase = New System.Windows.Forms.TextBox
        Me.txtSP_OffMinBase = New System.Windows.Forms.TextBox
        Me.txtSP_OnMaxBase = New System.Windows.Forms.TextBox
        Me.cbxOutputModeBase = New System.Windows.Forms.ComboBox
        Me.txtChannelNameBase = New System.Windows.Forms.TextBox
        Me.CBTypeTCBase = New System.Windows.Forms.ComboBox
        Me.LbLChannelNumberBase = New System.Windows.Forms.Label
        Me.TxtLoTempBase = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LbLMinTemp = New System.Windows.Forms.Label
        Me.LbLMaxTemp = New System.Windows.Forms.Label
        Me.LbLInputLimits = New System.Windows.Forms.Label
        Me.LbLSetPoints = New System.Windows.Forms.Label
        Me.LbLOutputMode = New System.Windows.Forms.Label
        Me.LbLType = New System.Windows.Forms.Label
        Me.LbLSP_OffH = New System.Windows.Forms.Label
        Me.lblSP_OnH = New System.Windows.Forms.Label
        Me.lblChannelNameH = New System.Windows.Forms.Label
        Me.LbLChannelNumberH = New System.Windows.Forms.Label
        Me.btnCalibration = New System.Windows.Forms.Button
        Me.LbLMessage = New System.Windows.Forms.Label
        Me.txtCalibration = New System.Windows.Forms.TextBox
        Me.chkDefault = New System.Windows.Forms.CheckBox
        Me.LbLNewValue = New System.Windows.Forms.Label
        Me.btnChangeCalib = New System.Windows.Forms.Button
        Me.GrCommonParam = New System.Windows.Forms.GroupBox
        Me.GrFilters = New System.Windows.Forms.GroupBox
        Me.LbLCardFilter = New System.Windows.Forms.Label
        Me.LbLTCICMonitor = New System.Windows.Forms.Label
        Me.cbxCardFilter = New System.Windows.Forms.ComboBox
        Me.cbxFilter = New System.Windows.Forms.ComboBox
        Me.cbCJTCF = New System.Windows.Forms.ComboBox
        Me.GrSamplingRate = New System.Windows.Forms.GroupBox
        Me.txtSamplingRate = New System.Windows.Forms.TextBox
        Me.rdbSampRManual = New System.Windows.Forms.RadioButton
        Me.rdbSampRate0_5sec = New System.Windows.Forms.RadioButton
        Me.rdbSampRateMax = New System.Windows.Forms.RadioButton
        Me.LbLTempUnit = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LbLErrMessage = New System.Windows.Forms.Label
        Me.btnSaveConfig = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.GrLibrary = New System.Windows.Forms.GroupBox
        Me.btnSave2Library = New System.Windows.Forms.Button
        Me.btnLoadFromLibrary = New System.Windows.Forms.Button
        Me.GrAddress = New System.Windows.Forms.GroupBox
        Me.btnOKnewAddress = New System.Windows.Forms.Button
        Me.chkChangeAddress = New System.Windows.Forms.CheckBox
        Me.cbxAddresColl = New System.Windows.Forms.ComboBox
        Me.LblCurCARD_Address = New System.Windows.Forms.Label
        Me.lblRefVolt = New System.Windows.Forms.Label
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GrCalibration = New System.Windows.Forms.GroupBox
        Me.lbLCalibration = New System.Windows.Forms.Label
        Me.GrLegend = New System.Windows.Forms.GroupBox
        Me.LbLCardSettings = New System.Windows.Forms.Label
        Me.LbLTCICMonitorSettingstxt = New System.Windows.Forms.Label
        Me.LlblLbLCardSettingstxt = New System.Windows.Forms.Label
        Me.LbLTCICMonitorSettings = New System.Windows.Forms.Label
        Me.btnDeLLibFile = New System.Windows.Forms.Button
        Me.GBBitOutCntrlBase.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GrCommonParam.SuspendLayout()
        Me.GrFilters.SuspendLayout()
        Me.GrSamplingRate.SuspendLayout()
        Me.GrLibrary.SuspendLayout()
        Me.GrAddress.SuspendLayout()
        Me.GrCalibration.SuspendLayout()
        Me.GrLegend.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(592, 259)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(73, 66)
        Me.btnReset.TabIndex = 24
        Me.btnReset.Text = "&Reset to Factory Default Values"
        Me.btnReset.Visible = False
        '
        'GBBitOutCntrlBase
        '
        Me.GBBitOutCntrlBase.Controls.Add(Me.TxtHiTempBase)
        Me.GBBitOutCntrlBase.Controls.Add(Me.txtSP_OffMinBase)
        Me.GBBitOutCntrlBase.Controls.Add(Me.txtSP_OnMaxBase)
        Me.GBBitOutCntrlBase.Controls.Add(Me.cbxOutputModeBase)
        Me.GBBitOutCntrlBase.Controls.Add(Me.txtChannelNameBase)
        Me.GBBitOutCntrlBase.Controls.Add(Me.CBTypeTCBase)
        Me.GBBitOutCntrlBase.Controls.Add(Me.LbLChannelNumberBase)
        Me.GBBitOutCntrlBase.Controls.Add(Me.TxtLoTempBase)
        Me.GBBitOutCntrlBase.Location = New System.Drawing.Point(15, 123)
        Me.GBBitOutCntrlBase.Name = "GBBitOutCntrlBase"
        Me.GBBitOutCntrlBase.Size = New System.Drawing.Size(568, 32)
        Me.GBBitOutCntrlBase.TabIndex = 25
        Me.GBBitOutCntrlBase.TabStop = False
        '
        'TxtHiTempBase
        '
        Me.TxtHiTempBase.Location = New System.Drawing.Point(490, 8)
        Me.TxtHiTempBase.Name = "TxtHiTempBase"
        Me.TxtHiTempBase.Size = New System.Drawing.Size(68, 20)
        Me.TxtHiTempBase.TabIndex = 17
        Me.TxtHiTempBase.Text = "100"
        '
        'txtSP_OffMinBase
        '
        Me.txtSP_OffMinBase.Location = New System.Drawing.Point(348, 8)
        Me.txtSP_OffMinBase.Name = "txtSP_OffMinBase"
        Me.txtSP_OffMinBase.Size = New System.Drawing.Size(62, 20)
        Me.txtSP_OffMinBase.TabIndex = 16
        Me.txtSP_OffMinBase.Text = "100"
        '
        'txtSP_OnMaxBase
        '
        Me.txtSP_OnMaxBase.Location = New System.Drawing.Point(280, 8)
        Me.txtSP_OnMaxBase.Name = "txtSP_OnMaxBase"
        Me.txtSP_OnMaxBase.Size = New System.Drawing.Size(62, 20)
        Me.txtSP_OnMaxBase.TabIndex = 15
        Me.txtSP_OnMaxBase.Text = "100"
        '
        'cbxOutputModeBase
        '
        Me.cbxOutputModeBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxOutputModeBase.Items.AddRange(New Object() {"SP-Auto", "SP-Lach", "Manual"})
        Me.cbxOutputModeBase.Location = New System.Drawing.Point(204, 8)
        Me.cbxOutputModeBase.Name = "cbxOutputModeBase"
        Me.cbxOutputModeBase.Size = New System.Drawing.Size(68, 21)
        Me.cbxOutputModeBase.TabIndex = 14
        '
        'txtChannelNameBase
        '
        Me.txtChannelNameBase.Enabled = False
        Me.txtChannelNameBase.Location = New System.Drawing.Point(28, 8)
        Me.txtChannelNameBase.Name = "txtChannelNameBase"
        Me.txtChannelNameBase.Size = New System.Drawing.Size(112, 20)
        Me.txtChannelNameBase.TabIndex = 11
        Me.txtChannelNameBase.Text = "ChannelName"
        '
        'CBTypeTCBase
        '
        Me.CBTypeTCBase.Items.AddRange(New Object() {"None", "E", "J", "K", "R", "S", "T", "mV"})
        Me.CBTypeTCBase.Location = New System.Drawing.Point(144, 8)
        Me.CBTypeTCBase.Name = "CBTypeTCBase"
        Me.CBTypeTCBase.Size = New System.Drawing.Size(56, 21)
        Me.CBTypeTCBase.TabIndex = 12
        '
        'LbLChannelNumberBase
        '
        Me.LbLChannelNumberBase.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(128, Byte), CType(128, Byte))
        Me.LbLChannelNumberBase.Location = New System.Drawing.Point(8, 8)
        Me.LbLChannelNumberBase.Name = "LbLChannelNumberBase"
        Me.LbLChannelNumberBase.Size = New System.Drawing.Size(12, 21)
        Me.LbLChannelNumberBase.TabIndex = 10
        Me.LbLChannelNumberBase.Text = "0"
        Me.LbLChannelNumberBase.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtLoTempBase
        '
        Me.TxtLoTempBase.BackColor = System.Drawing.Color.Moccasin
        Me.TxtLoTempBase.Enabled = False
        Me.TxtLoTempBase.Location = New System.Drawing.Point(416, 8)
        Me.TxtLoTempBase.Name = "TxtLoTempBase"
        Me.TxtLoTempBase.Size = New System.Drawing.Size(64, 20)
        Me.TxtLoTempBase.TabIndex = 7
        Me.TxtLoTempBase.Text = "10"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LbLMinTemp)
        Me.GroupBox1.Controls.Add(Me.LbLMaxTemp)
        Me.GroupBox1.Controls.Add(Me.LbLInputLimits)
        Me.GroupBox1.Controls.Add(Me.LbLSetPoints)
        Me.GroupBox1.Controls.Add(Me.LbLOutputMode)
        Me.GroupBox1.Controls.Add(Me.LbLType)
        Me.GroupBox1.Controls.Add(Me.LbLSP_OffH)
        Me.GroupBox1.Controls.Add(Me.lblSP_OnH)
        Me.GroupBox1.Controls.Add(Me.lblChannelNameH)
        Me.GroupBox1.Controls.Add(Me.LbLChannelNumberH)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 60)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(567, 50)
        Me.GroupBox1.TabIndex = 27
        Me.GroupBox1.TabStop = False
        '
        'LbLMinTemp
        '
        Me.LbLMinTemp.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.LbLMinTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLMinTemp.Location = New System.Drawing.Point(417, 28)
        Me.LbLMinTemp.Name = "LbLMinTemp"
        Me.LbLMinTemp.Size = New System.Drawing.Size(71, 15)
        Me.LbLMinTemp.TabIndex = 36
        Me.LbLMinTemp.Text = "Min."
        Me.LbLMinTemp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLMaxTemp
        '
        Me.LbLMaxTemp.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.LbLMaxTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLMaxTemp.Location = New System.Drawing.Point(488, 28)
        Me.LbLMaxTemp.Name = "LbLMaxTemp"
        Me.LbLMaxTemp.Size = New System.Drawing.Size(68, 15)
        Me.LbLMaxTemp.TabIndex = 35
        Me.LbLMaxTemp.Text = "Max."
        Me.LbLMaxTemp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLInputLimits
        '
        Me.LbLInputLimits.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.LbLInputLimits.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLInputLimits.Location = New System.Drawing.Point(416, 8)
        Me.LbLInputLimits.Name = "LbLInputLimits"
        Me.LbLInputLimits.Size = New System.Drawing.Size(140, 20)
        Me.LbLInputLimits.TabIndex = 34
        Me.LbLInputLimits.Text = "Input Limits"
        Me.LbLInputLimits.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLSetPoints
        '
        Me.LbLSetPoints.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.LbLSetPoints.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLSetPoints.Location = New System.Drawing.Point(272, 8)
        Me.LbLSetPoints.Name = "LbLSetPoints"
        Me.LbLSetPoints.Size = New System.Drawing.Size(148, 19)
        Me.LbLSetPoints.TabIndex = 33
        Me.LbLSetPoints.Text = "Set Points Switch"
        Me.LbLSetPoints.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLOutputMode
        '
        Me.LbLOutputMode.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.LbLOutputMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLOutputMode.Location = New System.Drawing.Point(204, 8)
        Me.LbLOutputMode.Name = "LbLOutputMode"
        Me.LbLOutputMode.Size = New System.Drawing.Size(68, 35)
        Me.LbLOutputMode.TabIndex = 32
        Me.LbLOutputMode.Text = "Output Mode"
        Me.LbLOutputMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLType
        '
        Me.LbLType.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.LbLType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLType.Location = New System.Drawing.Point(144, 9)
        Me.LbLType.Name = "LbLType"
        Me.LbLType.Size = New System.Drawing.Size(60, 35)
        Me.LbLType.TabIndex = 31
        Me.LbLType.Text = "Input Type"
        Me.LbLType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLSP_OffH
        '
        Me.LbLSP_OffH.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.LbLSP_OffH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLSP_OffH.Location = New System.Drawing.Point(344, 27)
        Me.LbLSP_OffH.Name = "LbLSP_OffH"
        Me.LbLSP_OffH.Size = New System.Drawing.Size(76, 15)
        Me.LbLSP_OffH.TabIndex = 30
        Me.LbLSP_OffH.Text = "Off"
        Me.LbLSP_OffH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSP_OnH
        '
        Me.lblSP_OnH.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.lblSP_OnH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblSP_OnH.Location = New System.Drawing.Point(272, 28)
        Me.lblSP_OnH.Name = "lblSP_OnH"
        Me.lblSP_OnH.Size = New System.Drawing.Size(72, 15)
        Me.lblSP_OnH.TabIndex = 29
        Me.lblSP_OnH.Text = "On"
        Me.lblSP_OnH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblChannelNameH
        '
        Me.lblChannelNameH.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.lblChannelNameH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblChannelNameH.Location = New System.Drawing.Point(26, 9)
        Me.lblChannelNameH.Name = "lblChannelNameH"
        Me.lblChannelNameH.Size = New System.Drawing.Size(118, 35)
        Me.lblChannelNameH.TabIndex = 28
        Me.lblChannelNameH.Text = "Channel Name"
        Me.lblChannelNameH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLChannelNumberH
        '
        Me.LbLChannelNumberH.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.LbLChannelNumberH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLChannelNumberH.Location = New System.Drawing.Point(2, 9)
        Me.LbLChannelNumberH.Name = "LbLChannelNumberH"
        Me.LbLChannelNumberH.Size = New System.Drawing.Size(24, 35)
        Me.LbLChannelNumberH.TabIndex = 27
        Me.LbLChannelNumberH.Text = " #"
        Me.LbLChannelNumberH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCalibration
        '
        Me.btnCalibration.Location = New System.Drawing.Point(593, 215)
        Me.btnCalibration.Name = "btnCalibration"
        Me.btnCalibration.Size = New System.Drawing.Size(73, 45)
        Me.btnCalibration.TabIndex = 30
        Me.btnCalibration.Text = "&Calibration and Defaults"
        Me.btnCalibration.Visible = False
        '
        'LbLMessage
        '
        Me.LbLMessage.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.LbLMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLMessage.Location = New System.Drawing.Point(20, 158)
        Me.LbLMessage.Name = "LbLMessage"
        Me.LbLMessage.Size = New System.Drawing.Size(558, 47)
        Me.LbLMessage.TabIndex = 34
        Me.LbLMessage.Text = "Message reference voltage between GND && common"
        Me.LbLMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLMessage.Visible = False
        '
        'txtCalibration
        '
        Me.txtCalibration.Enabled = False
        Me.txtCalibration.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtCalibration.Location = New System.Drawing.Point(416, 209)
        Me.txtCalibration.Name = "txtCalibration"
        Me.txtCalibration.Size = New System.Drawing.Size(72, 20)
        Me.txtCalibration.TabIndex = 35
        Me.txtCalibration.Text = "1.2500"
        Me.txtCalibration.Visible = False
        '
        'chkDefault
        '
        Me.chkDefault.Location = New System.Drawing.Point(416, 288)
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Size = New System.Drawing.Size(84, 32)
        Me.chkDefault.TabIndex = 36
        Me.chkDefault.Text = "Default Calibration"
        Me.chkDefault.Visible = False
        '
        'LbLNewValue
        '
        Me.LbLNewValue.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.LbLNewValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLNewValue.Location = New System.Drawing.Point(20, 210)
        Me.LbLNewValue.Name = "LbLNewValue"
        Me.LbLNewValue.Size = New System.Drawing.Size(385, 21)
        Me.LbLNewValue.TabIndex = 37
        Me.LbLNewValue.Text = "Enter new value in the range 1.23750 to 1.26250"
        Me.LbLNewValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLNewValue.Visible = False
        '
        'btnChangeCalib
        '
        Me.btnChangeCalib.Location = New System.Drawing.Point(416, 233)
        Me.btnChangeCalib.Name = "btnChangeCalib"
        Me.btnChangeCalib.Size = New System.Drawing.Size(72, 43)
        Me.btnChangeCalib.TabIndex = 38
        Me.btnChangeCalib.Text = "Change Calibration"
        Me.btnChangeCalib.Visible = False
        '
        'GrCommonParam
        '
        Me.GrCommonParam.Controls.Add(Me.GrFilters)
        Me.GrCommonParam.Controls.Add(Me.cbCJTCF)
        Me.GrCommonParam.Controls.Add(Me.GrSamplingRate)
        Me.GrCommonParam.Controls.Add(Me.LbLTempUnit)
        Me.GrCommonParam.Location = New System.Drawing.Point(16, 4)
        Me.GrCommonParam.Name = "GrCommonParam"
        Me.GrCommonParam.Size = New System.Drawing.Size(566, 57)
        Me.GrCommonParam.TabIndex = 39
        Me.GrCommonParam.TabStop = False
        Me.GrCommonParam.Text = "Common parameters"
        '
        'GrFilters
        '
        Me.GrFilters.Controls.Add(Me.LbLCardFilter)
        Me.GrFilters.Controls.Add(Me.LbLTCICMonitor)
        Me.GrFilters.Controls.Add(Me.cbxCardFilter)
        Me.GrFilters.Controls.Add(Me.cbxFilter)
        Me.GrFilters.Location = New System.Drawing.Point(128, 8)
        Me.GrFilters.Name = "GrFilters"
        Me.GrFilters.Size = New System.Drawing.Size(214, 44)
        Me.GrFilters.TabIndex = 34
        Me.GrFilters.TabStop = False
        Me.GrFilters.Text = "Filters:"
        '
        'LbLCardFilter
        '
        Me.LbLCardFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLCardFilter.Location = New System.Drawing.Point(8, 16)
        Me.LbLCardFilter.Name = "LbLCardFilter"
        Me.LbLCardFilter.Size = New System.Drawing.Size(38, 18)
        Me.LbLCardFilter.TabIndex = 35
        Me.LbLCardFilter.Text = "Card:"
        Me.LbLCardFilter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLTCICMonitor
        '
        Me.LbLTCICMonitor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLTCICMonitor.Location = New System.Drawing.Point(112, 8)
        Me.LbLTCICMonitor.Name = "LbLTCICMonitor"
        Me.LbLTCICMonitor.Size = New System.Drawing.Size(52, 28)
        Me.LbLTCICMonitor.TabIndex = 34
        Me.LbLTCICMonitor.Text = "TCIC-Monitor:"
        Me.LbLTCICMonitor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxCardFilter
        '
        Me.cbxCardFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cbxCardFilter.Items.AddRange(New Object() {"Std", "High"})
        Me.cbxCardFilter.Location = New System.Drawing.Point(48, 16)
        Me.cbxCardFilter.Name = "cbxCardFilter"
        Me.cbxCardFilter.Size = New System.Drawing.Size(49, 21)
        Me.cbxCardFilter.TabIndex = 33
        '
        'cbxFilter
        '
        Me.cbxFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cbxFilter.Items.AddRange(New Object() {"Off", "2", "4", "8", "16", "32", "64", "128", "256"})
        Me.cbxFilter.Location = New System.Drawing.Point(164, 16)
        Me.cbxFilter.MaxDropDownItems = 12
        Me.cbxFilter.Name = "cbxFilter"
        Me.cbxFilter.Size = New System.Drawing.Size(44, 21)
        Me.cbxFilter.TabIndex = 32
        '
        'cbCJTCF
        '
        Me.cbCJTCF.Items.AddRange(New Object() {"C", "F"})
        Me.cbCJTCF.Location = New System.Drawing.Point(84, 28)
        Me.cbCJTCF.Name = "cbCJTCF"
        Me.cbCJTCF.Size = New System.Drawing.Size(36, 21)
        Me.cbCJTCF.TabIndex = 33
        '
        'GrSamplingRate
        '
        Me.GrSamplingRate.Controls.Add(Me.txtSamplingRate)
        Me.GrSamplingRate.Controls.Add(Me.rdbSampRManual)
        Me.GrSamplingRate.Controls.Add(Me.rdbSampRate0_5sec)
        Me.GrSamplingRate.Controls.Add(Me.rdbSampRateMax)
        Me.GrSamplingRate.Location = New System.Drawing.Point(348, 8)
        Me.GrSamplingRate.Name = "GrSamplingRate"
        Me.GrSamplingRate.Size = New System.Drawing.Size(212, 44)
        Me.GrSamplingRate.TabIndex = 29
        Me.GrSamplingRate.TabStop = False
        Me.GrSamplingRate.Text = "Sampling Rate"
        '
        'txtSamplingRate
        '
        Me.txtSamplingRate.Enabled = False
        Me.txtSamplingRate.Location = New System.Drawing.Point(152, 16)
        Me.txtSamplingRate.Name = "txtSamplingRate"
        Me.txtSamplingRate.Size = New System.Drawing.Size(28, 20)
        Me.txtSamplingRate.TabIndex = 3
        Me.txtSamplingRate.Text = "10"
        '
        'rdbSampRManual
        '
        Me.rdbSampRManual.Location = New System.Drawing.Point(136, 16)
        Me.rdbSampRManual.Name = "rdbSampRManual"
        Me.rdbSampRManual.Size = New System.Drawing.Size(72, 20)
        Me.rdbSampRManual.TabIndex = 2
        Me.rdbSampRManual.Text = "         sec. "
        '
        'rdbSampRate0_5sec
        '
        Me.rdbSampRate0_5sec.Checked = True
        Me.rdbSampRate0_5sec.Location = New System.Drawing.Point(68, 16)
        Me.rdbSampRate0_5sec.Name = "rdbSampRate0_5sec"
        Me.rdbSampRate0_5sec.Size = New System.Drawing.Size(63, 20)
        Me.rdbSampRate0_5sec.TabIndex = 1
        Me.rdbSampRate0_5sec.TabStop = True
        Me.rdbSampRate0_5sec.Text = "0.5 sec."
        '
        'rdbSampRateMax
        '
        Me.rdbSampRateMax.Location = New System.Drawing.Point(14, 16)
        Me.rdbSampRateMax.Name = "rdbSampRateMax"
        Me.rdbSampRateMax.Size = New System.Drawing.Size(46, 20)
        Me.rdbSampRateMax.TabIndex = 0
        Me.rdbSampRateMax.Text = "Max"
        '
        'LbLTempUnit
        '
        Me.LbLTempUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLTempUnit.Location = New System.Drawing.Point(8, 20)
        Me.LbLTempUnit.Name = "LbLTempUnit"
        Me.LbLTempUnit.Size = New System.Drawing.Size(80, 28)
        Me.LbLTempUnit.TabIndex = 24
        Me.LbLTempUnit.Text = "Temperature  Unit:"
        Me.LbLTempUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLErrMessage
        '
        Me.LbLErrMessage.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(192, Byte))
        Me.LbLErrMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLErrMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLErrMessage.ForeColor = System.Drawing.SystemColors.Highlight
        Me.LbLErrMessage.Location = New System.Drawing.Point(592, 4)
        Me.LbLErrMessage.Name = "LbLErrMessage"
        Me.LbLErrMessage.Size = New System.Drawing.Size(76, 57)
        Me.LbLErrMessage.TabIndex = 40
        Me.LbLErrMessage.Text = "Err Message"
        Me.LbLErrMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLErrMessage.Visible = False
        '
        'btnSaveConfig
        '
        Me.btnSaveConfig.Location = New System.Drawing.Point(591, 62)
        Me.btnSaveConfig.Name = "btnSaveConfig"
        Me.btnSaveConfig.Size = New System.Drawing.Size(73, 48)
        Me.btnSaveConfig.TabIndex = 41
        Me.btnSaveConfig.Text = "Save && &Exit"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "All files|*.*|TCIC Library files|TCIC_Lib*.txt"
        Me.OpenFileDialog1.InitialDirectory = "TCIC_Lib"
        '
        'GrLibrary
        '
        Me.GrLibrary.Controls.Add(Me.btnSave2Library)
        Me.GrLibrary.Controls.Add(Me.btnLoadFromLibrary)
        Me.GrLibrary.Location = New System.Drawing.Point(592, 331)
        Me.GrLibrary.Name = "GrLibrary"
        Me.GrLibrary.Size = New System.Drawing.Size(77, 117)
        Me.GrLibrary.TabIndex = 44
        Me.GrLibrary.TabStop = False
        Me.GrLibrary.Text = "Library"
        '
        'btnSave2Library
        '
        Me.btnSave2Library.Location = New System.Drawing.Point(12, 48)
        Me.btnSave2Library.Name = "btnSave2Library"
        Me.btnSave2Library.Size = New System.Drawing.Size(52, 28)
        Me.btnSave2Library.TabIndex = 44
        Me.btnSave2Library.Text = "Save"
        '
        'btnLoadFromLibrary
        '
        Me.btnLoadFromLibrary.Location = New System.Drawing.Point(12, 20)
        Me.btnLoadFromLibrary.Name = "btnLoadFromLibrary"
        Me.btnLoadFromLibrary.Size = New System.Drawing.Size(52, 28)
        Me.btnLoadFromLibrary.TabIndex = 43
        Me.btnLoadFromLibrary.Text = "Load "
        '
        'GrAddress
        '
        Me.GrAddress.Controls.Add(Me.btnOKnewAddress)
        Me.GrAddress.Controls.Add(Me.chkChangeAddress)
        Me.GrAddress.Controls.Add(Me.cbxAddresColl)
        Me.GrAddress.Controls.Add(Me.LblCurCARD_Address)
        Me.GrAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GrAddress.Location = New System.Drawing.Point(264, 339)
        Me.GrAddress.Name = "GrAddress"
        Me.GrAddress.Size = New System.Drawing.Size(233, 108)
        Me.GrAddress.TabIndex = 48
        Me.GrAddress.TabStop = False
        Me.GrAddress.Text = " Address "
        Me.GrAddress.Visible = False
        '
        'btnOKnewAddress
        '
        Me.btnOKnewAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnOKnewAddress.Location = New System.Drawing.Point(178, 60)
        Me.btnOKnewAddress.Name = "btnOKnewAddress"
        Me.btnOKnewAddress.Size = New System.Drawing.Size(40, 32)
        Me.btnOKnewAddress.TabIndex = 57
        Me.btnOKnewAddress.Text = "&OK"
        Me.btnOKnewAddress.Visible = False
        '
        'chkChangeAddress
        '
        Me.chkChangeAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkChangeAddress.Location = New System.Drawing.Point(16, 59)
        Me.chkChangeAddress.Name = "chkChangeAddress"
        Me.chkChangeAddress.Size = New System.Drawing.Size(135, 32)
        Me.chkChangeAddress.TabIndex = 50
        Me.chkChangeAddress.Text = "Change Address"
        '
        'cbxAddresColl
        '
        Me.cbxAddresColl.Enabled = False
        Me.cbxAddresColl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cbxAddresColl.Location = New System.Drawing.Point(176, 20)
        Me.cbxAddresColl.Name = "cbxAddresColl"
        Me.cbxAddresColl.Size = New System.Drawing.Size(44, 28)
        Me.cbxAddresColl.TabIndex = 49
        '
        'LblCurCARD_Address
        '
        Me.LblCurCARD_Address.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblCurCARD_Address.Location = New System.Drawing.Point(29, 24)
        Me.LblCurCARD_Address.Name = "LblCurCARD_Address"
        Me.LblCurCARD_Address.Size = New System.Drawing.Size(116, 16)
        Me.LblCurCARD_Address.TabIndex = 48
        Me.LblCurCARD_Address.Text = "Current Address:"
        '
        'lblRefVolt
        '
        Me.lblRefVolt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRefVolt.Location = New System.Drawing.Point(495, 209)
        Me.lblRefVolt.Name = "lblRefVolt"
        Me.lblRefVolt.Size = New System.Drawing.Size(49, 20)
        Me.lblRefVolt.TabIndex = 49
        Me.lblRefVolt.Text = "Volt"
        Me.lblRefVolt.Visible = False
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(592, 112)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(73, 28)
        Me.btnBack.TabIndex = 50
        Me.btnBack.Text = "&Back"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(591, 142)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 26)
        Me.btnCancel.TabIndex = 51
        Me.btnCancel.Text = "&Cancel"
        '
        'GrCalibration
        '
        Me.GrCalibration.Controls.Add(Me.lbLCalibration)
        Me.GrCalibration.Location = New System.Drawing.Point(588, 172)
        Me.GrCalibration.Name = "GrCalibration"
        Me.GrCalibration.Size = New System.Drawing.Size(76, 44)
        Me.GrCalibration.TabIndex = 52
        Me.GrCalibration.TabStop = False
        Me.GrCalibration.Text = "Calibration"
        Me.GrCalibration.Visible = False
        '
        'lbLCalibration
        '
        Me.lbLCalibration.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lbLCalibration.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbLCalibration.Location = New System.Drawing.Point(4, 16)
        Me.lbLCalibration.Name = "lbLCalibration"
        Me.lbLCalibration.Size = New System.Drawing.Size(64, 20)
        Me.lbLCalibration.TabIndex = 54
        Me.lbLCalibration.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GrLegend
        '
        Me.GrLegend.Controls.Add(Me.LbLCardSettings)
        Me.GrLegend.Controls.Add(Me.LbLTCICMonitorSettingstxt)
        Me.GrLegend.Controls.Add(Me.LlblLbLCardSettingstxt)
        Me.GrLegend.Controls.Add(Me.LbLTCICMonitorSettings)
        Me.GrLegend.Location = New System.Drawing.Point(41, 264)
        Me.GrLegend.Name = "GrLegend"
        Me.GrLegend.Size = New System.Drawing.Size(129, 88)
        Me.GrLegend.TabIndex = 55
        Me.GrLegend.TabStop = False
        Me.GrLegend.Text = "Legend"
        Me.GrLegend.Visible = False
        '
        'LbLCardSettings
        '
        Me.LbLCardSettings.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(224, Byte), CType(192, Byte))
        Me.LbLCardSettings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbLCardSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLCardSettings.Location = New System.Drawing.Point(8, 16)
        Me.LbLCardSettings.Name = "LbLCardSettings"
        Me.LbLCardSettings.Size = New System.Drawing.Size(28, 28)
        Me.LbLCardSettings.TabIndex = 55
        Me.LbLCardSettings.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLTCICMonitorSettingstxt
        '
        Me.LbLTCICMonitorSettingstxt.BackColor = System.Drawing.SystemColors.Control
        Me.LbLTCICMonitorSettingstxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLTCICMonitorSettingstxt.Location = New System.Drawing.Point(40, 48)
        Me.LbLTCICMonitorSettingstxt.Name = "LbLTCICMonitorSettingstxt"
        Me.LbLTCICMonitorSettingstxt.Size = New System.Drawing.Size(80, 32)
        Me.LbLTCICMonitorSettingstxt.TabIndex = 58
        Me.LbLTCICMonitorSettingstxt.Text = "TCIC-Monitor Settings"
        Me.LbLTCICMonitorSettingstxt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LlblLbLCardSettingstxt
        '
        Me.LlblLbLCardSettingstxt.BackColor = System.Drawing.SystemColors.Control
        Me.LlblLbLCardSettingstxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LlblLbLCardSettingstxt.Location = New System.Drawing.Point(32, 20)
        Me.LlblLbLCardSettingstxt.Name = "LlblLbLCardSettingstxt"
        Me.LlblLbLCardSettingstxt.Size = New System.Drawing.Size(88, 16)
        Me.LlblLbLCardSettingstxt.TabIndex = 57
        Me.LlblLbLCardSettingstxt.Text = "Card  Settings"
        Me.LlblLbLCardSettingstxt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLTCICMonitorSettings
        '
        Me.LbLTCICMonitorSettings.BackColor = System.Drawing.Color.Aqua
        Me.LbLTCICMonitorSettings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbLTCICMonitorSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLTCICMonitorSettings.Location = New System.Drawing.Point(8, 52)
        Me.LbLTCICMonitorSettings.Name = "LbLTCICMonitorSettings"
        Me.LbLTCICMonitorSettings.Size = New System.Drawing.Size(28, 28)
        Me.LbLTCICMonitorSettings.TabIndex = 56
        Me.LbLTCICMonitorSettings.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDeLLibFile
        '
        Me.btnDeLLibFile.Enabled = False
        Me.btnDeLLibFile.Location = New System.Drawing.Point(611, 436)
        Me.btnDeLLibFile.Name = "btnDeLLibFile"
        Me.btnDeLLibFile.Size = New System.Drawing.Size(52, 28)
        Me.btnDeLLibFile.TabIndex = 56
        Me.btnDeLLibFile.Text = "Delete"
        Me.btnDeLLibFile.Visible = False
        '
        'FrmSetPoint
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(681, 484)
        Me.Controls.Add(Me.btnDeLLibFile)
        Me.Controls.Add(Me.GrLegend)
        Me.Controls.Add(Me.GrCalibration)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.lblRefVolt)
        Me.Controls.Add(Me.GrAddress)
        Me.Controls.Add(Me.GrLibrary)
        Me.Controls.Add(Me.btnSaveConfig)
        Me.Controls.Add(Me.GrCommonParam)
        Me.Controls.Add(Me.LbLNewValue)
        Me.Controls.Add(Me.chkDefault)
        Me.Controls.Add(Me.txtCalibration)
        Me.Controls.Add(Me.LbLErrMessage)
        Me.Controls.Add(Me.LbLMessage)
        Me.Controls.Add(Me.btnCalibration)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GBBitOutCntrlBase)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnChangeCalib)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSetPoint"
        Me.ShowInTaskbar = False
        Me.Text = "SetPoint"
        Me.GBBitOutCntrlBase.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GrCommonParam.ResumeLayout(False)
        Me.GrFilters.ResumeLayout(False)
        Me.GrSamplingRate.ResumeLayout(False)
        Me.GrLibrary.ResumeLayout(False)
        Me.GrAddress.ResumeLayout(False)
        Me.GrCalibration.ResumeLayout(False)
        Me.GrLegend.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class

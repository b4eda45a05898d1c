Partial Public Class MDIGenForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MDIGenForm))
        Me.btnMinimizeAllChannelFm = New System.Windows.Forms.Button()
        Me.btnMaximizeAllChannelFm = New System.Windows.Forms.Button()
        Me.LColdJuncT = New System.Windows.Forms.Label()
        Me.LbL_CJT_Data = New System.Windows.Forms.Label()
        Me.LbL_CJT_unit = New System.Windows.Forms.Label()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuFiles = New System.Windows.Forms.MenuItem()
        Me.MenuExit = New System.Windows.Forms.MenuItem()
        Me.MenuSetup = New System.Windows.Forms.MenuItem()
        Me.MenuSetpoints = New System.Windows.Forms.MenuItem()
        Me.MenuInputSettings = New System.Windows.Forms.MenuItem()
        Me.MenuCalibration = New System.Windows.Forms.MenuItem()
        Me.MenuCardAddress = New System.Windows.Forms.MenuItem()
        Me.MenuAllSettings = New System.Windows.Forms.MenuItem()
        Me.MenuLibrary = New System.Windows.Forms.MenuItem()
        Me.MenuLoadLib = New System.Windows.Forms.MenuItem()
        Me.MenuSaveLib = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuDelete = New System.Windows.Forms.MenuItem()
        Me.btnCheckModems = New System.Windows.Forms.Button()
        Me.btnCheckFPorts = New System.Windows.Forms.Button()
        Me.txtSelectedModem = New System.Windows.Forms.TextBox()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.GrOutputs = New System.Windows.Forms.GroupBox()
        Me.ContMenuRS485 = New System.Windows.Forms.ContextMenu()
        Me.CMenuOpenRS485Win = New System.Windows.Forms.MenuItem()
        Me.swtOutBase = New IMSSwitch.IMSSwitch()
        Me.swtOutBase2 = New NineRays.Win.Widgets.Switch()
        Me.ChkOutputBase = New System.Windows.Forms.CheckBox()
        Me.btnOutBase = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.StatusBar2 = New System.Windows.Forms.StatusBar()
        Me.sbpSamplingRate = New System.Windows.Forms.StatusBarPanel()
        Me.sbpColdJunction = New System.Windows.Forms.StatusBarPanel()
        Me.sbpMessage = New System.Windows.Forms.StatusBarPanel()
        Me.AnalogClock1 = New NineRays.Win.Widgets.AnalogClock()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.TimerLogoClock = New System.Windows.Forms.Timer(Me.components)
        Me.btnStartSave2file = New NineRays.Win.Widgets.MultimediaButton()
        Me.GrSelectPort = New System.Windows.Forms.GroupBox()
        Me.chlstbxTCIC = New System.Windows.Forms.CheckedListBox()
        Me.btnSelectPortOpen = New System.Windows.Forms.Button()
        Me.clstPorts = New System.Windows.Forms.CheckedListBox()
        Me.TmrStartSave2File = New System.Windows.Forms.Timer(Me.components)
        Me.TimerForOutputs = New System.Windows.Forms.Timer(Me.components)
        Me.chkShowDateTime4eR = New System.Windows.Forms.CheckBox()
        Me.chkShowTimeMS4eR = New System.Windows.Forms.CheckBox()
        Me.GrOutputs.SuspendLayout()
        CType(Me.sbpSamplingRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpColdJunction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrSelectPort.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnMinimizeAllChannelFm
        '
        Me.btnMinimizeAllChannelFm.AccessibleDescription = resources.GetString("btnMinimizeAllChannelFm.AccessibleDescription")
        Me.btnMinimizeAllChannelFm.AccessibleName = resources.GetString("btnMinimizeAllChannelFm.AccessibleName")
        Me.btnMinimizeAllChannelFm.Anchor = CType(resources.GetObject("btnMinimizeAllChannelFm.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnMinimizeAllChannelFm.BackgroundImage = CType(resources.GetObject("btnMinimizeAllChannelFm.BackgroundImage"), System.Drawing.Image)
        Me.btnMinimizeAllChannelFm.Dock = CType(resources.GetObject("btnMinimizeAllChannelFm.Dock"), System.Windows.Forms.DockStyle)
        Me.btnMinimizeAllChannelFm.Enabled = CType(resources.GetObject("btnMinimizeAllChannelFm.Enabled"), Boolean)
        Me.btnMinimizeAllChannelFm.FlatStyle = CType(resources.GetObject("btnMinimizeAllChannelFm.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnMinimizeAllChannelFm.Font = CType(resources.GetObject("btnMinimizeAllChannelFm.Font"), System.Drawing.Font)
        Me.btnMinimizeAllChannelFm.Image = CType(resources.GetObject("btnMinimizeAllChannelFm.Image"), System.Drawing.Image)
        Me.btnMinimizeAllChannelFm.ImageAlign = CType(resources.GetObject("btnMinimizeAllChannelFm.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnMinimizeAllChannelFm.ImageIndex = CType(resources.GetObject("btnMinimizeAllChannelFm.ImageIndex"), Integer)
        Me.btnMinimizeAllChannelFm.ImeMode = CType(resources.GetObject("btnMinimizeAllChannelFm.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnMinimizeAllChannelFm.Location = CType(resources.GetObject("btnMinimizeAllChannelFm.Location"), System.Drawing.Point)
        Me.btnMinimizeAllChannelFm.Name = "btnMinimizeAllChannelFm"
        Me.btnMinimizeAllChannelFm.RightToLeft = CType(resources.GetObject("btnMinimizeAllChannelFm.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnMinimizeAllChannelFm.Size = CType(resources.GetObject("btnMinimizeAllChannelFm.Size"), System.Drawing.Size)
        Me.btnMinimizeAllChannelFm.TabIndex = CType(resources.GetObject("btnMinimizeAllChannelFm.TabIndex"), Integer)
        Me.btnMinimizeAllChannelFm.Text = resources.GetString("btnMinimizeAllChannelFm.Text")
        Me.btnMinimizeAllChannelFm.TextAlign = CType(resources.GetObject("btnMinimizeAllChannelFm.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnMinimizeAllChannelFm.Visible = CType(resources.GetObject("btnMinimizeAllChannelFm.Visible"), Boolean)
        '
        'btnMaximizeAllChannelFm
        '
        Me.btnMaximizeAllChannelFm.AccessibleDescription = resources.GetString("btnMaximizeAllChannelFm.AccessibleDescription")
        Me.btnMaximizeAllChannelFm.AccessibleName = resources.GetString("btnMaximizeAllChannelFm.AccessibleName")
        Me.btnMaximizeAllChannelFm.Anchor = CType(resources.GetObject("btnMaximizeAllChannelFm.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnMaximizeAllChannelFm.BackgroundImage = CType(resources.GetObject("btnMaximizeAllChannelFm.BackgroundImage"), System.Drawing.Image)
        Me.btnMaximizeAllChannelFm.Dock = CType(resources.GetObject("btnMaximizeAllChannelFm.Dock"), System.Windows.Forms.DockStyle)
        Me.btnMaximizeAllChannelFm.Enabled = CType(resources.GetObject("btnMaximizeAllChannelFm.Enabled"), Boolean)
        Me.btnMaximizeAllChannelFm.FlatStyle = CType(resources.GetObject("btnMaximizeAllChannelFm.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnMaximizeAllChannelFm.Font = CType(resources.GetObject("btnMaximizeAllChannelFm.Font"), System.Drawing.Font)
        Me.btnMaximizeAllChannelFm.Image = CType(resources.GetObject("btnMaximizeAllChannelFm.Image"), System.Drawing.Image)
        Me.btnMaximizeAllChannelFm.ImageAlign = CType(resources.GetObject("btnMaximizeAllChannelFm.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnMaximizeAllChannelFm.ImageIndex = CType(resources.GetObject("btnMaximizeAllChannelFm.ImageIndex"), Integer)
        Me.btnMaximizeAllChannelFm.ImeMode = CType(resources.GetObject("btnMaximizeAllChannelFm.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnMaximizeAllChannelFm.Location = CType(resources.GetObject("btnMaximizeAllChannelFm.Location"), System.Drawing.Point)
        Me.btnMaximizeAllChannelFm.Name = "btnMaximizeAllChannelFm"
        Me.btnMaximizeAllChannelFm.RightToLeft = CType(resources.GetObject("btnMaximizeAllChannelFm.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnMaximizeAllChannelFm.Size = CType(resources.GetObject("btnMaximizeAllChannelFm.Size"), System.Drawing.Size)
        Me.btnMaximizeAllChannelFm.TabIndex = CType(resources.GetObject("btnMaximizeAllChannelFm.TabIndex"), Integer)
        Me.btnMaximizeAllChannelFm.Text = resources.GetString("btnMaximizeAllChannelFm.Text")
        Me.btnMaximizeAllChannelFm.TextAlign = CType(resources.GetObject("btnMaximizeAllChannelFm.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnMaximizeAllChannelFm.Visible = CType(resources.GetObject("btnMaximizeAllChannelFm.Visible"), Boolean)
        '
        'LColdJuncT
        '
        Me.LColdJuncT.AccessibleDescription = resources.GetString("LColdJuncT.AccessibleDescription")
        Me.LColdJuncT.AccessibleName = resources.GetString("LColdJuncT.AccessibleName")
        Me.LColdJuncT.Anchor = CType(resources.GetObject("LColdJuncT.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.LColdJuncT.AutoSize = CType(resources.GetObject("LColdJuncT.AutoSize"), Boolean)
        Me.LColdJuncT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LColdJuncT.Dock = CType(resources.GetObject("LColdJuncT.Dock"), System.Windows.Forms.DockStyle)
        Me.LColdJuncT.Enabled = CType(resources.GetObject("LColdJuncT.Enabled"), Boolean)
        Me.LColdJuncT.Font = CType(resources.GetObject("LColdJuncT.Font"), System.Drawing.Font)
        Me.LColdJuncT.Image = CType(resources.GetObject("LColdJuncT.Image"), System.Drawing.Image)
        Me.LColdJuncT.ImageAlign = CType(resources.GetObject("LColdJuncT.ImageAlign"), System.Drawing.ContentAlignment)
        Me.LColdJuncT.ImageIndex = CType(resources.GetObject("LColdJuncT.ImageIndex"), Integer)
        Me.LColdJuncT.ImeMode = CType(resources.GetObject("LColdJuncT.ImeMode"), System.Windows.Forms.ImeMode)
        Me.LColdJuncT.Location = CType(resources.GetObject("LColdJuncT.Location"), System.Drawing.Point)
        Me.LColdJuncT.Name = "LColdJuncT"
        Me.LColdJuncT.RightToLeft = CType(resources.GetObject("LColdJuncT.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.LColdJuncT.Size = CType(resources.GetObject("LColdJuncT.Size"), System.Drawing.Size)
        Me.LColdJuncT.TabIndex = CType(resources.GetObject("LColdJuncT.TabIndex"), Integer)
        Me.LColdJuncT.Text = resources.GetString("LColdJuncT.Text")
        Me.LColdJuncT.TextAlign = CType(resources.GetObject("LColdJuncT.TextAlign"), System.Drawing.ContentAlignment)
        Me.LColdJuncT.Visible = CType(resources.GetObject("LColdJuncT.Visible"), Boolean)
        '
        'LbL_CJT_Data
        '
        Me.LbL_CJT_Data.AccessibleDescription = resources.GetString("LbL_CJT_Data.AccessibleDescription")
        Me.LbL_CJT_Data.AccessibleName = resources.GetString("LbL_CJT_Data.AccessibleName")
        Me.LbL_CJT_Data.Anchor = CType(resources.GetObject("LbL_CJT_Data.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.LbL_CJT_Data.AutoSize = CType(resources.GetObject("LbL_CJT_Data.AutoSize"), Boolean)
        Me.LbL_CJT_Data.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbL_CJT_Data.Dock = CType(resources.GetObject("LbL_CJT_Data.Dock"), System.Windows.Forms.DockStyle)
        Me.LbL_CJT_Data.Enabled = CType(resources.GetObject("LbL_CJT_Data.Enabled"), Boolean)
        Me.LbL_CJT_Data.Font = CType(resources.GetObject("LbL_CJT_Data.Font"), System.Drawing.Font)
        Me.LbL_CJT_Data.Image = CType(resources.GetObject("LbL_CJT_Data.Image"), System.Drawing.Image)
        Me.LbL_CJT_Data.ImageAlign = CType(resources.GetObject("LbL_CJT_Data.ImageAlign"), System.Drawing.ContentAlignment)
        Me.LbL_CJT_Data.ImageIndex = CType(resources.GetObject("LbL_CJT_Data.ImageIndex"), Integer)
        Me.LbL_CJT_Data.ImeMode = CType(resources.GetObject("LbL_CJT_Data.ImeMode"), System.Windows.Forms.ImeMode)
        Me.LbL_CJT_Data.Location = CType(resources.GetObject("LbL_CJT_Data.Location"), System.Drawing.Point)
        Me.LbL_CJT_Data.Name = "LbL_CJT_Data"
        Me.LbL_CJT_Data.RightToLeft = CType(resources.GetObject("LbL_CJT_Data.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.LbL_CJT_Data.Size = CType(resources.GetObject("LbL_CJT_Data.Size"), System.Drawing.Size)
        Me.LbL_CJT_Data.TabIndex = CType(resources.GetObject("LbL_CJT_Data.TabIndex"), Integer)
        Me.LbL_CJT_Data.Text = resources.GetString("LbL_CJT_Data.Text")
        Me.LbL_CJT_Data.TextAlign = CType(resources.GetObject("LbL_CJT_Data.TextAlign"), System.Drawing.ContentAlignment)
        Me.LbL_CJT_Data.Visible = CType(resources.GetObject("LbL_CJT_Data.Visible"), Boolean)
        '
        'LbL_CJT_unit
        '
        Me.LbL_CJT_unit.AccessibleDescription = resources.GetString("LbL_CJT_unit.AccessibleDescription")
        Me.LbL_CJT_unit.AccessibleName = resources.GetString("LbL_CJT_unit.AccessibleName")
        Me.LbL_CJT_unit.Anchor = CType(resources.GetObject("LbL_CJT_unit.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.LbL_CJT_unit.AutoSize = CType(resources.GetObject("LbL_CJT_unit.AutoSize"), Boolean)
        Me.LbL_CJT_unit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbL_CJT_unit.Dock = CType(resources.GetObject("LbL_CJT_unit.Dock"), System.Windows.Forms.DockStyle)
        Me.LbL_CJT_unit.Enabled = CType(resources.GetObject("LbL_CJT_unit.Enabled"), Boolean)
        Me.LbL_CJT_unit.Font = CType(resources.GetObject("LbL_CJT_unit.Font"), System.Drawing.Font)
        Me.LbL_CJT_unit.Image = CType(resources.GetObject("LbL_CJT_unit.Image"), System.Drawing.Image)
        Me.LbL_CJT_unit.ImageAlign = CType(resources.GetObject("LbL_CJT_unit.ImageAlign"), System.Drawing.ContentAlignment)
        Me.LbL_CJT_unit.ImageIndex = CType(resources.GetObject("LbL_CJT_unit.ImageIndex"), Integer)
        Me.LbL_CJT_unit.ImeMode = CType(resources.GetObject("LbL_CJT_unit.ImeMode"), System.Windows.Forms.ImeMode)
        Me.LbL_CJT_unit.Location = CType(resources.GetObject("LbL_CJT_unit.Location"), System.Drawing.Point)
        Me.LbL_CJT_unit.Name = "LbL_CJT_unit"
        Me.LbL_CJT_unit.RightToLeft = CType(resources.GetObject("LbL_CJT_unit.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.LbL_CJT_unit.Size = CType(resources.GetObject("LbL_CJT_unit.Size"), System.Drawing.Size)
        Me.LbL_CJT_unit.TabIndex = CType(resources.GetObject("LbL_CJT_unit.TabIndex"), Integer)
        Me.LbL_CJT_unit.Text = resources.GetString("LbL_CJT_unit.Text")
        Me.LbL_CJT_unit.TextAlign = CType(resources.GetObject("LbL_CJT_unit.TextAlign"), System.Drawing.ContentAlignment)
        Me.LbL_CJT_unit.Visible = CType(resources.GetObject("LbL_CJT_unit.Visible"), Boolean)
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFiles, Me.MenuSetup, Me.MenuLibrary})
        Me.MainMenu1.RightToLeft = CType(resources.GetObject("MainMenu1.RightToLeft"), System.Windows.Forms.RightToLeft)
        '
        'MenuFiles
        '
        Me.MenuFiles.Enabled = CType(resources.GetObject("MenuFiles.Enabled"), Boolean)
        Me.MenuFiles.Index = 0
        Me.MenuFiles.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuExit})
        Me.MenuFiles.Shortcut = CType(resources.GetObject("MenuFiles.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuFiles.ShowShortcut = CType(resources.GetObject("MenuFiles.ShowShortcut"), Boolean)
        Me.MenuFiles.Text = resources.GetString("MenuFiles.Text")
        Me.MenuFiles.Visible = CType(resources.GetObject("MenuFiles.Visible"), Boolean)
        '
        'MenuExit
        '
        Me.MenuExit.Enabled = CType(resources.GetObject("MenuExit.Enabled"), Boolean)
        Me.MenuExit.Index = 0
        Me.MenuExit.Shortcut = CType(resources.GetObject("MenuExit.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuExit.ShowShortcut = CType(resources.GetObject("MenuExit.ShowShortcut"), Boolean)
        Me.MenuExit.Text = resources.GetString("MenuExit.Text")
        Me.MenuExit.Visible = CType(resources.GetObject("MenuExit.Visible"), Boolean)
        '
        'MenuSetup
        '
        Me.MenuSetup.Enabled = CType(resources.GetObject("MenuSetup.Enabled"), Boolean)
        Me.MenuSetup.Index = 1
        Me.MenuSetup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuSetpoints, Me.MenuInputSettings, Me.MenuCalibration, Me.MenuCardAddress, Me.MenuAllSettings})
        Me.MenuSetup.Shortcut = CType(resources.GetObject("MenuSetup.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuSetup.ShowShortcut = CType(resources.GetObject("MenuSetup.ShowShortcut"), Boolean)
        Me.MenuSetup.Text = resources.GetString("MenuSetup.Text")
        Me.MenuSetup.Visible = CType(resources.GetObject("MenuSetup.Visible"), Boolean)
        '
        'MenuSetpoints
        '
        Me.MenuSetpoints.Enabled = CType(resources.GetObject("MenuSetpoints.Enabled"), Boolean)
        Me.MenuSetpoints.Index = 0
        Me.MenuSetpoints.Shortcut = CType(resources.GetObject("MenuSetpoints.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuSetpoints.ShowShortcut = CType(resources.GetObject("MenuSetpoints.ShowShortcut"), Boolean)
        Me.MenuSetpoints.Text = resources.GetString("MenuSetpoints.Text")
        Me.MenuSetpoints.Visible = CType(resources.GetObject("MenuSetpoints.Visible"), Boolean)
        '
        'MenuInputSettings
        '
        Me.MenuInputSettings.Enabled = CType(resources.GetObject("MenuInputSettings.Enabled"), Boolean)
        Me.MenuInputSettings.Index = 1
        Me.MenuInputSettings.Shortcut = CType(resources.GetObject("MenuInputSettings.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuInputSettings.ShowShortcut = CType(resources.GetObject("MenuInputSettings.ShowShortcut"), Boolean)
        Me.MenuInputSettings.Text = resources.GetString("MenuInputSettings.Text")
        Me.MenuInputSettings.Visible = CType(resources.GetObject("MenuInputSettings.Visible"), Boolean)
        '
        'MenuCalibration
        '
        Me.MenuCalibration.Enabled = CType(resources.GetObject("MenuCalibration.Enabled"), Boolean)
        Me.MenuCalibration.Index = 2
        Me.MenuCalibration.Shortcut = CType(resources.GetObject("MenuCalibration.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuCalibration.ShowShortcut = CType(resources.GetObject("MenuCalibration.ShowShortcut"), Boolean)
        Me.MenuCalibration.Text = resources.GetString("MenuCalibration.Text")
        Me.MenuCalibration.Visible = CType(resources.GetObject("MenuCalibration.Visible"), Boolean)
        '
        'MenuCardAddress
        '
        Me.MenuCardAddress.Enabled = CType(resources.GetObject("MenuCardAddress.Enabled"), Boolean)
        Me.MenuCardAddress.Index = 3
        Me.MenuCardAddress.Shortcut = CType(resources.GetObject("MenuCardAddress.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuCardAddress.ShowShortcut = CType(resources.GetObject("MenuCardAddress.ShowShortcut"), Boolean)
        Me.MenuCardAddress.Text = resources.GetString("MenuCardAddress.Text")
        Me.MenuCardAddress.Visible = CType(resources.GetObject("MenuCardAddress.Visible"), Boolean)
        '
        'MenuAllSettings
        '
        Me.MenuAllSettings.Enabled = CType(resources.GetObject("MenuAllSettings.Enabled"), Boolean)
        Me.MenuAllSettings.Index = 4
        Me.MenuAllSettings.Shortcut = CType(resources.GetObject("MenuAllSettings.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuAllSettings.ShowShortcut = CType(resources.GetObject("MenuAllSettings.ShowShortcut"), Boolean)
        Me.MenuAllSettings.Text = resources.GetString("MenuAllSettings.Text")
        Me.MenuAllSettings.Visible = CType(resources.GetObject("MenuAllSettings.Visible"), Boolean)
        '
        'MenuLibrary
        '
        Me.MenuLibrary.Enabled = CType(resources.GetObject("MenuLibrary.Enabled"), Boolean)
        Me.MenuLibrary.Index = 2
        Me.MenuLibrary.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuLoadLib, Me.MenuSaveLib, Me.MenuItem1, Me.MenuDelete})
        Me.MenuLibrary.Shortcut = CType(resources.GetObject("MenuLibrary.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuLibrary.ShowShortcut = CType(resources.GetObject("MenuLibrary.ShowShortcut"), Boolean)
        Me.MenuLibrary.Text = resources.GetString("MenuLibrary.Text")
        Me.MenuLibrary.Visible = CType(resources.GetObject("MenuLibrary.Visible"), Boolean)
        '
        'MenuLoadLib
        '
        Me.MenuLoadLib.Enabled = CType(resources.GetObject("MenuLoadLib.Enabled"), Boolean)
        Me.MenuLoadLib.Index = 0
        Me.MenuLoadLib.Shortcut = CType(resources.GetObject("MenuLoadLib.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuLoadLib.ShowShortcut = CType(resources.GetObject("MenuLoadLib.ShowShortcut"), Boolean)
        Me.MenuLoadLib.Text = resources.GetString("MenuLoadLib.Text")
        Me.MenuLoadLib.Visible = CType(resources.GetObject("MenuLoadLib.Visible"), Boolean)
        '
        'MenuSaveLib
        '
        Me.MenuSaveLib.Enabled = CType(resources.GetObject("MenuSaveLib.Enabled"), Boolean)
        Me.MenuSaveLib.Index = 1
        Me.MenuSaveLib.Shortcut = CType(resources.GetObject("MenuSaveLib.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuSaveLib.ShowShortcut = CType(resources.GetObject("MenuSaveLib.ShowShortcut"), Boolean)
        Me.MenuSaveLib.Text = resources.GetString("MenuSaveLib.Text")
        Me.MenuSaveLib.Visible = CType(resources.GetObject("MenuSaveLib.Visible"), Boolean)
        '
        'MenuItem1
        '
        Me.MenuItem1.Enabled = CType(resources.GetObject("MenuItem1.Enabled"), Boolean)
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Shortcut = CType(resources.GetObject("MenuItem1.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuItem1.ShowShortcut = CType(resources.GetObject("MenuItem1.ShowShortcut"), Boolean)
        Me.MenuItem1.Text = resources.GetString("MenuItem1.Text")
        Me.MenuItem1.Visible = CType(resources.GetObject("MenuItem1.Visible"), Boolean)
        '
        'MenuDelete
        '
        Me.MenuDelete.Enabled = CType(resources.GetObject("MenuDelete.Enabled"), Boolean)
        Me.MenuDelete.Index = 3
        Me.MenuDelete.Shortcut = CType(resources.GetObject("MenuDelete.Shortcut"), System.Windows.Forms.Shortcut)
        Me.MenuDelete.ShowShortcut = CType(resources.GetObject("MenuDelete.ShowShortcut"), Boolean)
        Me.MenuDelete.Text = resources.GetString("MenuDelete.Text")
        Me.MenuDelete.Visible = CType(resources.GetObject("MenuDelete.Visible"), Boolean)
        '
        'btnCheckModems
        '
        Me.btnCheckModems.AccessibleDescription = resources.GetString("btnCheckModems.AccessibleDescription")
        Me.btnCheckModems.AccessibleName = resources.GetString("btnCheckModems.AccessibleName")
        Me.btnCheckModems.Anchor = CType(resources.GetObject("btnCheckModems.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnCheckModems.BackgroundImage = CType(resources.GetObject("btnCheckModems.BackgroundImage"), System.Drawing.Image)
        Me.btnCheckModems.Dock = CType(resources.GetObject("btnCheckModems.Dock"), System.Windows.Forms.DockStyle)
        Me.btnCheckModems.Enabled = CType(resources.GetObject("btnCheckModems.Enabled"), Boolean)
        Me.btnCheckModems.FlatStyle = CType(resources.GetObject("btnCheckModems.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnCheckModems.Font = CType(resources.GetObject("btnCheckModems.Font"), System.Drawing.Font)
        Me.btnCheckModems.Image = CType(resources.GetObject("btnCheckModems.Image"), System.Drawing.Image)
        Me.btnCheckModems.ImageAlign = CType(resources.GetObject("btnCheckModems.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnCheckModems.ImageIndex = CType(resources.GetObject("btnCheckModems.ImageIndex"), Integer)
        Me.btnCheckModems.ImeMode = CType(resources.GetObject("btnCheckModems.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnCheckModems.Location = CType(resources.GetObject("btnCheckModems.Location"), System.Drawing.Point)
        Me.btnCheckModems.Name = "btnCheckModems"
        Me.btnCheckModems.RightToLeft = CType(resources.GetObject("btnCheckModems.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnCheckModems.Size = CType(resources.GetObject("btnCheckModems.Size"), System.Drawing.Size)
        Me.btnCheckModems.TabIndex = CType(resources.GetObject("btnCheckModems.TabIndex"), Integer)
        Me.btnCheckModems.Text = resources.GetString("btnCheckModems.Text")
        Me.btnCheckModems.TextAlign = CType(resources.GetObject("btnCheckModems.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnCheckModems.Visible = CType(resources.GetObject("btnCheckModems.Visible"), Boolean)
        '
        'btnCheckFPorts
        '
        Me.btnCheckFPorts.AccessibleDescription = resources.GetString("btnCheckFPorts.AccessibleDescription")
        Me.btnCheckFPorts.AccessibleName = resources.GetString("btnCheckFPorts.AccessibleName")
        Me.btnCheckFPorts.Anchor = CType(resources.GetObject("btnCheckFPorts.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnCheckFPorts.BackgroundImage = CType(resources.GetObject("btnCheckFPorts.BackgroundImage"), System.Drawing.Image)
        Me.btnCheckFPorts.Dock = CType(resources.GetObject("btnCheckFPorts.Dock"), System.Windows.Forms.DockStyle)
        Me.btnCheckFPorts.Enabled = CType(resources.GetObject("btnCheckFPorts.Enabled"), Boolean)
        Me.btnCheckFPorts.FlatStyle = CType(resources.GetObject("btnCheckFPorts.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnCheckFPorts.Font = CType(resources.GetObject("btnCheckFPorts.Font"), System.Drawing.Font)
        Me.btnCheckFPorts.Image = CType(resources.GetObject("btnCheckFPorts.Image"), System.Drawing.Image)
        Me.btnCheckFPorts.ImageAlign = CType(resources.GetObject("btnCheckFPorts.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnCheckFPorts.ImageIndex = CType(resources.GetObject("btnCheckFPorts.ImageIndex"), Integer)
        Me.btnCheckFPorts.ImeMode = CType(resources.GetObject("btnCheckFPorts.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnCheckFPorts.Location = CType(resources.GetObject("btnCheckFPorts.Location"), System.Drawing.Point)
        Me.btnCheckFPorts.Name = "btnCheckFPorts"
        Me.btnCheckFPorts.RightToLeft = CType(resources.GetObject("btnCheckFPorts.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnCheckFPorts.Size = CType(resources.GetObject("btnCheckFPorts.Size"), System.Drawing.Size)
        Me.btnCheckFPorts.TabIndex = CType(resources.GetObject("btnCheckFPorts.TabIndex"), Integer)
        Me.btnCheckFPorts.Text = resources.GetString("btnCheckFPorts.Text")
        Me.btnCheckFPorts.TextAlign = CType(resources.GetObject("btnCheckFPorts.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnCheckFPorts.Visible = CType(resources.GetObject("btnCheckFPorts.Visible"), Boolean)
        '
        'txtSelectedModem
        '
        Me.txtSelectedModem.AccessibleDescription = resources.GetString("txtSelectedModem.AccessibleDescription")
        Me.txtSelectedModem.AccessibleName = resources.GetString("txtSelectedModem.AccessibleName")
        Me.txtSelectedModem.Anchor = CType(resources.GetObject("txtSelectedModem.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtSelectedModem.AutoSize = CType(resources.GetObject("txtSelectedModem.AutoSize"), Boolean)
        Me.txtSelectedModem.BackgroundImage = CType(resources.GetObject("txtSelectedModem.BackgroundImage"), System.Drawing.Image)
        Me.txtSelectedModem.Dock = CType(resources.GetObject("txtSelectedModem.Dock"), System.Windows.Forms.DockStyle)
        Me.txtSelectedModem.Enabled = CType(resources.GetObject("txtSelectedModem.Enabled"), Boolean)
        Me.txtSelectedModem.Font = CType(resources.GetObject("txtSelectedModem.Font"), System.Drawing.Font)
        Me.txtSelectedModem.ImeMode = CType(resources.GetObject("txtSelectedModem.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtSelectedModem.Location = CType(resources.GetObject("txtSelectedModem.Location"), System.Drawing.Point)
        Me.txtSelectedModem.MaxLength = CType(resources.GetObject("txtSelectedModem.MaxLength"), Integer)
        Me.txtSelectedModem.Multiline = CType(resources.GetObject("txtSelectedModem.Multiline"), Boolean)
        Me.txtSelectedModem.Name = "txtSelectedModem"
        Me.txtSelectedModem.PasswordChar = CType(resources.GetObject("txtSelectedModem.PasswordChar"), Char)
        Me.txtSelectedModem.RightToLeft = CType(resources.GetObject("txtSelectedModem.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtSelectedModem.ScrollBars = CType(resources.GetObject("txtSelectedModem.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtSelectedModem.Size = CType(resources.GetObject("txtSelectedModem.Size"), System.Drawing.Size)
        Me.txtSelectedModem.TabIndex = CType(resources.GetObject("txtSelectedModem.TabIndex"), Integer)
        Me.txtSelectedModem.Text = resources.GetString("txtSelectedModem.Text")
        Me.txtSelectedModem.TextAlign = CType(resources.GetObject("txtSelectedModem.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.txtSelectedModem.Visible = CType(resources.GetObject("txtSelectedModem.Visible"), Boolean)
        Me.txtSelectedModem.WordWrap = CType(resources.GetObject("txtSelectedModem.WordWrap"), Boolean)
        '
        'txtStatus
        '
        Me.txtStatus.AccessibleDescription = resources.GetString("txtStatus.AccessibleDescription")
        Me.txtStatus.AccessibleName = resources.GetString("txtStatus.AccessibleName")
        Me.txtStatus.Anchor = CType(resources.GetObject("txtStatus.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtStatus.AutoSize = CType(resources.GetObject("txtStatus.AutoSize"), Boolean)
        Me.txtStatus.BackColor = System.Drawing.SystemColors.Control
        Me.txtStatus.BackgroundImage = CType(resources.GetObject("txtStatus.BackgroundImage"), System.Drawing.Image)
        Me.txtStatus.Dock = CType(resources.GetObject("txtStatus.Dock"), System.Windows.Forms.DockStyle)
        Me.txtStatus.Enabled = CType(resources.GetObject("txtStatus.Enabled"), Boolean)
        Me.txtStatus.Font = CType(resources.GetObject("txtStatus.Font"), System.Drawing.Font)
        Me.txtStatus.ImeMode = CType(resources.GetObject("txtStatus.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtStatus.Location = CType(resources.GetObject("txtStatus.Location"), System.Drawing.Point)
        Me.txtStatus.MaxLength = CType(resources.GetObject("txtStatus.MaxLength"), Integer)
        Me.txtStatus.Multiline = CType(resources.GetObject("txtStatus.Multiline"), Boolean)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.PasswordChar = CType(resources.GetObject("txtStatus.PasswordChar"), Char)
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.RightToLeft = CType(resources.GetObject("txtStatus.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtStatus.ScrollBars = CType(resources.GetObject("txtStatus.ScrollBars"), System.Windows.Forms.ScrollBars)
        Me.txtStatus.Size = CType(resources.GetObject("txtStatus.Size"), System.Drawing.Size)
        Me.txtStatus.TabIndex = CType(resources.GetObject("txtStatus.TabIndex"), Integer)
        Me.txtStatus.Text = resources.GetString("txtStatus.Text")
        Me.txtStatus.TextAlign = CType(resources.GetObject("txtStatus.TextAlign"), System.Windows.Forms.HorizontalAlignment)
        Me.txtStatus.Visible = CType(resources.GetObject("txtStatus.Visible"), Boolean)
        Me.txtStatus.WordWrap = CType(resources.GetObject("txtStatus.WordWrap"), Boolean)
        '
        'GrOutputs
        '
        Me.GrOutputs.AccessibleDescription = resources.GetString("GrOutputs.AccessibleDescription")
        Me.GrOutputs.AccessibleName = resources.GetString("GrOutputs.AccessibleName")
        Me.GrOutputs.Anchor = CType(resources.GetObject("GrOutputs.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GrOutputs.BackColor = System.Drawing.SystemColors.Control
        Me.GrOutputs.BackgroundImage = CType(resources.GetObject("GrOutputs.BackgroundImage"), System.Drawing.Image)
        Me.GrOutputs.ContextMenu = Me.ContMenuRS485
        Me.GrOutputs.Controls.Add(Me.swtOutBase)
        Me.GrOutputs.Controls.Add(Me.swtOutBase2)
        Me.GrOutputs.Controls.Add(Me.ChkOutputBase)
        Me.GrOutputs.Controls.Add(Me.txtStatus)
        Me.GrOutputs.Controls.Add(Me.btnOutBase)
        Me.GrOutputs.Dock = CType(resources.GetObject("GrOutputs.Dock"), System.Windows.Forms.DockStyle)
        Me.GrOutputs.Enabled = CType(resources.GetObject("GrOutputs.Enabled"), Boolean)
        Me.GrOutputs.Font = CType(resources.GetObject("GrOutputs.Font"), System.Drawing.Font)
        Me.GrOutputs.ImeMode = CType(resources.GetObject("GrOutputs.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GrOutputs.Location = CType(resources.GetObject("GrOutputs.Location"), System.Drawing.Point)
        Me.GrOutputs.Name = "GrOutputs"
        Me.GrOutputs.RightToLeft = CType(resources.GetObject("GrOutputs.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GrOutputs.Size = CType(resources.GetObject("GrOutputs.Size"), System.Drawing.Size)
        Me.GrOutputs.TabIndex = CType(resources.GetObject("GrOutputs.TabIndex"), Integer)
        Me.GrOutputs.TabStop = False
        Me.GrOutputs.Text = resources.GetString("GrOutputs.Text")
        Me.GrOutputs.Visible = CType(resources.GetObject("GrOutputs.Visible"), Boolean)
        '
        'ContMenuRS485
        '
        Me.ContMenuRS485.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CMenuOpenRS485Win})
        Me.ContMenuRS485.RightToLeft = CType(resources.GetObject("ContMenuRS485.RightToLeft"), System.Windows.Forms.RightToLeft)
        '
        'CMenuOpenRS485Win
        '
        Me.CMenuOpenRS485Win.Enabled = CType(resources.GetObject("CMenuOpenRS485Win.Enabled"), Boolean)
        Me.CMenuOpenRS485Win.Index = 0
        Me.CMenuOpenRS485Win.Shortcut = CType(resources.GetObject("CMenuOpenRS485Win.Shortcut"), System.Windows.Forms.Shortcut)
        Me.CMenuOpenRS485Win.ShowShortcut = CType(resources.GetObject("CMenuOpenRS485Win.ShowShortcut"), Boolean)
        Me.CMenuOpenRS485Win.Text = resources.GetString("CMenuOpenRS485Win.Text")
        Me.CMenuOpenRS485Win.Visible = CType(resources.GetObject("CMenuOpenRS485Win.Visible"), Boolean)
        '
        'swtOutBase
        '
        Me.swtOutBase.AccessibleDescription = resources.GetString("swtOutBase.AccessibleDescription")
        Me.swtOutBase.AccessibleName = resources.GetString("swtOutBase.AccessibleName")
        Me.swtOutBase.Anchor = CType(resources.GetObject("swtOutBase.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.swtOutBase.BackgroundImage = CType(resources.GetObject("swtOutBase.BackgroundImage"), System.Drawing.Image)
        Me.swtOutBase.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Etched
        Me.swtOutBase.Dock = CType(resources.GetObject("swtOutBase.Dock"), System.Windows.Forms.DockStyle)
        Me.swtOutBase.Enabled = CType(resources.GetObject("swtOutBase.Enabled"), Boolean)
        Me.swtOutBase.Font = CType(resources.GetObject("swtOutBase.Font"), System.Drawing.Font)
        Me.swtOutBase.ImeMode = CType(resources.GetObject("swtOutBase.ImeMode"), System.Windows.Forms.ImeMode)
        Me.swtOutBase.Location = CType(resources.GetObject("swtOutBase.Location"), System.Drawing.Point)
        Me.swtOutBase.Name = "swtOutBase"
        Me.swtOutBase.RightToLeft = CType(resources.GetObject("swtOutBase.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.swtOutBase.Size = CType(resources.GetObject("swtOutBase.Size"), System.Drawing.Size)
        Me.swtOutBase.TabIndex = CType(resources.GetObject("swtOutBase.TabIndex"), Integer)
        Me.swtOutBase.Text = resources.GetString("swtOutBase.Text")
        Me.swtOutBase.Visible = CType(resources.GetObject("swtOutBase.Visible"), Boolean)
        '
        'swtOutBase2
        '
        Me.swtOutBase2.AccessibleDescription = resources.GetString("swtOutBase2.AccessibleDescription")
        Me.swtOutBase2.AccessibleName = resources.GetString("swtOutBase2.AccessibleName")
        Me.swtOutBase2.ActiveLedColor = System.Drawing.Color.OrangeRed
        Me.swtOutBase2.Anchor = CType(resources.GetObject("swtOutBase2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.swtOutBase2.BackgroundImage = CType(resources.GetObject("swtOutBase2.BackgroundImage"), System.Drawing.Image)
        Me.swtOutBase2.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.swtOutBase2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.swtOutBase2.Dock = CType(resources.GetObject("swtOutBase2.Dock"), System.Windows.Forms.DockStyle)
        Me.swtOutBase2.Enabled = CType(resources.GetObject("swtOutBase2.Enabled"), Boolean)
        Me.swtOutBase2.Font = CType(resources.GetObject("swtOutBase2.Font"), System.Drawing.Font)
        Me.swtOutBase2.ImeMode = CType(resources.GetObject("swtOutBase2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.swtOutBase2.Location = CType(resources.GetObject("swtOutBase2.Location"), System.Drawing.Point)
        Me.swtOutBase2.Name = "swtOutBase2"
        Me.swtOutBase2.RightToLeft = CType(resources.GetObject("swtOutBase2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.swtOutBase2.Size = CType(resources.GetObject("swtOutBase2.Size"), System.Drawing.Size)
        Me.swtOutBase2.TabIndex = CType(resources.GetObject("swtOutBase2.TabIndex"), Integer)
        Me.swtOutBase2.Text = resources.GetString("swtOutBase2.Text")
        Me.swtOutBase2.Visible = CType(resources.GetObject("swtOutBase2.Visible"), Boolean)
        '
        'ChkOutputBase
        '
        Me.ChkOutputBase.AccessibleDescription = resources.GetString("ChkOutputBase.AccessibleDescription")
        Me.ChkOutputBase.AccessibleName = resources.GetString("ChkOutputBase.AccessibleName")
        Me.ChkOutputBase.Anchor = CType(resources.GetObject("ChkOutputBase.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.ChkOutputBase.Appearance = CType(resources.GetObject("ChkOutputBase.Appearance"), System.Windows.Forms.Appearance)
        Me.ChkOutputBase.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ChkOutputBase.BackgroundImage = CType(resources.GetObject("ChkOutputBase.BackgroundImage"), System.Drawing.Image)
        Me.ChkOutputBase.CheckAlign = CType(resources.GetObject("ChkOutputBase.CheckAlign"), System.Drawing.ContentAlignment)
        Me.ChkOutputBase.Dock = CType(resources.GetObject("ChkOutputBase.Dock"), System.Windows.Forms.DockStyle)
        Me.ChkOutputBase.Enabled = CType(resources.GetObject("ChkOutputBase.Enabled"), Boolean)
        Me.ChkOutputBase.FlatStyle = CType(resources.GetObject("ChkOutputBase.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.ChkOutputBase.Font = CType(resources.GetObject("ChkOutputBase.Font"), System.Drawing.Font)
        Me.ChkOutputBase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkOutputBase.Image = CType(resources.GetObject("ChkOutputBase.Image"), System.Drawing.Image)
        Me.ChkOutputBase.ImageAlign = CType(resources.GetObject("ChkOutputBase.ImageAlign"), System.Drawing.ContentAlignment)
        Me.ChkOutputBase.ImageIndex = CType(resources.GetObject("ChkOutputBase.ImageIndex"), Integer)
        Me.ChkOutputBase.ImeMode = CType(resources.GetObject("ChkOutputBase.ImeMode"), System.Windows.Forms.ImeMode)
        Me.ChkOutputBase.Location = CType(resources.GetObject("ChkOutputBase.Location"), System.Drawing.Point)
        Me.ChkOutputBase.Name = "ChkOutputBase"
        Me.ChkOutputBase.RightToLeft = CType(resources.GetObject("ChkOutputBase.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.ChkOutputBase.Size = CType(resources.GetObject("ChkOutputBase.Size"), System.Drawing.Size)
        Me.ChkOutputBase.TabIndex = CType(resources.GetObject("ChkOutputBase.TabIndex"), Integer)
        Me.ChkOutputBase.Text = resources.GetString("ChkOutputBase.Text")
        Me.ChkOutputBase.TextAlign = CType(resources.GetObject("ChkOutputBase.TextAlign"), System.Drawing.ContentAlignment)
        Me.ChkOutputBase.ThreeState = True
        Me.ChkOutputBase.Visible = CType(resources.GetObject("ChkOutputBase.Visible"), Boolean)
        '
        'btnOutBase
        '
        Me.btnOutBase.AccessibleDescription = resources.GetString("btnOutBase.AccessibleDescription")
        Me.btnOutBase.AccessibleName = resources.GetString("btnOutBase.AccessibleName")
        Me.btnOutBase.Anchor = CType(resources.GetObject("btnOutBase.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnOutBase.BackColor = System.Drawing.SystemColors.ControlDark
        Me.btnOutBase.BackgroundImage = CType(resources.GetObject("btnOutBase.BackgroundImage"), System.Drawing.Image)
        Me.btnOutBase.Dock = CType(resources.GetObject("btnOutBase.Dock"), System.Windows.Forms.DockStyle)
        Me.btnOutBase.Enabled = CType(resources.GetObject("btnOutBase.Enabled"), Boolean)
        Me.btnOutBase.FlatStyle = CType(resources.GetObject("btnOutBase.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnOutBase.Font = CType(resources.GetObject("btnOutBase.Font"), System.Drawing.Font)
        Me.btnOutBase.Image = CType(resources.GetObject("btnOutBase.Image"), System.Drawing.Image)
        Me.btnOutBase.ImageAlign = CType(resources.GetObject("btnOutBase.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnOutBase.ImageIndex = CType(resources.GetObject("btnOutBase.ImageIndex"), Integer)
        Me.btnOutBase.ImeMode = CType(resources.GetObject("btnOutBase.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnOutBase.Location = CType(resources.GetObject("btnOutBase.Location"), System.Drawing.Point)
        Me.btnOutBase.Name = "btnOutBase"
        Me.btnOutBase.RightToLeft = CType(resources.GetObject("btnOutBase.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnOutBase.Size = CType(resources.GetObject("btnOutBase.Size"), System.Drawing.Size)
        Me.btnOutBase.TabIndex = CType(resources.GetObject("btnOutBase.TabIndex"), Integer)
        Me.btnOutBase.Text = resources.GetString("btnOutBase.Text")
        Me.btnOutBase.TextAlign = CType(resources.GetObject("btnOutBase.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnOutBase.Visible = CType(resources.GetObject("btnOutBase.Visible"), Boolean)
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = resources.GetString("SaveFileDialog1.Filter")
        Me.SaveFileDialog1.Title = resources.GetString("SaveFileDialog1.Title")
        '
        'StatusBar2
        '
        Me.StatusBar2.AccessibleDescription = resources.GetString("StatusBar2.AccessibleDescription")
        Me.StatusBar2.AccessibleName = resources.GetString("StatusBar2.AccessibleName")
        Me.StatusBar2.Anchor = CType(resources.GetObject("StatusBar2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.StatusBar2.BackgroundImage = CType(resources.GetObject("StatusBar2.BackgroundImage"), System.Drawing.Image)
        Me.StatusBar2.Dock = CType(resources.GetObject("StatusBar2.Dock"), System.Windows.Forms.DockStyle)
        Me.StatusBar2.Enabled = CType(resources.GetObject("StatusBar2.Enabled"), Boolean)
        Me.StatusBar2.Font = CType(resources.GetObject("StatusBar2.Font"), System.Drawing.Font)
        Me.StatusBar2.ImeMode = CType(resources.GetObject("StatusBar2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.StatusBar2.Location = CType(resources.GetObject("StatusBar2.Location"), System.Drawing.Point)
        Me.StatusBar2.Name = "StatusBar2"
        Me.StatusBar2.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpSamplingRate, Me.sbpColdJunction, Me.sbpMessage})
        Me.StatusBar2.RightToLeft = CType(resources.GetObject("StatusBar2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StatusBar2.ShowPanels = True
        Me.StatusBar2.Size = CType(resources.GetObject("StatusBar2.Size"), System.Drawing.Size)
        Me.StatusBar2.TabIndex = CType(resources.GetObject("StatusBar2.TabIndex"), Integer)
        Me.StatusBar2.Text = resources.GetString("StatusBar2.Text")
        Me.StatusBar2.Visible = CType(resources.GetObject("StatusBar2.Visible"), Boolean)
        '
        'sbpSamplingRate
        '
        Me.sbpSamplingRate.Alignment = CType(resources.GetObject("sbpSamplingRate.Alignment"), System.Windows.Forms.HorizontalAlignment)
        Me.sbpSamplingRate.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbpSamplingRate.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.Raised
        Me.sbpSamplingRate.Icon = CType(resources.GetObject("sbpSamplingRate.Icon"), System.Drawing.Icon)
        Me.sbpSamplingRate.MinWidth = CType(resources.GetObject("sbpSamplingRate.MinWidth"), Integer)
        Me.sbpSamplingRate.Text = resources.GetString("sbpSamplingRate.Text")
        Me.sbpSamplingRate.ToolTipText = resources.GetString("sbpSamplingRate.ToolTipText")
        Me.sbpSamplingRate.Width = CType(resources.GetObject("sbpSamplingRate.Width"), Integer)
        '
        'sbpColdJunction
        '
        Me.sbpColdJunction.Alignment = CType(resources.GetObject("sbpColdJunction.Alignment"), System.Windows.Forms.HorizontalAlignment)
        Me.sbpColdJunction.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbpColdJunction.Icon = CType(resources.GetObject("sbpColdJunction.Icon"), System.Drawing.Icon)
        Me.sbpColdJunction.MinWidth = CType(resources.GetObject("sbpColdJunction.MinWidth"), Integer)
        Me.sbpColdJunction.Text = resources.GetString("sbpColdJunction.Text")
        Me.sbpColdJunction.ToolTipText = resources.GetString("sbpColdJunction.ToolTipText")
        Me.sbpColdJunction.Width = CType(resources.GetObject("sbpColdJunction.Width"), Integer)
        '
        'sbpMessage
        '
        Me.sbpMessage.Alignment = CType(resources.GetObject("sbpMessage.Alignment"), System.Windows.Forms.HorizontalAlignment)
        Me.sbpMessage.Icon = CType(resources.GetObject("sbpMessage.Icon"), System.Drawing.Icon)
        Me.sbpMessage.MinWidth = CType(resources.GetObject("sbpMessage.MinWidth"), Integer)
        Me.sbpMessage.Text = resources.GetString("sbpMessage.Text")
        Me.sbpMessage.ToolTipText = resources.GetString("sbpMessage.ToolTipText")
        Me.sbpMessage.Width = CType(resources.GetObject("sbpMessage.Width"), Integer)
        '
        'AnalogClock1
        '
        Me.AnalogClock1.AccessibleDescription = resources.GetString("AnalogClock1.AccessibleDescription")
        Me.AnalogClock1.AccessibleName = resources.GetString("AnalogClock1.AccessibleName")
        Me.AnalogClock1.Anchor = CType(resources.GetObject("AnalogClock1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.AnalogClock1.BackColor = System.Drawing.Color.LightCyan
        Me.AnalogClock1.BackgroundImage = CType(resources.GetObject("AnalogClock1.BackgroundImage"), System.Drawing.Image)
        Me.AnalogClock1.Bevel.InnerBorder = True
        Me.AnalogClock1.Bevel.OutterBorder = True
        Me.AnalogClock1.Bevel.Style = NineRays.Win.Widgets.BevelStyle.SolidLoweredTiltBottom
        Me.AnalogClock1.Dock = CType(resources.GetObject("AnalogClock1.Dock"), System.Windows.Forms.DockStyle)
        Me.AnalogClock1.Enabled = CType(resources.GetObject("AnalogClock1.Enabled"), Boolean)
        Me.AnalogClock1.Font = CType(resources.GetObject("AnalogClock1.Font"), System.Drawing.Font)
        Me.AnalogClock1.ForeColor = System.Drawing.Color.Maroon
        Me.AnalogClock1.ImeMode = CType(resources.GetObject("AnalogClock1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.AnalogClock1.Location = CType(resources.GetObject("AnalogClock1.Location"), System.Drawing.Point)
        Me.AnalogClock1.Name = "AnalogClock1"
        Me.AnalogClock1.PointerColor = System.Drawing.Color.Navy
        Me.AnalogClock1.RightToLeft = CType(resources.GetObject("AnalogClock1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.AnalogClock1.Size = CType(resources.GetObject("AnalogClock1.Size"), System.Drawing.Size)
        Me.AnalogClock1.TabIndex = CType(resources.GetObject("AnalogClock1.TabIndex"), Integer)
        Me.AnalogClock1.Text = resources.GetString("AnalogClock1.Text")
        Me.AnalogClock1.Visible = CType(resources.GetObject("AnalogClock1.Visible"), Boolean)
        '
        'PicLogo
        '
        Me.PicLogo.AccessibleDescription = resources.GetString("PicLogo.AccessibleDescription")
        Me.PicLogo.AccessibleName = resources.GetString("PicLogo.AccessibleName")
        Me.PicLogo.Anchor = CType(resources.GetObject("PicLogo.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.PicLogo.BackColor = System.Drawing.SystemColors.Control
        Me.PicLogo.BackgroundImage = CType(resources.GetObject("PicLogo.BackgroundImage"), System.Drawing.Image)
        Me.PicLogo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicLogo.Dock = CType(resources.GetObject("PicLogo.Dock"), System.Windows.Forms.DockStyle)
        Me.PicLogo.Enabled = CType(resources.GetObject("PicLogo.Enabled"), Boolean)
        Me.PicLogo.Font = CType(resources.GetObject("PicLogo.Font"), System.Drawing.Font)
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.ImeMode = CType(resources.GetObject("PicLogo.ImeMode"), System.Windows.Forms.ImeMode)
        Me.PicLogo.Location = CType(resources.GetObject("PicLogo.Location"), System.Drawing.Point)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.RightToLeft = CType(resources.GetObject("PicLogo.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.PicLogo.Size = CType(resources.GetObject("PicLogo.Size"), System.Drawing.Size)
        Me.PicLogo.SizeMode = CType(resources.GetObject("PicLogo.SizeMode"), System.Windows.Forms.PictureBoxSizeMode)
        Me.PicLogo.TabIndex = CType(resources.GetObject("PicLogo.TabIndex"), Integer)
        Me.PicLogo.TabStop = False
        Me.PicLogo.Text = resources.GetString("PicLogo.Text")
        Me.PicLogo.Visible = CType(resources.GetObject("PicLogo.Visible"), Boolean)
        '
        'TimerLogoClock
        '
        Me.TimerLogoClock.Interval = 1000
        '
        'btnStartSave2file
        '
        Me.btnStartSave2file.AccessibleDescription = resources.GetString("btnStartSave2file.AccessibleDescription")
        Me.btnStartSave2file.AccessibleName = resources.GetString("btnStartSave2file.AccessibleName")
        Me.btnStartSave2file.ActiveLedColor = System.Drawing.Color.Red
        Me.btnStartSave2file.Anchor = CType(resources.GetObject("btnStartSave2file.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnStartSave2file.BackgroundImage = CType(resources.GetObject("btnStartSave2file.BackgroundImage"), System.Drawing.Image)
        Me.btnStartSave2file.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.btnStartSave2file.Checked = True
        Me.btnStartSave2file.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStartSave2file.Dock = CType(resources.GetObject("btnStartSave2file.Dock"), System.Windows.Forms.DockStyle)
        Me.btnStartSave2file.Enabled = CType(resources.GetObject("btnStartSave2file.Enabled"), Boolean)
        Me.btnStartSave2file.FaceColor = System.Drawing.SystemColors.Control
        Me.btnStartSave2file.Font = CType(resources.GetObject("btnStartSave2file.Font"), System.Drawing.Font)
        Me.btnStartSave2file.HighlightColor = System.Drawing.SystemColors.Control
        Me.btnStartSave2file.ImeMode = CType(resources.GetObject("btnStartSave2file.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnStartSave2file.LedShape = NineRays.Win.Widgets.ShapeKinds.Octagon
        Me.btnStartSave2file.Location = CType(resources.GetObject("btnStartSave2file.Location"), System.Drawing.Point)
        Me.btnStartSave2file.Name = "btnStartSave2file"
        Me.btnStartSave2file.PushDepth = 4
        Me.btnStartSave2file.RightToLeft = CType(resources.GetObject("btnStartSave2file.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnStartSave2file.Shape = NineRays.Win.Widgets.ShapeKinds.Rectangle
        Me.btnStartSave2file.Size = CType(resources.GetObject("btnStartSave2file.Size"), System.Drawing.Size)
        Me.btnStartSave2file.TabIndex = CType(resources.GetObject("btnStartSave2file.TabIndex"), Integer)
        Me.btnStartSave2file.Text = resources.GetString("btnStartSave2file.Text")
        Me.btnStartSave2file.Visible = CType(resources.GetObject("btnStartSave2file.Visible"), Boolean)
        '
        'GrSelectPort
        '
        Me.GrSelectPort.AccessibleDescription = resources.GetString("GrSelectPort.AccessibleDescription")
        Me.GrSelectPort.AccessibleName = resources.GetString("GrSelectPort.AccessibleName")
        Me.GrSelectPort.Anchor = CType(resources.GetObject("GrSelectPort.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GrSelectPort.BackgroundImage = CType(resources.GetObject("GrSelectPort.BackgroundImage"), System.Drawing.Image)
        Me.GrSelectPort.Controls.Add(Me.chlstbxTCIC)
        Me.GrSelectPort.Controls.Add(Me.btnSelectPortOpen)
        Me.GrSelectPort.Controls.Add(Me.clstPorts)
        Me.GrSelectPort.Dock = CType(resources.GetObject("GrSelectPort.Dock"), System.Windows.Forms.DockStyle)
        Me.GrSelectPort.Enabled = CType(resources.GetObject("GrSelectPort.Enabled"), Boolean)
        Me.GrSelectPort.Font = CType(resources.GetObject("GrSelectPort.Font"), System.Drawing.Font)
        Me.GrSelectPort.ImeMode = CType(resources.GetObject("GrSelectPort.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GrSelectPort.Location = CType(resources.GetObject("GrSelectPort.Location"), System.Drawing.Point)
        Me.GrSelectPort.Name = "GrSelectPort"
        Me.GrSelectPort.RightToLeft = CType(resources.GetObject("GrSelectPort.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GrSelectPort.Size = CType(resources.GetObject("GrSelectPort.Size"), System.Drawing.Size)
        Me.GrSelectPort.TabIndex = CType(resources.GetObject("GrSelectPort.TabIndex"), Integer)
        Me.GrSelectPort.TabStop = False
        Me.GrSelectPort.Text = resources.GetString("GrSelectPort.Text")
        Me.GrSelectPort.Visible = CType(resources.GetObject("GrSelectPort.Visible"), Boolean)
        '
        'chlstbxTCIC
        '
        Me.chlstbxTCIC.AccessibleDescription = resources.GetString("chlstbxTCIC.AccessibleDescription")
        Me.chlstbxTCIC.AccessibleName = resources.GetString("chlstbxTCIC.AccessibleName")
        Me.chlstbxTCIC.Anchor = CType(resources.GetObject("chlstbxTCIC.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chlstbxTCIC.BackgroundImage = CType(resources.GetObject("chlstbxTCIC.BackgroundImage"), System.Drawing.Image)
        Me.chlstbxTCIC.ColumnWidth = CType(resources.GetObject("chlstbxTCIC.ColumnWidth"), Integer)
        Me.chlstbxTCIC.Dock = CType(resources.GetObject("chlstbxTCIC.Dock"), System.Windows.Forms.DockStyle)
        Me.chlstbxTCIC.Enabled = CType(resources.GetObject("chlstbxTCIC.Enabled"), Boolean)
        Me.chlstbxTCIC.Font = CType(resources.GetObject("chlstbxTCIC.Font"), System.Drawing.Font)
        Me.chlstbxTCIC.HorizontalExtent = CType(resources.GetObject("chlstbxTCIC.HorizontalExtent"), Integer)
        Me.chlstbxTCIC.HorizontalScrollbar = CType(resources.GetObject("chlstbxTCIC.HorizontalScrollbar"), Boolean)
        Me.chlstbxTCIC.ImeMode = CType(resources.GetObject("chlstbxTCIC.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chlstbxTCIC.IntegralHeight = CType(resources.GetObject("chlstbxTCIC.IntegralHeight"), Boolean)
        Me.chlstbxTCIC.Location = CType(resources.GetObject("chlstbxTCIC.Location"), System.Drawing.Point)
        Me.chlstbxTCIC.Name = "chlstbxTCIC"
        Me.chlstbxTCIC.RightToLeft = CType(resources.GetObject("chlstbxTCIC.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chlstbxTCIC.ScrollAlwaysVisible = CType(resources.GetObject("chlstbxTCIC.ScrollAlwaysVisible"), Boolean)
        Me.chlstbxTCIC.Size = CType(resources.GetObject("chlstbxTCIC.Size"), System.Drawing.Size)
        Me.chlstbxTCIC.TabIndex = CType(resources.GetObject("chlstbxTCIC.TabIndex"), Integer)
        Me.chlstbxTCIC.TabStop = False
        Me.chlstbxTCIC.Visible = CType(resources.GetObject("chlstbxTCIC.Visible"), Boolean)
        '
        'btnSelectPortOpen
        '
        Me.btnSelectPortOpen.AccessibleDescription = resources.GetString("btnSelectPortOpen.AccessibleDescription")
        Me.btnSelectPortOpen.AccessibleName = resources.GetString("btnSelectPortOpen.AccessibleName")
        Me.btnSelectPortOpen.Anchor = CType(resources.GetObject("btnSelectPortOpen.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.btnSelectPortOpen.BackgroundImage = CType(resources.GetObject("btnSelectPortOpen.BackgroundImage"), System.Drawing.Image)
        Me.btnSelectPortOpen.Dock = CType(resources.GetObject("btnSelectPortOpen.Dock"), System.Windows.Forms.DockStyle)
        Me.btnSelectPortOpen.Enabled = CType(resources.GetObject("btnSelectPortOpen.Enabled"), Boolean)
        Me.btnSelectPortOpen.FlatStyle = CType(resources.GetObject("btnSelectPortOpen.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.btnSelectPortOpen.Font = CType(resources.GetObject("btnSelectPortOpen.Font"), System.Drawing.Font)
        Me.btnSelectPortOpen.Image = CType(resources.GetObject("btnSelectPortOpen.Image"), System.Drawing.Image)
        Me.btnSelectPortOpen.ImageAlign = CType(resources.GetObject("btnSelectPortOpen.ImageAlign"), System.Drawing.ContentAlignment)
        Me.btnSelectPortOpen.ImageIndex = CType(resources.GetObject("btnSelectPortOpen.ImageIndex"), Integer)
        Me.btnSelectPortOpen.ImeMode = CType(resources.GetObject("btnSelectPortOpen.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnSelectPortOpen.Location = CType(resources.GetObject("btnSelectPortOpen.Location"), System.Drawing.Point)
        Me.btnSelectPortOpen.Name = "btnSelectPortOpen"
        Me.btnSelectPortOpen.RightToLeft = CType(resources.GetObject("btnSelectPortOpen.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnSelectPortOpen.Size = CType(resources.GetObject("btnSelectPortOpen.Size"), System.Drawing.Size)
        Me.btnSelectPortOpen.TabIndex = CType(resources.GetObject("btnSelectPortOpen.TabIndex"), Integer)
        Me.btnSelectPortOpen.Text = resources.GetString("btnSelectPortOpen.Text")
        Me.btnSelectPortOpen.TextAlign = CType(resources.GetObject("btnSelectPortOpen.TextAlign"), System.Drawing.ContentAlignment)
        Me.btnSelectPortOpen.Visible = CType(resources.GetObject("btnSelectPortOpen.Visible"), Boolean)
        '
        'clstPorts
        '
        Me.clstPorts.AccessibleDescription = resources.GetString("clstPorts.AccessibleDescription")
        Me.clstPorts.AccessibleName = resources.GetString("clstPorts.AccessibleName")
        Me.clstPorts.Anchor = CType(resources.GetObject("clstPorts.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.clstPorts.BackgroundImage = CType(resources.GetObject("clstPorts.BackgroundImage"), System.Drawing.Image)
        Me.clstPorts.ColumnWidth = CType(resources.GetObject("clstPorts.ColumnWidth"), Integer)
        Me.clstPorts.Dock = CType(resources.GetObject("clstPorts.Dock"), System.Windows.Forms.DockStyle)
        Me.clstPorts.Enabled = CType(resources.GetObject("clstPorts.Enabled"), Boolean)
        Me.clstPorts.Font = CType(resources.GetObject("clstPorts.Font"), System.Drawing.Font)
        Me.clstPorts.HorizontalExtent = CType(resources.GetObject("clstPorts.HorizontalExtent"), Integer)
        Me.clstPorts.HorizontalScrollbar = CType(resources.GetObject("clstPorts.HorizontalScrollbar"), Boolean)
        Me.clstPorts.ImeMode = CType(resources.GetObject("clstPorts.ImeMode"), System.Windows.Forms.ImeMode)
        Me.clstPorts.IntegralHeight = CType(resources.GetObject("clstPorts.IntegralHeight"), Boolean)
        Me.clstPorts.Location = CType(resources.GetObject("clstPorts.Location"), System.Drawing.Point)
        Me.clstPorts.Name = "clstPorts"
        Me.clstPorts.RightToLeft = CType(resources.GetObject("clstPorts.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.clstPorts.ScrollAlwaysVisible = CType(resources.GetObject("clstPorts.ScrollAlwaysVisible"), Boolean)
        Me.clstPorts.Size = CType(resources.GetObject("clstPorts.Size"), System.Drawing.Size)
        Me.clstPorts.TabIndex = CType(resources.GetObject("clstPorts.TabIndex"), Integer)
        Me.clstPorts.TabStop = False
        Me.clstPorts.Visible = CType(resources.GetObject("clstPorts.Visible"), Boolean)
        '
        'TmrStartSave2File
        '
        '
        'TimerForOutputs
        '
        Me.TimerForOutputs.Interval = 500
        '
        'chkShowDateTime4eR
        '
        Me.chkShowDateTime4eR.AccessibleDescription = resources.GetString("chkShowDateTime4eR.AccessibleDescription")
        Me.chkShowDateTime4eR.AccessibleName = resources.GetString("chkShowDateTime4eR.AccessibleName")
        Me.chkShowDateTime4eR.Anchor = CType(resources.GetObject("chkShowDateTime4eR.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkShowDateTime4eR.Appearance = CType(resources.GetObject("chkShowDateTime4eR.Appearance"), System.Windows.Forms.Appearance)
        Me.chkShowDateTime4eR.BackgroundImage = CType(resources.GetObject("chkShowDateTime4eR.BackgroundImage"), System.Drawing.Image)
        Me.chkShowDateTime4eR.CheckAlign = CType(resources.GetObject("chkShowDateTime4eR.CheckAlign"), System.Drawing.ContentAlignment)
        Me.chkShowDateTime4eR.Dock = CType(resources.GetObject("chkShowDateTime4eR.Dock"), System.Windows.Forms.DockStyle)
        Me.chkShowDateTime4eR.Enabled = CType(resources.GetObject("chkShowDateTime4eR.Enabled"), Boolean)
        Me.chkShowDateTime4eR.FlatStyle = CType(resources.GetObject("chkShowDateTime4eR.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.chkShowDateTime4eR.Font = CType(resources.GetObject("chkShowDateTime4eR.Font"), System.Drawing.Font)
        Me.chkShowDateTime4eR.Image = CType(resources.GetObject("chkShowDateTime4eR.Image"), System.Drawing.Image)
        Me.chkShowDateTime4eR.ImageAlign = CType(resources.GetObject("chkShowDateTime4eR.ImageAlign"), System.Drawing.ContentAlignment)
        Me.chkShowDateTime4eR.ImageIndex = CType(resources.GetObject("chkShowDateTime4eR.ImageIndex"), Integer)
        Me.chkShowDateTime4eR.ImeMode = CType(resources.GetObject("chkShowDateTime4eR.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkShowDateTime4eR.Location = CType(resources.GetObject("chkShowDateTime4eR.Location"), System.Drawing.Point)
        Me.chkShowDateTime4eR.Name = "chkShowDateTime4eR"
        Me.chkShowDateTime4eR.RightToLeft = CType(resources.GetObject("chkShowDateTime4eR.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkShowDateTime4eR.Size = CType(resources.GetObject("chkShowDateTime4eR.Size"), System.Drawing.Size)
        Me.chkShowDateTime4eR.TabIndex = CType(resources.GetObject("chkShowDateTime4eR.TabIndex"), Integer)
        Me.chkShowDateTime4eR.Text = resources.GetString("chkShowDateTime4eR.Text")
        Me.chkShowDateTime4eR.TextAlign = CType(resources.GetObject("chkShowDateTime4eR.TextAlign"), System.Drawing.ContentAlignment)
        Me.chkShowDateTime4eR.Visible = CType(resources.GetObject("chkShowDateTime4eR.Visible"), Boolean)
        '
        'chkShowTimeMS4eR
        '
        Me.chkShowTimeMS4eR.AccessibleDescription = resources.GetString("chkShowTimeMS4eR.AccessibleDescription")
        Me.chkShowTimeMS4eR.AccessibleName = resources.GetString("chkShowTimeMS4eR.AccessibleName")
        Me.chkShowTimeMS4eR.Anchor = CType(resources.GetObject("chkShowTimeMS4eR.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkShowTimeMS4eR.Appearance = CType(resources.GetObject("chkShowTimeMS4eR.Appearance"), System.Windows.Forms.Appearance)
        Me.chkShowTimeMS4eR.BackgroundImage = CType(resources.GetObject("chkShowTimeMS4eR.BackgroundImage"), System.Drawing.Image)
        Me.chkShowTimeMS4eR.CheckAlign = CType(resources.GetObject("chkShowTimeMS4eR.CheckAlign"), System.Drawing.ContentAlignment)
        Me.chkShowTimeMS4eR.Dock = CType(resources.GetObject("chkShowTimeMS4eR.Dock"), System.Windows.Forms.DockStyle)
        Me.chkShowTimeMS4eR.Enabled = CType(resources.GetObject("chkShowTimeMS4eR.Enabled"), Boolean)
        Me.chkShowTimeMS4eR.FlatStyle = CType(resources.GetObject("chkShowTimeMS4eR.FlatStyle"), System.Windows.Forms.FlatStyle)
        Me.chkShowTimeMS4eR.Font = CType(resources.GetObject("chkShowTimeMS4eR.Font"), System.Drawing.Font)
        Me.chkShowTimeMS4eR.Image = CType(resources.GetObject("chkShowTimeMS4eR.Image"), System.Drawing.Image)
        Me.chkShowTimeMS4eR.ImageAlign = CType(resources.GetObject("chkShowTimeMS4eR.ImageAlign"), System.Drawing.ContentAlignment)
        Me.chkShowTimeMS4eR.ImageIndex = CType(resources.GetObject("chkShowTimeMS4eR.ImageIndex"), Integer)
        Me.chkShowTimeMS4eR.ImeMode = CType(resources.GetObject("chkShowTimeMS4eR.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkShowTimeMS4eR.Location = CType(resources.GetObject("chkShowTimeMS4eR.Location"), System.Drawing.Point)
        Me.chkShowTimeMS4eR.Name = "chkShowTimeMS4eR"
        Me.chkShowTimeMS4eR.RightToLeft = CType(resources.GetObject("chkShowTimeMS4eR.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkShowTimeMS4eR.Size = CType(resources.GetObject("chkShowTimeMS4eR.Size"), System.Drawing.Size)
        Me.chkShowTimeMS4eR.TabIndex = CType(resources.GetObject("chkShowTimeMS4eR.TabIndex"), Integer)
        Me.chkShowTimeMS4eR.Text = resources.GetString("chkShowTimeMS4eR.Text")
        Me.chkShowTimeMS4eR.TextAlign = CType(resources.GetObject("chkShowTimeMS4eR.TextAlign"), System.Drawing.ContentAlignment)
        Me.chkShowTimeMS4eR.Visible = CType(resources.GetObject("chkShowTimeMS4eR.Visible"), Boolean)
        '
        'MDIGenForm
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScaleBaseSize = CType(resources.GetObject("$this.AutoScaleBaseSize"), System.Drawing.Size)
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = CType(resources.GetObject("$this.ClientSize"), System.Drawing.Size)
        Me.Controls.Add(Me.chkShowTimeMS4eR)
        Me.Controls.Add(Me.chkShowDateTime4eR)
        Me.Controls.Add(Me.GrSelectPort)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.AnalogClock1)
        Me.Controls.Add(Me.btnStartSave2file)
        Me.Controls.Add(Me.StatusBar2)
        Me.Controls.Add(Me.txtSelectedModem)
        Me.Controls.Add(Me.LbL_CJT_unit)
        Me.Controls.Add(Me.LbL_CJT_Data)
        Me.Controls.Add(Me.LColdJuncT)
        Me.Controls.Add(Me.btnMaximizeAllChannelFm)
        Me.Controls.Add(Me.btnMinimizeAllChannelFm)
        Me.Controls.Add(Me.btnCheckFPorts)
        Me.Controls.Add(Me.btnCheckModems)
        Me.Controls.Add(Me.GrOutputs)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.MaximizeBox = False
        Me.MaximumSize = CType(resources.GetObject("$this.MaximumSize"), System.Drawing.Size)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = CType(resources.GetObject("$this.MinimumSize"), System.Drawing.Size)
        Me.Name = "MDIGenForm"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.StartPosition = CType(resources.GetObject("$this.StartPosition"), System.Windows.Forms.FormStartPosition)
        Me.Text = resources.GetString("$this.Text")
        Me.GrOutputs.ResumeLayout(False)
        CType(Me.sbpSamplingRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpColdJunction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpMessage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrSelectPort.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

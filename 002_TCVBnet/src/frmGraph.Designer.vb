Partial Class frmGraph
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents txtMaxRange As System.Windows.Forms.TextBox
    Public WithEvents txtMinRange As System.Windows.Forms.TextBox
    Public WithEvents pctYscale As System.Windows.Forms.PictureBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents pctTime As System.Windows.Forms.PictureBox
    Public WithEvents pctA2D As System.Windows.Forms.PictureBox
    Public WithEvents ShpPoint As System.Windows.Forms.Label
    Public WithEvents lblAutoSz As System.Windows.Forms.Label
    Public WithEvents pctPoint As System.Windows.Forms.PictureBox
    Public WithEvents txtMinDif As System.Windows.Forms.TextBox
    Public WithEvents TxtMaxReading As System.Windows.Forms.TextBox
    Public WithEvents TxtMaxTime As System.Windows.Forms.TextBox
    Public WithEvents TxtMinReading As System.Windows.Forms.TextBox
    Public WithEvents TxtMinTime As System.Windows.Forms.TextBox
    Public WithEvents txtCur As System.Windows.Forms.TextBox
    Public WithEvents TxtMin As System.Windows.Forms.TextBox
    Public WithEvents txtMax As System.Windows.Forms.TextBox
    Public WithEvents lblMaxReading As System.Windows.Forms.Label
    Public WithEvents lblMaxTime As System.Windows.Forms.Label
    Public WithEvents lblMinReading As System.Windows.Forms.Label
    Public WithEvents lblCur As System.Windows.Forms.Label
    Public WithEvents lblMin As System.Windows.Forms.Label
    Public WithEvents lblMax As System.Windows.Forms.Label
    Public WithEvents txtCurIndex As System.Windows.Forms.TextBox
    Public WithEvents txtMinMaxCouner As System.Windows.Forms.TextBox
    Public WithEvents txtLeftpct As System.Windows.Forms.TextBox
    Public WithEvents txtRightIndex As System.Windows.Forms.TextBox
    Public WithEvents txtLeftIndex As System.Windows.Forms.TextBox
    Public WithEvents txtMaxIndex As System.Windows.Forms.TextBox
    Public WithEvents txtMinIndex As System.Windows.Forms.TextBox
    Public WithEvents txtTime As System.Windows.Forms.TextBox
    Public WithEvents lblCurIndex As System.Windows.Forms.Label
    Public WithEvents lblMinmaxCouner As System.Windows.Forms.Label
    Public WithEvents lblLeftpct As System.Windows.Forms.Label
    Public WithEvents lblRightIndex As System.Windows.Forms.Label
    Public WithEvents LblLeftIndex As System.Windows.Forms.Label
    Public WithEvents lblMaxIndex As System.Windows.Forms.Label
    Public WithEvents lblMinIndex As System.Windows.Forms.Label
    Public WithEvents lblTime As System.Windows.Forms.Label
    Public WithEvents lblChanNumber As System.Windows.Forms.Label
    Friend WithEvents pctGraph As System.Windows.Forms.Panel
    Public WithEvents pctXscale As System.Windows.Forms.PictureBox
    Public WithEvents lblMinTime As System.Windows.Forms.Label
    Friend WithEvents tmrGraph As System.Windows.Forms.Timer
    Friend WithEvents LbLamp As System.Windows.Forms.Label
    Friend WithEvents LbLSPstateD As System.Windows.Forms.Label
    Friend WithEvents LbLUnit As System.Windows.Forms.Label
    Friend WithEvents LbLTimeUnit As System.Windows.Forms.Label
    Friend WithEvents OscGraph As NineRays.Win.Widgets.Oscilloscope
    Friend WithEvents btnRestore As System.Windows.Forms.Button
    Friend WithEvents btnMaximize As System.Windows.Forms.Button
    Public WithEvents pctGraph2 As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGraph))
        Me.txtMaxRange = New System.Windows.Forms.TextBox()
        Me.txtMinRange = New System.Windows.Forms.TextBox()
        Me.pctYscale = New System.Windows.Forms.PictureBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.pctGraph = New System.Windows.Forms.Panel()
        Me.pctTime = New System.Windows.Forms.PictureBox()
        Me.pctA2D = New System.Windows.Forms.PictureBox()
        Me.ShpPoint = New System.Windows.Forms.Label()
        Me.lblAutoSz = New System.Windows.Forms.Label()
        Me.pctPoint = New System.Windows.Forms.PictureBox()
        Me.OscGraph = New NineRays.Win.Widgets.Oscilloscope()
        Me.txtMinDif = New System.Windows.Forms.TextBox()
        Me.TxtMaxReading = New System.Windows.Forms.TextBox()
        Me.TxtMaxTime = New System.Windows.Forms.TextBox()
        Me.TxtMinReading = New System.Windows.Forms.TextBox()
        Me.TxtMinTime = New System.Windows.Forms.TextBox()
        Me.txtCur = New System.Windows.Forms.TextBox()
        Me.TxtMin = New System.Windows.Forms.TextBox()
        Me.txtMax = New System.Windows.Forms.TextBox()
        Me.pctGraph2 = New System.Windows.Forms.PictureBox()
        Me.lblMaxReading = New System.Windows.Forms.Label()
        Me.lblMaxTime = New System.Windows.Forms.Label()
        Me.lblMinReading = New System.Windows.Forms.Label()
        Me.lblCur = New System.Windows.Forms.Label()
        Me.lblMin = New System.Windows.Forms.Label()
        Me.lblMax = New System.Windows.Forms.Label()
        Me.txtCurIndex = New System.Windows.Forms.TextBox()
        Me.txtMinMaxCouner = New System.Windows.Forms.TextBox()
        Me.txtLeftpct = New System.Windows.Forms.TextBox()
        Me.txtRightIndex = New System.Windows.Forms.TextBox()
        Me.txtLeftIndex = New System.Windows.Forms.TextBox()
        Me.txtMaxIndex = New System.Windows.Forms.TextBox()
        Me.txtMinIndex = New System.Windows.Forms.TextBox()
        Me.txtTime = New System.Windows.Forms.TextBox()
        Me.lblCurIndex = New System.Windows.Forms.Label()
        Me.lblMinmaxCouner = New System.Windows.Forms.Label()
        Me.lblLeftpct = New System.Windows.Forms.Label()
        Me.lblRightIndex = New System.Windows.Forms.Label()
        Me.LblLeftIndex = New System.Windows.Forms.Label()
        Me.lblMaxIndex = New System.Windows.Forms.Label()
        Me.lblMinIndex = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblChanNumber = New System.Windows.Forms.Label()
        Me.pctXscale = New System.Windows.Forms.PictureBox()
        Me.lblMinTime = New System.Windows.Forms.Label()
        Me.tmrGraph = New System.Windows.Forms.Timer(Me.components)
        Me.LbLamp = New System.Windows.Forms.Label()
        Me.LbLSPstateD = New System.Windows.Forms.Label()
        Me.LbLUnit = New System.Windows.Forms.Label()
        Me.LbLTimeUnit = New System.Windows.Forms.Label()
        Me.btnRestore = New System.Windows.Forms.Button()
        Me.btnMaximize = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        Me.pctGraph.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMaxRange
        '
        Me.txtMaxRange.AcceptsReturn = True
        Me.txtMaxRange.AutoSize = False
        Me.txtMaxRange.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxRange.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxRange.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxRange.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxRange.Location = New System.Drawing.Point(5, 9)
        Me.txtMaxRange.MaxLength = 0
        Me.txtMaxRange.Name = "txtMaxRange"
        Me.txtMaxRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxRange.Size = New System.Drawing.Size(33, 18)
        Me.txtMaxRange.TabIndex = 10
        Me.txtMaxRange.Text = "300"
        '
        'txtMinRange
        '
        Me.txtMinRange.AcceptsReturn = True
        Me.txtMinRange.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.txtMinRange.AutoSize = False
        Me.txtMinRange.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinRange.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinRange.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinRange.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinRange.Location = New System.Drawing.Point(28, 181)
        Me.txtMinRange.MaxLength = 0
        Me.txtMinRange.Name = "txtMinRange"
        Me.txtMinRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMinRange.Size = New System.Drawing.Size(33, 17)
        Me.txtMinRange.TabIndex = 9
        Me.txtMinRange.Text = "100"
        '
        'pctYscale
        '
        Me.pctYscale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pctYscale.BackColor = System.Drawing.SystemColors.Control
        Me.pctYscale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctYscale.Cursor = System.Windows.Forms.Cursors.Default
        Me.pctYscale.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.pctYscale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pctYscale.Location = New System.Drawing.Point(0, 30)
        Me.pctYscale.Name = "pctYscale"
        Me.pctYscale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pctYscale.Size = New System.Drawing.Size(47, 148)
        Me.pctYscale.TabIndex = 8
        Me.pctYscale.TabStop = False
        '
        'Frame1
        '
        Me.Frame1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.pctGraph)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(56, 28)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(188, 137)
        Me.Frame1.TabIndex = 7
        Me.Frame1.TabStop = False
        '
        'pctGraph
        '
        Me.pctGraph.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pctGraph.BackColor = System.Drawing.Color.Black
        Me.pctGraph.Controls.Add(Me.pctTime)
        Me.pctGraph.Controls.Add(Me.pctA2D)
        Me.pctGraph.Controls.Add(Me.ShpPoint)
        Me.pctGraph.Controls.Add(Me.lblAutoSz)
        Me.pctGraph.Controls.Add(Me.pctPoint)
        Me.pctGraph.Controls.Add(Me.OscGraph)
        Me.pctGraph.Cursor = System.Windows.Forms.Cursors.Default
        Me.pctGraph.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pctGraph.ForeColor = System.Drawing.Color.White
        Me.pctGraph.Location = New System.Drawing.Point(0, 7)
        Me.pctGraph.Name = "pctGraph"
        Me.pctGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pctGraph.Size = New System.Drawing.Size(723, 130)
        Me.pctGraph.TabIndex = 1
        Me.pctGraph.TabStop = True
        '
        'pctTime
        '
        Me.pctTime.BackColor = System.Drawing.SystemColors.Window
        Me.pctTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.pctTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pctTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pctTime.Location = New System.Drawing.Point(16, 62)
        Me.pctTime.Name = "pctTime"
        Me.pctTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pctTime.Size = New System.Drawing.Size(51, 15)
        Me.pctTime.TabIndex = 32
        Me.pctTime.TabStop = False
        '
        'pctA2D
        '
        Me.pctA2D.BackColor = System.Drawing.SystemColors.Window
        Me.pctA2D.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctA2D.Cursor = System.Windows.Forms.Cursors.Default
        Me.pctA2D.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pctA2D.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pctA2D.Location = New System.Drawing.Point(18, 10)
        Me.pctA2D.Name = "pctA2D"
        Me.pctA2D.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pctA2D.Size = New System.Drawing.Size(51, 15)
        Me.pctA2D.TabIndex = 31
        Me.pctA2D.TabStop = False
        '
        'ShpPoint
        '
        Me.ShpPoint.AutoSize = True
        Me.ShpPoint.BackColor = System.Drawing.Color.Transparent
        Me.ShpPoint.Cursor = System.Windows.Forms.Cursors.Default
        Me.ShpPoint.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShpPoint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ShpPoint.Location = New System.Drawing.Point(146, 10)
        Me.ShpPoint.Name = "ShpPoint"
        Me.ShpPoint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShpPoint.Size = New System.Drawing.Size(10, 16)
        Me.ShpPoint.TabIndex = 43
        Me.ShpPoint.Text = "o"
        Me.ShpPoint.Visible = False
        '
        'lblAutoSz
        '
        Me.lblAutoSz.AutoSize = True
        Me.lblAutoSz.BackColor = System.Drawing.SystemColors.Control
        Me.lblAutoSz.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAutoSz.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoSz.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAutoSz.Location = New System.Drawing.Point(86, 42)
        Me.lblAutoSz.Name = "lblAutoSz"
        Me.lblAutoSz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAutoSz.Size = New System.Drawing.Size(50, 16)
        Me.lblAutoSz.TabIndex = 33
        Me.lblAutoSz.Text = "lblAutoSz"
        Me.lblAutoSz.Visible = False
        '
        'pctPoint
        '
        Me.pctPoint.BackColor = System.Drawing.SystemColors.Info
        Me.pctPoint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctPoint.Cursor = System.Windows.Forms.Cursors.Default
        Me.pctPoint.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pctPoint.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pctPoint.Location = New System.Drawing.Point(184, 52)
        Me.pctPoint.Name = "pctPoint"
        Me.pctPoint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pctPoint.Size = New System.Drawing.Size(31, 11)
        Me.pctPoint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctPoint.TabIndex = 30
        Me.pctPoint.TabStop = False
        Me.pctPoint.Visible = False
        '
        'OscGraph
        '
        Me.OscGraph.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OscGraph.BackColor = System.Drawing.Color.Black
        Me.OscGraph.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Raised
        Me.OscGraph.ForeColor = System.Drawing.Color.Green
        Me.OscGraph.GridStepX = 40
        Me.OscGraph.GridStepY = 40
        Me.OscGraph.Location = New System.Drawing.Point(8, 21)
        Me.OscGraph.Maximum = 200
        Me.OscGraph.Name = "OscGraph"
        Me.OscGraph.Size = New System.Drawing.Size(232, 0)
        Me.OscGraph.TabIndex = 45
        Me.OscGraph.Text = "Oscilloscope1"
        Me.OscGraph.Visible = False
        '
        'txtMinDif
        '
        Me.txtMinDif.AcceptsReturn = True
        Me.txtMinDif.AutoSize = False
        Me.txtMinDif.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinDif.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinDif.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinDif.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinDif.Location = New System.Drawing.Point(21, 192)
        Me.txtMinDif.MaxLength = 0
        Me.txtMinDif.Name = "txtMinDif"
        Me.txtMinDif.ReadOnly = True
        Me.txtMinDif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMinDif.Size = New System.Drawing.Size(43, 21)
        Me.txtMinDif.TabIndex = 58
        Me.txtMinDif.Text = "0"
        Me.txtMinDif.Visible = False
        '
        'TxtMaxReading
        '
        Me.TxtMaxReading.AcceptsReturn = True
        Me.TxtMaxReading.AutoSize = False
        Me.TxtMaxReading.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMaxReading.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMaxReading.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaxReading.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMaxReading.Location = New System.Drawing.Point(481, 172)
        Me.TxtMaxReading.MaxLength = 0
        Me.TxtMaxReading.Name = "TxtMaxReading"
        Me.TxtMaxReading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMaxReading.Size = New System.Drawing.Size(43, 21)
        Me.TxtMaxReading.TabIndex = 55
        Me.TxtMaxReading.Text = "00000"
        '
        'TxtMaxTime
        '
        Me.TxtMaxTime.AcceptsReturn = True
        Me.TxtMaxTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMaxTime.AutoSize = False
        Me.TxtMaxTime.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMaxTime.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMaxTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaxTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMaxTime.Location = New System.Drawing.Point(198, 189)
        Me.TxtMaxTime.MaxLength = 0
        Me.TxtMaxTime.Name = "TxtMaxTime"
        Me.TxtMaxTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMaxTime.Size = New System.Drawing.Size(52, 18)
        Me.TxtMaxTime.TabIndex = 54
        Me.TxtMaxTime.Text = "0"
        Me.TxtMaxTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMinReading
        '
        Me.TxtMinReading.AcceptsReturn = True
        Me.TxtMinReading.AutoSize = False
        Me.TxtMinReading.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMinReading.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMinReading.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMinReading.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMinReading.Location = New System.Drawing.Point(317, 174)
        Me.TxtMinReading.MaxLength = 0
        Me.TxtMinReading.Name = "TxtMinReading"
        Me.TxtMinReading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMinReading.Size = New System.Drawing.Size(43, 21)
        Me.TxtMinReading.TabIndex = 51
        Me.TxtMinReading.Text = "00000"
        '
        'TxtMinTime
        '
        Me.TxtMinTime.AcceptsReturn = True
        Me.TxtMinTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TxtMinTime.AutoSize = False
        Me.TxtMinTime.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMinTime.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMinTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMinTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMinTime.Location = New System.Drawing.Point(66, 189)
        Me.TxtMinTime.MaxLength = 0
        Me.TxtMinTime.Name = "TxtMinTime"
        Me.TxtMinTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMinTime.Size = New System.Drawing.Size(52, 17)
        Me.TxtMinTime.TabIndex = 50
        Me.TxtMinTime.Text = "0"
        Me.TxtMinTime.Visible = False
        '
        'txtCur
        '
        Me.txtCur.AcceptsReturn = True
        Me.txtCur.AutoSize = False
        Me.txtCur.BackColor = System.Drawing.SystemColors.Window
        Me.txtCur.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCur.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCur.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCur.Location = New System.Drawing.Point(161, 246)
        Me.txtCur.MaxLength = 0
        Me.txtCur.Name = "txtCur"
        Me.txtCur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCur.Size = New System.Drawing.Size(61, 21)
        Me.txtCur.TabIndex = 48
        Me.txtCur.Text = "0"
        '
        'TxtMin
        '
        Me.TxtMin.AcceptsReturn = True
        Me.TxtMin.AutoSize = False
        Me.TxtMin.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMin.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMin.Location = New System.Drawing.Point(321, 246)
        Me.TxtMin.MaxLength = 0
        Me.TxtMin.Name = "TxtMin"
        Me.TxtMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMin.Size = New System.Drawing.Size(43, 21)
        Me.TxtMin.TabIndex = 46
        Me.TxtMin.Text = "00000"
        Me.TxtMin.Visible = False
        '
        'txtMax
        '
        Me.txtMax.AcceptsReturn = True
        Me.txtMax.AutoSize = False
        Me.txtMax.BackColor = System.Drawing.SystemColors.Window
        Me.txtMax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMax.Location = New System.Drawing.Point(477, 248)
        Me.txtMax.MaxLength = 0
        Me.txtMax.Name = "txtMax"
        Me.txtMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMax.Size = New System.Drawing.Size(61, 19)
        Me.txtMax.TabIndex = 44
        Me.txtMax.Text = "0"
        Me.txtMax.Visible = False
        '
        'pctGraph2
        '
        Me.pctGraph2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.pctGraph2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pctGraph2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pctGraph2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pctGraph2.Location = New System.Drawing.Point(89, 190)
        Me.pctGraph2.Name = "pctGraph2"
        Me.pctGraph2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pctGraph2.Size = New System.Drawing.Size(40, 34)
        Me.pctGraph2.TabIndex = 43
        Me.pctGraph2.TabStop = False
        '
        'lblMaxReading
        '
        Me.lblMaxReading.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxReading.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxReading.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxReading.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxReading.Location = New System.Drawing.Point(399, 176)
        Me.lblMaxReading.Name = "lblMaxReading"
        Me.lblMaxReading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxReading.Size = New System.Drawing.Size(61, 15)
        Me.lblMaxReading.TabIndex = 57
        Me.lblMaxReading.Text = "Max reading"
        '
        'lblMaxTime
        '
        Me.lblMaxTime.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxTime.Location = New System.Drawing.Point(266, 11)
        Me.lblMaxTime.Name = "lblMaxTime"
        Me.lblMaxTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxTime.Size = New System.Drawing.Size(47, 12)
        Me.lblMaxTime.TabIndex = 56
        Me.lblMaxTime.Text = "Time(ms)"
        Me.lblMaxTime.Visible = False
        '
        'lblMinReading
        '
        Me.lblMinReading.BackColor = System.Drawing.SystemColors.Control
        Me.lblMinReading.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMinReading.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinReading.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMinReading.Location = New System.Drawing.Point(235, 178)
        Me.lblMinReading.Name = "lblMinReading"
        Me.lblMinReading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMinReading.Size = New System.Drawing.Size(61, 15)
        Me.lblMinReading.TabIndex = 53
        Me.lblMinReading.Text = "Min reading"
        '
        'lblCur
        '
        Me.lblCur.BackColor = System.Drawing.SystemColors.Control
        Me.lblCur.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCur.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCur.Location = New System.Drawing.Point(83, 252)
        Me.lblCur.Name = "lblCur"
        Me.lblCur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCur.Size = New System.Drawing.Size(75, 15)
        Me.lblCur.TabIndex = 49
        Me.lblCur.Text = "Current reading"
        '
        'lblMin
        '
        Me.lblMin.BackColor = System.Drawing.SystemColors.Control
        Me.lblMin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMin.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMin.Location = New System.Drawing.Point(239, 248)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMin.Size = New System.Drawing.Size(61, 15)
        Me.lblMin.TabIndex = 47
        Me.lblMin.Text = "Min reading"
        Me.lblMin.Visible = False
        '
        'lblMax
        '
        Me.lblMax.BackColor = System.Drawing.SystemColors.Control
        Me.lblMax.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMax.Location = New System.Drawing.Point(401, 250)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMax.Size = New System.Drawing.Size(65, 15)
        Me.lblMax.TabIndex = 45
        Me.lblMax.Text = "Max reading"
        Me.lblMax.Visible = False
        '
        'txtCurIndex
        '
        Me.txtCurIndex.AcceptsReturn = True
        Me.txtCurIndex.AutoSize = False
        Me.txtCurIndex.BackColor = System.Drawing.SystemColors.Window
        Me.txtCurIndex.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCurIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurIndex.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCurIndex.Location = New System.Drawing.Point(237, 344)
        Me.txtCurIndex.MaxLength = 0
        Me.txtCurIndex.Name = "txtCurIndex"
        Me.txtCurIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCurIndex.Size = New System.Drawing.Size(61, 21)
        Me.txtCurIndex.TabIndex = 74
        Me.txtCurIndex.Text = "0"
        Me.txtCurIndex.Visible = False
        '
        'txtMinMaxCouner
        '
        Me.txtMinMaxCouner.AcceptsReturn = True
        Me.txtMinMaxCouner.AutoSize = False
        Me.txtMinMaxCouner.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinMaxCouner.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinMaxCouner.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinMaxCouner.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinMaxCouner.Location = New System.Drawing.Point(391, 348)
        Me.txtMinMaxCouner.MaxLength = 0
        Me.txtMinMaxCouner.Name = "txtMinMaxCouner"
        Me.txtMinMaxCouner.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMinMaxCouner.Size = New System.Drawing.Size(21, 21)
        Me.txtMinMaxCouner.TabIndex = 72
        Me.txtMinMaxCouner.Text = "0"
        Me.txtMinMaxCouner.Visible = False
        '
        'txtLeftpct
        '
        Me.txtLeftpct.AcceptsReturn = True
        Me.txtLeftpct.AutoSize = False
        Me.txtLeftpct.BackColor = System.Drawing.SystemColors.Window
        Me.txtLeftpct.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLeftpct.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLeftpct.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLeftpct.Location = New System.Drawing.Point(345, 376)
        Me.txtLeftpct.MaxLength = 0
        Me.txtLeftpct.Name = "txtLeftpct"
        Me.txtLeftpct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLeftpct.Size = New System.Drawing.Size(67, 21)
        Me.txtLeftpct.TabIndex = 70
        Me.txtLeftpct.Text = "0"
        Me.txtLeftpct.Visible = False
        '
        'txtRightIndex
        '
        Me.txtRightIndex.AcceptsReturn = True
        Me.txtRightIndex.AutoSize = False
        Me.txtRightIndex.BackColor = System.Drawing.SystemColors.Window
        Me.txtRightIndex.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRightIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRightIndex.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRightIndex.Location = New System.Drawing.Point(493, 376)
        Me.txtRightIndex.MaxLength = 0
        Me.txtRightIndex.Name = "txtRightIndex"
        Me.txtRightIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRightIndex.Size = New System.Drawing.Size(43, 21)
        Me.txtRightIndex.TabIndex = 68
        Me.txtRightIndex.Text = "0"
        Me.txtRightIndex.Visible = False
        '
        'txtLeftIndex
        '
        Me.txtLeftIndex.AcceptsReturn = True
        Me.txtLeftIndex.AutoSize = False
        Me.txtLeftIndex.BackColor = System.Drawing.SystemColors.Window
        Me.txtLeftIndex.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLeftIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLeftIndex.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLeftIndex.Location = New System.Drawing.Point(251, 376)
        Me.txtLeftIndex.MaxLength = 0
        Me.txtLeftIndex.Name = "txtLeftIndex"
        Me.txtLeftIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLeftIndex.Size = New System.Drawing.Size(43, 21)
        Me.txtLeftIndex.TabIndex = 66
        Me.txtLeftIndex.Text = "0"
        Me.txtLeftIndex.Visible = False
        '
        'txtMaxIndex
        '
        Me.txtMaxIndex.AcceptsReturn = True
        Me.txtMaxIndex.AutoSize = False
        Me.txtMaxIndex.BackColor = System.Drawing.SystemColors.Window
        Me.txtMaxIndex.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMaxIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxIndex.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaxIndex.Location = New System.Drawing.Point(463, 296)
        Me.txtMaxIndex.MaxLength = 0
        Me.txtMaxIndex.Name = "txtMaxIndex"
        Me.txtMaxIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMaxIndex.Size = New System.Drawing.Size(73, 21)
        Me.txtMaxIndex.TabIndex = 64
        Me.txtMaxIndex.Text = "0"
        '
        'txtMinIndex
        '
        Me.txtMinIndex.AcceptsReturn = True
        Me.txtMinIndex.AutoSize = False
        Me.txtMinIndex.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinIndex.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMinIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinIndex.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMinIndex.Location = New System.Drawing.Point(299, 296)
        Me.txtMinIndex.MaxLength = 0
        Me.txtMinIndex.Name = "txtMinIndex"
        Me.txtMinIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMinIndex.Size = New System.Drawing.Size(63, 21)
        Me.txtMinIndex.TabIndex = 62
        Me.txtMinIndex.Text = "0"
        Me.txtMinIndex.Visible = False
        '
        'txtTime
        '
        Me.txtTime.AcceptsReturn = True
        Me.txtTime.AutoSize = False
        Me.txtTime.BackColor = System.Drawing.SystemColors.Window
        Me.txtTime.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTime.Location = New System.Drawing.Point(159, 300)
        Me.txtTime.MaxLength = 0
        Me.txtTime.Name = "txtTime"
        Me.txtTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTime.Size = New System.Drawing.Size(61, 21)
        Me.txtTime.TabIndex = 60
        Me.txtTime.Text = "0"
        Me.txtTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCurIndex
        '
        Me.lblCurIndex.BackColor = System.Drawing.SystemColors.Control
        Me.lblCurIndex.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCurIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurIndex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurIndex.Location = New System.Drawing.Point(165, 348)
        Me.lblCurIndex.Name = "lblCurIndex"
        Me.lblCurIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCurIndex.Size = New System.Drawing.Size(63, 15)
        Me.lblCurIndex.TabIndex = 75
        Me.lblCurIndex.Text = "CurrentIndex"
        Me.lblCurIndex.Visible = False
        '
        'lblMinmaxCouner
        '
        Me.lblMinmaxCouner.BackColor = System.Drawing.SystemColors.Control
        Me.lblMinmaxCouner.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMinmaxCouner.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinmaxCouner.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMinmaxCouner.Location = New System.Drawing.Point(311, 348)
        Me.lblMinmaxCouner.Name = "lblMinmaxCouner"
        Me.lblMinmaxCouner.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMinmaxCouner.Size = New System.Drawing.Size(79, 21)
        Me.lblMinmaxCouner.TabIndex = 73
        Me.lblMinmaxCouner.Text = "MinMaxCounter"
        Me.lblMinmaxCouner.Visible = False
        '
        'lblLeftpct
        '
        Me.lblLeftpct.BackColor = System.Drawing.SystemColors.Control
        Me.lblLeftpct.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLeftpct.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLeftpct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLeftpct.Location = New System.Drawing.Point(305, 376)
        Me.lblLeftpct.Name = "lblLeftpct"
        Me.lblLeftpct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLeftpct.Size = New System.Drawing.Size(35, 21)
        Me.lblLeftpct.TabIndex = 71
        Me.lblLeftpct.Text = "Leftpct"
        Me.lblLeftpct.Visible = False
        '
        'lblRightIndex
        '
        Me.lblRightIndex.BackColor = System.Drawing.SystemColors.Control
        Me.lblRightIndex.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRightIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRightIndex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRightIndex.Location = New System.Drawing.Point(429, 376)
        Me.lblRightIndex.Name = "lblRightIndex"
        Me.lblRightIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRightIndex.Size = New System.Drawing.Size(51, 13)
        Me.lblRightIndex.TabIndex = 69
        Me.lblRightIndex.Text = "RightIndex"
        Me.lblRightIndex.Visible = False
        '
        'LblLeftIndex
        '
        Me.LblLeftIndex.BackColor = System.Drawing.SystemColors.Control
        Me.LblLeftIndex.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblLeftIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblLeftIndex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblLeftIndex.Location = New System.Drawing.Point(195, 376)
        Me.LblLeftIndex.Name = "LblLeftIndex"
        Me.LblLeftIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblLeftIndex.Size = New System.Drawing.Size(51, 13)
        Me.LblLeftIndex.TabIndex = 67
        Me.LblLeftIndex.Text = "LeftIndex"
        Me.LblLeftIndex.Visible = False
        '
        'lblMaxIndex
        '
        Me.lblMaxIndex.BackColor = System.Drawing.SystemColors.Control
        Me.lblMaxIndex.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMaxIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxIndex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaxIndex.Location = New System.Drawing.Point(399, 300)
        Me.lblMaxIndex.Name = "lblMaxIndex"
        Me.lblMaxIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMaxIndex.Size = New System.Drawing.Size(49, 15)
        Me.lblMaxIndex.TabIndex = 65
        Me.lblMaxIndex.Text = "Time(ms)"
        Me.lblMaxIndex.Visible = False
        '
        'lblMinIndex
        '
        Me.lblMinIndex.BackColor = System.Drawing.SystemColors.Control
        Me.lblMinIndex.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMinIndex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinIndex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMinIndex.Location = New System.Drawing.Point(237, 300)
        Me.lblMinIndex.Name = "lblMinIndex"
        Me.lblMinIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMinIndex.Size = New System.Drawing.Size(47, 13)
        Me.lblMinIndex.TabIndex = 63
        Me.lblMinIndex.Text = "Time(ms)"
        Me.lblMinIndex.Visible = False
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.SystemColors.Control
        Me.lblTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTime.Location = New System.Drawing.Point(109, 300)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTime.Size = New System.Drawing.Size(47, 15)
        Me.lblTime.TabIndex = 61
        Me.lblTime.Text = "Time(ms)"
        '
        'lblChanNumber
        '
        Me.lblChanNumber.BackColor = System.Drawing.SystemColors.Control
        Me.lblChanNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblChanNumber.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChanNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblChanNumber.Location = New System.Drawing.Point(65, 300)
        Me.lblChanNumber.Name = "lblChanNumber"
        Me.lblChanNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblChanNumber.Size = New System.Drawing.Size(29, 17)
        Me.lblChanNumber.TabIndex = 59
        Me.lblChanNumber.Text = "666"
        Me.lblChanNumber.Visible = False
        '
        'pctXscale
        '
        Me.pctXscale.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.pctXscale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pctXscale.BackColor = System.Drawing.SystemColors.Control
        Me.pctXscale.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pctXscale.Cursor = System.Windows.Forms.Cursors.Default
        Me.pctXscale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.pctXscale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pctXscale.Location = New System.Drawing.Point(64, 176)
        Me.pctXscale.Name = "pctXscale"
        Me.pctXscale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pctXscale.Size = New System.Drawing.Size(188, 14)
        Me.pctXscale.TabIndex = 76
        Me.pctXscale.TabStop = False
        '
        'lblMinTime
        '
        Me.lblMinTime.BackColor = System.Drawing.SystemColors.Control
        Me.lblMinTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMinTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMinTime.Location = New System.Drawing.Point(85, 10)
        Me.lblMinTime.Name = "lblMinTime"
        Me.lblMinTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMinTime.Size = New System.Drawing.Size(47, 13)
        Me.lblMinTime.TabIndex = 77
        Me.lblMinTime.Text = "Time(ms)"
        Me.lblMinTime.Visible = False
        '
        'tmrGraph
        '
        Me.tmrGraph.Interval = 1000
        '
        'LbLamp
        '
        Me.LbLamp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LbLamp.AutoSize = True
        Me.LbLamp.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLamp.Location = New System.Drawing.Point(332, 4)
        Me.LbLamp.Name = "LbLamp"
        Me.LbLamp.Size = New System.Drawing.Size(24, 29)
        Me.LbLamp.TabIndex = 78
        Me.LbLamp.Text = "O"
        Me.LbLamp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLamp.Visible = False
        '
        'LbLSPstateD
        '
        Me.LbLSPstateD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LbLSPstateD.Location = New System.Drawing.Point(119, 4)
        Me.LbLSPstateD.Name = "LbLSPstateD"
        Me.LbLSPstateD.Size = New System.Drawing.Size(57, 23)
        Me.LbLSPstateD.TabIndex = 80
        Me.LbLSPstateD.Text = "0"
        Me.LbLSPstateD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLSPstateD.Visible = False
        '
        'LbLUnit
        '
        Me.LbLUnit.Location = New System.Drawing.Point(49, 7)
        Me.LbLUnit.Name = "LbLUnit"
        Me.LbLUnit.Size = New System.Drawing.Size(23, 23)
        Me.LbLUnit.TabIndex = 81
        Me.LbLUnit.Text = "C"
        Me.LbLUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLTimeUnit
        '
        Me.LbLTimeUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LbLTimeUnit.AutoSize = True
        Me.LbLTimeUnit.Location = New System.Drawing.Point(166, 188)
        Me.LbLTimeUnit.Name = "LbLTimeUnit"
        Me.LbLTimeUnit.Size = New System.Drawing.Size(27, 16)
        Me.LbLTimeUnit.TabIndex = 82
        Me.LbLTimeUnit.Text = "Sec."
        Me.LbLTimeUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnRestore
        '
        Me.btnRestore.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRestore.Image = CType(resources.GetObject("btnRestore.Image"), System.Drawing.Image)
        Me.btnRestore.Location = New System.Drawing.Point(166, 4)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(25, 25)
        Me.btnRestore.TabIndex = 84
        '
        'btnMaximize
        '
        Me.btnMaximize.Image = CType(resources.GetObject("btnMaximize.Image"), System.Drawing.Image)
        Me.btnMaximize.Location = New System.Drawing.Point(140, 0)
        Me.btnMaximize.Name = "btnMaximize"
        Me.btnMaximize.Size = New System.Drawing.Size(25, 25)
        Me.btnMaximize.TabIndex = 83
        '
        'frmGraph
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(262, 212)
        Me.Controls.Add(Me.btnRestore)
        Me.Controls.Add(Me.btnMaximize)
        Me.Controls.Add(Me.LbLTimeUnit)
        Me.Controls.Add(Me.LbLamp)
        Me.Controls.Add(Me.txtCurIndex)
        Me.Controls.Add(Me.txtMinMaxCouner)
        Me.Controls.Add(Me.txtLeftpct)
        Me.Controls.Add(Me.txtRightIndex)
        Me.Controls.Add(Me.txtLeftIndex)
        Me.Controls.Add(Me.txtMaxIndex)
        Me.Controls.Add(Me.txtMinIndex)
        Me.Controls.Add(Me.txtTime)
        Me.Controls.Add(Me.txtMinDif)
        Me.Controls.Add(Me.TxtMaxReading)
        Me.Controls.Add(Me.TxtMaxTime)
        Me.Controls.Add(Me.TxtMinReading)
        Me.Controls.Add(Me.txtCur)
        Me.Controls.Add(Me.TxtMin)
        Me.Controls.Add(Me.txtMax)
        Me.Controls.Add(Me.txtMaxRange)
        Me.Controls.Add(Me.txtMinRange)
        Me.Controls.Add(Me.TxtMinTime)
        Me.Controls.Add(Me.LbLUnit)
        Me.Controls.Add(Me.LbLSPstateD)
        Me.Controls.Add(Me.lblMinTime)
        Me.Controls.Add(Me.pctXscale)
        Me.Controls.Add(Me.lblCurIndex)
        Me.Controls.Add(Me.lblMinmaxCouner)
        Me.Controls.Add(Me.lblLeftpct)
        Me.Controls.Add(Me.lblRightIndex)
        Me.Controls.Add(Me.LblLeftIndex)
        Me.Controls.Add(Me.lblMaxIndex)
        Me.Controls.Add(Me.lblMinIndex)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblChanNumber)
        Me.Controls.Add(Me.pctGraph2)
        Me.Controls.Add(Me.lblMaxReading)
        Me.Controls.Add(Me.lblMaxTime)
        Me.Controls.Add(Me.lblMinReading)
        Me.Controls.Add(Me.lblCur)
        Me.Controls.Add(Me.lblMin)
        Me.Controls.Add(Me.lblMax)
        Me.Controls.Add(Me.pctYscale)
        Me.Controls.Add(Me.Frame1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(150, 150)
        Me.Name = "frmGraph"
        Me.Text = "frmGraph"
        Me.Frame1.ResumeLayout(False)
        Me.pctGraph.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class

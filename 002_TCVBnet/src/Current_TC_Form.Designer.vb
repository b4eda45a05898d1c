Partial Class Current_TC_Form
    Inherits System.Windows.Forms.Form
    Friend WithEvents LbLGradCF As System.Windows.Forms.Label
    Friend WithEvents GrBxChannelName As System.Windows.Forms.GroupBox
    Friend WithEvents mtrxSPstate As NineRays.Win.Widgets.Matrix
    Friend WithEvents LbLDegrees As NineRays.Win.Widgets.DigitalLED
    Friend WithEvents btnShowGraph As NineRays.Win.Widgets.MultimediaButton
    Friend WithEvents lblDviceType As System.Windows.Forms.Label
    Friend WithEvents LbLAutoSize As System.Windows.Forms.Label
    Friend WithEvents RotarySlider1 As NineRays.Win.Widgets.RotarySlider
    Friend WithEvents MtrTemp As NineRays.Win.Widgets.Meter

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GrBxChannelName = New System.Windows.Forms.GroupBox
        Me.MtrTemp = New NineRays.Win.Widgets.Meter
        Me.RotarySlider1 = New NineRays.Win.Widgets.RotarySlider
        Me.btnShowGraph = New NineRays.Win.Widgets.MultimediaButton
        Me.LbLDegrees = New NineRays.Win.Widgets.DigitalLED
        Me.mtrxSPstate = New NineRays.Win.Widgets.Matrix
        Me.LbLAutoSize = New System.Windows.Forms.Label
        Me.LbLGradCF = New System.Windows.Forms.Label
        Me.lblDviceType = New System.Windows.Forms.Label
        Me.GrBxChannelName.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrBxChannelName
        '
        Me.GrBxChannelName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GrBxChannelName.BackColor = System.Drawing.SystemColors.Control
        Me.GrBxChannelName.Controls.Add(Me.MtrTemp)
        Me.GrBxChannelName.Controls.Add(Me.RotarySlider1)
        Me.GrBxChannelName.Controls.Add(Me.btnShowGraph)
        Me.GrBxChannelName.Controls.Add(Me.LbLDegrees)
        Me.GrBxChannelName.Controls.Add(Me.mtrxSPstate)
        Me.GrBxChannelName.Controls.Add(Me.LbLAutoSize)
        Me.GrBxChannelName.Controls.Add(Me.LbLGradCF)
        Me.GrBxChannelName.Controls.Add(Me.lblDviceType)
        Me.GrBxChannelName.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GrBxChannelName.Location = New System.Drawing.Point(4, 4)
        Me.GrBxChannelName.Name = "GrBxChannelName"
        Me.GrBxChannelName.Size = New System.Drawing.Size(243, 232)
        Me.GrBxChannelName.TabIndex = 0
        Me.GrBxChannelName.TabStop = False
        Me.GrBxChannelName.Text = "GrBxChannelName"
        '
        'MtrTemp
        '
        Me.MtrTemp.BackColor = System.Drawing.Color.LavenderBlush
        Me.MtrTemp.Bevel.InnerBorder = True
        Me.MtrTemp.Bevel.OutterBorder = True
        Me.MtrTemp.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Flat
        Me.MtrTemp.DangerValue = 2
        Me.MtrTemp.LargeTickFrequency = 110
        Me.MtrTemp.Location = New System.Drawing.Point(11, 75)
        Me.MtrTemp.Maximum = 550
        Me.MtrTemp.Minimum = -220
        Me.MtrTemp.Name = "MtrTemp"
        Me.MtrTemp.NumberFrequency = 110
        Me.MtrTemp.ShowGradient = True
        Me.MtrTemp.Size = New System.Drawing.Size(166, 106)
        Me.MtrTemp.SmallTickFrequency = 22
        Me.MtrTemp.TabIndex = 20
        Me.MtrTemp.Text = "Meter1"
        Me.MtrTemp.Value = 1
        '
        'RotarySlider1
        '
        Me.RotarySlider1.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Lowered
        Me.RotarySlider1.Location = New System.Drawing.Point(175, 136)
        Me.RotarySlider1.Name = "RotarySlider1"
        Me.RotarySlider1.Size = New System.Drawing.Size(1, 0)
        Me.RotarySlider1.TabIndex = 26
        Me.RotarySlider1.Text = "RotarySlider1"
        '
        'btnShowGraph
        '
        Me.btnShowGraph.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnShowGraph.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Lowered
        Me.btnShowGraph.Checked = True
        Me.btnShowGraph.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnShowGraph.FaceColor = System.Drawing.SystemColors.Control
        Me.btnShowGraph.HighlightColor = System.Drawing.SystemColors.Control
        Me.btnShowGraph.LedShape = NineRays.Win.Widgets.ShapeKinds.angledOctagon
        Me.btnShowGraph.Location = New System.Drawing.Point(181, 136)
        Me.btnShowGraph.Name = "btnShowGraph"
        Me.btnShowGraph.PushDepth = 3
        Me.btnShowGraph.Shape = NineRays.Win.Widgets.ShapeKinds.hexagon
        Me.btnShowGraph.Size = New System.Drawing.Size(56, 44)
        Me.btnShowGraph.TabIndex = 24
        Me.btnShowGraph.Text = "Show Graph"
        '
        'LbLDegrees
        '
        Me.LbLDegrees.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LbLDegrees.BackColor = System.Drawing.Color.Black
        Me.LbLDegrees.Bevel.InnerBorder = True
        Me.LbLDegrees.Bevel.OutterBorder = True
        Me.LbLDegrees.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Flat
        Me.LbLDegrees.Digits.ActiveColor = System.Drawing.Color.Red
        Me.LbLDegrees.Digits.DigitHeight = 28
        Me.LbLDegrees.Digits.DigitSpace = 4
        Me.LbLDegrees.Digits.InactiveColor = System.Drawing.Color.Black
        Me.LbLDegrees.Digits.SegmentThickness = 4
        Me.LbLDegrees.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLDegrees.ForeColor = System.Drawing.Color.Black
        Me.LbLDegrees.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.LbLDegrees.Location = New System.Drawing.Point(25, 27)
        Me.LbLDegrees.Name = "LbLDegrees"
        Me.LbLDegrees.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LbLDegrees.Size = New System.Drawing.Size(138, 45)
        Me.LbLDegrees.TabIndex = 22
        Me.LbLDegrees.Text = "DigitalLED1"
        '
        'mtrxSPstate
        '
        Me.mtrxSPstate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.mtrxSPstate.Bevel.InnerBorder = True
        Me.mtrxSPstate.Bevel.OutterBorder = True
        Me.mtrxSPstate.Bevel.Style = NineRays.Win.Widgets.BevelStyle.Lowered
        Me.mtrxSPstate.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte), True)
        Me.mtrxSPstate.Location = New System.Drawing.Point(6, 182)
        Me.mtrxSPstate.Name = "mtrxSPstate"
        Me.mtrxSPstate.ScrollText = True
        Me.mtrxSPstate.Size = New System.Drawing.Size(230, 43)
        Me.mtrxSPstate.TabIndex = 21
        Me.mtrxSPstate.Text = "mtrxSPstate"
        '
        'LbLAutoSize
        '
        Me.LbLAutoSize.AllowDrop = True
        Me.LbLAutoSize.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LbLAutoSize.AutoSize = True
        Me.LbLAutoSize.BackColor = System.Drawing.SystemColors.Control
        Me.LbLAutoSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLAutoSize.Location = New System.Drawing.Point(209, 24)
        Me.LbLAutoSize.Name = "LbLAutoSize"
        Me.LbLAutoSize.Size = New System.Drawing.Size(29, 25)
        Me.LbLAutoSize.TabIndex = 13
        Me.LbLAutoSize.Text = "13"
        Me.LbLAutoSize.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLAutoSize.Visible = False
        '
        'LbLGradCF
        '
        Me.LbLGradCF.AllowDrop = True
        Me.LbLGradCF.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LbLGradCF.AutoSize = True
        Me.LbLGradCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLGradCF.Location = New System.Drawing.Point(167, 73)
        Me.LbLGradCF.Name = "LbLGradCF"
        Me.LbLGradCF.Size = New System.Drawing.Size(53, 22)
        Me.LbLGradCF.TabIndex = 6
        Me.LbLGradCF.Text = "C or F"
        Me.LbLGradCF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDviceType
        '
        Me.lblDviceType.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDviceType.AutoSize = True
        Me.lblDviceType.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDviceType.Location = New System.Drawing.Point(173, 10)
        Me.lblDviceType.Name = "lblDviceType"
        Me.lblDviceType.Size = New System.Drawing.Size(66, 16)
        Me.lblDviceType.TabIndex = 5
        Me.lblDviceType.Text = "Device Type:"
        Me.lblDviceType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDviceType.Visible = False
        '
        'Current_TC_Form
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClientSize = New System.Drawing.Size(253, 243)
        Me.ControlBox = False
        Me.Controls.Add(Me.GrBxChannelName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Current_TC_Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.GrBxChannelName.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

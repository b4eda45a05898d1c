Option Explicit On
Public Class Current_TC_Form
    Friend Me_Top As Integer = 0

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The window becomes a child of whichever form is active at construction time, so it must
        ' be created while the main window has focus.
        MdiParent = System.Windows.Forms.Form.ActiveForm

    End Sub

#End Region


#Region "Form"
    Public CurToolTipText_FlagUp As Boolean = False
    Private Sub Current_TC_Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GrBxChannelName.Text = " Channel " & Me.Tag

        ' Keeps the unit label directly to the right of the digital readout.
        LbLGradCF.Left = LbLDegrees.Left + LbLDegrees.Width

        Dim Box_Width As Single = Me.Width
        Dim Box_Height As Single = Me.Height

        Dim WindowFractionFromHeight As Single = 1 / 189
        ' The label height scales with the window. For example, a 189 px high window gives a 22 px
        ' label, and a 378 px window gives 44 px.
        Dim LedHeight As Integer = CInt(WindowFractionFromHeight * 22 * Box_Height) 'factor 1/189 and 22 -> height of gradC/gradF.led
        LbLGradCF.Height = LedHeight
        LedHeight = CInt(WindowFractionFromHeight * 28 * Box_Height)

        ' Tag must already hold the channel number before Load; it indexes the per-channel graph
        ' arrays here and in the graph button.
        GraphFormIsOpened(CInt(Me.Tag)) = False

    End Sub

    Private Sub Form2_MdiChildActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.MdiChildActivate
        Dim i As Short = 1

    End Sub

    Private Sub Current_TC_Form_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim iChan As Integer
        iChan = CInt(Me.Tag)
    End Sub

    Private Sub btnShowGraph_Click2(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

#End Region

#Region "GrBoxes"
    Private Sub GrBxChannelName_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrBxChannelName.SizeChanged
        ' Sizes pass through Short, so a window taller or wider than 32767 px throws an
        ' OverflowException here.
        Dim Box_Height As Short = CShort(Me.Height)
        Dim Box_Width As Short = CShort(Me.Width)
        Me.Height = CInt(Box_Height)
        Me.Width = CInt(Box_Width)

    End Sub

    Private Sub GrBxChannelName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrBxChannelName.Enter
    End Sub
#End Region

#Region "Form Moving"
    Private Sub Current_TC_Form_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        MDIGenForm.DefInstance.DoTopLimit(Me)
    End Sub
#End Region

#Region "Buttons"
    Private Sub btnShowGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowGraph.Click
        Dim iChan As Integer = CInt(Me.Tag)

        'First of all open new graph and activate it

        CurGraph(iChan) = New frmGraph

        'Graph is opened flag is set so that readings are passed to graph
        'Graph is visible flag is set so that graph can not be closed by X click

        GraphFormExistsFlag(iChan) = True

        'Graph Text and Tag the same as Parent form
        CurGraph(iChan).Text = Me.Text
        CurGraph(iChan).Tag = Me.Tag
        ' Stays disabled while the graph is open, so a second click cannot replace CurGraph(iChan)
        ' with a new frmGraph.
        btnShowGraph.Enabled = False

        'Time interval for real time measurement by datalogger
        CurGraph(iChan).tmrGraph.Enabled = True


        'Show graph
        CurGraph(iChan).Show()

        GraphFormIsOpened(iChan) = True

        'Adjust position and size
        CurGraph(iChan).Top = Me.Top
        CurGraph(iChan).Left = Me.Left
        CurGraph(iChan).Width = CInt(1.0 * Me.Width)
        CurGraph(iChan).Height = Me.Height
        CurGraph(iChan).LbLUnit.Text = LbLGradCF.Text
        CurGraph(iChan).LbLTimeUnit.Text = "Seconds"

        'Adjust position options, units, title at graph label and latest readings
        CurGraph(iChan).LbLSPstateD.AutoSize = True

        ' Replaces the Text copied above with the group box caption, e.g. " Channel 3".
        CurGraph(iChan).Text = GrBxChannelName.Text

        'Nav Text boxes on graph contain range of displaying values, editing is disabled
        CurGraph(iChan).txtMaxRange.Enabled = False
        CurGraph(iChan).txtMinRange.Enabled = False

        'Readings are positioned at the top right corner of graph  form
        CurGraph(iChan).LbLSPstateD.Left = 2 * CurGraph(iChan).LbLUnit.Left

    End Sub

#End Region

#Region "PAINT"
    Private Sub DrawChar(ByVal ch As String, ByVal Br As System.Drawing.SolidBrush, ByVal fs As Single, ByVal x As Single, ByVal y As Single)
        Dim gfx As System.Drawing.Graphics = Me.CreateGraphics()
        Dim Fnt As New System.Drawing.Font("Courier New", fs, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        gfx.DrawString(ch, Fnt, Br, x, y)
        Fnt.Dispose()
        gfx.Dispose()

    End Sub

    Private Sub Current_TC_Form_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim tg As Byte
        'creation of character strings displayed on graph in the back of lines
        Dim curMeterStr As String

        ' Tag must convert to Byte in the range 0 to 8, because the string has 9 characters.
        ' Larger values make Substring throw, and 0 selects the leading space.
        tg = CType(sender.tag, Byte)  'logical tag of graph Control
        curMeterStr = TCIC_IMS.Substring(tg, 1)

        Dim CoverSolidBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Red)
        Dim TextSolidBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Yellow)

        ' The yellow copy is drawn first and the red copy 5 px lower-right is drawn over it, which
        ' gives a shadowed 120 pt character.
        DrawChar(curMeterStr, TextSolidBrush, 120, 40, 10)
        DrawChar(curMeterStr, CoverSolidBrush, 120, 45, 15)
        CoverSolidBrush.Dispose()
        TextSolidBrush.Dispose()


    End Sub

#End Region

#Region "Meter"
    Private Sub MtrTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MtrTemp.Click

    End Sub

    ''' <summary>
    ''' True marks a press and False a release on the same control. The last argument is half the
    ''' control's width.
    ''' </summary>
    Private Sub MtrTemp_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MtrTemp.MouseDown
        'activates popup menu and tool tip text for right mouse button
        ActivateRightButton(CType(sender, Control), e, True, Me, CType(sender.Width * 0.5, Single))
    End Sub

    Private Sub MtrTemp_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MtrTemp.MouseUp
        'activates popup menu and tool tip text for right mouse button
        ActivateRightButton(CType(sender, Control), e, False, Me, CType(sender.Width * 0.5, Single))
    End Sub
#End Region

#Region "LED DISPLAY"
    Private Sub LbLDegrees_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LbLDegrees.MouseDown
        'activates popup menu and tool tip text for right mouse button
        ActivateRightButton(CType(sender, Control), e, True, Me, CType(sender.Width * 0.5, Single))
    End Sub

    Private Sub LbLDegrees_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LbLDegrees.MouseUp
        'activates popup menu and tool tip text for right mouse button
        ActivateRightButton(CType(sender, Control), e, False, Me, CType(sender.Width * 0.5, Single))
    End Sub

#End Region

#Region " Tooltip text"
    Private Sub MtrTemp_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MtrTemp.MouseMove
        Dim iChan As Integer = CInt(Me.Tag)

        ' Only the exact text "mV" selects voltage wording. Any other unit, including the designer
        ' default "C or F", reads as temperature.
        If LbLGradCF.Text = "mV" Then
            sTemperature_Or_Voltage = " voltage"
        Else
            sTemperature_Or_Voltage = " temperature"
        End If

        If RightMouseButton_Down(iChan) = True Then
        End If
        ActivateCurrentToolTip(CType(sender, Control), e, CurToolTipText_FlagUp, Me, MDIGenForm.DefInstance.toolTip1, CType(sender.Width, Single))

    End Sub

    Private Sub LbLDegrees_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LbLDegrees.MouseMove
        Dim iChan As Integer = CInt(Me.Tag)
        If LbLGradCF.Text = "mV" Then
            sTemperature_Or_Voltage = " voltage"
        Else
            sTemperature_Or_Voltage = " temperature"
        End If

        ActivateCurrentToolTip(CType(sender, Control), e, CurToolTipText_FlagUp, Me, MDIGenForm.DefInstance.toolTip1, CType(sender.Width, Single))
    End Sub

#End Region

End Class

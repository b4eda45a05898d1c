' Stand-in for the NineRays.Win.Widgets control library, which can't be had here.
' It holds only the controls and members that TCIC-MONITOR uses; each control plainly draws what it is given.
Namespace Global.NineRays.Win.Widgets

    Public Enum BevelStyle
        None
        Flat
        Lowered
        Raised
        Etched
        Contoured
        SolidLoweredTiltBottom
    End Enum

    Public Enum ShapeKinds
        Rectangle
        Octagon
        angledOctagon
        hexagon
        Flash
        TopLight
    End Enum

    ''' <summary>The border settings of a widget.</summary>
    Public Class Bevel
        ''' <summary>
        ''' Only Style is read when painting in this stub. InnerBorder and OutterBorder change
        ''' nothing, and Lowered and SolidLoweredTiltBottom both fall to the same sunken border.
        ''' </summary>
        Public Style As BevelStyle = BevelStyle.None
        Public InnerBorder As Boolean
        Public OutterBorder As Boolean
    End Class

    ''' <summary>What every widget shares: its bevel, drawn as a 3D border.</summary>
    Public Class Widget
        Inherits Control
        Private m_Bevel As New Bevel

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public ReadOnly Property Bevel() As Bevel
            Get
                Return m_Bevel
            End Get
        End Property

        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal Value As String)
                MyBase.Text = Value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Select Case m_Bevel.Style
                Case BevelStyle.None
                Case BevelStyle.Raised
                    ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.Raised)
                Case BevelStyle.Etched, BevelStyle.Contoured
                    ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.Etched)
                Case BevelStyle.Flat
                    ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.Flat)
                Case Else
                    ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.Sunken)
            End Select
        End Sub
    End Class

    ''' <summary>A dial: a needle at Value within Minimum..Maximum, with the scale's numbers.</summary>
    Public Class Meter
        Inherits Widget
        Private m_Minimum As Integer = 0
        Private m_Maximum As Integer = 100
        Private m_Value As Integer
        ''' <summary>
        ''' In this stub, DangerValue, LargeTickFrequency, SmallTickFrequency and ShowGradient are
        ''' stored but never drawn. Only NumberFrequency, NumberScale and the range shape the dial.
        ''' </summary>
        Public NumberScale As Integer = 1
        Public DangerValue As Integer
        Public LargeTickFrequency As Integer = 10
        Public SmallTickFrequency As Integer = 2
        Public NumberFrequency As Integer = 10
        Public ShowGradient As Boolean

        Public Property Minimum() As Integer
            Get
                Return m_Minimum
            End Get
            Set(ByVal Value As Integer)
                m_Minimum = Value : Invalidate()
            End Set
        End Property

        Public Property Maximum() As Integer
            Get
                Return m_Maximum
            End Get
            Set(ByVal Value As Integer)
                m_Maximum = Value : Invalidate()
            End Set
        End Property

        Public Property Value() As Integer
            Get
                Return m_Value
            End Get
            Set(ByVal Value As Integer)
                m_Value = Value : Invalidate()
            End Set
        End Property

        ''' <summary>The value in the caller's units: Value divided by NumberScale.</summary>
        Public Property ScaledValue() As Double
            Get
                Return m_Value / NumberScale
            End Get
            Set(ByVal Value As Double)
                Me.Value = CInt(Math.Max(Integer.MinValue / 2, Math.Min(Integer.MaxValue / 2, Value * NumberScale)))
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim cx As Single = Width / 2.0F, cy As Single = Height - 12
            Dim r As Single = Math.Max(10, Math.Min(Width / 2.0F - 8, Height - 20))
            Dim span As Double = Math.Max(1, m_Maximum - m_Minimum)
            Using pen As New Pen(ForeColor)
                g.DrawArc(pen, cx - r, cy - r, 2 * r, 2 * r, 180, 180)
                If NumberFrequency > 0 Then
                    Dim n As Integer = m_Minimum
                    While n <= m_Maximum
                        Dim a As Double = Math.PI * (1 - (n - m_Minimum) / span)
                        g.DrawString((n / NumberScale).ToString, Font, Brushes.Black, cx + CSng((r - 14) * Math.Cos(a)) - 8, cy - CSng((r - 14) * Math.Sin(a)) - 6)
                        n += NumberFrequency
                    End While
                End If
                Dim v As Double = Math.Max(m_Minimum, Math.Min(m_Maximum, m_Value))
                Dim angle As Double = Math.PI * (1 - (v - m_Minimum) / span)
                pen.Color = Color.Red : pen.Width = 2
                g.DrawLine(pen, cx, cy, cx + CSng(r * Math.Cos(angle)), cy - CSng(r * Math.Sin(angle)))
            End Using
            MyBase.OnPaint(e)
        End Sub
    End Class

    ''' <summary>A dot-matrix line showing its text, scrolling from right to left while ScrollText is set.</summary>
    Public Class Matrix
        Inherits Widget
        Private m_ScrollText As Boolean
        Private m_Offset As Integer
        Private WithEvents m_Timer As New Timer With {.Interval = 100}

        Public Property ScrollText() As Boolean
            Get
                Return m_ScrollText
            End Get
            Set(ByVal Value As Boolean)
                m_ScrollText = Value
                m_Timer.Enabled = Value
                If Not Value Then m_Offset = 0
                Invalidate()
            End Set
        End Property

        Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
            m_Offset += 3
            If m_Offset > Width + TextRenderer.MeasureText(Text, Font).Width Then m_Offset = 0
            Invalidate()
        End Sub

        ''' <summary>
        ''' This stub draws the text as plain lime text on black rather than as a grid of dots.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(Color.Black)
            Dim x As Integer = If(m_ScrollText, Width - m_Offset, 4)
            TextRenderer.DrawText(e.Graphics, Text, Font, New Point(x, (Height - Font.Height) \ 2), Color.Lime)
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_Timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>How a DigitalLED draws its digits.</summary>
    Public Class Digits
        ''' <summary>
        ''' Only ActiveColor and DigitHeight are used by this stub, which draws the text in a bold
        ''' monospace font rather than as segments. InactiveColor, DigitSpace and SegmentThickness
        ''' have no effect.
        ''' </summary>
        Public ActiveColor As Color = Color.Red
        Public InactiveColor As Color = Color.Black
        Public DigitHeight As Integer = 20
        Public DigitSpace As Integer
        Public SegmentThickness As Integer
    End Class

    ''' <summary>A LED display showing its text in the digits' colour and height.</summary>
    Public Class DigitalLED
        Inherits Widget
        Private m_Digits As New Digits

        Public ReadOnly Property Digits() As Digits
            Get
                Return m_Digits
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            Using f As New Font(FontFamily.GenericMonospace, Math.Max(6, m_Digits.DigitHeight * 0.75F), FontStyle.Bold, GraphicsUnit.Pixel)
                TextRenderer.DrawText(e.Graphics, Text, f, ClientRectangle, m_Digits.ActiveColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)
            End Using
            MyBase.OnPaint(e)
        End Sub
    End Class

    ''' <summary>A push button with a LED that is lit while Checked.</summary>
    Public Class MultimediaButton
        Inherits Widget
        Private m_Checked As Boolean
        Private m_FaceColor As Color = SystemColors.Control
        ''' <summary>
        ''' HighlightColor, LedShape, Shape and PushDepth are never drawn in this stub. The LED is
        ''' always a small circle at the top left and the face a flat rectangle.
        ''' </summary>
        Public HighlightColor As Color = SystemColors.Control
        Public ActiveLedColor As Color = Color.Red
        Public LedShape As ShapeKinds
        Public Shape As ShapeKinds
        Public PushDepth As Integer

        Public Property Checked() As Boolean
            Get
                Return m_Checked
            End Get
            Set(ByVal Value As Boolean)
                m_Checked = Value : Invalidate()
            End Set
        End Property

        Public Property FaceColor() As Color
            Get
                Return m_FaceColor
            End Get
            Set(ByVal Value As Color)
                m_FaceColor = Value : Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(m_FaceColor)
            Dim led As Color = If(m_Checked, ActiveLedColor, SystemColors.ControlDark)
            Using b As New SolidBrush(led)
                e.Graphics.FillEllipse(b, 4, 4, 8, 8)
            End Using
            TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, If(Enabled, ForeColor, SystemColors.GrayText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
            ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, If(Capture, Border3DStyle.Sunken, Border3DStyle.Raised))
        End Sub
    End Class

    ''' <summary>An on/off switch: a button whose LED shows Checked.</summary>
    Public Class Switch
        Inherits MultimediaButton
        Public DialogResult As DialogResult
    End Class

    ''' <summary>A clock face showing the current time.</summary>
    Public Class AnalogClock
        Inherits Widget
        Public PointerColor As Color = Color.Black
        Private WithEvents m_Timer As New Timer With {.Interval = 1000, .Enabled = True}

        Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim r As Single = Math.Min(Width, Height) / 2.0F - 3, cx As Single = Width / 2.0F, cy As Single = Height / 2.0F
            Dim t As DateTime = DateTime.Now
            Using pen As New Pen(ForeColor, 2)
                g.DrawEllipse(pen, cx - r, cy - r, 2 * r, 2 * r)
                pen.Color = PointerColor
                Hand(g, pen, cx, cy, r * 0.5F, (t.Hour Mod 12 + t.Minute / 60.0) / 12)
                Hand(g, pen, cx, cy, r * 0.8F, t.Minute / 60.0)
                pen.Width = 1
                Hand(g, pen, cx, cy, r * 0.9F, t.Second / 60.0)
            End Using
            MyBase.OnPaint(e)
        End Sub

        Private Sub Hand(ByVal g As Graphics, ByVal pen As Pen, ByVal cx As Single, ByVal cy As Single, ByVal length As Single, ByVal turn As Double)
            Dim a As Double = 2 * Math.PI * turn
            g.DrawLine(pen, cx, cy, cx + CSng(length * Math.Sin(a)), cy - CSng(length * Math.Cos(a)))
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_Timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>A knob; TCIC-MONITOR only places it.</summary>
    Public Class RotarySlider
        Inherits Widget
    End Class

    ''' <summary>A trace of the values passed to MoveRays, newest at the right, over a grid.</summary>
    Public Class Oscilloscope
        Inherits Widget
        Public GridStepX As Integer = 40
        Public GridStepY As Integer = 40
        Public Maximum As Integer = 100
        Private ReadOnly m_Rays As New System.Collections.Generic.List(Of Integer)

        ''' <summary>Adds one point (in pixels from the bottom) and moves the trace one step left.</summary>
        Public Sub MoveRays(ByVal Y As Integer)
            m_Rays.Add(Y)
            If m_Rays.Count > Math.Max(1, Width) Then m_Rays.RemoveAt(0)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Using grid As New Pen(Color.DarkGreen), ray As New Pen(ForeColor, 2)
                If GridStepX > 0 Then
                    For x As Integer = Width To 0 Step -GridStepX : g.DrawLine(grid, x, 0, x, Height) : Next
                End If
                If GridStepY > 0 Then
                    For y As Integer = Height To 0 Step -GridStepY : g.DrawLine(grid, 0, y, Width, y) : Next
                End If
                Dim x0 As Integer = Width - m_Rays.Count
                For i As Integer = 1 To m_Rays.Count - 1
                    g.DrawLine(ray, x0 + i - 1, Height - m_Rays(i - 1), x0 + i, Height - m_Rays(i))
                Next
            End Using
            MyBase.OnPaint(e)
        End Sub
    End Class

End Namespace

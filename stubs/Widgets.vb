' Stand-in for NineRays.Win.Widgets, the third-party WinForms widgets the program's forms use
' (not served here). Only the members the program uses: a button with a face colour and shape,
' a digital LED that draws its text as lit seven-segment digits, and a text matrix that can scroll.
Namespace NineRays.Win.Widgets

    Public Enum BevelStyle
        None = 0
        Flat = 1
        Raised = 2
        Lowered = 3
        Etched = 4
        Bump = 5
        Sunken = 6
    End Enum

    Public Enum ShapeKinds
        Rectangle = 0
        LeftArrow = 11
        RightArrow = 12
    End Enum

    Public Class Bevel
        Public Style As BevelStyle
        Public InnerBorder As Boolean
        Public OutterBorder As Boolean
        Friend Sub Draw(ByVal g As Graphics, ByVal r As Rectangle)
            ' In this stub InnerBorder and OutterBorder are never read, and every style other than
            ' None and Raised is drawn as the same sunken 3D border, so Flat, Lowered, Etched,
            ' Bump and Sunken all look alike here.
            If Style <> BevelStyle.None Then
                ControlPaint.DrawBorder3D(g, r, If(Style = BevelStyle.Raised, Border3DStyle.Raised, Border3DStyle.Sunken))
            End If
        End Sub
    End Class

    Public Class MultimediaButton
        Inherits Button
        Public ReadOnly Bevel As New Bevel
        Public HighlightColor As Color
        Private m_Shape As ShapeKinds
        Public Property FaceColor() As Color
            Get
                Return BackColor
            End Get
            Set(ByVal value As Color)
                BackColor = value
            End Set
        End Property
        Public Property Shape() As ShapeKinds
            Get
                Return m_Shape
            End Get
            Set(ByVal value As ShapeKinds)
                m_Shape = value
                Invalidate()
            End Set
        End Property
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If m_Shape = ShapeKinds.Rectangle Then Exit Sub
            ' An arrow in the face colour, pointing the way the shape names.
            Dim w As Integer = Width, h As Integer = Height
            Dim pts() As Point
            If m_Shape = ShapeKinds.LeftArrow Then
                pts = New Point() {New Point(2, h \ 2), New Point(w - 2, 2), New Point(w - 2, h - 2)}
            Else
                pts = New Point() {New Point(w - 2, h \ 2), New Point(2, 2), New Point(2, h - 2)}
            End If
            Using b As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText))
                e.Graphics.FillPolygon(b, pts)
            End Using
        End Sub
    End Class

    Public Class Digits
        Public ActiveColor As Color = Color.Red
        Public InactiveColor As Color = Color.Black
        Public DigitHeight As Integer = 40
        Public DigitWidth As Integer = 16
        Public DigitSpace As Integer = 5
        Public SegmentThickness As Integer = 5
        Public AntiAlias As Boolean
    End Class

    Public Class DigitalLED
        Inherits Control
        Public ReadOnly Bevel As New Bevel
        Public ReadOnly Digits As New Digits
        ' Segments a..g of each character: a top, b upper right, c lower right, d bottom,
        ' e lower left, f upper left, g middle.
        Private Shared ReadOnly SegmentsOf As New Collections.Generic.Dictionary(Of Char, String) From {
            {"0"c, "abcdef"}, {"1"c, "bc"}, {"2"c, "abdeg"}, {"3"c, "abcdg"}, {"4"c, "bcfg"},
            {"5"c, "acdfg"}, {"6"c, "acdefg"}, {"7"c, "abc"}, {"8"c, "abcdefg"}, {"9"c, "abcdfg"},
            {"-"c, "g"}, {"E"c, "adefg"}, {"r"c, "eg"}, {"o"c, "cdeg"}, {" "c, ""}}

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.Black
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            If Digits.AntiAlias Then g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim d As Digits = Digits
            Dim cells As New Collections.Generic.List(Of String)   ' segments lit, "." marks a point
            For Each ch As Char In If(Text, "")
                If ch = "."c OrElse ch = ","c Then
                    If cells.Count = 0 Then cells.Add("")
                    cells(cells.Count - 1) &= "."
                ElseIf SegmentsOf.ContainsKey(ch) Then
                    cells.Add(SegmentsOf(ch))
                End If
            Next
            ' Right-aligned, as a weight display.
            Dim x As Integer = Width - 4 - cells.Count * (d.DigitWidth + d.DigitSpace)
            Dim y As Integer = Math.Max(0, (Height - d.DigitHeight) \ 2)
            Dim t As Integer = d.SegmentThickness, w As Integer = d.DigitWidth, h2 As Integer = d.DigitHeight \ 2
            Using onB As New SolidBrush(d.ActiveColor), offB As New SolidBrush(d.InactiveColor)
                For Each cell As String In cells
                    Dim segs() As Rectangle = {New Rectangle(x, y, w, t), New Rectangle(x + w - t, y, t, h2),
                        New Rectangle(x + w - t, y + h2, t, h2), New Rectangle(x, y + 2 * h2 - t, w, t),
                        New Rectangle(x, y + h2, t, h2), New Rectangle(x, y, t, h2), New Rectangle(x, y + h2 - t \ 2, w, t)}
                    For i As Integer = 0 To 6
                        g.FillRectangle(If(cell.Contains(ChrW(AscW("a"c) + i)), onB, offB), segs(i))
                    Next
                    Dim dp As Integer = Math.Max(2, d.DigitSpace - 2)
                    g.FillRectangle(If(cell.Contains("."), onB, offB), x + w + 1, y + 2 * h2 - dp, dp, dp)
                    x += w + d.DigitSpace
                Next
            End Using
            Bevel.Draw(g, ClientRectangle)
        End Sub
    End Class

    Public Class Matrix
        Inherits Control
        Public ReadOnly Bevel As New Bevel
        Private WithEvents m_Timer As New Timer With {.Interval = 100}
        Private m_Offset As Integer

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public Property ScrollInterval() As Integer
            Get
                Return m_Timer.Interval
            End Get
            Set(ByVal value As Integer)
                m_Timer.Interval = Math.Max(1, value)
            End Set
        End Property

        Public Property ScrollText() As Boolean
            Get
                Return m_Timer.Enabled
            End Get
            Set(ByVal value As Boolean)
                m_Timer.Enabled = value
                m_Offset = 0
                Invalidate()
            End Set
        End Property

        Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
            m_Offset += 2
            Invalidate()
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            Dim sz As SizeF = e.Graphics.MeasureString(Text, Font)
            Dim x As Single = (Width - sz.Width) / 2
            ' In this stub scrolling always runs right to left, 2 pixels a tick: with Width 100
            ' and text 60 wide, x runs from 100 down to -58, then starts again at the right edge.
            If ScrollText Then x = Width - m_Offset Mod CInt(Width + sz.Width)
            Using b As New SolidBrush(ForeColor)
                e.Graphics.DrawString(Text, Font, b, x, (Height - sz.Height) / 2)
            End Using
            Bevel.Draw(e.Graphics, ClientRectangle)
        End Sub
    End Class

End Namespace

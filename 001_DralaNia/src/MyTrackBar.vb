Imports System.Drawing.Drawing2D

''' <summary>
''' A track bar that draws itself: rounded track and thumb, one tick per value, and a
''' half-transparent background. Value runs from 0 to Maximum; Scroll is raised only when the
''' user moves the thumb (mouse, keys, wheel), as TrackBar does.
''' </summary>
Public Class MyTrackBar
    Inherits Control

    Public Event Scroll As EventHandler

    Private _Value As Integer
    Private _Maximum As Integer = 10
    Private Dragging As Boolean

    ' Length of the thumb along the track, in pixels.
    Private Const ThumbLength As Integer = 11

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or _
                 ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or _
                 ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
    End Sub

#Region "Properties"
    ''' <summary>The value the user resets the bar to with a double-click.</summary>
    Public Property DefaultValue As Integer
    Public Property SmallChange As UInteger = 1
    Public Property LargeChange As UInteger = 5
    Public Property Orientation As Orientation = Orientation.Horizontal
    Public Property TickStyle As TickStyle = TickStyle.BottomRight
    Public Property Logaritmicity As Single = 1
    Public Property BorderRoundRectSize As Size = New Size(8, 8)
    Public Property ThumbRoundRectSize As Size = New Size(8, 8)
    Public Property ThumbOuterColor As Color = Color.DarkGray
    ' Transparent writes no value on the bar.
    Public Property TextColor As Color = Color.Transparent

    Public Property Maximum As Integer
        Get
            Return _Maximum
        End Get
        Set(ByVal v As Integer)
            _Maximum = v
            If _Value > v Then _Value = v
            Invalidate()
        End Set
    End Property

    Public Property Value As Integer
        Get
            Return _Value
        End Get
        Set(ByVal v As Integer)
            If v < 0 Or v > _Maximum Then Throw New ArgumentOutOfRangeException("Value", v, "Value must be between 0 and Maximum")
            _Value = v
            Invalidate()
        End Set
    End Property
#End Region

#Region "Position and value"
    ''' <summary>
    ''' Logaritmicity bends the scale. The thumb's fraction p of the track (0 to 1) gives
    ''' Value = Maximum * p ^ Logaritmicity: 1 is linear; above 1 the low values get more of the
    ''' track (fine steps near 0, coarse near Maximum); below 1 the high values do.
    ''' </summary>
    Friend Function PositionToValue(ByVal pos As Integer) As Integer
        Dim p As Double = (pos - ThumbLength / 2) / TrackLength()
        p = Math.Max(0, Math.Min(1, p))
        Return CInt(Math.Round(_Maximum * p ^ Logaritmicity))
    End Function

    ' Start of the thumb along the track, the inverse of PositionToValue.
    Private Function ValueToPosition(ByVal v As Integer) As Integer
        Return CInt(TrackLength() * (v / _Maximum) ^ (1 / Logaritmicity))
    End Function

    Private Function TrackLength() As Integer
        If Orientation = Orientation.Horizontal Then Return Width - ThumbLength
        Return Height - ThumbLength
    End Function

    ' Distance along the track: from the left, or from the bottom when vertical.
    Private Function Along(ByVal pt As Point) As Integer
        If Orientation = Orientation.Horizontal Then Return pt.X
        Return Height - pt.Y
    End Function

    ' Turns a rectangle given as (along, across) into client coordinates.
    Private Function Oriented(ByVal r As Rectangle) As Rectangle
        If Orientation = Orientation.Horizontal Then Return r
        Return New Rectangle(r.Y, Height - r.Right, r.Height, r.Width)
    End Function

    ' A value chosen by the user: kept in range, and Scroll raised when it changed.
    Private Sub ScrollTo(ByVal v As Integer)
        v = Math.Max(0, Math.Min(_Maximum, v))
        If v = _Value Then Exit Sub
        Value = v
        RaiseEvent Scroll(Me, EventArgs.Empty)
    End Sub
#End Region

#Region "Mouse and keys"
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Focus()
        If e.Button <> MouseButtons.Left Then Exit Sub
        Dim pos As Integer = Along(e.Location)
        Dim thumb As Integer = ValueToPosition(_Value)
        If pos < thumb Then
            ScrollTo(_Value - CInt(LargeChange))
        ElseIf pos > thumb + ThumbLength Then
            ScrollTo(_Value + CInt(LargeChange))
        Else
            Dragging = True
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If Dragging Then ScrollTo(PositionToValue(Along(e.Location)))
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Dragging = False
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        ScrollTo(_Value + Math.Sign(e.Delta) * CInt(SmallChange))
    End Sub

    Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
        MyBase.OnDoubleClick(e)
        ScrollTo(DefaultValue)
    End Sub

    ' Arrow keys would otherwise move the focus to the next control.
    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down : Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        Select Case e.KeyCode
            Case Keys.Right, Keys.Up : ScrollTo(_Value + CInt(SmallChange))
            Case Keys.Left, Keys.Down : ScrollTo(_Value - CInt(SmallChange))
            Case Keys.PageUp : ScrollTo(_Value + CInt(LargeChange))
            Case Keys.PageDown : ScrollTo(_Value - CInt(LargeChange))
        End Select
    End Sub
#End Region

#Region "Paint"
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        Dim across As Integer = If(Orientation = Orientation.Horizontal, Height, Width)
        Dim tick As Integer = across \ 5
        Dim top As Integer = If(TickStyle = TickStyle.TopLeft Or TickStyle = TickStyle.Both, tick + 1, 0)
        Dim bottom As Integer = across - If(TickStyle = TickStyle.BottomRight Or TickStyle = TickStyle.Both, tick + 1, 0) - 1
        Dim middle As Integer = (top + bottom) \ 2
        g.SmoothingMode = SmoothingMode.AntiAlias

        ' Ticks, one per value
        Using p As New Pen(ForeColor)
            For v As Integer = 0 To _Maximum
                Dim a As Integer = ValueToPosition(v) + ThumbLength \ 2
                If top > 0 Then g.DrawRectangle(p, Oriented(New Rectangle(a, 0, 0, tick)))
                If bottom < across - 1 Then g.DrawRectangle(p, Oriented(New Rectangle(a, bottom + 1, 0, tick)))
            Next
        End Using

        ' Track
        Using p As New Pen(ForeColor), gp As GraphicsPath = RoundRect(Oriented(New Rectangle(0, middle - 3, TrackLength() + ThumbLength - 1, 6)), BorderRoundRectSize)
            g.DrawPath(p, gp)
        End Using

        ' Thumb
        Using b As New SolidBrush(Color.WhiteSmoke), p As New Pen(ThumbOuterColor), _
              gp As GraphicsPath = RoundRect(Oriented(New Rectangle(ValueToPosition(_Value), top, ThumbLength - 1, bottom - top)), ThumbRoundRectSize)
            g.FillPath(b, gp)
            g.DrawPath(p, gp)
        End Using

        ' Value
        If TextColor.A > 0 Then
            TextRenderer.DrawText(g, _Value.ToString, Font, ClientRectangle, TextColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End If
    End Sub

    Private Function RoundRect(ByVal r As Rectangle, ByVal corner As Size) As GraphicsPath
        Dim gp As New GraphicsPath
        Dim w As Integer = Math.Max(1, Math.Min(corner.Width, r.Width))
        Dim h As Integer = Math.Max(1, Math.Min(corner.Height, r.Height))
        gp.AddArc(r.X, r.Y, w, h, 180, 90)
        gp.AddArc(r.Right - w, r.Y, w, h, 270, 90)
        gp.AddArc(r.Right - w, r.Bottom - h, w, h, 0, 90)
        gp.AddArc(r.X, r.Bottom - h, w, h, 90, 90)
        gp.CloseFigure()
        Return gp
    End Function
#End Region

End Class

''' <summary>
''' A panel that draws a border of its own colour and width inside its edge.
''' </summary>
Public Class MyPanel
    Inherits System.Windows.Forms.Panel

    Private _borderColor As Color = SystemColors.ControlDark
    Private _borderWidth As Integer = 1

    Public Sub New()
        MyBase.New()
        ' ResizeRedraw repaints the whole panel on every resize, so the border drawn at the
        ' ClientRectangle edge moves with it and leaves no old lines behind.
        Me.ResizeRedraw = True
    End Sub

    Public Property BorderColor() As Color
        Get
            Return _borderColor
        End Get
        Set(ByVal Value As Color)
            _borderColor = Value
            ' Invalidate repaints the panel at once with the new value.
            Invalidate()
        End Set
    End Property

    Public Property BorderWidth() As Integer
        Get
            Return _borderWidth
        End Get
        Set(ByVal Value As Integer)
            _borderWidth = Value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' A width of zero or less draws no border. All four sides share one colour and width,
        ' drawn after the base paint so they lie over the background.
        If _borderWidth > 0 Then ControlPaint.DrawBorder(e.Graphics, ClientRectangle, _borderColor, _borderWidth, ButtonBorderStyle.Solid, _borderColor, _borderWidth, ButtonBorderStyle.Solid, _borderColor, _borderWidth, ButtonBorderStyle.Solid, _borderColor, _borderWidth, ButtonBorderStyle.Solid)
    End Sub

End Class

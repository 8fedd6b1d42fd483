' Stand-in for OpenNETCF.Windows.Forms.ProgressBarEx: a progress bar that paints itself with a
' border, a background, a gradient bar and an optional centred value text.
Imports System.Drawing.Drawing2D

Namespace OpenNETCF.Windows.Forms
    Public Enum GradiantDrawMode
        TopDown
    End Enum

    Public Enum ProgressBarExStyle
        Classic
    End Enum

    Public Class ProgressBarEx
        Inherits Control

        Private _barColor As Color = SystemColors.Highlight
        Private _barGradientColor As Color = Color.White
        Private _borderColor As Color = Color.Black
        Private _borderStyle As BorderStyle = BorderStyle.FixedSingle
        Private _minimum As Integer
        Private _maximum As Integer = 100
        Private _value As Integer
        Private _showPercentValueText As Boolean
        Private _showValueText As Boolean

        Public Property GradiantDrawMode As GradiantDrawMode
        Public Property ProgressBarExStyle As ProgressBarExStyle
        Public Property [Step] As Integer

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Private Sub Change(Of T)(ByRef field As T, ByVal value As T)
            field = value
            Invalidate()
        End Sub

        Public Property BarColor As Color
            Get
                Return _barColor
            End Get
            Set(ByVal value As Color)
                Change(_barColor, value)
            End Set
        End Property

        Public Property BarGradientColor As Color
            Get
                Return _barGradientColor
            End Get
            Set(ByVal value As Color)
                Change(_barGradientColor, value)
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(ByVal value As Color)
                Change(_borderColor, value)
            End Set
        End Property

        Public Property BorderStyle As BorderStyle
            Get
                Return _borderStyle
            End Get
            Set(ByVal value As BorderStyle)
                Change(_borderStyle, value)
            End Set
        End Property

        Public Property Minimum As Integer
            Get
                Return _minimum
            End Get
            Set(ByVal value As Integer)
                Change(_minimum, value)
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return _maximum
            End Get
            Set(ByVal value As Integer)
                Change(_maximum, value)
            End Set
        End Property

        ''' <summary>
        ''' Kept as given, even outside Minimum to Maximum; only the drawing is clamped.
        ''' </summary>
        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(ByVal value As Integer)
                Change(_value, value)
            End Set
        End Property

        Public Property ShowPercentValueText As Boolean
            Get
                Return _showPercentValueText
            End Get
            Set(ByVal value As Boolean)
                Change(_showPercentValueText, value)
            End Set
        End Property

        Public Property ShowValueText As Boolean
            Get
                Return _showValueText
            End Get
            Set(ByVal value As Boolean)
                Change(_showValueText, value)
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim area As New Rectangle(0, 0, Width - 1, Height - 1)
            Using back As New SolidBrush(BackColor)
                g.FillRectangle(back, ClientRectangle)
            End Using
            Dim range As Integer = Maximum - Minimum
            Dim fraction As Double = Math.Max(0, Math.Min(1, If(range > 0, (Value - Minimum) / range, 0)))
            Dim barWidth As Integer = CInt(fraction * Width)
            If barWidth > 0 AndAlso Height > 0 Then
                Using bar As New LinearGradientBrush(New Rectangle(0, 0, barWidth, Height), BarColor, BarGradientColor, LinearGradientMode.Vertical)
                    g.FillRectangle(bar, 0, 0, barWidth, Height)
                End Using
            End If
            Using pen As New Pen(BorderColor)
                g.DrawRectangle(pen, area)
            End Using
            Dim text As String = Nothing
            If ShowPercentValueText Then
                text = CInt(fraction * 100) & "%"
            ElseIf ShowValueText Then
                text = Value.ToString()
            End If
            If text IsNot Nothing Then
                Using brush As New SolidBrush(ForeColor)
                    Using format As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                        g.DrawString(text, Font, brush, ClientRectangle, format)
                    End Using
                End Using
            End If
            MyBase.OnPaint(e)
        End Sub
    End Class
End Namespace

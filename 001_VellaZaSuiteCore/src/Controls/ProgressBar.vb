Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Global.VellaZa.Suite.Controls
    ''' <summary>
    ''' A bar filled from StartColor to EndColor in proportion to Value / Maximum: left to right
    ''' when Horizontal, bottom to top when Vertical. BorderStyle FixedSingle draws a BorderColor
    ''' frame.
    ''' </summary>
    Public Class ProgressBar : Inherits Control

        ''' <summary>
        ''' Orientation picks the fill axis and the gradient direction in OnPaint. Vertical also
        ''' swaps the two colours so that StartColor sits at the bottom, where the vertical fill
        ''' begins.
        ''' </summary>
        Public Enum Orientations
            Horizontal
            Vertical
        End Enum

        Private _orientation As Orientations = Orientations.Horizontal
        ''' <summary>
        ''' The Maximum setter keeps this at 1 or more, so the integer divisions in OnPaint never
        ''' divide by zero.
        ''' </summary>
        Private _maximum As Integer = 100
        ''' <summary>
        ''' The Value setter clamps this to between 0 and the current _maximum.
        ''' </summary>
        Private _value As Integer
        Private _startColor As Color = Color.RoyalBlue
        Private _endColor As Color = Color.LightSkyBlue
        Private _borderColor As Color = SystemColors.ControlDark
        Private _borderStyle As BorderStyle = BorderStyle.None

        Public Sub New()
            ' With UserPaint and AllPaintingInWmPaint, OnPaint draws the whole bar, and
            ' OptimizedDoubleBuffer keeps it from flickering. ResizeRedraw repaints the whole
            ' control on every resize, so the fill is worked out again for the new size.
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

#Region "Properties"
        <Category("Appearance"), DefaultValue(GetType(Orientations), "Horizontal")>
        Public Property Orientation As Orientations
            Get
                Return _orientation
            End Get
            Set(value As Orientations)
                _orientation = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The value of a full bar. Values below 1 count as 1.
        ''' </summary>
        <Category("Behavior"), DefaultValue(100)>
        Public Property Maximum As Integer
            Get
                Return _maximum
            End Get
            Set(value As Integer)
                ' For example, 0 or -5 is stored as 1, so an empty Maximum still gives a valid
                ' divisor.
                _maximum = Math.Max(1, value)
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Kept within 0 to Maximum.
        ''' </summary>
        <Category("Behavior"), DefaultValue(0)>
        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(value As Integer)
                ' For example, with Maximum 100, setting 150 stores 100 and setting -3 stores 0.
                value = Math.Min(Math.Max(0, value), _maximum)
                ' The bar is repainted only when the stored value actually changes, so setting the
                ' same value many times costs nothing.
                If value <> _value Then
                    _value = value
                    Invalidate()
                End If
            End Set
        End Property

        <Category("Appearance"), DefaultValue(GetType(Color), "RoyalBlue")>
        Public Property StartColor As Color
            Get
                Return _startColor
            End Get
            Set(value As Color)
                _startColor = value
                Invalidate()
            End Set
        End Property

        <Category("Appearance"), DefaultValue(GetType(Color), "LightSkyBlue")>
        Public Property EndColor As Color
            Get
                Return _endColor
            End Get
            Set(value As Color)
                _endColor = value
                Invalidate()
            End Set
        End Property

        <Category("Appearance"), DefaultValue(GetType(Color), "ControlDark")>
        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value
                Invalidate()
            End Set
        End Property

        <Category("Appearance"), DefaultValue(GetType(BorderStyle), "None")>
        Public Property BorderStyle As BorderStyle
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyle)
                _borderStyle = value
                Invalidate()
            End Set
        End Property
#End Region

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)

            Dim bounds As Rectangle = ClientRectangle
            ' Nothing is drawn for a zero-sized control, not even the border; a gradient brush
            ' cannot be built on an empty rectangle.
            If bounds.Width <= 0 OrElse bounds.Height <= 0 Then Return

            Dim fill As Rectangle
            If _orientation = Orientations.Vertical Then
                ' CLng widens the product so that a large height times a large value cannot
                ' overflow Integer. The integer division truncates: a height of 50 at Value 33 of
                ' 100 gives 1650 \ 100 = 16 pixels.
                Dim height As Integer = CInt(bounds.Height * CLng(_value) \ _maximum)
                ' The fill is anchored to the bottom edge, so its top is Bottom minus the filled
                ' height.
                fill = New Rectangle(bounds.Left, bounds.Bottom - height, bounds.Width, height)
            Else
                ' For example, a width of 200 at Value 25 of 100 gives a fill 50 pixels wide.
                fill = New Rectangle(bounds.Left, bounds.Top, CInt(bounds.Width * CLng(_value) \ _maximum), bounds.Height)
            End If

            ' A fill that rounds down to zero pixels, such as Value 0, draws no gradient.
            If fill.Width > 0 AndAlso fill.Height > 0 Then
                ' The gradient spans the whole bar, so a part-filled bar shows only its start colours.
                Dim mode As LinearGradientMode = If(_orientation = Orientations.Vertical, LinearGradientMode.Vertical, LinearGradientMode.Horizontal)
                ' LinearGradientMode.Vertical runs from top to bottom, so EndColor is given as the
                ' start to put StartColor at the bottom of a vertical bar.
                Dim start As Color = If(_orientation = Orientations.Vertical, _endColor, _startColor)
                Dim [end] As Color = If(_orientation = Orientations.Vertical, _startColor, _endColor)
                Using brush As New LinearGradientBrush(bounds, start, [end], mode)
                    e.Graphics.FillRectangle(brush, fill)
                End Using
            End If

            ' The border is drawn after the fill so it stays on top of it; None draws no frame.
            Select Case _borderStyle
                Case BorderStyle.FixedSingle
                    Using pen As New Pen(_borderColor)
                        ' The frame is one pixel smaller because DrawRectangle also paints the
                        ' right and bottom edge pixels; without this, those edges would fall
                        ' outside the client area.
                        e.Graphics.DrawRectangle(pen, bounds.Left, bounds.Top, bounds.Width - 1, bounds.Height - 1)
                    End Using
                Case BorderStyle.Fixed3D
                    ControlPaint.DrawBorder3D(e.Graphics, bounds, Border3DStyle.Sunken)
            End Select
        End Sub

    End Class
End Namespace

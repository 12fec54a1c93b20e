Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Global.VellaZa.Suite.Controls
    ''' <summary>
    ''' A panel filled with a two-colour gradient. BorderStyle FixedSingle draws a one pixel frame in
    ''' BorderColor, Fixed3D a sunken frame.
    ''' </summary>
    Public Class SimpleGradientPanel : Inherits Panel

        ''' <summary>
        ''' Vertical runs the gradient from StartColor at the top to EndColor at the bottom.
        ''' </summary>
        Private _gradientDirection As LinearGradientMode = LinearGradientMode.Vertical
        Private _startColor As Color = SystemColors.Control
        Private _endColor As Color = SystemColors.ControlDark
        Private _borderColor As Color = SystemColors.ControlDark
        Private _borderStyle As BorderStyle = BorderStyle.None

        Public Sub New()
            ' The panel draws its own background and frame, double buffered, and is fully
            ' repainted on resize so the gradient stretches to the new size.
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        End Sub

#Region "Properties"
        <Category("Appearance"), DefaultValue(GetType(LinearGradientMode), "Vertical")>
        Public Property GradientDirection As LinearGradientMode
            Get
                Return _gradientDirection
            End Get
            Set(value As LinearGradientMode)
                _gradientDirection = value
                Invalidate()
            End Set
        End Property

        <Category("Appearance"), DefaultValue(GetType(Color), "Control")>
        Public Property StartColor As Color
            Get
                Return _startColor
            End Get
            Set(value As Color)
                _startColor = value
                Invalidate()
            End Set
        End Property

        <Category("Appearance"), DefaultValue(GetType(Color), "ControlDark")>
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

        ''' <summary>
        ''' Drawn by this panel, so that FixedSingle can use BorderColor.
        ''' </summary>
        <Category("Appearance"), DefaultValue(GetType(BorderStyle), "None")>
        Public Shadows Property BorderStyle As BorderStyle
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyle)
                _borderStyle = value
                Invalidate()
            End Set
        End Property
#End Region

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            ' The base class paints BackColor first; it shows only where the gradient colours are
            ' transparent.
            MyBase.OnPaintBackground(e)
            ' A gradient brush cannot be built on an empty rectangle, so a zero-sized panel gets
            ' only the base background.
            If ClientSize.Width <= 0 OrElse ClientSize.Height <= 0 Then Return

            ' The brush and the filled area are the same rectangle, so StartColor and EndColor
            ' fall exactly on opposite edges of the client area.
            Using brush As New LinearGradientBrush(ClientRectangle, _startColor, _endColor, _gradientDirection)
                e.Graphics.FillRectangle(brush, ClientRectangle)
            End Using

            ' The frame is drawn in OnPaintBackground, so anything painted later in OnPaint goes
            ' on top of it. BorderStyle is shadowed, so this frame is drawn from _borderStyle.
            Select Case _borderStyle
                Case BorderStyle.FixedSingle
                    Using pen As New Pen(_borderColor)
                        ' Width and height minus one keep the right and bottom lines inside the
                        ' client area, because DrawRectangle includes those edge pixels.
                        e.Graphics.DrawRectangle(pen, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
                    End Using
                Case BorderStyle.Fixed3D
                    ' Fixed3D ignores BorderColor and draws the system sunken edge around the
                    ' whole client area.
                    ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.Sunken)
            End Select
        End Sub

    End Class
End Namespace

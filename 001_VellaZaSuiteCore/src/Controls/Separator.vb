Imports System.ComponentModel

Namespace Global.VellaZa.Suite.Controls
    ''' <summary>
    ''' A heading: Text followed by a line to the right edge. System draws an etched line after the
    ''' text; FullWathet underlines the whole width in SeparatorCustomColor. A disabled separator
    ''' draws its text in DisabledForeColor.
    ''' </summary>
    Public Class Separator : Inherits Control

        Public Enum Styles
            System
            FullWathet
        End Enum

        ''' <summary>
        ''' This replaces ForeColor for the text only while Enabled is False; the line keeps its own
        ''' colours.
        ''' </summary>
        Private _disabledForeColor As Color = SystemColors.GrayText
        Private _separatorCustomColor As Color = SystemColors.ActiveCaption
        Private _separatorStyle As Styles = Styles.System

        Public Sub New()
            ' The separator paints all of itself in OnPaint, double buffered, and is fully redrawn
            ' on resize.
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            ' The separator is not Selectable, so it never takes focus when the user tabs through
            ' a form.
            SetStyle(ControlStyles.Selectable, False)
        End Sub

#Region "Properties"
        <Category("Appearance"), DefaultValue(GetType(Color), "GrayText")>
        Public Property DisabledForeColor As Color
            Get
                Return _disabledForeColor
            End Get
            Set(value As Color)
                _disabledForeColor = value
                Invalidate()
            End Set
        End Property

        <Category("Appearance"), DefaultValue(GetType(Color), "ActiveCaption")>
        Public Property SeparatorCustomColor As Color
            Get
                Return _separatorCustomColor
            End Get
            Set(value As Color)
                _separatorCustomColor = value
                Invalidate()
            End Set
        End Property

        <Category("Appearance"), DefaultValue(GetType(Styles), "System")>
        Public Property SeparatorStyle As Styles
            Get
                Return _separatorStyle
            End Get
            Set(value As Styles)
                _separatorStyle = value
                Invalidate()
            End Set
        End Property
#End Region

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            ' Both the drawn text and the start of the System line depend on Text, so the control
            ' is repainted whenever Text changes.
            Invalidate()
        End Sub

        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            ' Enabled switches the text between ForeColor and DisabledForeColor, so a repaint is
            ' needed.
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)

            ' Empty or null Text gives a zero size, so no text is drawn and the System line starts
            ' at the left edge.
            Dim textSize As Size = If(String.IsNullOrEmpty(Text), Size.Empty, TextRenderer.MeasureText(e.Graphics, Text, Font))
            ' Only the System style uses this middle height.
            Dim middle As Integer = ClientSize.Height \ 2
            If textSize.Width > 0 Then
                ' The text is centred vertically: a height of 20 with text 15 high puts it at y =
                ' 2.
                TextRenderer.DrawText(e.Graphics, Text, Font, New Point(0, (ClientSize.Height - textSize.Height) \ 2), If(Enabled, ForeColor, _disabledForeColor))
            End If

            Select Case _separatorStyle
                Case Styles.FullWathet
                    Using pen As New Pen(_separatorCustomColor)
                        ' FullWathet draws its line along the bottom pixel row across the whole
                        ' width, running under the text rather than after it.
                        e.Graphics.DrawLine(pen, 0, ClientSize.Height - 1, ClientSize.Width, ClientSize.Height - 1)
                    End Using
                Case Else
                    ' A 4-pixel gap follows the text: text 60 wide starts the line at x = 64.
                    Dim left As Integer = If(textSize.Width > 0, textSize.Width + 4, 0)
                    ' When the text is as wide as the control, or wider, no line is drawn.
                    If left < ClientSize.Width Then
                        ' Only the Top side of a 2-pixel-high Etched border is drawn, which gives
                        ' one etched line at mid height.
                        ControlPaint.DrawBorder3D(e.Graphics, New Rectangle(left, middle, ClientSize.Width - left, 2), Border3DStyle.Etched, Border3DSide.Top)
                    End If
            End Select
        End Sub

    End Class
End Namespace

Imports System.ComponentModel

Namespace Global.VellaZa.Suite.Controls
    ''' <summary>
    ''' A tool tip whose text is split into fields at FieldSeparator. When OwnerDraw is on and the
    ''' text has more than one field, the first field is drawn as a bold subtitle in SubtitleColor
    ''' and each further field on a line of its own, an empty field giving an empty line:
    ''' "&amp;Save|Save any changed settings.||F11" shows "Save" above two lines set apart.
    ''' </summary>
    Public Class ToolTipEx : Inherits ToolTip

        ''' <summary>
        ''' Margin in pixels on every side. Popup adds it twice to each dimension, and Draw insets
        ''' the text by it.
        ''' </summary>
        Private Const PADDING As Integer = 6
        ''' <summary>
        ''' Wrap width for each field in Popup. A longer field breaks onto more lines instead of
        ''' widening the tip.
        ''' </summary>
        Private Const MAX_WIDTH As Integer = 320

        ''' <summary>
        ''' A Nothing or empty array turns splitting off, so GetFields returns the whole text as one
        ''' field.
        ''' </summary>
        Private _fieldSeparator As Char() = {"|"c}
        Private _subtitleColor As Color = SystemColors.HotTrack

        Public Sub New()
            MyBase.New()
            AddHandlers()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
            AddHandlers()
        End Sub

        ''' <summary>
        ''' Both constructors call this. Popup sets the size and Draw paints into that size, so the
        ''' two share one layout.
        ''' </summary>
        Private Sub AddHandlers()
            AddHandler Popup, AddressOf ToolTipEx_Popup
            AddHandler Draw, AddressOf ToolTipEx_Draw
        End Sub

#Region "Properties"
        <Category("Appearance")>
        Public Property FieldSeparator As Char()
            Get
                Return _fieldSeparator
            End Get
            Set(value As Char())
                _fieldSeparator = value
            End Set
        End Property

        <Category("Appearance"), DefaultValue(GetType(Color), "HotTrack")>
        Public Property SubtitleColor As Color
            Get
                Return _subtitleColor
            End Get
            Set(value As Color)
                _subtitleColor = value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' The text's fields, trimmed; one field when the text has no separator.
        ''' </summary>
        Private Function GetFields(text As String) As String()
            ' A single empty field makes both handlers take their one-field path.
            If String.IsNullOrEmpty(text) Then Return {""}
            If _fieldSeparator Is Nothing OrElse _fieldSeparator.Length = 0 Then Return {text}
            ' Split keeps empty fields, so "a||b" gives three fields and the middle one becomes a
            ' blank line.
            Return text.Split(_fieldSeparator).Select(Function(f) f.Trim()).ToArray()
        End Function

        Private Function GetSubtitleFont(font As Font) As Font
            ' The caller owns the new font; both handlers dispose it through Using.
            Return New Font(font, FontStyle.Bold)
        End Function

        Private Const TEXT_FLAGS As TextFormatFlags = TextFormatFlags.WordBreak Or TextFormatFlags.HidePrefix

        Private Sub ToolTipEx_Popup(sender As Object, e As PopupEventArgs)
            ' Without OwnerDraw, or with one field, the tip keeps the size the base ToolTip chose.
            If Not OwnerDraw Then Return
            Dim fields = GetFields(GetToolTip(e.AssociatedControl))
            If fields.Length < 2 Then Return

            Dim font As Font = SystemFonts.StatusFont
            Dim width As Integer = 0
            Dim height As Integer = 0
            Using subtitleFont = GetSubtitleFont(font)
                For i As Integer = 0 To fields.Length - 1
                    ' An empty field is measured as a space so it still takes a line's height;
                    ' Draw does the same, keeping both passes in step.
                    Dim size As Size = TextRenderer.MeasureText(If(fields(i) = "", " ", fields(i)), If(i = 0, subtitleFont, font), New Size(MAX_WIDTH, Integer.MaxValue), TEXT_FLAGS)
                    width = Math.Max(width, size.Width)
                    ' Leaves 2 px under the subtitle, the same gap Draw adds. Example: subtitle 15
                    ' high and two lines of 13 give 15 + 2 + 13 + 13 = 43, so the tip is 55 high.
                    height += size.Height + If(i = 0, 2, 0)
                Next
            End Using
            e.ToolTipSize = New Size(width + PADDING * 2, height + PADDING * 2)
        End Sub

        Private Sub ToolTipEx_Draw(sender As Object, e As DrawToolTipEventArgs)
            Dim fields = GetFields(e.ToolTipText)
            e.DrawBackground()
            e.DrawBorder()
            ' With one field, the default text drawing is used inside the painted background and
            ' border.
            If fields.Length < 2 Then
                e.DrawText()
                Return
            End If

            Dim font As Font = SystemFonts.StatusFont
            Dim top As Integer = e.Bounds.Top + PADDING
            ' Popup made the tip the widest field plus 12, so this width equals that widest field
            ' and the wrapping matches the measured heights.
            Dim width As Integer = e.Bounds.Width - PADDING * 2
            Using subtitleFont = GetSubtitleFont(font)
                For i As Integer = 0 To fields.Length - 1
                    Dim lineFont As Font = If(i = 0, subtitleFont, font)
                    Dim text As String = If(fields(i) = "", " ", fields(i))
                    Dim size As Size = TextRenderer.MeasureText(e.Graphics, text, lineFont, New Size(width, Integer.MaxValue), TEXT_FLAGS)
                    ' Only the first field uses SubtitleColor; the other fields use the system
                    ' tool-tip text color.
                    TextRenderer.DrawText(e.Graphics, text, lineFont, New Rectangle(e.Bounds.Left + PADDING, top, width, size.Height), If(i = 0, _subtitleColor, SystemColors.InfoText), TEXT_FLAGS)
                    top += size.Height + If(i = 0, 2, 0)
                Next
            End Using
        End Sub

    End Class
End Namespace

' Defines the Win32 RECT layout, stored as four edges, with properties that present it as a
' position and a size, plus implicit conversions to and from System.Drawing.Rectangle.
' NCCalcSize_Params holds three of these rectangles and a window-position pointer in the field
' order of the native NCCALCSIZE_PARAMS block. It copies that block in from, or out to, unmanaged
' memory through Marshal.
Imports System.Drawing
Imports System.Runtime.InteropServices

Namespace Utility.Win32
    Friend Class Structures
        ''' <summary>
        ''' Native code reads the fields in sequential order left, top, right, bottom, so the four
        ''' Integer fields must not be reordered.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure RECT

#Region "Declarations"

            Private _left As Integer
            Private _top As Integer
            Private _right As Integer
            Private _bottom As Integer

#End Region

#Region "Constructors"

            Public Sub New(left As Integer, top As Integer, right As Integer, bottom As Integer)
                _left = left
                _top = top
                _right = right
                _bottom = bottom
            End Sub

            Public Sub New(rectangle As System.Drawing.Rectangle)
                Me.New(rectangle.Left, rectangle.Top, rectangle.Right, rectangle.Bottom)
            End Sub

#End Region

#Region "Properties"

            ''' <summary>
            ''' Setting X moves the whole rectangle horizontally: with left 10 and right 50 (width
            ''' 40), setting X to 100 gives right 140 and left 100.
            ''' </summary>
            Public Property X() As Integer
                Get
                    Return _left
                End Get
                Set
                    'Keep the width the same
                    _right = (_right - _left) + value
                    _left = value
                End Set
            End Property

            Public Property Y() As Integer
                Get
                    Return _top
                End Get
                Set
                    'Keep the height the same
                    _bottom = (_bottom - _top) + value
                    _top = value
                End Set
            End Property

            ''' <summary>
            ''' Moves only the left edge, so Width changes; use X to move the rectangle while
            ''' keeping its width.
            ''' </summary>
            Public Property Left() As Integer
                Get
                    Return _left
                End Get
                Set
                    _left = Value
                End Set
            End Property

            Public Property Top() As Integer
                Get
                    Return _top
                End Get
                Set
                    _top = Value
                End Set
            End Property

            Public Property Right() As Integer
                Get
                    Return _right
                End Get
                Set
                    _right = Value
                End Set
            End Property

            Public Property Bottom() As Integer
                Get
                    Return _bottom
                End Get
                Set
                    _bottom = Value
                End Set
            End Property

            ''' <summary>
            ''' Height and Width are derived from the edges, and setting them moves only the bottom
            ''' or right edge; for example, top 20 and Height 30 give bottom 50.
            ''' </summary>
            Public Property Height() As Integer
                Get
                    Return _bottom - _top
                End Get
                Set
                    _bottom = value + _top
                End Set
            End Property

            Public Property Width() As Integer
                Get
                    Return _right - _left
                End Get
                Set
                    _right = value + _left
                End Set
            End Property

            ''' <summary>
            ''' Returns the top-left corner. The setter shifts both axes at once, the same as
            ''' setting X and Y.
            ''' </summary>
            Public Property Location() As System.Drawing.Point
                Get
                    Return New System.Drawing.Point(Left, Top)
                End Get
                Set
                    'Keep the size the same
                    _right = (_right - _left) + value.X
                    _bottom = (_bottom - _top) + value.Y

                    _left = value.X
                    _top = value.Y
                End Set
            End Property

            Public Property Size() As System.Drawing.Size
                Get
                    Return New System.Drawing.Size(Width, Height)
                End Get
                Set
                    _right = value.Width + _left
                    _bottom = value.Height + _top
                End Set
            End Property

#End Region

#Region "Operators"

            ''' <summary>
            ''' Converting to Rectangle goes through Width and Height because Rectangle takes a
            ''' size, while the reverse conversion passes Right and Bottom as edges. A round trip
            ''' keeps all four edges.
            ''' </summary>
            Public Shared Widening Operator CType(rectangle As RECT) As System.Drawing.Rectangle
                Return New System.Drawing.Rectangle(rectangle.Left, rectangle.Top, rectangle.Width, rectangle.Height)
            End Operator

            Public Shared Widening Operator CType(rectangle As System.Drawing.Rectangle) As RECT
                Return New RECT(rectangle.Left, rectangle.Top, rectangle.Right, rectangle.Bottom)
            End Operator

            ''' <summary>
            ''' Equality compares all four edges.
            ''' </summary>
            Public Shared Operator =(rectangle1 As RECT, rectangle2 As RECT) As Boolean
                Return rectangle1.Equals(rectangle2)
            End Operator

            Public Shared Operator <>(rectangle1 As RECT, rectangle2 As RECT) As Boolean
                Return Not rectangle1.Equals(rectangle2)
            End Operator

#End Region

#Region "Methods"

            Public Overrides Function ToString() As String
                Return "{Left: " & _left & "; Top: " & _top & "; Right: " & _right & "; Bottom: " & _bottom & "}"
            End Function

            Public Overloads Function Equals(rectangle As RECT) As Boolean
                Return rectangle.Left = _left AndAlso rectangle.Top = _top AndAlso rectangle.Right = _right AndAlso rectangle.Bottom = _bottom
            End Function

            ''' <summary>
            ''' Also accepts a System.Drawing.Rectangle by first converting it to edges, so a RECT
            ''' and a Rectangle covering the same area compare equal here. Any other type gives
            ''' False.
            ''' </summary>
            Public Overrides Function Equals([object] As Object) As Boolean
                If TypeOf [object] Is RECT Then
                    Return Equals(DirectCast([object], RECT))
                ElseIf TypeOf [object] Is Rectangle Then
                    Return Equals(New RECT(DirectCast([object], Rectangle)))
                End If
                Return False
            End Function
#End Region

        End Structure

        ''' <summary>
        ''' The three RECT fields followed by an IntPtr match the native block passed with
        ''' WM_NCCALCSIZE. This layout must stay as declared for PtrToStructure and StructureToPtr
        ''' to read and write it.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Friend Structure NCCalcSize_Params
            Public RectTarget As RECT
            Public RectSource As RECT
            Public RectClient As RECT
            Public PWindowPos As IntPtr

            ''' <summary>
            ''' Copies the native block into this instance field by field. Because it assigns to Me,
            ''' it must be called on a variable rather than on a value returned from a property, or
            ''' the copy is lost.
            ''' </summary>
            Friend Sub ReadPointer(Pointer As IntPtr)
                Dim clientRect As NCCalcSize_Params = DirectCast(Marshal.PtrToStructure(Pointer, GetType(Structures.NCCalcSize_Params)), NCCalcSize_Params)
                RectTarget = clientRect.RectTarget
                RectSource = clientRect.RectSource
                RectClient = clientRect.RectClient
                PWindowPos = clientRect.PWindowPos
            End Sub

            ''' <summary>
            ''' Writes this instance back over the memory at Pointer. Passing False skips freeing
            ''' the old contents.
            ''' </summary>
            Friend Sub WritePointer(Pointer As IntPtr)
                Marshal.StructureToPtr(Me, Pointer, False)
            End Sub

            ''' <summary>
            ''' Shadows rather than overrides, so only calls made through this structure type get
            ''' RectTarget's text; calls through Object use the default ToString.
            ''' </summary>
            Public Shadows Function ToString() As String
                Return RectTarget.ToString()
            End Function
        End Structure
    End Class
End Namespace

' A borderless-window resize handle: a left click on this control starts a native resize drag on
' the containing form, choosing the edge or corner from SizingDirection. Setting the direction
' also sets the matching sizing cursor and repaints. A 16x16 grip image is built once in the
' constructor and is drawn only when the direction is BottomRight and ShowSizingGrip is on. The
' bitmap is released when the control is disposed.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Namespace Forms.Controls

<System.ComponentModel.DefaultProperty("SizingDirection")>
<System.ComponentModel.DefaultEvent("MouseDown")>
Public Class WindowSizer

    <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Private Shared Function ReleaseCapture() As Boolean
    End Function

    Private gripBitmap As Bitmap

    ''' <summary>
    ''' Each nonzero value equals the Win32 hit-test code for that edge or corner (HTLEFT through
    ''' HTBOTTOMRIGHT), so a member can be passed straight as the wParam of WM_NCLBUTTONDOWN; None
    ''' is HTNOWHERE.
    ''' </summary>
    Public Enum SizingDirections
        None = 0
        Bottom = 15
        BottomLeft = 16
        BottomRight = 17
        Left = 10
        Right = 11
        Top = 12
        TopLeft = 13
        TopRight = 14
    End Enum

    Private Const WM_NCLBUTTONDOWN As Integer = &HA1

    Private _showSizingGrip As Boolean = True

    <Category("")>
    <DefaultValue(True)>
    <Description("")>
    <Browsable(True)>
    Public Property ShowSizingGrip() As Boolean
        Get
            Return Me._showSizingGrip
        End Get
        Set(ByVal value As Boolean)
            ' Repaint so the grip appears or disappears at once.
            Me._showSizingGrip = value
            Invalidate()
        End Set
    End Property

    Private _sizingDirection As SizingDirections = SizingDirections.None

    <Category("")>
    <DefaultValue(GetType(WindowSizer.SizingDirections), "None")>
    <Description("")>
    <Browsable(True)>
    Public Property SizingDirection() As SizingDirections
        Get
            Return Me._sizingDirection
        End Get
        Set(ByVal value As SizingDirections)
            Me._sizingDirection = value

            ' Opposite corners share a diagonal cursor: TopLeft and BottomRight use NWSE, and
            ' TopRight and BottomLeft use NESW. Any value outside the enum falls back to the
            ' default arrow.
            Select Case Me._sizingDirection
                Case SizingDirections.Bottom
                    Me.Cursor = Cursors.SizeNS
                    Exit Select
                Case SizingDirections.BottomLeft
                    Me.Cursor = Cursors.SizeNESW
                    Exit Select
                Case SizingDirections.BottomRight
                    Me.Cursor = Cursors.SizeNWSE
                    Exit Select
                Case SizingDirections.Left
                    Me.Cursor = Cursors.SizeWE
                    Exit Select
                Case SizingDirections.Right
                    Me.Cursor = Cursors.SizeWE
                    Exit Select
                Case SizingDirections.Top
                    Me.Cursor = Cursors.SizeNS
                    Exit Select
                Case SizingDirections.TopLeft
                    Me.Cursor = Cursors.SizeNWSE
                    Exit Select
                Case SizingDirections.TopRight
                    Me.Cursor = Cursors.SizeNESW
                    Exit Select
                Case Else
                    Me.Cursor = Cursors.Default
                    Exit Select
            End Select
            ' Repainting is needed because the grip is drawn only for BottomRight.
            Invalidate()
        End Set
    End Property


    Public Sub New()
        InitializeComponent()
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)

        If Me.gripBitmap IsNot Nothing Then
            Me.gripBitmap.Dispose()
        End If

        ' The bitmap size fixes both the drawing area here and the size drawn in OnPaint.
        Me.gripBitmap = New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(Me.gripBitmap)
            Dim themed As Boolean = False

            ' The visual-style gripper is tried first. If styles are unsupported or the renderer
            ' throws, the flag is set and the classic size grip is drawn instead.
            If VisualStyles.VisualStyleRenderer.IsSupported Then
                Try
                    Dim renderer As New VisualStyles.VisualStyleRenderer(VisualStyles.VisualStyleElement.Status.Gripper.Normal)
                    renderer.DrawBackground(g, New Rectangle(0, 0, Me.gripBitmap.Width, Me.gripBitmap.Height))
                Catch ex As Exception
                    themed = True
                End Try
            Else
                themed = True
            End If

            If themed Then
                ControlPaint.DrawSizeGrip(g, Color.Transparent, 0, 0, Me.gripBitmap.Width, Me.gripBitmap.Height)
            End If
        End Using
    End Sub

    Private Sub WindowSizer_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        ' Releasing this control's mouse capture lets the form take the drag. Sending
        ' WM_NCLBUTTONDOWN with the direction as hit-test code makes Windows run its own resize
        ' loop as if that border had been pressed. For example, BottomRight sends 17, so the form
        ' resizes from its lower-right corner.
        If e.Button = MouseButtons.Left Then
            WindowSizer.ReleaseCapture()
            WindowSizer.SendMessage(Me.FindForm().Handle, WM_NCLBUTTONDOWN, New IntPtr(CInt(_sizingDirection)), IntPtr.Zero)
        End If
    End Sub

    Private Sub WindowSizer_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Setting the field to Nothing after Dispose stops a later paint or dispose from using the
        ' released bitmap.
        If Me.gripBitmap IsNot Nothing Then
            Me.gripBitmap.Dispose()
            Me.gripBitmap = Nothing
        End If
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        If Me._showSizingGrip Then
            ' The grip is drawn at the control's top-left corner at 16x16, whatever the control's
            ' size.
            If Me._sizingDirection = SizingDirections.BottomRight Then
                e.Graphics.DrawImage(Me.gripBitmap, 0, 0, Me.gripBitmap.Width, Me.gripBitmap.Height)
            End If
        End If
        MyBase.OnPaint(e)
    End Sub
End Class
End Namespace

' Holds the library-wide active theme and a registry of subscriptions, and maps colour roles to
' concrete colours and brushes. A shared constructor installs a MetroTheme before any shared
' member is first used, so ActiveTheme starts out set. Controls wrap themselves in a Subscription
' and register it, and NotifySubscriptions then raises each registered subscription's
' PropertyChanged event. GetThemedColor and GetThemedBrush read ActiveTheme on every call, so once
' a theme is swapped and subscribers are notified, their next lookups return the new theme's
' values.
Imports VellaZa.Suite.Metro.Themes
Imports System.ComponentModel

Public Class MetroBackend
    ''' <summary>
    ''' Subscription does not override Equals, so the duplicate check in AddSubscription compares
    ''' references: the same object is stored once, but two subscriptions for one control are both
    ''' kept.
    ''' </summary>
    Private Shared subscriptions As New List(Of Subscription)

#Region "Themes"

    ' An internal variable used to actually hold the ActiveTheme.
    Private Shared _ActiveTheme As BaseTheme

    ' The commonly used ActiveTheme property.
    Public Shared Property ActiveTheme() As BaseTheme
        Get
            Return _ActiveTheme
        End Get
        Set(ByVal value As BaseTheme)
            ' Assigning a theme raises nothing by itself; callers call NotifySubscriptions
            ' afterwards for registered controls to react.
            _ActiveTheme = value
        End Set
    End Property


    Shared Sub New()
        ' Specify the default theme on startup.
        ActiveTheme = New MetroTheme()
    End Sub

#End Region

#Region "Subscription"

    Public Shared Sub AddSubscription(ByVal subscription As Subscription)
        ' Adding a subscription that is already registered does nothing, so each registered
        ' subscription is raised once per notification.
        If (Not subscriptions.Contains(subscription)) Then
            subscriptions.Add(subscription)
        End If
    End Sub

    Public Shared Sub RemoveSubscription(ByVal subscription As Subscription)
        ' Removing a subscription that was never added, or was already removed, does nothing.
        If (subscriptions.Contains(subscription)) Then
            subscriptions.Remove(subscription)
        End If
    End Sub


    ' NotifySubscriptions raises the PropertyChanged event on every
    ' registered subscription.
    Public Shared Sub NotifySubscriptions()
        ' Inside this class the name resolves to the nested PropertyChangedEventArgs below, not
        ' the System.ComponentModel type. One instance is shared by every handler in this pass.
        Dim e As New PropertyChangedEventArgs()

        ' Handlers must not add or remove subscriptions while this loop runs, because a List
        ' throws InvalidOperationException when it is changed during For Each.
        For Each subscription As Subscription In subscriptions
            subscription.RaiseEvent_PropertyChanged(e)
        Next
    End Sub


    Public Class Subscription
        Public Event PropertyChanged(ByVal e As PropertyChangedEventArgs)
        ' Associate the Control with the subscription object.
        Public Property Control() As System.Windows.Forms.Control

        Public Sub New(ByVal control As System.Windows.Forms.Control)
            Me.Control = control
        End Sub

        Public Sub RaiseEvent_PropertyChanged(ByVal e As PropertyChangedEventArgs)
            ' With no handler attached, RaiseEvent does nothing.
            RaiseEvent PropertyChanged(e)
        End Sub

    End Class

    ''' <summary>
    ''' Carries no data; it only signals that something changed.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    Public Class PropertyChangedEventArgs
        Inherits EventArgs
    End Class

#End Region

#Region "Theme"

    ''' <summary>
    ''' Theme roles are read from ActiveTheme.Colors, while BackColor and ForeColor return the
    ''' caller's own arguments. The fixed colours ignore the theme; for example, Red always gives
    ''' RGB 229, 20, 0 with full alpha. A value matching no Case falls off the end and returns the
    ''' default Color structure, which is Color.Empty.
    ''' </summary>
    Public Shared Function GetThemedColor(ByVal themeColor As AccentedColors, ByVal backColor As System.Drawing.Color, ByVal foreColor As System.Drawing.Color) As System.Drawing.Color
        Select Case themeColor
            Case AccentedColors.Accent
                Return ActiveTheme.Colors.Accent
            Case AccentedColors.AccentDark
                Return ActiveTheme.Colors.AccentDark
            Case AccentedColors.AccentDarkDark
                Return ActiveTheme.Colors.AccentDarkDark
            Case AccentedColors.AccentDarkest
                Return ActiveTheme.Colors.AccentDarkest
            Case AccentedColors.AccentLight
                Return ActiveTheme.Colors.AccentLight
            Case AccentedColors.AccentLightest
                Return ActiveTheme.Colors.AccentLightest
            Case AccentedColors.AccentLightLight
                Return ActiveTheme.Colors.AccentLightLight
            Case AccentedColors.AccentText
                Return ActiveTheme.Colors.AccentText
            Case AccentedColors.Control
                Return ActiveTheme.Colors.Control
            Case AccentedColors.ControlDark
                Return ActiveTheme.Colors.ControlDark
            Case AccentedColors.ControlGreyText
                Return ActiveTheme.Colors.ControlGreyText
            Case AccentedColors.ControlText
                Return ActiveTheme.Colors.ControlText
            Case AccentedColors.BackColor
                Return backColor
            Case AccentedColors.ForeColor
                Return foreColor
            Case AccentedColors.Silver
                Return System.Drawing.Color.Silver
            Case AccentedColors.Grey
                Return System.Drawing.Color.Gray
            Case AccentedColors.Red
                Return System.Drawing.Color.FromArgb(229, 20, 0)
            Case AccentedColors.XboxGreen
                Return System.Drawing.Color.FromArgb(16, 124, 16)
            Case AccentedColors.XboxOrange
                Return System.Drawing.Color.FromArgb(247, 148, 29)
            Case AccentedColors.XboxLime
                Return System.Drawing.Color.FromArgb(155, 200, 72)
            Case AccentedColors.Orange
                Return System.Drawing.Color.FromArgb(250, 104, 0)
            Case AccentedColors.Blue
                Return System.Drawing.Color.FromArgb(0, 80, 239)
        End Select
    End Function


    ' Returns a specified brush from the active theme.
    Public Shared Function GetThemedBrush(ByVal themeColor As AccentedColors, ByVal backColor As System.Drawing.Color, ByVal foreColor As System.Drawing.Color) As System.Drawing.Brush
        Select Case themeColor
            Case AccentedColors.Accent
                Return ActiveTheme.Brushes.Accent
            Case AccentedColors.AccentDark
                Return ActiveTheme.Brushes.AccentDark
            Case AccentedColors.AccentDarkDark
                Return ActiveTheme.Brushes.AccentDarkDark
            Case AccentedColors.AccentDarkest
                Return ActiveTheme.Brushes.AccentDarkest
            Case AccentedColors.AccentLight
                Return ActiveTheme.Brushes.AccentLight
            Case AccentedColors.AccentLightest
                Return ActiveTheme.Brushes.AccentLightest
            Case AccentedColors.AccentLightLight
                Return ActiveTheme.Brushes.AccentLightLight
            Case AccentedColors.AccentText
                Return ActiveTheme.Brushes.AccentText
            Case AccentedColors.Control
                Return ActiveTheme.Brushes.Control
            Case AccentedColors.ControlDark
                Return ActiveTheme.Brushes.ControlDark
            Case AccentedColors.ControlGreyText
                Return ActiveTheme.Brushes.ControlGreyText
            Case AccentedColors.ControlText
                Return ActiveTheme.Brushes.ControlText
            Case AccentedColors.BackColor
                ' BackColor, ForeColor and the fixed colours are the only roles that build a new
                ' brush on each call; every other role returns the theme's own brush object, so
                ' any disposing has to tell the two apart.
                Return New SolidBrush(backColor)
            Case AccentedColors.ForeColor
                Return New SolidBrush(foreColor)
            Case AccentedColors.Silver, AccentedColors.Grey, AccentedColors.Red, AccentedColors.XboxGreen,
                 AccentedColors.XboxOrange, AccentedColors.XboxLime, AccentedColors.Orange, AccentedColors.Blue
                ' The fixed colours go through GetThemedColor, so their RGB values are written in
                ' one place only.
                Return New SolidBrush(GetThemedColor(themeColor, backColor, foreColor))
            ' A value matching no role gives Nothing rather than a brush, so callers painting with
            ' the result need to check for it first.
            Case Else : Return Nothing
        End Select
    End Function

#End Region

End Class

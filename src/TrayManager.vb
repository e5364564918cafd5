Imports System.Timers

''' <summary>
''' Drives the tray icon and turns NotifyIcon mouse and balloon events into this class's events.
''' After unload no other member may be called.
''' </summary>
Public Class TrayManager

    Dim WithEvents newNotifier As New NotifyIcon

    Dim ConnectedIcon As Icon = My.Resources.icoDefault
    Dim DisconnectedIcon As Icon = My.Resources.icoDisconnected
    Dim ErrorIcon As Icon = My.Resources.icoError
    Dim InCallIcon As Icon = My.Resources.icoInCall
    Dim RingingIcons(1) As Icon
    ''' <summary>
    ''' Elapsed runs on a thread-pool thread because no SynchronizingObject is set.
    ''' </summary>
    Dim WithEvents m_ringertimer As New System.Timers.Timer
    Dim m_currentringicon As Integer = 0

    ''' <summary>
    ''' Polls every 500 ms to detect the cursor leaving, because NotifyIcon raises no leave event.
    ''' </summary>
    Dim WithEvents m_mouseouttimer As New Timers.Timer(500)

    Public Event ClickedBalloon(ByVal BalloonType As String, ByVal BalloonTag As String)
    Public Event ClickedTrayIcon()
    Public Event MoustEnteredTrayIcon()
    Public Event MoustLeftTrayIcon()

#Region "Constuctors"

    ''' <summary>
    ''' The ringing frames must be filled before setTrayIcon, as the Ringing case shows
    ''' RingingIcons(0) at once.
    ''' </summary>
    Public Sub New(Optional ByVal IconOnInitialisation As Enums.TrayIcon = Enums.TrayIcon.Disconnected, Optional ByVal ShowIconOnLoad As Boolean = True)
        RingingIcons(0) = My.Resources.icoRingingR
        RingingIcons(1) = My.Resources.icoRingingL
        ' 50 ms per frame, so the two ringing frames swap 20 times a second.
        m_ringertimer.Interval = 50
        setTrayIcon(IconOnInitialisation)
        If ShowIconOnLoad Then setTrayIconVisible(True)
    End Sub

    Public Sub loadContextMenu(ByVal iconMenu As ContextMenuStrip)
        newNotifier.ContextMenuStrip = iconMenu
    End Sub

    Public Sub unload()
        m_ringertimer.Dispose()
        Try
            If newNotifier IsNot Nothing Then
                newNotifier.Dispose()
            End If
        Catch ex As Exception

        Finally
            newNotifier = Nothing
        End Try
    End Sub

#End Region

#Region "Properties"

    'we have to ensure that this is done as a call as the thing wont load until the message
    'loop is up and running.
    Public Sub setTrayIconVisible(ByVal visible As Boolean)
        newNotifier.Visible = visible
    End Sub

    Private Sub m_ringertimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_ringertimer.Elapsed
        If Not m_ringertimer.Enabled OrElse newNotifier Is Nothing Then Exit Sub
        ' Steps through the frames and wraps back to 0, giving 0,1,0,1 with two icons.
        If m_currentringicon < (RingingIcons.Length - 1) Then
            m_currentringicon += 1
        Else
            m_currentringicon = 0
        End If
        showIcon(RingingIcons(m_currentringicon))
    End Sub

    Private Sub StartRinger()
        m_currentringicon = 0
        showIcon(RingingIcons(0))
        m_ringertimer.Start()
    End Sub

    Private Sub StopRinger()
        m_ringertimer.Stop()
    End Sub

    ''' <summary>
    ''' The icon is painted on the thread that created the tray icon. Under Mono a change from
    ''' another thread can dispose the picture while it is painted, so the change is sent there.
    ''' </summary>
    Private ReadOnly uiContext As Threading.SynchronizationContext = Threading.SynchronizationContext.Current

    Private Sub showIcon(ByVal icon As Icon)
        If uiContext Is Nothing Then
            newNotifier.Icon = icon
        Else
            uiContext.Send(Sub(state) newNotifier.Icon = icon, Nothing)
        End If
    End Sub

    Public Sub setTrayIcon(ByVal iconType As Enums.TrayIcon)
        ' Stopped first so a pending tick cannot overwrite the static icon chosen below.
        StopRinger()
        Select Case iconType
            Case Enums.TrayIcon.Connected
                showIcon(ConnectedIcon)
            Case Enums.TrayIcon.Disconnected
                showIcon(DisconnectedIcon)
            Case Enums.TrayIcon.Problem
                showIcon(ErrorIcon)
            Case Enums.TrayIcon.InCall
                showIcon(InCallIcon)
            Case Enums.TrayIcon.Ringing
                StartRinger()
            ' Any unlisted value shows as disconnected.
            Case Else
                showIcon(DisconnectedIcon)
        End Select
    End Sub

#End Region

#Region "Eventhandlers"

    Private Sub BalloonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles newNotifier.BalloonTipClicked
        Dim myTag As String
        Try
            ' A Tag that is not a string falls into the catch and the click is ignored.
            myTag = CType(sender, NotifyIcon).Tag
        Catch ex As Exception
            myTag = ""
        End Try
        If String.IsNullOrEmpty(myTag) Then Exit Sub
        ' Tags are "Type|Tag" and split at the first bar only, so "Call|a|b" gives "Call" and
        ' "a|b". Tags without a bar are dropped.
        If myTag.IndexOf("|"c) >= 0 Then
            Dim tagparts() As String = myTag.Split(New Char() {"|"c}, 2)
            RaiseEvent ClickedBalloon(tagparts(0), tagparts(1))
        End If
    End Sub

    Private Sub newNotifier_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles newNotifier.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then RaiseEvent ClickedTrayIcon()
    End Sub

    Private Sub newNotifier_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles newNotifier.MouseDoubleClick
        ' A double-click raises the same event as a single click.
        If e.Button = Windows.Forms.MouseButtons.Left Then RaiseEvent ClickedTrayIcon()
    End Sub

    ''' <summary>
    ''' Keeps a rectangle the size of the icon plus 2 pixels, centred on the extremes of cursor
    ''' positions seen over it.
    ''' </summary>
    Private Sub CorrectWatchRectangle(ByVal MeasuredLocation As Drawing.Point)

        'We store a list of the points we know it has SAT on the outer bounds
        Static Min As Drawing.Point
        Static Max As Drawing.Point

        'now we determine the location of the testing rectangle. this must be a minimum size
        'and contain any of the previously visited locations

        If (Min.IsEmpty OrElse Max.IsEmpty) OrElse Not m_mouselookrectangle.Contains(MeasuredLocation) Then
            ' Starts again when nothing is tracked or the cursor is outside, so the rectangle
            ' follows the icon if it moves. A Min or Max at (0,0) counts as untracked.
            Min.X = MeasuredLocation.X
            Min.Y = MeasuredLocation.Y
            Max.X = MeasuredLocation.X
            Max.Y = MeasuredLocation.Y
        Else
            If MeasuredLocation.X < Min.X Then Min.X = MeasuredLocation.X
            If MeasuredLocation.Y < Min.Y Then Min.Y = MeasuredLocation.Y
            If MeasuredLocation.X > Max.X Then Max.X = MeasuredLocation.X
            If MeasuredLocation.Y > Max.Y Then Max.Y = MeasuredLocation.Y
        End If

        'This plonks it sqare on the center of the points
        Dim newCenter As New Drawing.Point(CInt((Min.X + Max.X) / 2), CInt((Min.Y + Max.Y) / 2))
        m_mouselookrectangle.X = newCenter.X - CInt((newNotifier.Icon.Width + 2) / 2)
        m_mouselookrectangle.Width = newNotifier.Icon.Width + 2
        m_mouselookrectangle.Y = newCenter.Y - CInt((newNotifier.Icon.Height + 2) / 2)
        m_mouselookrectangle.Height = newNotifier.Icon.Height + 2
        m_mouselookrectangle.Contains(MeasuredLocation)

    End Sub

    Private Sub newNotifier_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles newNotifier.MouseMove
        CorrectWatchRectangle(Cursor.Position)
        ' A running timer means the cursor is inside, so entry is raised once per visit.
        If Not m_mouseouttimer.Enabled Then
            m_mouseouttimer.Start()
            RaiseEvent MoustEnteredTrayIcon()
        End If
    End Sub

    Private m_mouselookrectangle As Drawing.Rectangle
    Private Sub m_mouseouttimer_Elapsed(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs) Handles m_mouseouttimer.Elapsed
        'when we move the mouse out of the notify icon, then we will
        'go here, we use a timer because the movement over the icon is not
        'generally reported the way you would expect, so we test for the events
        Dim currentmouseposition As Drawing.Point = Cursor.Position
        ' Uses screen coordinates, as the rectangle does. Raised on the timer's thread.
        If Not m_mouselookrectangle.Contains(currentmouseposition) Then
            m_mouseouttimer.Stop()
            RaiseEvent MoustLeftTrayIcon()
        End If
    End Sub

#End Region

End Class

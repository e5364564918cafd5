' Shows a stack of InformationMessage balloons in a panel and keeps the form sized and placed to
' fit them. ShowBalloon builds a message, hooks its Timeout and MessageClicked events, adds it to
' the panel and shows the form. When a message raises Timeout, DropBalloon unhooks, removes and
' disposes it. After every add or drop, SetSize restacks the panel, resizes the form, moves it
' next to the taskbar edge, and hides it once the panel is empty. Show, add and drop calls move
' onto the UI thread through the form delegates, and clicks are passed on as ClickedBalloon with
' the message's Tag.
Imports ADAT.WindowsIntegration
Imports System.Timers
Imports ADAT.Enums

Public Class FormMessaging

#Region "Class variables"
    Public Delegate Sub ClickedBalloonEventHandler(sender As Object, balloonData As Object)

    Public Event ClickedBalloon As ClickedBalloonEventHandler
  
    ''' <summary>
    ''' Every ShowMe call that shows the form with a timeout restarts this timer, so the latest
    ''' call's interval replaces any earlier one.
    ''' </summary>
    Private WithEvents _showTimer As New Timers.Timer()
#End Region

#Region "Form Delegates"
    Delegate Sub DlgAddBalloon(ByRef message As InformationMessage)
    Delegate Sub DlgDropBalloon(ByRef message As InformationMessage)
    Delegate Sub DlgPanelVisible(visible As Boolean, timeout As Integer)

#End Region

    Private Sub frmMessaging_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        SetSize()
    End Sub

    ''' <summary>
    ''' Shows or hides the info message box.
    ''' </summary>
    ''' <param name="setVisible"></param>
    ''' <param name="timeOut"></param>
    ''' <remarks></remarks>
    Public Sub ShowMe(setVisible As Boolean, Optional timeOut As Integer = 4000)

        ' When called from a non-UI thread, the call re-enters itself through DlgPanelVisible on
        ' the form's thread with the same arguments.
        If InvokeRequired Then
            Dim del As New DlgPanelVisible(AddressOf ShowMe)
            Invoke(del, setVisible, timeOut)

        Else

            If setVisible Then
                Show()

                ' A timeout of -1 shows the form with no countdown. Any other value becomes the
                ' timer interval, and System.Timers.Timer throws on an interval of zero or less.
                If Not timeOut = -1 Then

                    ' Stopping first resets a running countdown: a second balloon arriving 3 s
                    ' into a 15000 ms wait starts a full 15 s again.
                    _showTimer.Stop()
                    _showTimer.Interval = timeOut
                    _showTimer.Start()

                End If
            Else
                Hide()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Show info balloon. Very handy to display status messages.
    ''' </summary>
    ''' <param name="icon"></param>
    ''' <param name="text"></param>
    ''' <param name="title"></param>
    ''' <param name="balloonTag"></param>
    ''' <param name="timeout">automatically dismissed in (in ms). Default value is 15000ms = 15s. Take care: has to be larger than the animation duraction (100ms)!</param>
    ''' <remarks></remarks>
    Public Sub ShowBalloon(icon As BalloonType, text As String, title As String, balloonTag As Object, Optional timeout As Integer = 15000)

        ' The same timeout drives both the message's own expiry and the form-level timer in
        ' ShowMe.
        Dim message As New InformationMessage(timeout)
        message.SetText(GetBalloonIcon(icon), title, text)
        message.Tag = balloonTag

        ' DropBalloon removes both handlers again, and in this form DropBalloon is reached only
        ' when a message raises Timeout.
        AddHandler message.Timeout, AddressOf BalloonTimeout
        AddHandler message.MessageClicked, AddressOf BalloonClick

        AddBalloon(message)

        ShowMe(True, timeout)

    End Sub

    Private Sub BalloonClick(sender As Object, e As EventArgs)
        ' Listeners get the Tag passed to ShowBalloon, not the control; a sender that is not an
        ' InformationMessage makes CType throw.
        RaiseEvent ClickedBalloon(Me, CType(sender, InformationMessage).Tag)
    End Sub

    Private Sub AddBalloon(ByRef message As InformationMessage)
        ' The panel's Controls collection is changed only on the thread that owns the panel, so
        ' other threads are sent there through Invoke.
        If pnlInfoMessages.InvokeRequired Then

            Dim DD As New DlgAddBalloon(AddressOf AddBalloon)
            Me.Invoke(DD, message)

        Else
            pnlInfoMessages.Controls.Add(message)
            SetSize()
        End If
    End Sub
    Private Sub DropBalloon(ByRef message As InformationMessage)
        If pnlInfoMessages.InvokeRequired Then

            Dim DD As New DlgDropBalloon(AddressOf DropBalloon)
            Me.Invoke(DD, message)

        Else
            pnlInfoMessages.Controls.Remove(message)
            ' The handlers are removed before Dispose so the form keeps none on the disposed
            ' control. SetSize then closes the gap, or hides the form if this was the last
            ' message.
            RemoveHandler message.Timeout, AddressOf BalloonTimeout
            RemoveHandler message.MessageClicked, AddressOf BalloonClick
            message.Dispose()
            SetSize()
        End If
    End Sub
    Private Sub BalloonTimeout(sender As Object, e As EventArgs)
        Dim b As InformationMessage = CType(sender, InformationMessage)
        DropBalloon(b)
    End Sub

    ''' <summary>
    ''' Sets the size of the info message panel, framing the number of active messages.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSize()
        ' If ScreenHelper cannot be built, taskbarpos stays Nothing, positioning is skipped and
        ' the form goes to (0,0). If only TaskBarIsOnScreen fails, the primary screen is used but
        ' the dock edge still applies.
        Dim taskbarpos As ScreenHelper
        Dim targetScreen As Screen
        Try
            taskbarpos = New ScreenHelper()
            Try
                targetScreen = taskbarpos.TaskBarIsOnScreen
            Catch ex As Exception
                targetScreen = Screen.PrimaryScreen
            End Try

        Catch ex As Exception
            taskbarpos = Nothing
            targetScreen = Screen.PrimaryScreen
        End Try

        Dim HorzPos As Integer, VertPos As Integer

        ' Each message gets a 114-pixel row: 3 messages give Height 342 and Tops 0, 114, 228.
        ' Height is set before positioning because VertPos depends on it.
        Me.Height = pnlInfoMessages.Controls.Count * 114

        HorzPos = 0
        VertPos = 0

        If pnlInfoMessages.Controls.Count > 0 Then

            ' iterating
            For i = 0 To pnlInfoMessages.Controls.Count - 1
                pnlInfoMessages.Controls.Item(i).Top = i * 114
            Next

        Else
            ' no messages
            Me.Hide()

            Exit Sub
        End If

        If Not taskbarpos Is Nothing Then

            ' HorizontalMessagesPosition is a percentage of the free width. With a 1920-wide
            ' working area, a 300-wide form and a setting of 50, HorzPos = X + 1620 * 0.5 = X +
            ' 810. Only a Top dock edge puts the form at the top of the working area; the other
            ' edges align its bottom with the working area's bottom.
            Select Case taskbarpos.TaskBarDockEdge
                Case TaskbarPosition.Bottom
                    HorzPos = targetScreen.WorkingArea.X + ((targetScreen.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalMessagesPosition / 100))
                    VertPos = targetScreen.WorkingArea.Y + (targetScreen.WorkingArea.Height - Me.Height)
                Case TaskbarPosition.Left
                    HorzPos = targetScreen.WorkingArea.X + ((targetScreen.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalMessagesPosition / 100))
                    VertPos = targetScreen.WorkingArea.Y + (targetScreen.WorkingArea.Height - Me.Height)
                Case TaskbarPosition.Top
                    HorzPos = targetScreen.WorkingArea.X + ((targetScreen.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalMessagesPosition / 100))
                    VertPos = targetScreen.WorkingArea.Y
                Case TaskbarPosition.Right
                    HorzPos = targetScreen.WorkingArea.X + ((targetScreen.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalMessagesPosition / 100))
                    VertPos = targetScreen.WorkingArea.Y + (targetScreen.WorkingArea.Height - Me.Height)
            End Select

        End If

        Me.Location = New Point(HorzPos, VertPos)

    End Sub

    ''' <summary>
    ''' Maps ADAT balloon types to Windows Forms balloon types.
    ''' </summary>
    ''' <param name="typeOfBalloon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetBalloonIcon(typeOfBalloon As Enums.BalloonType) As ToolTipIcon

        ' Any balloon type without its own case maps to ToolTipIcon.None.
        Select Case typeOfBalloon
            Case BalloonType.ErrorBalloon
                Return ToolTipIcon.Error
            Case BalloonType.WarningBalloon
                Return ToolTipIcon.Warning
            Case BalloonType.InfoBalloon
                Return ToolTipIcon.Info
            Case Else
                Return ToolTipIcon.None
        End Select

    End Function

End Class

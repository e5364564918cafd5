Imports System.Threading
Imports System.Timers
Imports Timer = System.Timers.Timer

''' <summary>
''' Stacks InformationMessage balloons 114 pixels apart beside the taskbar, and hides itself when
''' none remain.
''' </summary>
Public Class frmMessaging

    ''' <summary>
    ''' id most cases, we just want the balloon object instead of the tag object, but the tag object is returned too.
    ''' </summary>
    ''' <param name="sender">the form raising the event</param>
    ''' <param name="BalloonData">the data that came with the balloon</param>
    ''' <remarks></remarks>
    Public Event ClickedBalloon(ByVal sender As Object, ByVal BalloonData As Object)

    Private m_formloaded As Boolean = False
    Private WithEvents m_showtimer As New Timer


    Private Sub frmMessaging_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_formloaded = True
    End Sub
    Private Sub frmMessaging_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        setSize()
    End Sub
    ''' <summary>
    ''' Change the visibility of the form.
    ''' </summary>
    ''' <param name="SetVisible">should the form be visible? (or invisible)</param>
    ''' <param name="Timeout">interval of the show timer in milliseconds (-1 = keep the current timer). if it's already visible, get a new timeout (useful if something happened). if it's not visible, make it visible</param>
    ''' <remarks></remarks>
    Public Delegate Sub dlgPanelVisible(ByVal Visible As Boolean, ByVal Timeout As Integer)
    ''' <summary>
    ''' Callable from any thread. A Timeout of -1 leaves the show timer as it is.
    ''' </summary>
    Public Sub ShowMe(ByVal SetVisible As Boolean, Optional ByVal Timeout As Integer = 4000)
        If InvokeRequired Then
            Dim panelvisible As dlgPanelVisible = AddressOf ShowMe
            Me.Invoke(panelvisible, SetVisible, Timeout)
        Else
            If SetVisible = True Then
                Me.Show()


                If Timeout <> -1 Then
                    m_showtimer.Stop()
                    m_showtimer.Interval = Timeout
                    m_showtimer.Start()
                End If
            Else
                Me.Hide()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Things called when the user clicks something
    ''' </summary>
    ''' <param name="sender">Normally the balloon we was just clicked</param>
    ''' <remarks></remarks>
    Private Sub BalloonClick(ByVal sender As Object)
        ' The sender must be an InformationMessage. Listeners receive the balloon's Tag, with this
        ' form as the sender.
        RaiseEvent ClickedBalloon(Me, CType(sender, InformationMessage).Tag)

    End Sub


#Region "Messages and balloons"
#Region "adding and removing balloons"

    ''' <summary>
    ''' Shows the balloon in the messages pane.
    ''' </summary>
    ''' <param name="Icon">The icon/severity of this balloon</param>
    ''' <param name="Text">Text to display in the baloon</param>
    ''' <param name="Title">Title of the baloon</param>
    ''' <param name="BalloonTag">the tag object to attach to this baloon</param>
    ''' <param name="Timeout">default is 15 seconds</param>
    ''' <remarks></remarks>
    Public Sub ShowBalloon(ByVal Icon As Enums.BalloonType, ByVal Text As String, ByVal Title As String, ByVal BalloonTag As Object, Optional ByVal Timeout As Integer = 15000)
        ' Each balloon removes itself through its own Timeout event. The form's show timer is
        ' restarted with the same value for every new balloon.
        Dim newmessage As New InformationMessage(Timeout)
        newmessage.setText(getBalloonIcon(Icon), Title, Text)
        newmessage.Tag = BalloonTag

        AddHandler newmessage.Timeout, AddressOf BalloonTimeout
        AddHandler newmessage.MessageClicked, AddressOf BalloonClick

        AddBalloon(newmessage)

        ShowMe(True, Timeout)

    End Sub

    Delegate Sub dlgAddBalloon(ByRef message As InformationMessage)
    Dim m_addBalloon As dlgAddBalloon
    Private Sub AddBalloon(ByRef message As InformationMessage)
        If pnlInfoMessages.InvokeRequired Then
            m_addBalloon = AddressOf AddBalloon
            Me.Invoke(m_addBalloon, message)
        Else
            ' After the add, setSize restacks the balloons and moves the form.
            pnlInfoMessages.Controls.Add(message)

            setSize()
        End If
    End Sub
    Delegate Sub dlgDropBalloon(ByRef message As InformationMessage)
    Dim m_dropballoon As dlgDropBalloon
    Private Sub DropBalloon(ByRef message As InformationMessage)
        If pnlInfoMessages.InvokeRequired Then
            m_dropballoon = AddressOf DropBalloon
            Me.Invoke(m_dropballoon, message)
        Else
            ' Removing the last balloon hides the form through setSize.
            pnlInfoMessages.Controls.Remove(message)
            RemoveHandler message.Timeout, AddressOf BalloonTimeout
            RemoveHandler message.MessageClicked, AddressOf BalloonClick
            setSize()
            message.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' May run on another thread; DropBalloon marshals to the UI thread.
    ''' </summary>
    Private Sub BalloonTimeout(ByVal sender As Object)
        DropBalloon(CType(sender, InformationMessage))
    End Sub

#End Region

    ''' <summary>
    ''' Height is 114 per balloon, so 3 balloons give 342. Balloons are stacked in collection order,
    ''' oldest on top. With the taskbar at the bottom the stack grows upward. If ScreenHelper cannot
    ''' be created, the form goes to (0, 0).
    ''' </summary>
    Private Sub setSize()
        Dim vorhelper As WindowsIntegration.ScreenHelper = Nothing
        Dim scrWA As Screen = Nothing
        Try
            vorhelper = New WindowsIntegration.ScreenHelper
            Try

                scrWA = vorhelper.TaskBarIsOnScreen

            Catch ex As Exception
                scrWA = Screen.PrimaryScreen
            End Try

        Catch ex As Exception
            vorhelper = Nothing
            scrWA = Screen.PrimaryScreen
        End Try

        Dim ScreenWorkingArea As Rectangle = scrWA.WorkingArea
        Me.Height = Me.pnlInfoMessages.Controls.Count * 114
        Dim x As Integer = 0
        Dim y As Integer = 0
        If pnlInfoMessages.Controls.Count = 0 Then
            Me.Hide()
        Else
            For i = 0 To pnlInfoMessages.Controls.Count - 1
                pnlInfoMessages.Controls(i).Top = i * 114
            Next
            If Not vorhelper Is Nothing Then
                Select Case vorhelper.TaskBarDockEdge
                    Case WindowsIntegration.TaskbarPosition.Bottom
                        x = scrWA.WorkingArea.X + CInt((scrWA.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalMessagesPosition / 100))
                        y = scrWA.WorkingArea.Y + (scrWA.WorkingArea.Height - Me.Height)
                    Case WindowsIntegration.TaskbarPosition.Left
                        x = scrWA.WorkingArea.X + CInt((scrWA.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalMessagesPosition / 100))
                        y = scrWA.WorkingArea.Y + (scrWA.WorkingArea.Height - Me.Height)
                    Case WindowsIntegration.TaskbarPosition.Top
                        x = scrWA.WorkingArea.X + CInt((scrWA.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalMessagesPosition / 100))
                        y = scrWA.WorkingArea.Y
                    Case WindowsIntegration.TaskbarPosition.Right
                        x = scrWA.WorkingArea.X + CInt((scrWA.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalMessagesPosition / 100))
                        y = scrWA.WorkingArea.Y + (scrWA.WorkingArea.Height - Me.Height)
                End Select
            End If

            Me.Location = New Point(x, y)
        End If
    End Sub

    ''' <summary>
    ''' converts a balloon type to an icon
    ''' in this case, just return the builtin visualbasic icons, as they are pretty standard
    ''' </summary>
    ''' <param name="TypeOfBalloon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getBalloonIcon(ByVal TypeOfBalloon As Enums.BalloonType) As ToolTipIcon
        ' Any balloon type not listed here gets no icon.
        Select Case TypeOfBalloon
            Case Enums.BalloonType.ErrorBalloon
                Return ToolTipIcon.Error
            Case Enums.BalloonType.WarningBalloon
                Return ToolTipIcon.Warning
            Case Enums.BalloonType.InfoBalloon
                Return ToolTipIcon.Info
            Case Else
                Return ToolTipIcon.None

        End Select
    End Function
#End Region


End Class

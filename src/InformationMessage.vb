Imports System.Timers

Public Class InformationMessage

#Region "Delegates"

    Delegate Sub TimeoutEventHandler(ByVal sender As Object)
    Delegate Sub MessageClickedEventHandler(ByVal sender As Object)

#End Region

#Region "Events"

    Public Shadows Event Timeout As TimeoutEventHandler
    Public Shadows Event MessageClicked As MessageClickedEventHandler

#End Region

#Region "Members"

    ''' <summary>
    ''' Elapsed arrives on a thread-pool thread because no SynchronizingObject is set, so Timeout
    ''' handlers run off the UI thread.
    ''' </summary>
    Private WithEvents m_timeoutTimer As New System.Timers.Timer

#End Region

#Region "Constructor"

    ''' <summary>
    ''' timeout is in milliseconds and must be positive, or the Interval setter throws; the
    ''' countdown starts at construction, not when shown.
    ''' </summary>
    Public Sub New(ByVal timeout As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ' Initialize the timer with the timeout
        m_timeoutTimer.Interval = timeout
        ' Start the timer
        m_timeoutTimer.Start()

    End Sub

#End Region

#Region "Functions"

    Public Overloads Sub setText(ByVal Icon As ToolTipIcon, ByVal title As String, ByVal text As String)
        Me.lblTitle.Text = title
        Me.lblMessage.Text = text
        ' Until this is called, the designer's error background shows.
        Select Case Icon
            Case ToolTipIcon.Error
                ' Error icon
                Me.BackgroundImage = My.Resources.baloon_bg_error
            Case ToolTipIcon.Info
                ' Info icon
                Me.BackgroundImage = My.Resources.baloon_bg_info
            Case ToolTipIcon.None
                Me.BackgroundImage = My.Resources.baloon_bg_adat
            Case ToolTipIcon.Warning
                ' Warning icon
                Me.BackgroundImage = My.Resources.baloon_bg_warning
        End Select
    End Sub

#End Region

#Region "Handlers"

    ''' <summary>
    ''' The timer auto-resets by default, so stopping it keeps Timeout from repeating every
    ''' interval.
    ''' </summary>
    Private Sub m_timeoutTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_timeoutTimer.Elapsed
        ' Stop the timer
        m_timeoutTimer.Stop()
        ' Raise the timeout event
        RaiseEvent Timeout(Me)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closing early reuses the timeout path, so the timer stops and Timeout is raised just as
        ' on expiry.
        m_timeoutTimer_Elapsed(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Title, message and control clicks all raise MessageClicked; the close button raises Timeout
    ''' instead.
    ''' </summary>
    Private Sub lblMessage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMessage.Click
        ' Raise the MessageClicked event
        RaiseEvent MessageClicked(Me)
    End Sub

    Private Sub InformationMessage_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        ' Raise the MessageClicked event
        RaiseEvent MessageClicked(Me)
    End Sub

    Private Sub lblTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitle.Click
        ' Raise the MessageClicked event
        RaiseEvent MessageClicked(Me)
    End Sub

#End Region

End Class

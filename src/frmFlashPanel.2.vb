' A popup panel lists every monitoring extension of the configured accounts as a row with a status
' icon, fades in when shown, and fades out after a timeout or when the cursor leaves it. LoadData
' rebuilds the rows, sizes and places the form on the taskbar's screen, then hooks MouseLeave on
' every control so leaving any child re-checks the cursor. setExtensionState updates one row and
' may call ShowMe, which fades the form in and arms m_showtimer; when it fires, ShowMe(False)
' starts m_fadeTimer, which steps Opacity down to 0 and then hides the form. System.Timers.Timer
' raises Elapsed on a thread-pool thread unless SynchronizingObject is set, so opacity, show/hide
' and ShowMe pass UI work through Invoke.
Imports System.Timers
Imports Microsoft.Win32
Partial Public Class frmFlashPanel

    ''' <summary>
    ''' Re-raised unchanged from each row's own ClickedContact through ContactItem_ClickedContact,
    ''' so listeners subscribe once to the form instead of to every row.
    ''' </summary>
    Public Event ClickedContact(ByVal sender As Object, ByVal e As ContactClickEventArgs)

    ''' <summary>
    ''' Set on Load; setExtensionState will not pop the panel up before this is true.
    ''' </summary>
    Private m_formloaded As Boolean = False

    ''' <summary>
    ''' A user close becomes a hide so the same instance can be shown again by ShowMe; other close
    ''' reasons are not cancelled.
    ''' </summary>
    Private Sub FlashPanel_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_formloaded = True
    End Sub

    ''' <summary>
    ''' Removing before adding leaves exactly one handler per control even though LoadData calls
    ''' this every time it rebuilds the rows.
    ''' </summary>
    Public Sub AddMouseLeaveHandlers()
        For Each c As Control In Me.Controls
            HookItUp(c)
        Next

        RemoveHandler Me.MouseLeave, AddressOf CheckMouseLeave
        AddHandler Me.MouseLeave, AddressOf CheckMouseLeave
    End Sub

    Public Sub HookItUp(ByVal c As Control)
        RemoveHandler c.MouseLeave, AddressOf CheckMouseLeave
        AddHandler c.MouseLeave, AddressOf CheckMouseLeave
        If c.HasChildren = True Then
            For Each childcontrol As Control In c.Controls
                HookItUp(childcontrol)
            Next
        End If

    End Sub

    Dim m_MouseEntered As Boolean = False
    ''' <summary>
    ''' m_MouseEntered is cleared by ShowMe; the first MouseLeave that finds the cursor still inside
    ''' the form stops the auto-hide timer, so a hovered panel stays up, and a running fade-out is
    ''' reversed.
    ''' </summary>
    Private Sub CheckMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' MouseLeave also fires when moving from one child to another, so the cursor is tested
        ' against the form's screen bounds instead of trusting the event.
        If Not isMouseOnForm() Then
            MouseLeft()
        Else
            If m_MouseEntered = False Then
                m_MouseEntered = True
                m_showtimer.Stop()
            End If
            If m_fadingOut Then
                If m_MouseEntered = False Then m_MouseEntered = True
                Me.fadein(100)
            End If
        End If
    End Sub

    Public Function isMouseOnForm() As Boolean
        Dim cursorlocation As Point = PointToClient(Cursor.Position)
        ' Cursor.Position is in screen coordinates, the same space as the form's Location used for
        ' the bounds test.
        Return locationIsOnForm(Me, Cursor.Position)
    End Function
    Public Function locationIsOnForm(ByRef IsOnForm As Form, ByVal location As Point) As Boolean
        Return locationIsOnForm(IsOnForm, location.X, location.Y)
    End Function
    ''' <summary>
    ''' Both edges are inclusive: a form at (100,200) sized 300x50 accepts x from 100 to 400 and y
    ''' from 200 to 250, so x=400 still counts as on the form.
    ''' </summary>
    Public Function locationIsOnForm(ByRef IsOnForm As Form, ByVal x As Integer, ByVal y As Integer) As Boolean
        Dim FormX1 As Integer = IsOnForm.Location.X
        Dim FormY1 As Integer = IsOnForm.Location.Y
        Dim FormX2 As Integer = FormX1 + IsOnForm.Width
        Dim FormY2 As Integer = FormY1 + IsOnForm.Height
        Dim XOnForm As Boolean = False
        If x >= FormX1 Then
            If x <= FormX2 Then
                XOnForm = True
            Else
                XOnForm = False
            End If
        Else
            XOnForm = False
        End If
        Dim YOnForm As Boolean = False
        If y >= FormY1 Then
            If y <= FormY2 Then
                YOnForm = True
            Else
                YOnForm = False
            End If
        Else
            YOnForm = False
        End If
        If XOnForm = False OrElse YOnForm = False Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub MouseLeft()
        Me.fadeout()
    End Sub

    Public Sub ReloadData()
        LoadData()
    End Sub
    Public Sub LoadData()
        ListView1.BeginUpdate()
        ' With no rows the upper bound is -1, giving an empty array, so nothing is disposed.
        Dim oldRows(ListView1.Controls.Count - 1) As Control
        ' Rows are copied out before Clear so they can be disposed after removal rather than while
        ' the Controls collection is being changed.
        ListView1.Controls.CopyTo(oldRows, 0)
        ListView1.Controls.Clear()
        For Each oldRow As Control In oldRows
            oldRow.Dispose()
        Next
        Dim i As Integer = 0
        Dim contact As FlashPanelContact
        For Each account As SettingsAccount In SettingsAccountWrapper.getAccounts
            If Not account.MonitoringExtensions Is Nothing Then
                For Each monitor As SettingsMonitoringExtension In account.MonitoringExtensions
                    contact = New FlashPanelContact(ilStatusIcons)
                    ' Rows are stacked 29 pixels apart, so the third row (i=2) sits at Top 58;
                    ' setSize uses the same 29 for the form height.
                    contact.Top = 29 * i
                    contact.ExtensionName = monitor.Name
                    contact.Extension = monitor.Extension

                    ' Every row starts as not logged in until setExtensionState reports its real
                    ' state.
                    contact.setState(ADAT.Enums.ApplicationStatus.NotLoggedIn)
                    AddHandler contact.ClickedContact, AddressOf ContactItem_ClickedContact
                    ListView1.Controls.Add(contact)
                    i += 1
                Next
            End If
        Next
        setSize()
        ' Runs after the rows are added so the new rows get the MouseLeave handler too.
        AddMouseLeaveHandlers()
        ListView1.EndUpdate()
    End Sub
    Sub ContactItem_ClickedContact(ByVal sender As Object, ByVal e As ContactClickEventArgs)
        RaiseEvent ClickedContact(sender, e)

    End Sub

    ''' <summary>
    ''' Nothing resets every row; otherwise only rows whose Extension matches one of the account's
    ''' monitors are reset. Every control in ListView1 is treated as a FlashPanelContact.
    ''' </summary>
    Public Sub setDisconnected(ByVal Account As SettingsAccount)
        If IsNothing(Account) Then
            For Each c As FlashPanelContact In ListView1.Controls
                c.setState(ADAT.Enums.ApplicationStatus.NotLoggedIn)
            Next
        Else
            If Not Account.MonitoringExtensions Is Nothing Then
                For Each Monitor As SettingsMonitoringExtension In Account.MonitoringExtensions
                    For Each c As FlashPanelContact In ListView1.Controls
                        If c.Extension = Monitor.Extension Then
                            c.setState(ADAT.Enums.ApplicationStatus.NotLoggedIn)
                        End If
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the first row with a matching extension is updated, since Return ends the loop; an
    ''' unknown extension changes nothing and shows nothing.
    ''' </summary>
    Public Sub setExtensionState(ByVal [extension] As String, ByVal state As Enums.ApplicationStatus, Optional ByVal ShowChanges As Boolean = True)
        For Each c As FlashPanelContact In ListView1.Controls
            If c.Extension = [extension] Then
                c.setState(state)
                ' The panel pops up only after Load, and only when both the caller's ShowChanges
                ' and the PopupBLFonAcitivity setting are true.
                If m_formloaded AndAlso (ShowChanges And My.Settings.PopupBLFonAcitivity) Then ShowMe(True)
                Return
            End If
        Next
    End Sub
    Public Delegate Sub dlgPanelVisible(ByVal Visible As Boolean, ByVal Timeout As Integer)
    ''' <summary>
    ''' A Timeout of -1 leaves the auto-hide timer as it is; otherwise the panel hides Timeout
    ''' milliseconds after this call unless hovering stops the timer.
    ''' </summary>
    Public Sub ShowMe(ByVal SetVisible As Boolean, Optional ByVal Timeout As Integer = 2000)
        If InvokeRequired Then
            Dim panelvisible As dlgPanelVisible = AddressOf ShowMe
            ' Calls from timer threads are marshalled only while the form is not disposed or
            ' disposing.
            If Not Me Is Nothing AndAlso Me.IsDisposed = False AndAlso Me.Disposing = False Then
                Me.Invoke(panelvisible, SetVisible, Timeout)
            End If
        Else
            If SetVisible = True Then
                Me.Show()
                Me.fadein(100)
                m_MouseEntered = False
                If Timeout <> -1 Then
                    m_showtimer.Stop()
                    m_showtimer.Interval = Timeout
                    m_showtimer.Start()
                End If
            Else
                fadeout()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Auto-hide timer: ShowMe restarts it, and its Elapsed handler stops it and begins the
    ''' fade-out.
    ''' </summary>
    Private WithEvents m_showtimer As New System.Timers.Timer

    Private Sub FlashPanel_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        setSize()
    End Sub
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
        ' 8 pixels plus 29 per row: three rows give a height of 95.
        Me.Height = 29 * ListView1.Controls.Count + 8
        Dim x As Integer = 0
        Dim y As Integer = 0
        If Not vorhelper Is Nothing Then
            Select Case vorhelper.TaskBarDockEdge
                Case WindowsIntegration.TaskbarPosition.Bottom
                    ' The setting is a percentage of the free horizontal space: a working area
                    ' 1920 wide, a form 200 wide and 50 give x = X + 860. The form sits at the
                    ' bottom of the working area except with a top taskbar; without a helper it
                    ' goes to (0,0).
                    x = scrWA.WorkingArea.X + CInt((scrWA.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalPopupsPosition / 100))
                    y = scrWA.WorkingArea.Y + (scrWA.WorkingArea.Height - Me.Height)
                Case WindowsIntegration.TaskbarPosition.Left
                    x = scrWA.WorkingArea.X + CInt((scrWA.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalPopupsPosition / 100))
                    y = scrWA.WorkingArea.Y + (scrWA.WorkingArea.Height - Me.Height)
                Case WindowsIntegration.TaskbarPosition.Top
                    x = scrWA.WorkingArea.X + CInt((scrWA.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalPopupsPosition / 100))
                    y = scrWA.WorkingArea.Y
                Case WindowsIntegration.TaskbarPosition.Right
                    x = scrWA.WorkingArea.X + CInt((scrWA.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalPopupsPosition / 100))
                    y = scrWA.WorkingArea.Y + (scrWA.WorkingArea.Height - Me.Height)
            End Select
        End If

        Me.Location = New Point(x, y)
    End Sub

    Private Sub m_showtimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_showtimer.Elapsed
        m_showtimer.Stop()
        Me.ShowMe(False)
    End Sub

    Private WithEvents m_fadeTimer As New System.Timers.Timer
    Dim m_fadingOut As Boolean = False
    Dim m_fadingIn As Boolean = False
    Public Sub fadein(Optional ByVal duration As Integer = 500)
        m_fadingIn = True
        m_fadeTimer.Stop()
        ' Each tick moves opacity by 0.05, so a fade takes 20 ticks of duration/100 ms, about a
        ' fifth of duration: fadeout(2000) ticks every 20 ms for roughly 400 ms.
        m_fadeTimer.Interval = duration / 100
        fadestepsize = 0.05
        m_fadeTimer.Start()
    End Sub
    Public Sub fadeout(Optional ByVal duration As Integer = 2000)
        m_fadingOut = True
        m_fadeTimer.Stop()
        m_fadeTimer.Interval = duration / 100
        fadestepsize = -0.05
        m_fadeTimer.Start()
    End Sub
    Dim fadestepsize As Double
    ''' <summary>
    ''' The timer is restarted after each step until Opacity reaches 0, which hides the form, or 1;
    ''' the exact comparisons work because Form.Opacity clamps assigned values to that range.
    ''' </summary>
    Private Sub m_fadeTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_fadeTimer.Elapsed
        SetOpacity(fadestepsize, True)
        If fadestepsize < 0 And Me.Opacity = 0.0 Then
            m_fadingOut = False
            m_fadeTimer.Stop()
            formShowOrHideMe(False)
        ElseIf fadestepsize > 0 And Me.Opacity = 1.0 Then
            m_fadingIn = False
            m_fadeTimer.Stop()
        Else
            ' Restarted explicitly so the next step follows one Interval after this one.
            m_fadeTimer.Start()
        End If
    End Sub
    Public Delegate Sub dlgShowOrHideMe(ByVal Show As Boolean)
    Private Sub formShowOrHideMe(ByVal Show As Boolean)
        If Me.InvokeRequired Then
            Dim showorhidemeDelegate As dlgShowOrHideMe = AddressOf formShowOrHideMe
            Me.Invoke(showorhidemeDelegate, Show)
        Else
            If Show = True Then Me.Show() Else Me.Hide()
        End If
    End Sub

    Public Delegate Sub dlgSetOpacity(ByVal value As Double, ByVal delta As Boolean)
    Private Sub SetOpacity(ByVal value As Double, Optional ByVal delta As Boolean = False)
        If InvokeRequired Then
            Dim setOpacityDelegate As dlgSetOpacity = AddressOf SetOpacity
            Invoke(setOpacityDelegate, value, delta)
        Else
            If delta Then
                Opacity += value
            Else
                Opacity = value
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hiding the form by any route stops the auto-hide timer and starts a fade-out, which hides it
    ''' again once opacity reaches 0.
    ''' </summary>
    Private Sub frmFlashPanel_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible = False Then
            m_showtimer_Elapsed(Nothing, Nothing)
        End If
    End Sub

    Delegate Sub dlgClose()
    Private Sub CloseMe()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both timers are disposed after closing so no further Elapsed callbacks reach the form.
    ''' </summary>
    Public Overloads Sub Dispose()
        CloseMe()
        m_showtimer.Dispose()
        m_fadeTimer.Dispose()
        MyBase.Dispose()
    End Sub

End Class

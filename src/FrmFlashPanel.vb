' Shows a borderless popup listing one contact row per monitored extension, placed near the
' taskbar and faded in and out by changing its opacity. LoadData builds the rows from the
' configured accounts, sizes and positions the form through SetSize, and hooks MouseLeave on every
' control. SetExtensionState and SetDisconnected change row states, and SetExtensionState may pop
' the panel up through ShowMe. ShowMe fades in and arms _showTimer, whose expiry starts a
' fade-out. Both timers are System.Timers timers that can fire on a pool thread, so visibility and
' opacity changes are marshalled to the UI thread with Invoke and the Dlg delegates.
Imports System.Runtime.InteropServices
Imports System.Timers

''' <summary>
''' Presenting PanelState in a fancy way
''' </summary>
''' <remarks>
''' Features:
'''  -Kept on top
'''  -no Borders
'''  -no Titlebar
'''  -Fading in and out with mouse interaction
'''  -No ALT+TAB or Taskbar entry
'''  -Offers a place where PanelState is shown
''' </remarks>
Public Class FrmFlashPanel

    Delegate Sub DlgClose()

    ''' <summary>
    ''' Matches ShowMe's signature so ShowMe can re-invoke itself on the UI thread.
    ''' </summary>
    Delegate Sub DlgPanelVisible(ByVal visible As Boolean, ByVal timeout As Integer)

    Delegate Sub DlgShowOrHideMe(ByVal show As Boolean)

    ''' <summary>
    ''' Matches SetOpacity so fade ticks from the timer thread can be marshalled.
    ''' </summary>
    Delegate Sub DlgSetOpacity(ByVal value As Double, ByVal delta As Boolean)

    ''' <summary>
    ''' Re-raised unchanged from each contact row's ContactClicked, so callers subscribe once on the
    ''' form rather than per row.
    ''' </summary>
    Public Event ClickedContact(ByVal sender As Object, ByVal e As ContactClickedEventArgs)


    ''' <summary>
    ''' Set on Load; until then SetExtensionState updates rows but never pops the panel up.
    ''' </summary>
    Private _formLoaded As Boolean = False

    ''' <summary>
    ''' A user close only hides the panel, so the instance survives for later popups; other close
    ''' reasons such as application exit proceed.
    ''' </summary>
    Private Sub FlashPanel_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Debug.Print(GetType(FrmFlashPanel).Name & " closing reason: " & e.CloseReason.ToString())
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _formLoaded = True
    End Sub

    ''' <summary>
    ''' Add the Mouse_leave event to each control to handle mouse stuff
    ''' </summary>
    Public Sub AddMouseLeaveHandlers()
        ' Only top-level controls are enumerated here; HookItUp recurses into nested ones such as
        ' the contact rows inside ListView1.
        For Each c As Control In Controls
            HookItUp(c)
        Next

        ' Removing before adding keeps one handler per control, because LoadData calls this again
        ' on every reload.
        RemoveHandler MouseLeave, AddressOf CheckMouseLeave
        AddHandler MouseLeave, AddressOf CheckMouseLeave
    End Sub

    ''' <summary>
    ''' Recursive walk through parent/child controls
    ''' </summary>
    ''' <param name="c">Current control</param>
    Public Sub HookItUp(ByVal c As Control)
        RemoveHandler c.MouseLeave, AddressOf CheckMouseLeave
        AddHandler c.MouseLeave, AddressOf CheckMouseLeave
        If c.HasChildren Then
            For Each c2 As Control In c.Controls
                HookItUp(c2)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Hover state: _mouseEntered is set once the cursor is seen inside the panel and cleared by
    ''' ShowMe; _fadingOut and _fadingIn are set by FadeOut and FadeIn and cleared by the fade
    ''' timer.
    ''' </summary>
    Dim _mouseEntered As Boolean = False
    Dim _fadingOut As Boolean = False
    Dim _fadingIn As Boolean = False

    ''' <summary>
    ''' Checker if the mouse left the FlashPanel
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Sets the Status booleans
    ''' </remarks>
    Private Sub CheckMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        ' MouseLeave also fires when the cursor moves from one child control to another, so the
        ' real cursor position decides whether the panel was actually left.
        If Not IsMouseOnForm() Then
            MouseLeft()
            Exit Sub
        Else
            ' The first time the cursor is found inside, the auto-hide timer is stopped so the
            ' panel stays up while hovered.
            If Not _mouseEntered Then
                _mouseEntered = True
                _showTimer.Stop()
            End If

            ' Moving back over the panel during a fade-out reverses it with a fast fade-in.
            If _fadingOut Then
                If Not _mouseEntered Then
                    _mouseEntered = True
                End If
                FadeIn(100)
            End If
        End If
    End Sub

    Public Function IsMouseOnForm() As Boolean
        Return LocationIsOnForm(Me, Cursor.Position)
    End Function

    Public Function LocationIsOnForm(ByRef isOnForm As Form, ByVal location As Point) As Boolean
        Return LocationIsOnForm(isOnForm, location.X, location.Y)
    End Function

    ''' <summary>
    ''' Both edges are inclusive: a form at (100,50) sized 200x80 accepts x from 100 to 300 and y
    ''' from 50 to 130.
    ''' </summary>
    Public Function LocationIsOnForm(ByRef isOnForm As Form, ByVal x As Integer, ByVal y As Integer) As Boolean
        Dim l As Integer = isOnForm.Location.X
        Dim t As Integer = isOnForm.Location.Y

        Dim r As Integer = l + isOnForm.Width
        Dim b As Integer = t + isOnForm.Height


        Dim hOk As Boolean = x >= l AndAlso Not x > r
        Dim vOk As Boolean = y >= t AndAlso Not y > b
        Return hOk AndAlso vOk
    End Function

    Private Sub MouseLeft()
        FadeOut()
    End Sub

    Public Sub ReloadData()
        LoadData()
    End Sub

    ''' <summary>
    ''' Load the FlashPanel View with Data
    ''' </summary>
    Public Sub LoadData()
        ' Redraw is suspended while every row is torn down and rebuilt.
        ListView1.BeginUpdate()

        ' Clear all items
        While ListView1.Controls.Count > 0
            ListView1.Controls(0).Dispose()
        End While
        ListView1.Controls.Clear()

        ' Load all Accounts
        Dim i As Integer = 0
        ' i counts rows across all accounts, so extensions of later accounts stack below those of
        ' earlier ones.
        For Each a As Settings.SettingsAccount In ADAT.Settings.SettingsAccountWrapper.GetAccounts()

            ' Load all Accounts - Extensions
            If a.MonitoringExtensions IsNot Nothing Then
                For Each e As Settings.SettingsMonitoringExtension In a.MonitoringExtensions

                    Dim contact As New FlashPanelContact(ilStatusIcons)

                    ' Rows sit 29 px apart, e.g. the third row (i = 2) has Top 58; SetSize uses
                    ' the same 29 px pitch.
                    contact.Top = 29 * i

                    contact.ExtensionName = e.Name
                    contact.Extension = e.Extension
                    ' Every new row starts as not logged in until a state update arrives.
                    contact.SetState(Enums.ApplicationStatus.NotLoggedIn)

                    AddHandler contact.ContactClicked, AddressOf ContactItem_ClickedContact

                    ListView1.Controls.Add(contact)

                    i = i + 1
                Next
            End If
        Next

        ' Set the Panelheight
        SetSize()

        ' Add all Mouse Leave Handlers
        AddMouseLeaveHandlers()

        ' reenable redraw
        ListView1.EndUpdate()
    End Sub

    Public Sub ContactItem_ClickedContact(ByVal sender As Object, ByVal e As ContactClickedEventArgs)
        RaiseEvent ClickedContact(sender, e)
    End Sub

    ''' <summary>
    ''' Set Panel State to disconnected
    ''' </summary>
    ''' <param name="account">SettingsAccount to set disconnected</param>
    Public Sub SetDisconnected(ByVal account As Settings.SettingsAccount)

        ' Disconnect All
        If IsNothing(account) Then
            ' Relies on ListView1 holding only FlashPanelContact rows, which is all LoadData adds.
            For Each ctrlContact As FlashPanelContact In ListView1.Controls
                ctrlContact.SetState(Enums.ApplicationStatus.NotLoggedIn)
            Next

            ' Disconnect just the Account
        Else
            If account.MonitoringExtensions IsNot Nothing Then
                For Each extension In account.MonitoringExtensions
                    ' Every row whose Extension string equals the account's extension is reset,
                    ' not only the first match.
                    For Each ctrlContact As FlashPanelContact In ListView1.Controls
                        If ctrlContact.Extension = extension.Extension Then
                            ctrlContact.SetState(Enums.ApplicationStatus.NotLoggedIn)
                        End If
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Set State of an Extension
    ''' </summary>
    ''' <param name="extension">Number of the Extension eg: 24</param>
    ''' <param name="state">Relevant state. Mostly Idle or Busy</param>
    ''' <remarks>
    ''' This matches an Extension# with the Panel Contact Number.
    ''' When there is no Extension matching, the nothing happens. 
    ''' </remarks>
    Public Sub SetExtensionState(ByVal extension As String, ByVal state As Enums.ApplicationStatus, Optional ByVal showChanges As Boolean = True)
        ' Only the first row with a matching extension is updated because of the Exit For below;
        ' unmatched extensions change nothing.
        For Each ctrlContact As FlashPanelContact In ListView1.Controls
            If ctrlContact.Extension = extension Then
                ctrlContact.SetState(state)

                If _formLoaded Then
                    ' The popup needs both showChanges and the user setting to be true.
                    If showChanges And My.Settings.PopupBLFonAcitivity Then
                        ShowMe(True)
                    End If
                End If

                Exit For ' Match one extension to another
            End If
        Next
    End Sub

    ''' <summary>
    ''' Show the FlashPanel with all Updates
    ''' </summary>
    ''' <param name="setVisible">Show FlashPanel</param>
    ''' <param name="timeout">Time the FlashPanel should be shown</param>
    Public Sub ShowMe(ByVal setVisible As Boolean, Optional ByVal timeout As Integer = 2000)
        ' Calls from other threads, including the show timer, are re-run on the UI thread; the
        ' call is dropped once the form is disposed or disposing.
        If InvokeRequired Then
            Dim d As New DlgPanelVisible(AddressOf ShowMe)
            If Not IsNothing(Me) AndAlso Not IsDisposed AndAlso Not Disposing Then
                Invoke(d, New Object() {setVisible, timeout})
            End If
        Else
            If setVisible Then
                Me.Show()
                FadeIn(100)
                ' Reset so the next hover stops the new auto-hide timer again.
                _mouseEntered = False
                ' A timeout of -1 shows the panel without arming the auto-hide timer; otherwise
                ' the panel starts fading out after timeout milliseconds.
                If Not timeout = -1 Then
                    _showTimer.Stop()
                    _showTimer.Interval = timeout
                    _showTimer.Start()
                End If
            Else
                FadeOut()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Its Elapsed handler calls ShowMe(False), which takes the Invoke path when raised off the UI
    ''' thread.
    ''' </summary>
    Private WithEvents _showTimer As New System.Timers.Timer

    ''' <summary>
    ''' Sizing again on Shown places the panel on the screen layout current at display time.
    ''' </summary>
    Private Sub FlashPanel_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        SetSize()
    End Sub

    ''' <summary>
    ''' Set the Size/Position of the FlashPanel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSize()

        Dim sh As ADAT.WindowsIntegration.ScreenHelper
        Dim helpScreen As Screen
        ' If ScreenHelper cannot be created, sh stays Nothing and the location below stays (0,0);
        ' debug builds then use the second screen, release builds the primary one.
        Try
            sh = New ADAT.WindowsIntegration.ScreenHelper
            Try
                helpScreen = sh.TaskBarIsOnScreen
            Catch ex As Exception
                helpScreen = Screen.PrimaryScreen
            End Try
        Catch ex As Exception
            sh = Nothing

#If DEBUG Then
            Debug.Print("FlashPanel is running DEBUG CODE with override")
            helpScreen = Screen.AllScreens(1)
#Else
            helpScreen = Screen.PrimaryScreen
#End If
        End Try

        ' The place on the desktop to spawn the FlashPanel
        Dim Area As Rectangle = helpScreen.WorkingArea

        ' 29 px per row plus 8 px, e.g. three extensions give 95 px and none gives 8 px.
        Dim idealHeight As Integer = 29 * ListView1.Controls.Count + 8
        Me.Height = idealHeight

        ' Top, left coordinates of the x,y positions
        Dim x As Integer = 0
        Dim y As Integer = 0

        If Not sh Is Nothing Then
            Select Case sh.TaskBarDockEdge
                Case WindowsIntegration.TaskbarPosition.Bottom
                    ' HorizontalPopupsPosition is a percentage of the free width: a working area
                    ' at X 0 and 1920 wide, a 300 px form and a setting of 50 give x = 1620 * 0.5
                    ' = 810.
                    x = helpScreen.WorkingArea.X + (helpScreen.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalPopupsPosition / 100)
                    ' The bottom edge sits flush with the working area; only a top-docked taskbar
                    ' puts the panel at the top.
                    y = helpScreen.WorkingArea.Y + (helpScreen.WorkingArea.Height - Me.Height)
                Case WindowsIntegration.TaskbarPosition.Left
                    x = helpScreen.WorkingArea.X + (helpScreen.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalPopupsPosition / 100)
                    y = helpScreen.WorkingArea.Y + (helpScreen.WorkingArea.Height - Me.Height)
                Case WindowsIntegration.TaskbarPosition.Top
                    x = helpScreen.WorkingArea.X + (helpScreen.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalPopupsPosition / 100)
                    y = helpScreen.WorkingArea.Y
                Case WindowsIntegration.TaskbarPosition.Right
                    x = helpScreen.WorkingArea.X + (helpScreen.WorkingArea.Width - Me.Width) * (My.Settings.HorizontalPopupsPosition / 100)
                    y = helpScreen.WorkingArea.Y + (helpScreen.WorkingArea.Height - Me.Height)
            End Select
        End If

        ' Apply the new Location to the FlashPanel
        Me.Location = New System.Drawing.Point(x, y)

    End Sub

    Private Sub m_showtimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles _showTimer.Elapsed
        ' Stopped first so the one expiry triggers a single fade-out.
        _showTimer.Stop()
        ShowMe(False)
    End Sub


    Private WithEvents _fadeTimer As New System.Timers.Timer
    Private _fadeStepSize As Double

    Public Sub FadeIn(Optional ByVal duration As Integer = 500)
        _fadingIn = True
        _fadeTimer.Stop()
        ' Twenty steps of 0.05 cover full opacity at an interval of duration/100 ms, so
        ' FadeOut(2000) ticks every 20 ms and finishes after about 400 ms plus handler time.
        _fadeTimer.Interval = duration / 100
        _fadeStepSize = 0.05
        _fadeTimer.Start()
    End Sub

    Public Sub FadeOut(Optional ByVal duration As Integer = 2000)
        _fadingOut = True
        _fadeTimer.Stop()
        _fadeTimer.Interval = duration / 100
        _fadeStepSize = -0.05
        _fadeTimer.Start()
    End Sub

    Private Sub m_fadeTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles _fadeTimer.Elapsed
        ' Form.Opacity is clamped to 0..1, so repeated steps land exactly on 0.0 or 1.0 and the
        ' equality checks below end the fade.
        SetOpacity(_fadeStepSize, True)
        If _fadeStepSize < 0 Then
            If Me.Opacity.Equals(0.0) Then
                _fadingOut = False
                _fadeTimer.Stop()
                ' Hiding raises VisibleChanged, which stops the show timer and calls ShowMe(False)
                ' again.
                FormShowOrHideMe(False)
                Exit Sub
            End If
        End If
        If _fadeStepSize > 0 Then
            If Me.Opacity.Equals(1.0) Then
                _fadingIn = False
                _fadeTimer.Stop()
                Exit Sub
            End If
        End If
        ' The timer keeps ticking until the opacity reaches its limit.
        _fadeTimer.Start()
    End Sub

    Private Sub FormShowOrHideMe(ByVal show As Boolean)

        ' Use an Invoke in case we're calling the method from a seperate thread.
        If InvokeRequired Then
            Dim d As New DlgShowOrHideMe(AddressOf FormShowOrHideMe)
            Invoke(d, New Object() {show})
        Else
            If show Then
                Me.Show()
            Else
                Hide()
            End If
        End If
    End Sub

    ''' <summary>
    ''' With delta the value is added to the current opacity; otherwise it replaces it.
    ''' </summary>
    Private Sub SetOpacity(ByVal value As Double, Optional ByVal delta As Boolean = False)
        If InvokeRequired Then
            Dim d As New DlgSetOpacity(AddressOf SetOpacity)
            Invoke(d, New Object() {value, delta})
        Else
            If delta Then
                Me.Opacity += value
            Else
                Me.Opacity = value
            End If

        End If

    End Sub

    Private Sub frmFlashPanel_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        ' Every hide, including a cancelled user close, stops the auto-hide timer and routes
        ' through ShowMe(False) so a fade-out is requested.
        If Not Me.Visible Then

            m_showtimer_Elapsed(Nothing, Nothing)
        End If
    End Sub


End Class

Imports System.Collections.ObjectModel
Imports System.Windows.Forms.Form

Imports ADAT.HelperMethods
Imports ADAT.Events

Public Class frmADAT
    Private WithEvents Manager As ADATManager
    Private m_baseformHeight As Integer = 30
    Private m_MonitorLocationChanges As Boolean = False
    Private m_PlaceWhenShown As Point?
    Private m_opacityOnFocus As Integer
    Private m_opacityOnNonFocus As Integer
    Private m_PhoneBook As ucPhoneBook = Nothing
    Private _allowStart As Boolean = False
    Private bWasConnectedBeforeNetworkLoss As Boolean = False

#Region "Initialization of components"

    Public Sub New()
        Me.Manager = New ADATManager

        InitializeComponent()
        InitializeForm()
    End Sub

    Public Sub InitializeForm()
        ' The form starts at the size of the bar alone; the phonebook area gets height only once
        ' suggestions appear.
        Me.Height = Me.pnlADATbase.Height
        Me.Width = Me.pnlADATbase.Width

        Me.Manager.loadTrayManager(Me.cmIconMenuStrip)
        Me.btnOriginate.ContextMenuStrip = Me.cmIconMenuStrip

        Try
            Me.btnOriginate.BackgroundImage = My.Resources.MainFormDialButton
            Me.btnOriginate.BackgroundImageLayout = ImageLayout.Center
        Catch ex As Exception
            My.LogManager.WriteEntry("Error presenting DialButton-logo. Problem: " & ex.ToString)
        End Try
    End Sub
#End Region

    Public Sub CallFromBrowser(ByVal CallNumber As String)
        ' Call from Internet Explorer (right mouse-context-menu)

        My.LogManager.WriteEntry("Testing IE plugin")

        CallNumber = CallNumber.Trim()

        ' The cut can leave spaces at the new end, so the text is trimmed again.
        If CallNumber.Length > 25 Then
            CallNumber = CallNumber.Substring(0, 25)
            CallNumber = CallNumber.Trim()
        End If

        ' Starts a new process of this same executable with the number as a single quoted
        ' argument, then this instance shuts down.
        Dim s As String = Application.ExecutablePath
        Dim startInfo As New ProcessStartInfo(s, QuoteArgument(CallNumber))
        startInfo.WindowStyle = ProcessWindowStyle.Minimized
        Process.Start(startInfo)

        ' After sending the command to the ADAT-app, close this app.
        RealShutdown()
    End Sub

    ''' <summary>
    ''' Quotes one argument by the Windows command-line rules. Backslashes are literal except before
    ''' a quote, so a run before an embedded quote is doubled plus one, and a run at the end is
    ''' doubled so the closing quote still ends the argument. For example, a\"b becomes "a\\\"b" and
    ''' C:\dir\ becomes "C:\dir\\".
    ''' </summary>
    Private Shared Function QuoteArgument(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder("""")
        Dim backslashes As Integer = 0
        For Each c As Char In value
            If c = "\"c Then
                backslashes += 1
            ElseIf c = """"c Then
                sb.Append("\"c, backslashes * 2 + 1)
                backslashes = 0
                sb.Append(c)
            Else
                sb.Append("\"c, backslashes)
                backslashes = 0
                sb.Append(c)
            End If
        Next
        sb.Append("\"c, backslashes * 2)
        sb.Append(""""c)
        Return sb.ToString()
    End Function

    Public Property allowStart() As Boolean
        Get
            Return _allowStart
        End Get
        Set(ByVal value As Boolean)
            _allowStart = value
        End Set
    End Property

    Private Sub frmADAT_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Mono raises Load again when showThisForm's ShowInTaskbar rebuilds the window of a hidden
        ' or minimised bar; the start-up work below runs once, as on Windows.
        If GenericFunctions.OnMono AndAlso m_MonitorLocationChanges Then Return
        ' allowStart must be set to True before the form loads, or the form closes itself.
        If Not Me.allowStart Then
            Me.Close()
            Exit Sub
        End If

        initializeSuggestBox()
        Me.Manager.setMainformLoaded()
        setConfigLocation()

        UpdateContextMenu()

        ' Position saving starts only now, after setConfigLocation has placed the form, so the
        ' start-up placement is never written back as a user move.
        m_MonitorLocationChanges = True
    End Sub

#Region "Resize"

    Private Sub PhoneBook_Resized(sender As Object, e As PhonebookViewListChangeEventArgs)
        Dim proposedNewLocation As Rectangle = New Rectangle(Me.Location.X, Me.Location.Y, Me.Width, Me.Height)
        If e.CurrentList.Items.Count > 0 Then
            m_PhoneBook.Visible = True

            ' A single item gives no second row to measure a pitch from, so the phonebook's
            ' minimum height is used instead.
            If e.CurrentList.Items.Count > 1 Then
                If e.CurrentList.Items.Count <= My.Settings.SuggestItemCount Then
                    ' The row pitch is the Y distance between the first two items, and at most
                    ' SuggestItemCount rows are shown. For example, with a bar height of 30, a
                    ' pitch of 17 and 3 items the height is 30 + 18 + 51 = 99. With a limit of 5
                    ' and 8 items it is 30 + 18 + 85 = 133.
                    proposedNewLocation.Height = pnlADATbase.Height + 18 + (e.CurrentList.Items(1).Position.Y - e.CurrentList.Items(0).Position.Y) * e.CurrentList.Items.Count
                Else
                    proposedNewLocation.Height = pnlADATbase.Height + 18 + (e.CurrentList.Items(1).Position.Y - e.CurrentList.Items(0).Position.Y) * My.Settings.SuggestItemCount
                End If
            Else
                proposedNewLocation.Height = pnlADATbase.Height + m_PhoneBook.MinimumSize.Height
            End If
            proposedNewLocation.Width = e.CurrentList.Width
            ResizeForm(proposedNewLocation)
        Else
            HidePhoneBookSuggestions()
        End If
    End Sub

    Private Sub PhoneBook_ClickedItem(sender As Object, e As PhonebookClickEventArgs)
        If My.Settings.PhonebookDialOnClick Then
            Me.Manager.SetupCall(e.SelectedValue, False)
        End If
        Me.setPhoneNumber(e.SelectedValue)
    End Sub

    ''' <summary>
    ''' Keeps pnlSpacer, the bar docked at the bottom, at the same screen spot while the size
    ''' changes, so the form grows and shrinks upward above the bar. For example, if the height
    ''' grows by 60 the spacer's screen Y moves down 60, so the new Y is the old Y minus 60.
    ''' </summary>
    Private Sub ResizeForm(x As Integer, y As Integer, width As Integer, height As Integer)
        ' Under Mono the window manager answers size requests late, and may first push a form
        ' that grows past the screen's edge back onto it; Mono then reads back older or pushed
        ' places. So the new place is reckoned before the size changes and set after it.
        If GenericFunctions.OnMono Then
            Dim newTop As Integer = y + Me.Height - Math.Max(height, MinimumSize.Height)
            Me.Size = New Size(width, height)
            Me.Location = New Point(x, newTop)
            Return
        End If
        ' When you set the form's height the X and Y corner are moved
        ' to compensate for the height.
        ' So, the current X and Y must be remembered and calculated
        Dim CurrentXY As Point = Me.PointToScreen(pnlSpacer.Location)

        Me.Height = height
        Me.Width = width

        Dim NewXY As Point = Me.PointToScreen(pnlSpacer.Location)
        Me.Location = New Point(x - (NewXY.X - CurrentXY.X), y - (NewXY.Y - CurrentXY.Y))
    End Sub

    Private Sub ResizeForm(location As Rectangle)
        ResizeForm(location.X, location.Y, location.Width, location.Height)
    End Sub
#End Region

    Public Sub setConfigLocation()
        ' Get the stored location
        Dim StorageLoc As Point = New Point
        ' Point.IsEmpty is true for (0,0), so a position saved exactly at the screen origin counts
        ' as unset and the default is used.
        If Not My.Settings.MainformPosition.IsEmpty Then
            StorageLoc = My.Settings.MainformPosition
        Else
            ' Do not typecast
            StorageLoc = getDefaultPosition()
        End If

        ' A stored point that lies on no current monitor falls back to the bottom-right default.
        If Not System.Windows.Forms.SystemInformation.VirtualScreen.Contains(StorageLoc) Then
            Me.Location = getDefaultPosition()
        Else
            Me.Location = StorageLoc
        End If
    End Sub

    Public Sub StartupADAT(ByVal CommandlineArguments As ReadOnlyCollection(Of String), ByVal isFirstInstance As Boolean)
        Manager.StartupADAT(CommandlineArguments, isFirstInstance)
    End Sub

    Public Sub ReconnectADAT()
        ' Reconnects only if the manager was connected when the loss was reported and
        ' auto-reconnect is on.
        If My.Settings.AutoReconnectOnFailure And bWasConnectedBeforeNetworkLoss Then
            If Not Me.Manager.isConnected Then
                Me.Manager.connect(True)
            End If
        End If
        bWasConnectedBeforeNetworkLoss = False
    End Sub
    Public Sub ConnectionLostADAT()
        If Me.Manager.isConnected Then
            bWasConnectedBeforeNetworkLoss = True
        End If
    End Sub

    ''' <summary>
    ''' Mono maps the window as a normal one even when showThisForm made it Minimized before it
    ''' existed (show on start off), and then takes it as minimised already: it is hidden instead.
    ''' </summary>
    Private Sub frmADAT_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Not Me.ShowInTaskbar AndAlso GenericFunctions.OnMono Then Me.Hide()
    End Sub

    Private Sub frmADAT_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    Private Sub frmADAT_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only FormOwnerClosing is cancelled, and then the form is hidden instead. Every other
        ' reason, and any reason not listed here, falls through to RealShutdown.
        Select Case e.CloseReason
            Case CloseReason.ApplicationExitCall
                e.Cancel = False
            Case CloseReason.FormOwnerClosing
                e.Cancel = True
            Case CloseReason.MdiFormClosing
                e.Cancel = False
            Case CloseReason.None
                e.Cancel = False
            Case CloseReason.TaskManagerClosing
                e.Cancel = False
            Case CloseReason.UserClosing
                e.Cancel = False
            Case CloseReason.WindowsShutDown
                e.Cancel = False
        End Select

        ' Application.Exit, called by RealShutdown, closes the form again with ApplicationExitCall;
        ' shutting down once more would recurse.
        If e.Cancel = False AndAlso e.CloseReason <> CloseReason.ApplicationExitCall Then
            Me.RealShutdown()
        ElseIf e.Cancel Then
            showThisForm(False)
        End If
    End Sub

    Public Sub ShutdownBeforeStart()
        Try
            If Me.Manager IsNot Nothing Then
                ' Should disconnect if something goes wrong, but does everything goes wrong?
                Me.Manager = Nothing
            End If

            ' Execute final shutdown
            Application.Exit()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Disconnects before disposing. Manager is then set to Nothing, so a second call skips
    ''' straight to Application.Exit.
    ''' </summary>
    Public Sub RealShutdown()
        ' Do not give the user any questions. Please!
        Try
            If Me.Manager IsNot Nothing Then
                Me.Manager.disconnect()
                Me.Manager.Dispose()
                Me.Manager = Nothing
            End If

            ' Mono does not dispose the menu before the process ends, and its finalizer then lays out
            ' the text box after the display is gone (GDI+ InvalidParameter, exit status 255).
            If GenericFunctions.OnMono Then Me.cmIconMenuStrip.Dispose()
            ' Execute final shutdown
            Application.Exit()
        Catch ex As Exception
            My.LogManager.WriteEntry("Something went wrong on quiting", ex.ToString, EventLogEntryType.Information, -1)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the manager and rebinds the menu if a shutdown has already cleared it. If an
    ''' exception is thrown, the function returns False.
    ''' </summary>
    Public Function doDiagnosticsAndRestore() As Boolean
        Try
            If Me.Manager Is Nothing Then
                Me.Manager = New ADATManager
                Me.InitializeForm()
            End If
            Return Me.Manager.doDiagnosticsAndRestore()
        Catch ex As Exception
            My.LogManager.WriteEntry("Exception while performing doDiagnosticsAndRestore()", ex.ToString, EventLogEntryType.Error, -1)
        End Try
    End Function

#Region "Opacity"

    Public Property OpacityOnFocus As Integer
        Get
            Return m_opacityOnFocus
        End Get
        Set(value As Integer)
            m_opacityOnFocus = value
            setOpacityOnFocusChange()
        End Set
    End Property

    Public Property OpacityOnNonFocus As Integer
        Get
            Return m_opacityOnNonFocus
        End Get
        Set(value As Integer)
            m_opacityOnNonFocus = value
            setOpacityOnFocusChange()
        End Set
    End Property

#End Region

#Region "form visibility functions"

    ''' <summary>
    ''' Only the first start asks the manager whether to show the form; later calls always show it.
    ''' </summary>
    Public Function BringToFrontOnStart(Optional firstStart As Boolean = True) As Boolean
        Dim bRet As Boolean

        If firstStart Then
            bRet = Me.Manager.BringToFrontOnStart()
        Else
            bRet = True
        End If

        Me.showThisForm(bRet)

        Return bRet
    End Function

    ''' <summary>
    ''' Minimized and not in the taskbar is how the form is hidden.
    ''' </summary>
    Public Sub showThisForm(Optional Show As Boolean = True)
        If Show Then
            Me.WindowState = FormWindowState.Normal
            Me.ShowInTaskbar = True
        Else
            Me.WindowState = FormWindowState.Minimized
            Me.ShowInTaskbar = False
        End If
    End Sub

#End Region

    Private Sub frmADAT_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        setOpacityOnFocusChange()
    End Sub

    Private Sub frmADAT_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        setOpacityOnFocusChange()
    End Sub

    Private Sub tbPhoneNumber_DragOver(sender As Object, e As DragEventArgs) Handles tbPhoneNumber.DragOver
        ' OK! Native CLI and a TextBox doesn't mix very well..

        If e.Data.GetDataPresent("System.String") Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub tbPhoneNumber_DragDrop(sender As Object, e As DragEventArgs) Handles tbPhoneNumber.DragDrop
        ' OK! Native CLI and a TextBox doesn't mix very well..

        ' Paste content at caret position
        Me.tbPhoneNumber.SelectedText = e.Data.GetData("System.String").ToString
    End Sub

    Private Sub tbPhoneNumber_Enter(sender As Object, e As EventArgs) Handles tbPhoneNumber.Enter
        setOpacityOnFocusChange()
    End Sub

    Private Sub tbPhoneNumber_Leave(sender As Object, e As EventArgs) Handles tbPhoneNumber.Leave
        setOpacityOnFocusChange()
    End Sub

    Public Sub setTopmost(ByVal topmost As Boolean)
        Me.TopMost = topmost
    End Sub

    Public Sub setOpacityOnFocusChange()
        If IsNothing(ActiveForm) OrElse ActiveForm IsNot Me Then
            ' The settings hold percentages, scaled here to the 0–1 range; for example 80 becomes
            ' 0.8. If no form or another form is active, the unfocused value is used.
            Me.Opacity = Me.OpacityOnNonFocus * 0.01
        Else
            Me.Opacity = Me.OpacityOnFocus * 0.01
        End If
    End Sub

    ''' <summary>
    ''' Whenever Mono updates the window's styles (Opacity, ShowInTaskbar, a rebuilt window) it
    ''' rewrites the window's state (_NET_WM_STATE) without "always on top", and it skips setting
    ''' an unchanged TopMost: so TopMost is set afresh.
    ''' </summary>
    Private Sub frmADAT_StyleChanged(sender As Object, e As EventArgs) Handles Me.StyleChanged
        If GenericFunctions.OnMono AndAlso Me.TopMost Then Me.TopMost = False : Me.TopMost = True
    End Sub

    Private Sub CloseNowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseNowToolStripMenuItem.Click
        My.LogManager.WriteEntry("Received CloseNowToolStripMenuItem_Click() call.")
        RealShutdown()
    End Sub

    Private Sub ConnectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConnectToolStripMenuItem.Click
        Me.Manager.connect(False)
    End Sub

    Private Sub DisconnectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisconnectToolStripMenuItem.Click
        Me.Manager.disconnect()
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click
        Me.Manager.showSettings()
    End Sub

    Private Sub HistoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HistoryToolStripMenuItem.Click
        Me.Manager.showCallLog()
    End Sub

    Private Sub DebugToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DebugToolStripMenuItem.Click
        Me.Manager.showDebug()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        Me.Manager.showAbout()
    End Sub

    ''' <summary>
    ''' Under Mono a menu opened from the tray icon or the button takes Enter in the text box as a
    ''' click on it (the menu closes, KeyPress never sees the Enter): a box holding text dials as
    ''' Enter does. A mouse click in the box raises no Click there.
    ''' </summary>
    Private Sub cbDialToolStripTextBox_Click(sender As Object, e As EventArgs) Handles cbDialToolStripTextBox.Click
        If GenericFunctions.OnMono AndAlso Me.cbDialToolStripTextBox.Text <> "" Then cbDialToolStripTextBox_KeyPress(sender, New KeyPressEventArgs(vbCr))
    End Sub

    ''' <summary>
    ''' Windows brings the program to the front when its tray menu opens; Mono does not, so while
    ''' another program has the keyboard the dial box gets no keys. There the menu takes the X
    ''' keyboard focus itself.
    ''' </summary>
    Private Sub cmIconMenuStrip_Opened(sender As Object, e As EventArgs) Handles cmIconMenuStrip.Opened
        If GenericFunctions.OnMono AndAlso Form.ActiveForm Is Nothing Then
            Dim display As IntPtr = NativeMethods.XOpenDisplay(IntPtr.Zero)
            NativeMethods.XSetInputFocus(display, cmIconMenuStrip.Handle, 2, IntPtr.Zero)
            NativeMethods.XCloseDisplay(display)
        End If
    End Sub

    Private Sub cbDialToolStripTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cbDialToolStripTextBox.KeyPress
        ' Enter in the menu text box dials what it holds. Handled keeps the carriage return from
        ' being treated as typed input.
        If e.KeyChar = vbCr Then
            Me.Manager.SetupCall(Me.cbDialToolStripTextBox.Text, False)
            e.Handled = True
        End If
    End Sub

    Public Delegate Sub SetConnectionStatus(sender As Object, e As ADATStatusEventArgs)
    Private Sub Manager_ConnectionStatusChanged(ByVal sender As Object, ByVal e As ADATStatusEventArgs) Handles Manager.ConnectionStatusChanged
        ' The manager may raise this event off the UI thread. Invoke marshals the call and waits
        ' for it, and it is skipped once the form is disposed or disposing.
        If (Me.cmIconMenuStrip.InvokeRequired) Then
            Dim d As New SetConnectionStatus(AddressOf ChangeConnectionState)
            If checkFormAvailibility(Me) Then
                Me.Invoke(d, New Object() {sender, e})
            End If
        Else
            ChangeConnectionState(sender, e)
        End If
    End Sub

    Private Sub ChangeConnectionState(ByVal sender As Object, ByVal e As ADATStatusEventArgs)
        ChangeConnectionState(e.ConnectionStatus)
    End Sub

    ''' <summary>
    ''' Only LoggedIn counts as connected; every other status enables Connect and disables
    ''' Disconnect.
    ''' </summary>
    Private Sub ChangeConnectionState(ByVal applicationStatus As Enums.ApplicationStatus)
        If applicationStatus = Enums.ApplicationStatus.LoggedIn Then
            DisconnectToolStripMenuItem.Enabled = True
            ConnectToolStripMenuItem.Enabled = False
            btnOriginate.ContextMenuStrip = cmIconMenuStrip
        Else
            DisconnectToolStripMenuItem.Enabled = False
            ConnectToolStripMenuItem.Enabled = True
        End If
    End Sub

    Private Function checkFormAvailibility(ByVal FormToCheck As Form) As Boolean
        If FormToCheck Is Nothing OrElse _
            FormToCheck.IsDisposed OrElse _
            FormToCheck.Disposing Then
            Return False
        End If
        Return True
    End Function

#Region "Panel and Drag-functions"

    'Variable to set startposition
    Private _StartXY As Point
    'Variable to disable movement if not LeftButton
    Dim _MouseDown As Boolean
    ' Constant values for window styles
    Const WS_CLIPCHILDREN As Integer = &H2000000
    Const WS_MINIMIZEBOX As Integer = &H20000
    Const WS_MAXIMIZEBOX As Integer = &H10000
    Const WS_SYSMENU As Integer = &H80000
    Const WS_VISIBLE As Integer = &H10000000
    Const CS_DBLCLKS As Integer = &H8
    Const WM_WINDOWPOSCHANGED As Integer = &H47

    'Startposition
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)

        'Get X and Y oldposition
        _StartXY = Control.MousePosition
        'Left mousekey down
        _MouseDown = True
    End Sub

    'Move a control
    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)

        If _MouseDown = True Then
            'Define the new X and Y value
            Dim x As Integer = Control.MousePosition.X - _StartXY.X
            ' The deltas are measured from the last move, not from the press, and _StartXY is
            ' reset after each move so that fast moves add up without jumps.
            Dim y As Integer = Control.MousePosition.Y - _StartXY.Y

            'Set the position with the old X and Y values, with new values
            Left += x
            Top += y

            'If you move the mouse too fast the trackbarcontrol disabled moving.
            'So always set the _StartXY to the Controls.Mouseposition
            _StartXY = Control.MousePosition
        End If
    End Sub

    'Defines when the left mouse key is up 

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)

        _MouseDown = False

        ' Saves the position only once loading has finished; mouse-ups before that do not
        ' overwrite the stored position.
        If m_MonitorLocationChanges Then
            My.Settings.MainformPosition = Me.Location
            Me.Manager.SaveNewMainformLocation()
        End If
    End Sub
    ''' <summary>
    ''' Presses on the panel and the handle are passed on so that dragging them moves the form.
    ''' Screen coordinates from Control.MousePosition are used, so the child-relative e values do
    ''' not matter.
    ''' </summary>
    Private Sub Panel1_MouseDown(sender As Object, e As MouseEventArgs) Handles pnlADATbase.MouseDown
        OnMouseDown(e)
    End Sub

    Private Sub Panel1_MouseMove(sender As Object, e As MouseEventArgs) Handles pnlADATbase.MouseMove
        OnMouseMove(e)
    End Sub

    Private Sub Panel1_MouseUp(sender As Object, e As MouseEventArgs) Handles pnlADATbase.MouseUp
        OnMouseUp(e)
    End Sub

    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles pictureBoxHandle.MouseDown
        OnMouseDown(e)
    End Sub

    Private Sub PictureBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles pictureBoxHandle.MouseMove
        OnMouseMove(e)
    End Sub

    Private Sub PictureBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles pictureBoxHandle.MouseUp
        OnMouseUp(e)
    End Sub

    Private Sub frmADAT_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
    End Sub

    ''' <summary>
    ''' Under Mono a hidden form's window leaves the window manager's care. Shown again, it is put
    ''' in a new frame that the window manager makes at the screen's corner and then moves to the
    ''' form's place. Mono reads the form's Location from that frame in the next
    ''' WM_WINDOWPOSCHANGED after the show, may read it before the move, (0,0), and keeps it. So
    ''' the place the form was shown at is set again with that message, unless the form has been
    ''' moved or sized since (without a window manager no such read comes).
    ''' </summary>
    Protected Overrides Sub SetVisibleCore(value As Boolean)
        MyBase.SetVisibleCore(value)
        If GenericFunctions.OnMono AndAlso Me.Visible Then m_PlaceWhenShown = Me.Location
    End Sub

    Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
        m_PlaceWhenShown = Nothing
        MyBase.SetBoundsCore(x, y, width, height, specified)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        If m.Msg = WM_WINDOWPOSCHANGED AndAlso m_PlaceWhenShown.HasValue Then
            Me.Location = m_PlaceWhenShown.Value
            m_PlaceWhenShown = Nothing
        End If
    End Sub

    Private Sub frmADAT_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim msize As Size = Me.Size
        ' Snaps back to MinimumSize if either dimension falls below it.
        If (msize.Width < (Me.MinimumSize.Width)) OrElse
                Me.Height < Me.MinimumSize.Height Then
            Me.Size = Me.MinimumSize
        End If

        ' Any minimize, whether from the taskbar or the system menu, also takes the form out of
        ' the taskbar.
        If Me.WindowState = FormWindowState.Minimized Then
            showThisForm(False)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Windows scales MinimumSize with the form (AutoScaleMode.Font); Mono scales the form and its
    ''' controls but not MinimumSize, so the bar came out wider than getDefaultPosition allowed for.
    ''' </summary>
    Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
        If GenericFunctions.OnMono Then Me.MinimumSize = Size.Round(New SizeF(MinimumSize.Width * factor.Width, MinimumSize.Height * factor.Height))
        MyBase.ScaleControl(factor, specified)
    End Sub

    ''' <summary>
    ''' Puts the minimum-size bar flush with the bottom-right corner of the primary working area.
    ''' For example, a 1920x1040 working area gives (1606, 1004).
    ''' </summary>
    Public Function getDefaultPosition() As Point
        ' `Default` size of this form is estimated at 314;30
        Return New Point With {.X = Screen.PrimaryScreen.WorkingArea.Right - Me.MinimumSize.Width, .Y = Screen.PrimaryScreen.WorkingArea.Bottom - Me.MinimumSize.Height}
    End Function

    ''' <summary>
    ''' Replaces the whole window style rather than adding to it, and only when the window is not
    ''' minimized at the moment the handle is created. WS_VISIBLE is kept, so a handle recreated
    ''' while shown (as when showThisForm changes ShowInTaskbar) comes back shown. WS_MAXIMIZEBOX
    ''' is left out, and CS_DBLCLKS makes the window receive double-click messages.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' Save default window styles      
            Dim cps As CreateParams = MyBase.CreateParams

            If Not Me.WindowState = FormWindowState.Minimized Then
                ' If window is not minimized then set the Window style field   
                cps.Style = WS_CLIPCHILDREN Or WS_MINIMIZEBOX Or WS_SYSMENU Or (cps.Style And WS_VISIBLE)
                ' Add class style CS_DBLCLK to class styles field   
                cps.ClassStyle = CS_DBLCLKS
            End If
            Return cps
        End Get
    End Property

#Region "Suggestbox code"

    ''' <summary>
    ''' (Re)creates the suggestion list in pnlPhoneBook, fed by the manager's contacts.
    ''' </summary>
    Public Sub initializeSuggestBox()
        If m_PhoneBook IsNot Nothing Then
            Me.pnlPhoneBook.Controls.Remove(m_PhoneBook)
            m_PhoneBook.Dispose()
        End If
        m_PhoneBook = New ucPhoneBook
        m_PhoneBook.Dock = DockStyle.Fill
        m_PhoneBook.Visible = False
        m_PhoneBook.SetContactFunction(AddressOf Me.Manager.getContacts)
        AddHandler m_PhoneBook.PhonenumberSet, AddressOf PhoneBook_ClickedItem
        AddHandler m_PhoneBook.PhonenumberSuggestionSizeChanged, AddressOf PhoneBook_Resized
        Me.pnlPhoneBook.Controls.Add(m_PhoneBook)
    End Sub

    Public Sub setPhoneNumber(ByVal NameOrNumber As String)
        Me.tbPhoneNumber.Text = NameOrNumber

        ' Set the caret to the end of the string
        Me.tbPhoneNumber.Select(Me.tbPhoneNumber.Text.Length, Me.tbPhoneNumber.Text.Length)
    End Sub

    ''' <summary>
    ''' The form goes back to the bar alone, with the bar where it was. Left tall (on Windows its
    ''' rest is see-through, under Mono it is drawn), setConfigLocation would put the tall form's
    ''' top-left where the bar belongs.
    ''' </summary>
    Private Sub HidePhoneBookSuggestions()
        m_PhoneBook.Visible = False
        ResizeForm(Me.Left, Me.Top, pnlADATbase.Width, pnlADATbase.Height)
    End Sub

    Private Sub tbPhoneNumber_KeyDown(sender As Object, e As KeyEventArgs) Handles tbPhoneNumber.KeyDown
        Dim EnteredValue As String

        Select Case e.KeyCode
            Case Keys.Enter
                ' While suggestions are shown, Enter only takes over the selected entry, and a
                ' second Enter dials it.
                If Me.m_PhoneBook.Visible Then
                    ' Get the currently selected value
                    EnteredValue = Me.m_PhoneBook.getSelectedValue()
                    If Not String.IsNullOrEmpty(EnteredValue) Then
                        setPhoneNumber(EnteredValue)
                    End If

                    HidePhoneBookSuggestions()
                Else
                    ' Do original dial, if suggestions are invisible
                    Me.Manager.SetupCall(Me.tbPhoneNumber.Text, False)
                End If
                e.Handled = True

            ' Escape first closes the suggestions, then clears the text, and only on an empty box
            ' hides the application.
            Case Keys.Escape
                If Me.m_PhoneBook.Visible Then
                    HidePhoneBookSuggestions()
                Else
                    If String.IsNullOrEmpty(tbPhoneNumber.Text) Then
                        ' Minimize if the textbox is empty when escaping
                        Me.Manager.HideADAT()
                    Else
                        ' Else clear the textbox
                        Me.tbPhoneNumber.Clear()
                    End If
                End If

            Case Keys.Up
                If Me.m_PhoneBook.Visible Then
                    Me.m_PhoneBook.suggest_up()
                    e.Handled = True
                End If

            Case Keys.Down
                If Me.m_PhoneBook.Visible Then
                    Me.m_PhoneBook.suggest_down()
                    e.Handled = True
                End If

            Case Keys.Tab
                If Me.m_PhoneBook.Visible Then
                    Me.m_PhoneBook.suggest_tab(e.Shift)
                    e.Handled = True
                End If
        End Select

    End Sub

    Private Sub tbPhoneNumber_TextChanged(sender As Object, e As EventArgs) Handles tbPhoneNumber.TextChanged
        ' Text made only of whitespace hides the suggestions instead of searching.
        If String.IsNullOrEmpty(tbPhoneNumber.Text.Trim()) Then
            If Me.m_PhoneBook.Visible Then
                HidePhoneBookSuggestions()
            End If
        Else
            If Not Me.m_PhoneBook.Visible Then
                Me.m_PhoneBook.Visible = True
            End If

            Me.m_PhoneBook.doSuggest(tbPhoneNumber.Text)
        End If

        ' Keeps the focus in the text box while the suggestion list is shown and refilled.
        Me.tbPhoneNumber.Select()
    End Sub

    Private Sub btnOriginate_Click(sender As Object, e As EventArgs) Handles btnOriginate.Click
        Me.Manager.SetupCall(Me.tbPhoneNumber.Text, False)
    End Sub

    ''' <summary>
    ''' Shared, so it acts on the default instance from My.Forms, not on a particular instance.
    ''' </summary>
    Public Shared Sub UpdateContextMenu()
        My.Forms.frmADAT.HistoryToolStripMenuItem.Visible = My.Settings.ShowHistoryWindow
    End Sub
#End Region
End Class

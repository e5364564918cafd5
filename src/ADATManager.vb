' Coordinates a desktop telephony client for an Asterisk server: it owns the Manager API
' connection, the state manager that turns Asterisk events into status events, the call logger and
' its SQLite database, the global hotkey, the tray icon and the helper forms. Startup runs in two
' steps: the constructor builds the database, logger and forms, and setMainformLoaded then applies
' settings, registers the hotkey and may auto-connect. Events from the state manager flow back
' into the flash panel, tray icon, balloons and user-attached event rules. Saving settings can
' re-run the second step, and Dispose reverses the setup in a fixed order.
Imports TTT.database
Imports TTT.Generic
Imports TTT.WindowsControls
Imports Asterisk.NET.Manager
Imports ADAT.genericDatatypes
Imports System.Text.RegularExpressions
Imports ADAT.Enums
Imports ADAT.Events

''' <summary>
''' Owns the connection and every helper form, and needs one Dispose call to release them along with
''' the global system event subscriptions.
''' </summary>
Public Class ADATManager
    Implements IDisposable

    'General - Application state information
    Private m_applicationstate As Enums.ApplicationState = Enums.ApplicationState.Initializing

    ''' <summary>
    ''' Wraps the debug console form as a log sink. It is created once in InitializeComponents and
    ''' is not replaced after that.
    ''' </summary>
    Private m_OnScreenDebugger As ADATLogManager = Nothing
    ''' <summary>
    ''' Set by SaveNewMainformLocation just before a save, so that NotifySaveConfig can tell a
    ''' window-position save apart from a configuration change.
    ''' </summary>
    Private m_saveMove As Boolean = False

    'Constants
    Private Const Seconds As Integer = 1000

    'AsteriskNet connection
    Private adatAsteriskConnection As Asterisk.NET.Manager.ManagerConnection = Nothing
    ''' <summary>
    ''' Rebuilt on every connect for the new connection. Its events drive the flash panel, the tray
    ''' status and the user-attached events.
    ''' </summary>
    Private WithEvents adatCurrentStateManager As ADATStateManager = Nothing
    ''' <summary>
    ''' Number waiting to be dialled once the connection reports it is up. Only SetupCall fills it,
    ''' and the ConnectionStatusChanged handler empties it.
    ''' </summary>
    Private dialAfterConnect As String = ""

    'Traymanager
    Private WithEvents adatTrayIcon As TrayManager = Nothing
    'Calllogger
    Private WithEvents adatCallLogger As CallLogger = Nothing

    'HotKey
    Private WithEvents TTTHotKey As TTT.WindowsControls.Hotkey

    'Contacts
    Private WithEvents ManagerContacts As New Contacts

    'Forms
    Private WithEvents mFormConfiguration As frmConfiguration = Nothing
    ''' <summary>
    ''' The debug console serves both the history tab and the debug tab, and it also backs
    ''' m_OnScreenDebugger.
    ''' </summary>
    Private mFormHistoryDebug As frmDebugConsole = Nothing
    ''' <summary>
    ''' Stays without a DataLayer when the SQLite database could not be prepared. showCallLog then
    ''' tries again.
    ''' </summary>
    Private mFormCallLog As frmCallLog = Nothing
    Private mFormAbout As frmAbout = Nothing

    ''' <summary>
    ''' Shows the state of the monitored extensions. Clicking a contact in it places a call through
    ''' SetupCall.
    ''' </summary>
    Private WithEvents mPanelFlash As frmFlashPanel = Nothing
    ''' <summary>
    ''' Displays every balloon this class shows. A postponed event handler can be attached to a
    ''' balloon as its data, and it comes back through ClickedBalloon.
    ''' </summary>
    Private WithEvents mFormMessaging As frmMessaging = Nothing

    'Events
    Public Event ConnectionStatusChanged(ByVal sender As Object, ByVal e As ADATStatusEventArgs)

#Region " Constructor/Destructor/Initialiser "

    '''<summary>Creates the manager and initializes its components.</summary>
    Public Sub New()
        ' Only the first initialisation step runs here. setMainformLoaded must follow once the
        ' main form exists, because that second step touches frmADAT.
        Me.InitializeComponents()
    End Sub

    '''<summary>Destructor. Disconnects from the asterisk server and does some other necessary disposing stuff.</summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' Set before saving so that NotifySaveConfig skips reinitialisation during the save below,
        ' and so that UpdateTrayConnectionStatus does not log the missing tray icon while closing.
        m_applicationstate = Enums.ApplicationState.Closing

        'Save settings on closing
        My.Settings.Save()

        'Disconnect from the server
        Me.disconnect()

        'Disconnect all event handlers
        Try
            ' SystemEvents raises static events that keep a reference to this instance, so the
            ' handlers must be removed or they keep firing after disposal.
            RemoveHandler Microsoft.Win32.SystemEvents.SessionSwitch, AddressOf SystemEvents_SessionSwitch
            RemoveHandler Microsoft.Win32.SystemEvents.PowerModeChanged, AddressOf SystemEvents_PowerModeChanged
        Catch ex As Exception
            ' Failing to unsubscribe is only logged, so disposal still releases the forms and
            ' other resources below.
            My.LogManager.WriteEntry("Unable to disconnect eventhandlers to SessionSwitch and/or PowerModeChanged, a restart is advised.")
        End Try

        'Dispose everything 
        If (mFormConfiguration IsNot Nothing) Then
            ' The field is cleared after each dispose so that checkFormAvailibility reports the
            ' form as gone if the manager is used again.
            mFormConfiguration.Dispose()
            mFormConfiguration = Nothing
        End If

        ' The debug console is disposed while m_OnScreenDebugger still refers to it.
        If (mFormHistoryDebug IsNot Nothing) Then
            mFormHistoryDebug.Dispose()
            mFormHistoryDebug = Nothing
        End If
        If (mFormCallLog IsNot Nothing) Then
            mFormCallLog.Dispose()
            mFormCallLog = Nothing
        End If

        If (mFormAbout IsNot Nothing) Then
            mFormAbout.Dispose()
            mFormAbout = Nothing
        End If

        ' The flash panel may already be disposed, for example if it was closed, so it is only
        ' disposed when it is still alive.
        If (mPanelFlash IsNot Nothing) Then
            If (Not mPanelFlash.IsDisposed) Then
                mPanelFlash.Dispose()
            End If
            mPanelFlash = Nothing
        End If

        If (mFormMessaging IsNot Nothing) Then
            mFormMessaging.Dispose()
            mFormMessaging = Nothing
        End If

        ' The global hotkey is released explicitly, so the key combination is freed for other
        ' applications as soon as the manager closes.
        If (Me.TTTHotKey IsNot Nothing) Then
            Me.TTTHotKey.Unregister()
            Me.TTTHotKey = Nothing
        End If

        ' The tray icon goes last because disconnect above still calls UpdateTrayConnectionStatus,
        ' which sets the icon through it.
        If (adatTrayIcon IsNot Nothing) Then
            adatTrayIcon.unload()
            adatTrayIcon = Nothing
        End If
    End Sub

    '''<summary>Initializes the components of the manager.</summary>
    Private Sub InitializeComponents()
        'Set-up event handlers
        AddHandler My.Settings.SettingsSaving, AddressOf Me.NotifySaveConfig
        AddHandler Microsoft.Win32.SystemEvents.SessionSwitch, AddressOf Me.SystemEvents_SessionSwitch
        AddHandler Microsoft.Win32.SystemEvents.PowerModeChanged, AddressOf Me.SystemEvents_PowerModeChanged

        Dim sqlite As cDatabase = Nothing
        Try
            sqlite = getCallLogDatabase()
        Catch ex As Exception
            My.LogManager.WriteEntry("Error while retrieving call log database", "Exception: " + ex.ToString, EventLogEntryType.Warning, -1)
            sqlite = Nothing
        End Try

        ' Create a new calllogger if it doesn't exist yet
        If adatCallLogger Is Nothing AndAlso sqlite IsNot Nothing Then
            adatCallLogger = New CallLogger(sqlite)
        End If
        If Not checkFormAvailibility(mFormCallLog) Then
            mFormCallLog = New frmCallLog
        End If
        If Not mFormCallLog Is Nothing AndAlso Not sqlite Is Nothing Then
            mFormCallLog.DataLayer = sqlite
        End If


        If Not checkFormAvailibility(mFormMessaging) Then
            mFormMessaging = New frmMessaging
        End If

        If Me.m_OnScreenDebugger Is Nothing Then
            If Not checkFormAvailibility(Me.mFormHistoryDebug) Then
                Me.mFormHistoryDebug = New frmDebugConsole
            End If
            Me.m_OnScreenDebugger = New ADATLogManager(New ADATDebugLogger(Me.mFormHistoryDebug), False, True, True)
        End If
    End Sub

    '''<summary>Performs second step initialisation.</summary>
    Public Sub setMainformLoaded()
        ' ApplicationState becomes Running only after full initialisation. Tray hover handling
        ' checks for Running, so it stays inert until this point.
        Me.InitializeAfterConfig(False)
        m_applicationstate = Enums.ApplicationState.Running
    End Sub

    ''' <summary>Second part of the initialisation procedure, when the main form is loaded. First time entire application is initialised. Not the first time only a reinitialisation should be performed.</summary>
    ''' <param name="Reinitialize">Reinitialization of everything has to be performed (eg. settings are changed).</param>
    Public Sub InitializeAfterConfig(ByVal Reinitialize As Boolean)
        ' The product name is used to label the hotkey and the reinitialise balloon.
        Dim strProductName As String = My.Application.Info.ProductName

        ' The balloon tells the user about a reinitialisation and is shown for 3000 ms.
        If Reinitialize Then
            mFormMessaging.ShowBalloon(BalloonType.InfoBalloon, strProductName + " is reinitializing because of a configuration change. ", strProductName + " Reinitialize...", Nothing, 3000)
        End If

        ' An existing hotkey is unregistered before its definition is replaced, so the old
        ' combination does not stay registered with the system.
        If (Me.TTTHotKey IsNot Nothing) Then
            Me.TTTHotKey.Unregister()
            Me.TTTHotKey.Hotkey = New TTT.WindowsControls.HotkeyDefinition(My.Settings.HotkeyKey, My.Settings.HotkeyCtrl, My.Settings.HotkeyAlt, My.Settings.HotkeyShift)
        Else
            Me.TTTHotKey = New Hotkey(strProductName + " Call Hotkey", New TTT.WindowsControls.HotkeyDefinition(My.Settings.HotkeyKey, My.Settings.HotkeyCtrl, My.Settings.HotkeyAlt, My.Settings.HotkeyShift))
        End If
        ' An invalid definition is only logged and leaves the hotkey unregistered, so the
        ' application keeps working without it.
        If (Me.TTTHotKey.Hotkey.isValid) Then
            Me.TTTHotKey.Register()
        Else
            My.LogManager.WriteEntry("Unable to register hotkey, because the hotkey is invalid.")
        End If

        ' Location and suggest box are refreshed only on reinitialisation, since at first load the
        ' main form sets these up itself.
        If Reinitialize Then
            frmADAT.setConfigLocation()
            frmADAT.initializeSuggestBox()
        End If

        'Set properties on startup
        frmADAT.OpacityOnFocus = My.Settings.OpacityFocus
        frmADAT.OpacityOnNonFocus = My.Settings.OpacityNonFocus
        frmADAT.setTopmost(My.Settings.AlwaysOnTopIfOpened)

        ' The context menu is rebuilt every time, so menu entries follow the current settings.
        frmADAT.UpdateContextMenu()

        ' The flash panel is created if needed and always reloads its data, so monitored
        ' extensions follow the configuration.
        If Not checkFormAvailibility(mPanelFlash) Then
            mPanelFlash = New frmFlashPanel
        End If
        mPanelFlash.LoadData()

        ' On first initialisation, Show followed by Hide forces both forms to be created and
        ' loaded once while they stay invisible, so later balloon and panel calls find them ready.
        If Not Reinitialize Then
            mPanelFlash.Show()
            mPanelFlash.Hide()

            mFormMessaging.Show()
            mFormMessaging.Hide()
        End If

        ' On reinitialisation the connection is rebuilt only if it was connected. DoEvents
        ' processes pending messages from the logoff before connect makes a new ManagerConnection
        ' with the new account settings.
        If Reinitialize Then
            'If we were connected, reconnect.
            If Not adatAsteriskConnection Is Nothing AndAlso adatAsteriskConnection.IsConnected Then
                'Connected
                disconnect()
                Application.DoEvents()
                connect()
            End If
            'Else, it is okay not to connect.
        ElseIf My.Settings.AutoConnectOnStartup AndAlso SettingsAccountWrapper.getAccountsCount > 0 Then
            ' At first start, auto-connect requires the setting and at least one configured
            ' account. It is skipped if a live connection already exists.
            If adatAsteriskConnection Is Nothing OrElse Not adatAsteriskConnection.IsConnected Then
                connect()
            End If
        End If

        ' Contacts load last, on both the first and the repeated initialisation. Load failures
        ' arrive through ManagerContacts_LoadError as a balloon.
        ManagerContacts.LoadContactsData()
    End Sub


#End Region


#Region " Config/System functions "

    ''' <summary>Notifies the configuration is saved and changes should be activated.</summary>
    Public Sub NotifySaveConfig(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Reinitialises only when not closing, when the save was not a window move, and when the
        ' settings flag says a change needs it. For example, SaveNewMainformLocation sets
        ' m_saveMove, so the SettingsSaving event raised by that Save skips reinitialisation.
        If ApplicationState <> Enums.ApplicationState.Closing AndAlso Not m_saveMove AndAlso My.Settings.SettingsChangeRequiresReinit Then
            'Reapply settings
            InitializeAfterConfig(True)
        End If
        ' The move flag covers a single save and is cleared here, so the next real configuration
        ' save reinitialises as usual.
        If m_saveMove Then
            m_saveMove = False
        End If
    End Sub

    ''' <summary>Updates the status of the tray icon, according to the current status in the ADAT Manager</summary>
    Public Sub UpdateTrayConnectionStatus()
        ' getStatus decides the icon and the reported status together. Any value other than the
        ' four known ones gets the Problem icon while NotLoggedIn is reported.
        Dim NewTrayIcon As Enums.TrayIcon = TrayIcon.Disconnected
        Dim NewStatus As Enums.ApplicationStatus = ApplicationStatus.NotLoggedIn

        Select Case getStatus()
            Case ApplicationStatus.LoggedIn
                NewTrayIcon = TrayIcon.Connected
                NewStatus = ApplicationStatus.LoggedIn
            Case ApplicationStatus.NotLoggedIn
                NewTrayIcon = TrayIcon.Disconnected
                NewStatus = ApplicationStatus.NotLoggedIn
            Case ApplicationStatus.InCall
                NewTrayIcon = TrayIcon.InCall
                NewStatus = ApplicationStatus.InCall
            Case ApplicationStatus.Ringing
                NewTrayIcon = TrayIcon.Ringing
                NewStatus = ApplicationStatus.Ringing
            Case Else
                NewTrayIcon = TrayIcon.Problem
                NewStatus = ApplicationStatus.NotLoggedIn
        End Select

        ' ConnectionStatusChanged is raised only when a tray icon exists, so listeners get nothing
        ' before loadTrayManager or after Dispose.
        If adatTrayIcon Is Nothing Then
            If m_applicationstate <> Enums.ApplicationState.Closing Then
                My.LogManager.WriteEntry("Tray icon is gone, probably not good. Maybe attempt to reinitialize if this actually happens")
            End If
        Else
            adatTrayIcon.setTrayIcon(NewTrayIcon)

            'Fire ConnectionStatusChanged event
            RaiseEvent ConnectionStatusChanged(Me, New ADATStatusEventArgs(NewStatus))
        End If
    End Sub

#End Region


#Region " Application functions "

    ''' <summary>Gets a static icon of ADAT.</summary>
    ''' <returns>A static icon of ADAT.</returns>
    Public Function getStaticIcon() As Icon
        ' The default icon comes from the resources and does not depend on the connection state.
        Return My.Resources.icoDefault
    End Function

    ''' <summary>
    ''' Asks Asterisk for the current state of the extension and shows it. Use the second overload
    ''' when the state is already known from an event.
    ''' </summary>
    Private Sub UpdateFlashPanel(ByVal extension As String)
        UpdateFlashPanel(extension, getExtensionState(extension))
    End Sub

    ''' <summary>
    ''' The panel is recreated if it was closed or disposed, so state updates never go to a disposed
    ''' form.
    ''' </summary>
    Private Sub UpdateFlashPanel(ByVal extension As String, ByVal ClientStatus As ApplicationStatus)
        If Not checkFormAvailibility(mPanelFlash) Then
            mPanelFlash = New frmFlashPanel()
        End If
        mPanelFlash.setExtensionState(extension, ClientStatus, True)
    End Sub

    ''' <summary>Connects to the asterisk server.</summary>
    Public Sub connect(Optional ByVal ViaAutomatic As Boolean = False)
        ' Any exception in the setup leaves adatAsteriskConnection as Nothing, which the rest of
        ' the class reads as not connected.
        Try
            'New code for new SettingsAccount class
            Dim acc As SettingsAccount = SettingsAccountWrapper.getDefaultCalloutAccount

            ' Without a default callout account there are two cases. If accounts exist but none is
            ' the default, it returns silently. If there are no accounts, the user is told, unless
            ' the call came from an automatic reconnect such as resume.
            If acc Is Nothing Then
                Dim nrOfAccounts As Integer = SettingsAccountWrapper.getAccountsCount
                If nrOfAccounts > 0 Then
                    ' If there is any account defined, but the default isn't set do nothing.
                    ' If somehow there is an empty string no error should be given either
                    Exit Sub
                End If
                If Not ViaAutomatic Then
                    MsgBox("No account has been found in the settings." + vbCrLf + "Please specify a new account in the configuration screen.", MsgBoxStyle.Information, "No account specified")
                End If
                Exit Sub
            End If

            ' A new ManagerConnection is made on every call, so changed account settings apply on
            ' reconnect.
            Me.adatAsteriskConnection = New Asterisk.NET.Manager.ManagerConnection(acc.Server, acc.Port, acc.Username, acc.Password)
            With Me.adatAsteriskConnection
                ' Seconds is 1000 ms, so the connection pings every 1000 ms, first retries after
                ' 1000 ms, and later waits up to 5000 ms between reconnect attempts.
                .DefaultEventTimeout = 5000    'Wait 5 seconds for the event to return when calling SendEventGeneratingAction
                .DefaultResponseTimeout = 2000  'Wait 2 seconds for a response on every action
                .FireAllEvents = True   'Fire all events that occur
                .KeepAlive = True   'Monitor the connection
                .KeepAliveAfterAuthenticationFailure = False    'Don't try to reconnect after failure
                .PingInterval = Seconds  'Ping the server every second
                .ReconnectIntervalFast = Seconds  'Reconnect after 1 second
                .ReconnectIntervalMax = 5 * Seconds  'Reconnect after 5 seconds
                .ReconnectRetryFast = 5 'Try reconnecting 5 times
                .ReconnectRetryMax = 10 'Try reconnecting at most 10 times
                .SleepTime = 50 'Set up automated processing to 50 ms interval
            End With

            ' The state manager starts listening before Login, so the events raised during login
            ' already reach the ConnectionStatusChanged handler.
            Me.adatCurrentStateManager = New ADATStateManager(Me.adatCallLogger, Me.adatAsteriskConnection)
            Me.adatCurrentStateManager.ListenAsterisk()

            'Login
            If Not Me.adatAsteriskConnection Is Nothing Then
                ' A failed login is logged, the session is logged off and the connection field is
                ' cleared. connect then ends without raising anything itself.
                Try
                    Me.adatAsteriskConnection.Login()
                Catch ex As Exception
                    My.LogManager.WriteEntry(ex.Message, ex.ToString, EventLogEntryType.Error, -1)
                    Me.adatAsteriskConnection.Logoff()
                    Me.adatAsteriskConnection = Nothing
                End Try
            End If
        Catch ex As Exception
            ' If there was any error do not set the asterisk connection
            Me.adatAsteriskConnection = Nothing
        End Try
    End Sub

    ''' <summary>Disconnects from the asterisk server.</summary>
    Public Sub disconnect()
        'Disconnect from asterisk
        If Not Me.adatAsteriskConnection Is Nothing Then
            ' Logoff is sent only on a live connection. The field keeps its object, so isConnected
            ' and getStatus then read its IsConnected state.
            If (Me.adatAsteriskConnection.IsConnected) Then
                Me.adatAsteriskConnection.Logoff()
            End If

            ' The tray icon is updated first. SetApplicationStateConnected then runs the logoff
            ' user events and marks the flash panel disconnected. Nothing is passed as the
            ' connection, leaving the account choice to getAccountByConnection.
            Me.UpdateTrayConnectionStatus()
            SetApplicationStateConnected(False, Nothing)
        End If
    End Sub

    ''' <summary>Confirms connection to the server.</summary>
    ''' <returns >Value indicating if the connection to the asterisk server is valid.</returns>
    Public Function isConnected() As Boolean
        ' A missing connection counts as not connected, so callers need no null check of their
        ' own.
        If adatAsteriskConnection Is Nothing Then
            Return False
        End If
        Return adatAsteriskConnection.IsConnected()
    End Function

    '''<summary>Sets-up a dial outgoing call, to the phone number/extension specified.</summary>
    Public Function SetupCall(ByVal PhoneNumber As String, Optional ByVal Delayed As Boolean = False) As Boolean
        'Check if we're automatically connecting instead
        If My.Settings.AutoConnectOnCalling AndAlso (adatAsteriskConnection Is Nothing OrElse
                                                     Not adatAsteriskConnection.IsConnected) Then

            ' When auto-connect on calling is on and there is no live connection, a normal call
            ' starts connect and stores the number. The ConnectionStatusChanged handler dials it
            ' later with Delayed True, and that repeat returns False here instead of connecting
            ' again, so the two cannot loop.
            If Not Delayed Then
                Me.connect()
                'Set the number to be dialled
                Me.dialAfterConnect = PhoneNumber
                Return True
            End If
            Return False
        End If

        'Checks
        If (String.IsNullOrEmpty(PhoneNumber)) Then
            Return False
        End If

        'Clean out phone number characters
        PhoneNumber = CleanPhoneNumber(PhoneNumber)
        If String.IsNullOrEmpty(PhoneNumber) Then
            Return False
        End If

        If (adatAsteriskConnection IsNot Nothing AndAlso adatAsteriskConnection.IsConnected) Then
            'Is connected road
            Dim acc As SettingsAccount = SettingsAccountWrapper.getDefaultCalloutAccount
            Dim callLeg1 As String = acc.Extension
            ' A bare extension gets the SIP technology prefix. For example, 201 becomes SIP/201,
            ' while IAX2/201 already has a slash and is kept as it is.
            If Not callLeg1.Contains("/") Then
                callLeg1 = "SIP/" + callLeg1
            End If

            'Setup the originating call
            Dim originateAction As New Action.OriginateAction
            originateAction.Channel = callLeg1
            originateAction.Context = acc.Context
            originateAction.Exten = PhoneNumber
            ' Priority 1 starts the dial plan at the first step of the target extension.
            originateAction.Priority = 1
            Dim slcidvalue As String = My.Resources.AsteriskOriginatePrefix
            ' Both caller ID forms quote the resource prefix joined with the number. The older
            ' form puts the own extension in angle brackets, the newer one puts the dialled number
            ' there.
            If My.Settings.OldVersionOriginate Then
                originateAction.CallerId = """" + slcidvalue + PhoneNumber + """ <" + acc.Extension + ">"
            Else
                originateAction.CallerId = """" + slcidvalue + PhoneNumber + """ <" + PhoneNumber + ">"
            End If
            ' 30000 ms bounds the originate and is also the wait in SendAction below. Async lets
            ' Asterisk answer before the call completes.
            originateAction.Timeout = 30000
            originateAction.Async = True
            If My.Settings.AutoPickupOnDial Then
                ' Sets a channel variable that adds a SIP Call-Info header asking the phone to
                ' answer at once, so the user does not have to pick up to start the call.
                originateAction.Variable = "SIPADDHEADER=Call-Info: answer-after=0"
            End If
            ' The action ID is the UTC time as HHmmss, a dot and the object's hash code. For
            ' example, at 14:05:09 UTC it begins with 140509.
            originateAction.ActionId = System.DateTime.UtcNow.ToString("HHmmss") & "." & originateAction.GetHashCode
            'do logging here
            If Not adatCallLogger Is Nothing Then
                ' The originate is logged before sending, so the log entry exists even when
                ' sending fails.
                adatCallLogger.LogOriginate(originateAction)
            End If

            'Send originate action to asterisk
            Dim retval As Response.ManagerResponse
            Dim retval_text As String

            Try
                ' Any response counts as success and returns True. Only an exception, such as a
                ' timeout, returns False.
                retval = Me.adatAsteriskConnection.SendAction(originateAction, originateAction.Timeout) 'Wait 30 seconds
                retval_text = retval.ToString
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
        Return False
    End Function

    ''' <summary>Cleans characters from the phone number</summary>
    ''' <param name="DirtyPhoneNumber">The number to be cleaned</param>
    '''<retruns>A cleaned number</retruns>
    Private Function CleanPhoneNumber(ByVal DirtyPhoneNumber As String) As String
        ' Rules from the default callout account run in order, each on the result of the previous
        ' one. Rows with an empty pattern are skipped.
        CleanPhoneNumber = ""

        Dim Rules As ArrayList = SettingsAccountWrapper.getCleaningRows(SettingsAccountWrapper.getDefaultCalloutAccount)

        ' The counter is 1-based and counts every row, including skipped rows, so the number in a
        ' warning matches the row's position in the configuration.
        Dim CurrentRule As Integer = 1

        For Each rule As TripleValue(Of Boolean, String, String) In Rules
            If Not String.IsNullOrEmpty(rule.Y) Then
                ' X chooses the mode: True treats Y as a regular expression, False treats Y as
                ' literal text. Z is the replacement in both modes, and a null Z means the match
                ' is removed.
                If rule.X Then
                    Try
                        ' An invalid pattern shows a warning balloon tagged RXNC_ plus the row
                        ' number and leaves the number unchanged for this row. The remaining rules
                        ' still run.
                        Dim Cleaner As New Regex(rule.Y)
                        DirtyPhoneNumber = Cleaner.Replace(DirtyPhoneNumber, If(rule.Z, ""))
                    Catch ex As Exception
                        mFormMessaging.ShowBalloon(BalloonType.WarningBalloon, "Problem when processing row [" + CStr(CurrentRule) + "]", "Problem cleaning phonenumber", "RXNC_" + CStr(CurrentRule), 15000)
                    End Try
                Else
                    ' A literal rule replaces every occurrence. For example, Y "-" with an empty Z
                    ' turns 020-123 into 020123.
                    Dim replaceText As String = rule.Z
                    If String.IsNullOrEmpty(replaceText) Then
                        DirtyPhoneNumber = DirtyPhoneNumber.Replace(rule.Y, "")
                    Else
                        DirtyPhoneNumber = DirtyPhoneNumber.Replace(rule.Y, rule.Z)
                    End If

                End If
            End If
            CurrentRule += 1
        Next
        ' The result can be empty if the rules strip everything. SetupCall rejects an empty
        ' result.
        CleanPhoneNumber = DirtyPhoneNumber
    End Function

    ''' <summary>Gets the application state.</summary>
    ''' <returns>The application state.</returns>
    Public ReadOnly Property ApplicationState() As Enums.ApplicationState
        Get
            ' Initializing at construction, Running after setMainformLoaded, Closing from Dispose
            ' on.
            Return m_applicationstate
        End Get
    End Property

    ''' <summary>Gets the state of the extension connected to.</summary>
    ''' <returns>The state of the extension connected to.</returns>
    Private Function getExtensionState() As String
        ' Returns text for the own default extension. The codes 1, 2, 4 and 16 all become "In
        ' Use", 8 becomes "Ringing", 0 becomes "Idle" and -1 becomes "Extension not found". Any
        ' other code, or a response of another type, gives an empty string. Without a connection
        ' it returns "NotConnected".
        getExtensionState = ""

        If Not adatAsteriskConnection Is Nothing AndAlso Me.adatAsteriskConnection.IsConnected() Then
            Dim acc As SettingsAccount = SettingsAccountWrapper.getDefaultCalloutAccount
            Dim eAction As New Action.ExtensionStateAction
            eAction.Exten = acc.Extension
            eAction.Context = acc.Context

            Dim eResponse As Response.ManagerResponse
            Try
                ' Waits at most one second (Seconds, 1000 ms). A failure or timeout returns an
                ' empty string, which getStatus treats as LoggedIn.
                eResponse = Me.adatAsteriskConnection.SendAction(eAction, Seconds)
            Catch ex As Exception
                Return ""
            End Try
            If TypeOf (eResponse) Is Response.ExtensionStateResponse Then
                Dim eState As Response.ExtensionStateResponse = eResponse

                Select Case eState.Status
                    Case -1 'Not Found
                        getExtensionState = "Extension not found"
                    Case 0  'Idle
                        getExtensionState = "Idle"
                    Case 1  'In Use
                        getExtensionState = "In Use"
                    Case 2  'Busy
                        getExtensionState = "In Use"
                    Case 4  'Unavailable
                        getExtensionState = "In Use"
                    Case 8  'Ringing
                        getExtensionState = "Ringing"
                    Case 16 'OnHold
                        getExtensionState = "In Use"
                End Select
            End If
        Else
            getExtensionState = "NotConnected"
        End If
    End Function

    ''' <summary>Gets the state of the given extension</summary>
    ''' <param name="Extension">The extension to get the state of.</param>
    ''' <returns>A status directly taken from asterisk. Not simplified.</returns>
    Private Function getExtensionState(ByVal Extension As String) As ApplicationStatus
        ' Queries any extension in the fixed from-internal context and maps the result straight to
        ' a status. A failed request, a reply of another type or an unlisted code all give
        ' LoggedIn.
        Dim eAction As New Action.ExtensionStateAction
        eAction.Exten = Extension
        eAction.Context = "from-internal"
        Dim eResponse As Response.ManagerResponse
        Try
            eResponse = adatAsteriskConnection.SendAction(eAction, Seconds)
        Catch ex As Exception
            Return Enums.ApplicationStatus.LoggedIn
        End Try

        If TypeOf eResponse Is Response.ExtensionStateResponse Then
            Dim eState As Response.ExtensionStateResponse = eResponse
            Select Case eState.Status
                ' -1 and 4 give NotLoggedIn, 1, 2 and 16 give InCall, and 8 gives Ringing. For
                ' example, a busy extension (2) shows as InCall on the flash panel.
                Case -1 'Not Found
                    Return Enums.ApplicationStatus.NotLoggedIn
                Case 0  'Idle
                    Return Enums.ApplicationStatus.LoggedIn
                Case 1  'In use
                    Return Enums.ApplicationStatus.InCall
                Case 2  'Busy
                    Return Enums.ApplicationStatus.InCall
                Case 4  'Unavailable
                    Return Enums.ApplicationStatus.NotLoggedIn
                Case 8  'Ringing
                    Return Enums.ApplicationStatus.Ringing
                Case 16 'OnHold
                    Return Enums.ApplicationStatus.InCall
            End Select
        End If
        Return Enums.ApplicationStatus.LoggedIn
    End Function

    ''' <summary>Gets the simplified state of the extension connected to.</summary>
    ''' <returns>The simplified state of the extension connected to.</returns>
    Public Function getStatus() As Enums.ApplicationStatus
        'Disconnected
        If adatAsteriskConnection Is Nothing Then
            ' Reduces the text state to four values. "In Use" gives InCall and "Ringing" gives
            ' Ringing. Everything else, including "Idle", "Extension not found" and the empty
            ' string, gives LoggedIn while connected.
            Return ApplicationStatus.NotLoggedIn
        End If

        If (Me.adatAsteriskConnection.IsConnected()) Then
            'Connected
            Dim status As String = getExtensionState()
            If status = "In Use" Then
                Return ApplicationStatus.InCall
            ElseIf status = "Ringing" Then
                Return ApplicationStatus.Ringing
            Else
                Return ApplicationStatus.LoggedIn
            End If
        Else
            'Not connected
            Return ApplicationStatus.NotLoggedIn
        End If
    End Function

    ''' <summary>Sets the application to connected or disconnected.</summary>
    ''' <param name="Connected">The status of the application.</param>
    Private Sub SetApplicationStateConnected(ByVal Connected As Boolean, ByRef Connection As ADATConnection)
        ' The account is found from the host and port of the connection, so with several accounts
        ' the matching one gets the monitoring and user events.
        Dim acc As SettingsAccount = SettingsAccountWrapper.getAccountByConnection(Connection)
        If (Connected = True) Then
            ' On connect, every monitored extension of the account is queried once. Each is set on
            ' the flash panel with False as the third argument, unlike the live updates in
            ' UpdateFlashPanel.
            If Not checkFormAvailibility(mPanelFlash) Then
                mPanelFlash = New frmFlashPanel
            End If

            If acc.MonitoringExtensions IsNot Nothing Then
                Dim me_settings As SettingsMonitoringExtension
                For Each me_settings In acc.MonitoringExtensions
                    mPanelFlash.setExtensionState(me_settings.Extension, Me.getExtensionState(me_settings.Extension), False)
                Next
            End If

            ' User-attached events run before ConnectionStatusChanged is raised, for both connect
            ' and logoff.
            HandleUserAttachedEvents(SettingsADATEventType.OnAccountConnected, acc, New UserAttachedEventParameters(Nothing, Nothing, -1, "", Nothing))
            RaiseEvent ConnectionStatusChanged(Me, New ADATStatusEventArgs(ApplicationStatus.LoggedIn))
        Else
            HandleUserAttachedEvents(SettingsADATEventType.OnAccountLogoff, acc, New UserAttachedEventParameters(Nothing, Nothing, -1, "", Nothing))
            ' On logoff the panel is told only if it still exists, and only about this account's
            ' extensions.
            If checkFormAvailibility(mPanelFlash) Then
                mPanelFlash.setDisconnected(acc)
            End If

            RaiseEvent ConnectionStatusChanged(Me, New ADATStatusEventArgs(ApplicationStatus.NotLoggedIn))
        End If
    End Sub

    ''' <summary>
    ''' Pauses or unpauses the default extension in queues. A bare extension becomes Local. For
    ''' example, 201 turns into local/201@from-internal/n, and SIP/201 turns into
    ''' SIP/201@from-internal/n.
    ''' </summary>
    Private Function setPauseStatus(ByVal SetPauze As Boolean) As Boolean
        If Not adatAsteriskConnection Is Nothing AndAlso adatAsteriskConnection.IsConnected Then
            Dim acc As SettingsAccount = SettingsAccountWrapper.getDefaultCalloutAccount

            Dim tempExten = acc.Extension
            If Not tempExten.Contains("/") Then
                tempExten = "local/" & tempExten
            End If
            Dim qpa As New Asterisk.NET.Manager.Action.QueuePauseAction
            qpa.Interface = tempExten & "@from-internal/n"
            qpa.Paused = SetPauze
            ' Returns True once the action is sent, whatever the reply says. False means there was
            ' no live connection.
            Dim genericReply = Me.adatAsteriskConnection.SendAction(qpa)
            Return True
        Else
            Return False
        End If
    End Function

#End Region

    ''' <summary>
    ''' Entry point for the command line. The arguments are handled both on first start and on later
    ''' starts.
    ''' </summary>
    Public Sub StartupADAT(ByVal CommandlineArguments As System.Collections.ObjectModel.ReadOnlyCollection(Of String), ByVal isFirstInstance As Boolean)
        If isFirstInstance Then
        End If

        'Safely handle the commandline arguments
        handleCommandline(CommandlineArguments)
    End Sub

    ''' <summary>
    ''' Handles click-to-call: only the first argument is used, and it is dialled with SetupCall.
    ''' </summary>
    Private Sub handleCommandline(ByVal CommandlineArguments As System.Collections.ObjectModel.ReadOnlyCollection(Of String))
        If CommandlineArguments IsNot Nothing AndAlso CommandlineArguments.Count > 0 Then
            ' Continues when connected, or when auto-connect on startup is on even though not yet
            ' connected. In that case SetupCall may connect first and keep the number for later.
            If adatAsteriskConnection IsNot Nothing AndAlso adatAsteriskConnection.IsConnected Then
            ElseIf Not My.Settings.AutoConnectOnStartup Then
                'Don't do CTC if we're not connected
                Exit Sub
            End If

            Dim tempPhoneNumber As String = CommandlineArguments.Item(0)
            Dim incommingProtocol As String = "callto://"
            If tempPhoneNumber.ToLower.StartsWith(incommingProtocol) Then
                tempPhoneNumber = tempPhoneNumber.Substring(incommingProtocol.Length, (tempPhoneNumber.Length - incommingProtocol.Length - CInt(IIf(tempPhoneNumber.EndsWith("/"), 1, 0))))
            End If

            SetupCall(tempPhoneNumber, False)
        End If
    End Sub

    ''' <summary>
    ''' Exiting means disposing this manager, which saves settings and disconnects.
    ''' </summary>
    Public Sub ExitADAT()
        Me.Dispose()
    End Sub

    Public Sub HideADAT()
        frmADAT.Hide()
    End Sub

    ''' <summary>
    ''' Shows the main form, fills the dial box with the given text (empty by default), then brings
    ''' the form forward and gives it focus.
    ''' </summary>
    Public Sub ShowADAT(Optional ByVal PrefillDialBox As String = "")
        frmADAT.Show()
        frmADAT.setPhoneNumber(PrefillDialBox)
        frmADAT.showThisForm(True)
        frmADAT.Activate()
    End Sub

    Public ReadOnly Property BringToFrontOnStart() As Boolean
        Get
            ' Read straight from settings, so a change applies to the next start check.
            Return My.Settings.ShowADATOnStart
        End Get
    End Property

#Region " Public show functions for several forms "

    Public Sub showSettings()

        ' Event handlers are attached only when the form is created, so reopening an existing form
        ' does not attach them twice.
        If Not checkFormAvailibility(mFormConfiguration) Then
            mFormConfiguration = New frmConfiguration
            AddHandler mFormConfiguration.HotkeyEditing, AddressOf EditingHotkey
            AddHandler mFormConfiguration.WarningDuringSave, AddressOf WarningWhileSavingSettings
        End If
        mFormConfiguration.Show()

    End Sub

    ''' <summary>
    ''' The call log form is recreated if closed. If it has no database, it tries to get one again,
    ''' and shows the form with an error balloon if that still fails.
    ''' </summary>
    Public Sub showCallLog()
        If Not checkFormAvailibility(mFormCallLog) Then
            mFormCallLog = New frmCallLog
        End If
        If mFormCallLog Is Nothing Then
            ' No Call log available, because for whatever reason, no SQLite connection could be established.
            mFormMessaging.ShowBalloon(BalloonType.ErrorBalloon, "Call Log is unavailable. No SQLite connection!", "Callog is not available", "CLNSQL", 15000)
            Exit Sub
        End If
        If mFormCallLog.DataLayer Is Nothing Then
            Try
                mFormCallLog.DataLayer = getCallLogDatabase()
            Catch ex As Exception
                My.LogManager.WriteEntry("Error while retrieving call log database", "Exception: " + ex.ToString, EventLogEntryType.Warning, -1)
            End Try
        End If
        If mFormCallLog.DataLayer Is Nothing Then
            'no datalayer?
            mFormMessaging.ShowBalloon(BalloonType.ErrorBalloon, "Call Log is unavailable. Incomming and outgoing calls might not be stored!", "CallLog could not be initialized", "CLIF", 15000)
        End If
        mFormCallLog.Show()
    End Sub

    Private Function getDatabaseLocation(Optional ByVal CreateIfNotExist As Boolean = True) As String
        Dim databaseLocation As String = String.Empty

        ' The configured folder is used only if it exists now. Otherwise the default folder under
        ' the application data folder is used.
        If Not String.IsNullOrEmpty(My.Settings.DatabaseFileLocation) AndAlso IO.Directory.Exists(My.Settings.DatabaseFileLocation) Then
            databaseLocation = My.Settings.DatabaseFileLocation
        End If

        If String.IsNullOrEmpty(databaseLocation) Then
            Return getDefaultDatabaseFileLocation(CreateIfNotExist)
        Else
            Return databaseLocation
        End If
    End Function

    ''' <summary>
    ''' Builds the application data path with a company folder and then a product folder. Spaces in
    ''' the company name become underscores, so My Co becomes My_Co, and the product folder uses the
    ''' assembly name. Without creation, a missing folder at either level returns an empty string.
    ''' </summary>
    Private Function getDefaultDatabaseFileLocation(Optional ByVal CreateIfNotExist As Boolean = True) As String
        Dim LogFileLocation As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Dim CompanyName As String = getSafeDirectoryName(My.Application.Info.CompanyName).Replace(" ", "_")
        Dim ProductName As String = getSafeDirectoryName(My.Application.Info.AssemblyName)

        If IO.Directory.Exists(LogFileLocation + "\" + CompanyName) Then
            ' CompanyMap exists
            LogFileLocation += "\" + CompanyName
        Else
            ' CompanyMap doesn't exist
            If CreateIfNotExist Then
                LogFileLocation = IO.Directory.CreateDirectory(LogFileLocation + "\" + CompanyName).FullName
            Else
                ' If CreateIfNotExist is false return an empty string
                Return String.Empty
            End If
        End If

        If IO.Directory.Exists(LogFileLocation + "\" + ProductName) Then
            ' ProductMap exists
            LogFileLocation += "\" + ProductName
        Else
            ' ProductMap doesn't exist
            If CreateIfNotExist Then
                LogFileLocation = IO.Directory.CreateDirectory(LogFileLocation + "\" + ProductName).FullName
            Else
                ' If CreateIfNotExist is false return an empty string
                Return String.Empty
            End If
        End If
        Return LogFileLocation
    End Function

    ''' <summary>
    ''' Gives the database folder without creating anything, so it returns empty when neither a
    ''' valid configured folder nor the default folders exist.
    ''' </summary>
    Public Function getDatabaseFileLocationNotCreate() As String
        Return getDatabaseLocation(False)
    End Function

    ''' <summary>
    ''' Removes each character that IO.Path.GetInvalidPathChars lists. Other characters, including
    ''' spaces, are left as they are.
    ''' </summary>
    Private Function getSafeDirectoryName(ByVal UnsafeName As String) As String

        getSafeDirectoryName = UnsafeName
        For Each c As Char In IO.Path.GetInvalidPathChars
            getSafeDirectoryName = getSafeDirectoryName.Replace(c, "")
        Next
    End Function

    ''' <summary>
    ''' Returns a ready database or Nothing. Nothing turns off call logging and makes the call log
    ''' form show an error balloon. Failing to create the file throws instead, and
    ''' InitializeComponents and showCallLog catch that.
    ''' </summary>
    Private Function getCallLogDatabase() As cDatabase
        Dim callLogDatabase As New cDatabase(My.Application.Info.ProductName + " SQLite Database")

        Dim ConnectionString As String = String.Empty
        Dim databaseExists As Boolean = False ' Must be explicitly set to False here

        ' With the default argument, getDatabaseLocation creates the default folders, so an empty
        ' path means the folders could not be found or created.
        Dim databaseFilePath As String = getDatabaseLocation()
        If Not String.IsNullOrEmpty(databaseFilePath) Then
            ' The location of the file should be determined in the properties window
            ConnectionString = databaseFilePath + "\data.dat"
            callLogDatabase.CreateConnectionString(ConnectionString)
        Else
            ' No location available, log it and return nothing
            My.LogManager.WriteEntry("SQLite database cannot be located or created", "Unable to get database location", EventLogEntryType.Warning, -1)
            Return Nothing
        End If

        ' A new empty file is created and its stream disposed at once, releasing the file handle
        ' before SQLite opens it. A new file always needs the tables.
        If Not System.IO.File.Exists(ConnectionString) Then
            Try
                System.IO.File.Create(ConnectionString).Dispose()
            Catch ex As Exception
                ' Creating the DB failed
                Throw New Exception("Unable to create SQLite database")
            End Try
            databaseExists = False
        Else
            ' For an existing file, a table count below 1 means the schema is missing and the
            ' tables are created. The -1 passed as the default also falls below 1.
            Dim databaseCount As Integer = callLogDatabase.getFFInt(My.Resources.SQL_SELECT_COUNT_TablesNamedLoggedCalls, -1)
            If databaseCount < 1 Then
                databaseExists = False
            Else
                databaseExists = True
            End If
        End If

        If Not databaseExists Then
            Try
                ' Create all tables and fill them with the classes
                callLogDatabase.executeNonQuery(My.Resources.SQL_Create_AllTables, True)
            Catch ex As Exception
                ' If the SQLite base cannot be initialized return nothing, which will in turn disable the CallLogging and will also disable the CallLog function
                My.LogManager.WriteEntry("SQLite database cannot be initialized", "Exception: " + ex.ToString() + ". Create script: " + My.Resources.SQL_Create_AllTables, EventLogEntryType.Warning, -1)
                ' Clear the callLogDatabase before returning nothing.
                callLogDatabase = Nothing
            End Try
        End If

        ' Fewer than 3 StateInfo rows makes the reset script run. A failure then drops the
        ' database and returns Nothing, like a failed schema creation.
        If (callLogDatabase IsNot Nothing) Then
            Dim iCount As Integer = callLogDatabase.getFFInt(My.Resources.SQL_SELECT_COUNT_StateInfoRecords, -1)
            If iCount < 3 Then
                Try
                    callLogDatabase.executeNonQuery(My.Resources.SQL_RESET_StateInfo, True)
                Catch ex As Exception
                    My.LogManager.WriteEntry("Unable to fill default values for StateInfo", "Exception: " + ex.ToString() + ". Reset script: " + My.Resources.SQL_RESET_StateInfo, EventLogEntryType.Warning, -1)
                    ' Clear the callLogDatabase before returning nothing.
                    callLogDatabase = Nothing
                End Try
            End If
        End If

        Return callLogDatabase
    End Function

    ''' <summary>
    ''' Both history and debug use the same console form. Only the selected tab differs.
    ''' </summary>
    Public Sub showHistory()
        If Not checkFormAvailibility(Me.mFormHistoryDebug) Then
            Me.mFormHistoryDebug = New frmDebugConsole
        End If
        Me.mFormHistoryDebug.Show()
        Me.mFormHistoryDebug.tcTabs.SelectTab(Me.mFormHistoryDebug.tpHistory)
    End Sub

    Public Sub showDebug()
        If Not checkFormAvailibility(Me.mFormHistoryDebug) Then
            Me.mFormHistoryDebug = New frmDebugConsole
        End If
        Me.mFormHistoryDebug.Show()
        Me.mFormHistoryDebug.tcTabs.SelectTab(Me.mFormHistoryDebug.tpDebug)
    End Sub

    Public Sub showAbout()
        If Not checkFormAvailibility(mFormAbout) Then
            mFormAbout = New frmAbout
        End If
        mFormAbout.Show()
    End Sub

    ''' <summary>
    ''' Callers treat False as a signal to create a new form. A form that is disposing counts as
    ''' gone, so a closing form is never reused.
    ''' </summary>
    Private Function checkFormAvailibility(ByVal FormToCheck As Form) As Boolean
        ' Check if the form has been intantiated
        If FormToCheck Is Nothing OrElse FormToCheck.IsDisposed OrElse FormToCheck.Disposing Then
            Return False
        End If
        Return True
    End Function

#End Region

#Region " Public tray functions "

    ''' <summary>
    ''' Creates the tray icon in the disconnected state and attaches the given menu. Calling it
    ''' again replaces the previous icon object.
    ''' </summary>
    Public Sub loadTrayManager(ByVal cmIconMenuStrip As ContextMenuStrip)
        ' Only show the icon in the tray as soon as the configuration is loaded
        adatTrayIcon = New TrayManager(Enums.TrayIcon.Disconnected, True)
        adatTrayIcon.loadContextMenu(cmIconMenuStrip)
    End Sub

#End Region

    Public Function doDiagnosticsAndRestore() As Boolean
        Try
        Catch ex As Exception
            ' Any exception is only logged. The function does not set a return value, so it gives
            ' False.
            My.LogManager.WriteEntry("Exception while performing doDiagnosticsAndRestore()", ex.ToString(), EventLogEntryType.Error, -1)
        End Try
    End Function

    Public Function getContacts(Optional ByVal filter As String = "") As DataTable
        ' Returns the contacts table from the Contacts object. The filter is passed on as it is.
        Return ManagerContacts.getContacts(filter)
    End Function

#Region " Event handlers "

    ''' <summary>
    ''' Lock and unlock run the matching user-attached events for the default account with no
    ''' parameters. Other session reasons are only logged.
    ''' </summary>
    Private Sub SystemEvents_SessionSwitch(ByVal sender As Object, ByVal e As Microsoft.Win32.SessionSwitchEventArgs)
        My.LogManager.WriteEntry("Incomming sessionswitch event: [" + e.Reason.ToString() + "]")
        Select Case e.Reason
            Case Microsoft.Win32.SessionSwitchReason.SessionLock
                HandleUserAttachedEvents(SettingsADATEventType.OnSessionLock, Nothing, Nothing)
            Case Microsoft.Win32.SessionSwitchReason.SessionUnlock
                HandleUserAttachedEvents(SettingsADATEventType.OnSessionUnlock, Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Remembered at Suspend so that Resume reconnects only if a live connection existed. It keeps
    ''' its value until the next Suspend.
    ''' </summary>
    Private spmWasConnectedBeforeSuspend As Boolean = False
    Private Sub SystemEvents_PowerModeChanged(ByVal sender As Object, ByVal e As Microsoft.Win32.PowerModeChangedEventArgs)
        Select Case e.Mode
            Case Microsoft.Win32.PowerModes.Resume
                ' Reconnects with ViaAutomatic True, so a missing account does not open a message
                ' box after resume.
                If spmWasConnectedBeforeSuspend AndAlso My.Settings.AutoConnectOnStartup Then
                    connect(True)
                End If
            Case Microsoft.Win32.PowerModes.Suspend
                If Me.adatAsteriskConnection IsNot Nothing Then
                    spmWasConnectedBeforeSuspend = Me.adatAsteriskConnection.IsConnected
                End If
        End Select
    End Sub

    ''' <summary>
    ''' A click on a tray balloon runs both the ring-click and outgoing-call-click rules of the
    ''' default account, with no call parameters.
    ''' </summary>
    Private Sub adatTrayIcon_ClickedBalloon(ByVal BalloonType As String, ByVal BalloonTag As String) Handles adatTrayIcon.ClickedBalloon
        'Respond to clicking the balloon (Default action?)
        HandleUserAttachedEvents(SettingsADATEventType.OnBalloonClickOnRing, Nothing, Nothing)
        HandleUserAttachedEvents(SettingsADATEventType.OnBalloonClickOnOutgoingCall, Nothing, Nothing)
    End Sub

    Private Sub adatTrayIcon_ClickedTrayIcon() Handles adatTrayIcon.ClickedTrayIcon
        ShowADAT()
    End Sub

    Private Sub adatTrayIcon_MouseEntered() Handles adatTrayIcon.MoustEnteredTrayIcon
        ' Only in Running state: the flash panel is shown for 2000 ms when any account has
        ' monitored extensions. Exit For makes sure it is shown once.
        If (ApplicationState = ApplicationState.Running) Then
            For Each acc As SettingsAccount In SettingsAccountWrapper.getAccounts
                If (acc.MonitoringExtensions IsNot Nothing AndAlso acc.MonitoringExtensions.Length > 0) Then
                    mPanelFlash.ShowMe(True, 2000)
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub adatTrayIcon_MouseLeft() Handles adatTrayIcon.MoustLeftTrayIcon
        If ApplicationState = ApplicationState.Running Then

        End If
    End Sub

    ''' <summary>
    ''' Contact load errors appear as a 3000 ms error balloon.
    ''' </summary>
    Private Sub ManagerContacts_LoadError(ByVal Message As String) Handles ManagerContacts.LoadError
        mFormMessaging.ShowBalloon(BalloonType.ErrorBalloon, Message, "Error while loading contacts data", Nothing, 3000)
    End Sub

    ''' <summary>
    ''' Only balloons whose data has exactly the type UserAttachedEventPostponedHandler run events,
    ''' and they run the event stored when the balloon was shown. Other balloon data is ignored.
    ''' </summary>
    Private Sub mFormMessaging_ClickedBalloon(ByVal sender As Object, ByVal BalloonData As Object) Handles mFormMessaging.ClickedBalloon
        If BalloonData IsNot Nothing AndAlso BalloonData.GetType Is GetType(UserAttachedEventPostponedHandler) Then
            HandleUserAttachedEvents(BalloonData)
        End If
    End Sub

    ''' <summary>
    ''' Unpacks a postponed handler and runs it with the account and parameters stored when it was
    ''' created.
    ''' </summary>
    Private Sub HandleUserAttachedEvents(ByVal ppuaeh As UserAttachedEventPostponedHandler)
        HandleUserAttachedEvents(ppuaeh.EventType, ppuaeh.account, ppuaeh.parameters)
    End Sub

    ' If account is nothing, the first available account will be selected from the config.
    '   if parameters is nothing, the auto-generation will be ignored.
    Private Sub HandleUserAttachedEvents(ByVal EventType As SettingsADATEventType, ByVal account As SettingsAccount, ByVal parameters As UserAttachedEventParameters)
        'check if the integrity of the parameters is okay.
        If IsNothing(account) Then
            ' With no account, the default callout account is used. If there is none, nothing
            ' runs.
            account = SettingsAccountWrapper.getDefaultCalloutAccount
            If IsNothing(account) Then
                Exit Sub
            End If
        End If

        If Not IsNothing(account.EventCatchList) Then
            For Each eventRule As UserAttachedEventDefinition In account.EventCatchList
                ' Every enabled rule of this event type runs, in list order, so several actions
                ' can follow one event.
                If eventRule.Enabled AndAlso eventRule.EventType = EventType Then
                    ' A URI starting with # is an internal command, compared case-insensitively:
                    ' #PAUSE and #UNPAUSE change the queue pause state. Any other # value is
                    ' ignored.
                    If eventRule.URI.StartsWith("#") Then
                        'We're handling an internal event
                        Select Case eventRule.URI.ToUpper
                            Case "#PAUSE"
                                Me.setPauseStatus(True)
                            Case "#UNPAUSE"
                                Me.setPauseStatus(False)
                        End Select
                    Else
                        ' Handle [Fire] the userEvent with the account info
                        UserAttachedEventHelper.FireEvent(eventRule, parameters, account)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A contact click dials through SetupCall without Delayed, so auto-connect on calling can
    ''' apply.
    ''' </summary>
    Private Sub mPanelFlash_ClickedContact(ByVal sender As Object, ByVal e As ContactClickEventArgs) Handles mPanelFlash.ClickedContact
        SetupCall(e.Extension)
    End Sub

    ''' <summary>
    ''' The flag must be set before Save, because Save raises SettingsSaving and NotifySaveConfig
    ''' reads the flag during it.
    ''' </summary>
    Public Sub SaveNewMainformLocation()
        m_saveMove = True
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Reloads contacts on demand, the same way InitializeAfterConfig does.
    ''' </summary>
    Public Sub testReloadContacts()
        ManagerContacts.LoadContactsData()
    End Sub

    ''' <summary>
    ''' Shows one balloon of each type for testing: 0 info, 1 warning, 2 error, 3 generic, and any
    ''' other value a generic balloon tagged TX.
    ''' </summary>
    Public Sub testBloon(ByVal i As Integer)
        Select Case i
            Case 0
                mFormMessaging.ShowBalloon(Enums.BalloonType.InfoBalloon, "Informative balloon", "Balloon tester", "T0", 15000)
            Case 1
                mFormMessaging.ShowBalloon(Enums.BalloonType.WarningBalloon, "Warning balloon", "Balloon tester", "T1", 15000)
            Case 2
                mFormMessaging.ShowBalloon(Enums.BalloonType.ErrorBalloon, "Error balloon", "Balloon tester", "T2", 15000)
            Case 3
                mFormMessaging.ShowBalloon(Enums.BalloonType.GenericBalloon, "Default balloon", "Balloon tester", "T3", 15000)
            Case Else
                mFormMessaging.ShowBalloon(Enums.BalloonType.GenericBalloon, "Default balloon (Or not specified)", "Balloon tester", "TX", 15000)
        End Select
    End Sub

    ' A more broader implementation of showBalloon
    Public Sub showBalloon(ByVal BalloonType As ADAT.Enums.BalloonType, ByVal BalloonText As String, Optional ByVal BalloonTitle As String = "", Optional ByVal BalloonTag As String = "")
        ' An empty title becomes the product name followed by the type. For example, a warning
        ' balloon with no title gets the product name plus " warning". For generic balloons the
        ' trailing space is trimmed, leaving just the product name.
        If String.IsNullOrEmpty(BalloonTitle) Then
            BalloonTitle = My.Application.Info.ProductName + " "
            Select Case BalloonType
                Case ADAT.Enums.BalloonType.ErrorBalloon
                    BalloonTitle += "error"
                Case ADAT.Enums.BalloonType.WarningBalloon
                    BalloonTitle += "warning"
                Case ADAT.Enums.BalloonType.InfoBalloon
                    BalloonTitle += "info"
                Case Else
                    BalloonTitle = BalloonTitle.Trim()
            End Select
        End If
        ' Every balloon shown through this method stays up for 15000 ms.
        mFormMessaging.ShowBalloon(BalloonType, BalloonText, BalloonTitle, BalloonTag, 15000)
    End Sub

#Region " Hotkey "

    Private Sub TTTHotKey_HotkeyPressed() Handles TTTHotKey.HotkeyPressed
        ' PreReleaseHotkeyKeys runs before getGlobalSelectedText reads the selected text of the
        ' active application through the clipboard.
        TTTHotKey.PreReleaseHotkeyKeys()

        Dim strSelection As String = ""
        Try
            strSelection = TTT.WindowsControls.ClipboardHelper.getGlobalSelectedText()
        Catch ex As Exception
            ' If the selection cannot be read, it is logged and nothing is dialled or shown.
            My.LogManager.WriteEntry("Error while grabbing global selected text.", "Unable to read text from external application to clipboard. Exception: " + ex.ToString(), EventLogEntryType.Warning, -1)
            Exit Sub
        End Try

        ' Direct dial sends the selection to SetupCall, which cleans and checks it. Otherwise the
        ' main form opens with the selection in the dial box.
        If My.Settings.HotkeyDirectDial Then
            ' Do Call
            SetupCall(strSelection)
        Else
            ShowADAT(strSelection)
        End If
    End Sub

    ''' <summary>
    ''' While the configuration form edits the hotkey, the global registration is removed so the
    ''' combination the user types goes to the form. It is registered again when editing stops.
    ''' </summary>
    Private Sub EditingHotkey(ByVal sender As Object, ByVal NowEditing As Boolean)
        If NowEditing Then
            ' Temporarily unregister the hotkey
            Me.TTTHotKey.Unregister()
        Else
            ' Re-register the hotkey
            Me.TTTHotKey.Register()
        End If
    End Sub

#End Region

#Region " Asterisk Eventhandling "

    ''' <summary>
    ''' Works out which server the change came from. First it uses the source of the triggering
    ''' event. If that is missing or fails, it uses the current connection's host and port, so the
    ''' account lookup still has a connection to match.
    ''' </summary>
    Private Sub adatCurrentStateManager_ConnectionStatusChanged(ByVal sender As Object, ByVal e As Events.StateManager.ConnectionStatusChangedEventArgs) Handles adatCurrentStateManager.ConnectionStatusChanged
        Dim connection As ADATConnection = Nothing
        If e.TriggeringEvent IsNot Nothing Then
            ' Did the trigger event have source information
            Try
                connection = New ADATConnection(e.TriggeringEvent.Source.Hostname, e.TriggeringEvent.Source.Port)
            Catch ex As Exception
                ' Not without errors
                connection = Nothing
            End Try
        End If
        ' If both are missing, connection stays Nothing, and SetApplicationStateConnected passes
        ' Nothing to the account lookup.
        If connection Is Nothing AndAlso Me.adatAsteriskConnection IsNot Nothing Then
            ' Triggering event had no information. Probably an internal action
            ' Get information from default action
            connection = New ADATConnection(Me.adatAsteriskConnection.Hostname, Me.adatAsteriskConnection.Port)
        End If
        ' Form the datastructure which holds a pointer to the current state of the config
        SetApplicationStateConnected(e.ConnectionState, connection)

        ' A number waiting from SetupCall is dialled once the state says connected. The field is
        ' cleared before dialling, and Delayed True stops SetupCall from calling connect again, so
        ' the pending number is tried only once.
        If e.ConnectionState AndAlso Not String.IsNullOrEmpty(Me.dialAfterConnect) Then
            ' Perform DialAfterConnect
            Dim dialNumber As String = Me.dialAfterConnect
            Me.dialAfterConnect = String.Empty
            SetupCall(dialNumber, True)
        End If

        ' The tray is updated last, after the connection state and any pending dial have been
        ' handled.
        UpdateTrayConnectionStatus()
    End Sub

    Private Sub adatCurrentStateManager_MonitoredExtensionStateChange(ByVal sender As Object, ByVal e As Events.StateManager.MonitoredExtensionStatusChangedEventArgs) Handles adatCurrentStateManager.MonitoredExtensionStateChanged
        ' Dial and hangup events carry no usable state, so the extension is queried from Asterisk.
        ' New-state events are mapped from their state text instead.
        If e.EventType = Enums.StateManager.StatusChangedType.byDial OrElse e.EventType = Enums.StateManager.StatusChangedType.byHangup Then
            ' Update PanelFlash
            UpdateFlashPanel(e.AboutExtension)
        ElseIf e.EventType = Enums.StateManager.StatusChangedType.byNewState Then
            Dim triggeringState As String = String.Empty
            Dim triggeringStatusEvent As [Event].StatusEvent = Nothing
            ' If the triggering event is not a StatusEvent, the cast throws and the state stays
            ' empty, which falls back to a live query.
            Try
                triggeringStatusEvent = e.TriggeringEvent
                triggeringState = triggeringStatusEvent.State
            Catch ex As Exception
                triggeringState = String.Empty
            End Try
            ' "ring" and "up" both show InCall, "ringing" shows Ringing, and any other state
            ' queries Asterisk.
            Select Case triggeringState.ToLower()
                Case "ring"
                    UpdateFlashPanel(e.AboutExtension, Enums.ApplicationStatus.InCall)
                Case "ringing"
                    UpdateFlashPanel(e.AboutExtension, Enums.ApplicationStatus.Ringing)
                Case "up"
                    UpdateFlashPanel(e.AboutExtension, Enums.ApplicationStatus.InCall)
                Case Else
                    UpdateFlashPanel(e.AboutExtension)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' An originate response may change the own extension's state, so the tray is refreshed.
    ''' </summary>
    Private Sub adatCurrentStateManager_OriginateResponseReceived(ByVal sender As Object, ByVal e As Events.StateManager.OriginateResponseReceivedEventArgs) Handles adatCurrentStateManager.OriginateResponseReceived
        ' Update the Tray connectionstatus
        UpdateTrayConnectionStatus()
    End Sub

    ''' <summary>
    ''' Handles the own extension in three cases. A dial shows a balloon carrying a postponed
    ''' ring-click event. A new state updates the tray and runs the ring or answered rules. A hangup
    ''' updates the tray and runs the hangup rules.
    ''' </summary>
    Private Sub adatCurrentStateManager_OwnExtensionStateChanged(ByVal sender As Object, ByVal e As Events.StateManager.OwnExtensionStateChangedEventArgs) Handles adatCurrentStateManager.OwnExtensionStateChanged
        ' Update messaging

        If e.EventType = Enums.StateManager.StatusChangedType.byDial Then
            ' Dial event
            ' Incomming or outgoning call
            Dim dialEvent As [Event].DialEvent = e.TriggeringEvent

            ' The account comes from the dial event's source host and port, so the balloon action
            ' runs with the matching account's rules.
            Dim asteriskConnection As New ADATConnection(dialEvent.Source.Hostname, dialEvent.Source.Port)

            Dim acc As SettingsAccount = SettingsAccountWrapper.getAccountByConnection(asteriskConnection)

            Dim balloonTag As String = ""
            ' getValueFromMultiversionObject chooses between the caller ID and caller ID number
            ' fields of the dial event, and the result becomes the other party's leg. The own leg
            ' uses the extension the event is about.
            Dim callerExtension As String = genericFunctions.getValueFromMultiversionObject(dialEvent.CallerId, dialEvent.CallerIdNum, True)
            Dim otherLeg As New CallLeg(callerExtension, dialEvent.CallerIdName)
            Dim ownLeg As New CallLeg(e.AboutExtension, dialEvent.Destination)
            Dim ppudata As UserAttachedEventPostponedHandler = Nothing
            ' Both directions store the ring-click event type. Incoming calls use the destination
            ' unique ID, while outgoing calls use the source or plain unique ID chosen by the
            ' helper. If neither direction matches, ppudata stays Nothing and the balloon has no
            ' click action.
            If e.CallDirection = Enums.StateManager.CallDirection.callIn Then
                ppudata = UserAttachedEventPostponedHandler.Generate(SettingsADATEventType.OnBalloonClickOnRing, acc,
                                                            New UserAttachedEventParameters(otherLeg, ownLeg, -1, dialEvent.DestUniqueId, DateTime.Now))
            ElseIf e.CallDirection = Enums.StateManager.CallDirection.callOut Then
                Dim channel As String = genericFunctions.getValueFromMultiversionObject(dialEvent.SrcUniqueId, dialEvent.UniqueId, True)
                ppudata = UserAttachedEventPostponedHandler.Generate(SettingsADATEventType.OnBalloonClickOnRing, acc,
                                                            New UserAttachedEventParameters(otherLeg, ownLeg, -1, channel, DateTime.Now))
            End If

            ' After the first test it became clear that these actions are not only for incoming calls. [Can be done at start of outgoing calls too]
            Dim txtType As String = ""
            ' The balloon text gives the direction and the other party. The title gives the time
            ' received and the status. DefaultBalloonTimeout is in seconds, so a setting of 10
            ' shows the balloon for 10000 ms.
            Dim txtStatus As String = ""
            If e.CallDirection = Enums.StateManager.CallDirection.callIn Then
                txtType = "Incoming call"
                txtStatus = "Ringing"
            ElseIf e.CallDirection = Enums.StateManager.CallDirection.callOut Then
                txtType = "Outgoing call"
                txtStatus = "Dialing"
            End If
            mFormMessaging.ShowBalloon(Enums.BalloonType.InfoBalloon,
                                       txtType + ": " + otherLeg.ToString,
                                       dialEvent.DateReceived.ToString("dd-MM-yyyy HH:mm:ss") + " | " + txtStatus + "...",
                                       ppudata, My.Settings.DefaultBalloonTimeout * 1000)
            ' End of handling for incoming and outgoing calls

        ElseIf e.EventType = Enums.StateManager.StatusChangedType.byNewState Then
            ' New state event
            Dim ownExtensionStateEvent As [Event].NewStateEvent = e.TriggeringEvent

            ' Update the Tray connectionstatus
            UpdateTrayConnectionStatus()

            ' Workaround for different states in different versions of ChannelEvent
            Dim eventstate As String = genericFunctions.getValueFromMultiversionObject(ownExtensionStateEvent.State, ownExtensionStateEvent.ChannelStateDesc, True).ToLower()

            ' The state text comes from the State or ChannelStateDesc field chosen by the helper,
            ' in lower case.
            Select Case eventstate

                ' Ringing on the own side runs the OnRing rules. The parameters carry the other
                ' party from the call log and the own leg from the event.
                Case "ringing"
                    ' Check who called us and perform popups
                    ' Other party rings own side.
                    Dim acc As SettingsAccount = SettingsAccountWrapper.getAccountByConnection(New ADATConnection(ownExtensionStateEvent.Source.Hostname, ownExtensionStateEvent.Source.Port))
                    Dim parameters As UserAttachedEventParameters = BuildEventParameters(ownExtensionStateEvent)
                    HandleUserAttachedEvents(SettingsADATEventType.OnRing, acc, parameters)
                ' Up runs the OnAnswered rules only for incoming calls. Answered outgoing calls
                ' trigger nothing.
                Case "up"
                    If e.CallDirection = Enums.StateManager.CallDirection.callIn Then
                        Dim acc As SettingsAccount = SettingsAccountWrapper.getAccountByConnection(New ADATConnection(ownExtensionStateEvent.Source.Hostname, ownExtensionStateEvent.Source.Port))
                        Dim parameters As UserAttachedEventParameters = BuildEventParameters(ownExtensionStateEvent)
                        HandleUserAttachedEvents(SettingsADATEventType.OnAnswered, acc, parameters)
                    Else
                        ' Outgoing call answered.
                    End If

                Case Else
                    ' Other states (Down, Rsrved, OffHook, Dialing, Ring, PreRing, Unknown) are not handled
            End Select

        ElseIf e.EventType = Enums.StateManager.StatusChangedType.byHangup Then
            Dim ownExtensionHangupEvent As [Event].HangupEvent = e.TriggeringEvent

            ' Update the Tray connectionstatus
            UpdateTrayConnectionStatus()

            ' OnHangup runs only for incoming calls the call logger has recorded as answered (an
            ' Up event for the unique ID). Unanswered calls fire nothing, and without a call
            ' logger no hangup rules run.
            If e.CallDirection = Enums.StateManager.CallDirection.callIn Then
                If Me.adatCallLogger IsNot Nothing AndAlso Me.adatCallLogger.callHasUpEvent(ownExtensionHangupEvent.UniqueId) Then
                    Dim acc As SettingsAccount = SettingsAccountWrapper.getAccountByConnection(New ADATConnection(ownExtensionHangupEvent.Source.Hostname, ownExtensionHangupEvent.Source.Port))
                    Dim parameters As UserAttachedEventParameters = BuildEventParameters(ownExtensionHangupEvent)
                    HandleUserAttachedEvents(SettingsADATEventType.OnHangup, acc, parameters)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The own leg is built from the caller fields of the event. The NewStateEvent and HangupEvent
    ''' overloads differ only in the parameter type.
    ''' </summary>
    Private Function GetOwnExtensionFromEvent(ByVal e As [Event].NewStateEvent) As CallLeg
        ' Converts the event to the CallLeg of the user's own extension (caller)

        Return getOwnExtension(genericFunctions.getValueFromMultiversionObject(e.CallerId, e.CallerIdNum, True), e.CallerIdName)
    End Function

    Private Function GetOwnExtensionFromEvent(ByVal e As [Event].HangupEvent) As CallLeg
        ' Converts the event to the CallLeg of the user's own extension (caller)

        Return getOwnExtension(genericFunctions.getValueFromMultiversionObject(e.CallerId, e.CallerIdNum, True), e.CallerIdName)
    End Function

    ''' <summary>
    ''' Wraps the ID and name in a CallLeg without looking anything up.
    ''' </summary>
    Private Function getOwnExtension(ByVal ownID As String, ByVal ownName As String) As CallLeg

        ' Own CallLeg
        ' Additional checks against the contact list and/or SettingsMonitoringExtensions could be made here.
        ' Also additional sync checks with ADAT's monitored extensions could be made (these should be the caller).

        Return New CallLeg(ownID, ownName)
    End Function

    ''' <summary>
    ''' Builds the shared parameters and then sets TimeOfEvent to the time the event was received,
    ''' replacing the Nothing set by the shared builder.
    ''' </summary>
    Private Function BuildEventParameters(ByVal EventToConvert As [Event].NewStateEvent) As UserAttachedEventParameters
        Dim parameters As UserAttachedEventParameters = BuildEventParameters(EventToConvert.UniqueId, GetOwnExtensionFromEvent(EventToConvert))
        parameters.TimeOfEvent = EventToConvert.DateReceived
        Return parameters
    End Function

    Private Function BuildEventParameters(ByVal EventToConvert As [Event].HangupEvent) As UserAttachedEventParameters
        Dim parameters As UserAttachedEventParameters = BuildEventParameters(EventToConvert.UniqueId, GetOwnExtensionFromEvent(EventToConvert))
        parameters.TimeOfEvent = EventToConvert.DateReceived
        Return parameters
    End Function

    ''' <summary>
    ''' The other party comes from the first row the call logger finds for the unique ID, using its
    ''' callerID and callerName columns. If there is no call logger, no dataset or no row, the other
    ''' leg stays Nothing.
    ''' </summary>
    Private Function BuildEventParameters(ByVal UniqueId As String, ByVal ownExtension As CallLeg) As UserAttachedEventParameters
        ' Lookup information (additional logging.GetDial) for the channel


        ' Provide the parameters for the UAevent
        Dim otherExtension As CallLeg
        ' The null-conditional operators keep this from failing when logging is off or nothing was
        ' found. ds.Tables(0) is read only after ds?.Tables(0) has proved to be not Nothing.
        Dim ds As DataSet = adatCallLogger?.findDialByAsteriskID(UniqueId)

        otherExtension = Nothing
        If ds?.Tables(0) IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = ds.Tables(0).Rows(0)
            otherExtension = New CallLeg(
                cDatabase.dStr(row("callerID"), "", "", False),
                cDatabase.dStr(row("callerName"), "", "", False))
        End If
        ' -1 fills the same third field as in every other UserAttachedEventParameters built in
        ' this class. The time is left Nothing for the calling overload to set.
        Return New UserAttachedEventParameters(otherExtension, ownExtension, -1, UniqueId, Nothing)
    End Function

    ''' <summary>
    ''' Public entry point that other code can use to refresh the tray icon and raise
    ''' ConnectionStatusChanged.
    ''' </summary>
    Public Sub RefreshConnectionState()
        UpdateTrayConnectionStatus()
    End Sub

#End Region

    ''' <summary>
    ''' A save warning is logged with the whole event arguments and also shown as a 15000 ms
    ''' balloon. A resource text that differs for a successful and a failed save is added to both.
    ''' </summary>
    Private Sub WarningWhileSavingSettings(ByVal sender As Object, ByVal e As ADAT.Events.WarningDuringSaveEventArgs)
        Dim additionalText As String = ""
        If e.SuccessfulSave Then
            additionalText = My.Resources.WMSaveProblemCaseSaveSucces
        Else
            additionalText = My.Resources.WMSaveProblemCaseSaveFailed
        End If

        My.LogManager.WriteEntry("Warning encountered during save of configuration. " + additionalText, "Exception: " + vbNewLine + e.ToString(), EventLogEntryType.Warning, -1)
        mFormMessaging.ShowBalloon(BalloonType.WarningBalloon,
                                   e.WarningMessage + vbNewLine + additionalText,
                                   My.Resources.WMSaveProblemBalloonHeader, Nothing, 15000)
    End Sub

#End Region

End Class

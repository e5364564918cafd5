' Provides a WinForms settings page that edits one SettingsAccount: connection details, monitored
' extensions, number-cleaning rows and programs attached to call and session events. On Load the
' account is copied into the controls, and change detection switches on only after that copy. From
' then on, the edit handlers call SetChanged, which copies every control back into the same
' account object and raises SettingsChanged. SaveSettings later hands that already-updated account
' and the deleted flag to SettingsAccountWrapper, so the account object, not the controls, is what
' gets persisted. Server and port edits start a reachability check whose status events update a
' picture box on the UI thread, and the event text boxes track the caret so link labels can insert
' placeholder codes there.
Imports ADAT.Visuals
Imports ADAT.Events
Imports ADAT.Interfaces
Imports ADAT.Enums

Namespace Settings

Public Class cfsAccount
    Inherits UserControl
    Implements ISettings

#Region "Privates"
    ''' <summary>
    ''' The account being edited. LoadSettings reads it and InternalSave writes into this same
    ''' instance, so anyone holding the account sees edits as soon as they are made.
    ''' </summary>
    Private ReadOnly _account As SettingsAccount
    ''' <summary>
    ''' Set by SetChanged and cleared only by SaveSettings; it decides whether SaveSettings writes
    ''' anything.
    ''' </summary>
    Private _changed As Boolean = False
    ''' <summary>
    ''' Stays False while LoadSettings fills the controls. The TextChanged and CheckedChanged events
    ''' raised by that filling therefore neither mark the page changed nor copy half-loaded values
    ''' back into the account.
    ''' </summary>
    Private _enableChangeDetection As Boolean = False
#End Region

#Region "Events"
    Public Event SettingsChanged(sender As Object, e As SettingsChangedEventArgs) Implements ISettings.SettingsChanged
    Public Event WarningDuringSave(sender As Object, e As WarningDuringSaveEventArgs) Implements ISettings.WarningDuringSave
    ''' <summary>
    ''' Raised on the first change to a new account, after its IsNew flag has been cleared.
    ''' </summary>
    Public Event AccountUsed()
    Public Event AccountDisplayChanged(key As String, newDisplay As String)
    ''' <summary>
    ''' Raised by the delete button after the deleted flag is set and the page is marked changed;
    ''' the deletion itself reaches storage only when SaveSettings runs.
    ''' </summary>
    Public Event AccountDeleted(sender As Object, e As AccountDeletedEventArgs)
#End Region

    ''' <summary>
    ''' Display modes for SetSpecialStatus; DefaultStatus restores the normal editable page.
    ''' </summary>
    Private Enum PanelAccountStatus
        DefaultStatus
        ShowReadOnly
        NoMoreAccountsAllowed
    End Enum


#Region "Constructors"
    ''' <summary>Creates a new settings page for the given account</summary>
    ''' <param name="account">The account this settings belongs to</param>
    Public Sub New(ByVal account As SettingsAccount)
        _account = account
        InitializeComponent()
        ' The panel is placed with a 15-pixel margin on every side: for a 500 by 400 control it
        ' sits at (15, 15) and measures 470 by 370.
        With pnlNoMoreAccountsAllowed
            .Location = New Point(15, 15)
            .Size = New Size(Me.Size.Width - 30, Me.Size.Height - 30)
        End With
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property SettingsAccount() As SettingsAccount
        Get
            Return _account
        End Get
    End Property

    ''' <summary>
    ''' Identifies the page by the account's numeric ID as text, so ID 7 gives "7".
    ''' </summary>
    Public ReadOnly Property Key As String
        Get
            Return CStr(_account.ID)
        End Get
    End Property

    ''' <summary>
    ''' Menu text is the placeholder "(new)" until the account stops being new, which happens on its
    ''' first edit in SetChanged, and the account's description after that.
    ''' </summary>
    Public ReadOnly Property MenuDisplay As String
        Get
            If IsNew Then
                Return "(new)"
            Else
                Return _account.Description
            End If
        End Get
    End Property

    Public ReadOnly Property HeaderDisplay As String
        Get
            If IsNew Then
                Return "Account"
            Else
                Return "Account"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read straight from the account, so it turns False as soon as SetChanged clears the account's
    ''' flag.
    ''' </summary>
    Public ReadOnly Property IsNew As Boolean
        Get
            Return _account.IsNew
        End Get
    End Property

    Public ReadOnly Property ID As Integer
        Get
            Return _account.ID
        End Get
    End Property
#End Region

#Region "Public methods"
    ''' <summary>
    ''' The controls are filled first; tooltips and the caret-tracking handlers are attached
    ''' afterwards.
    ''' </summary>
    Private Sub cfsAccountExtension_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadSettings()

        LoadTooltips()
        LoadLastSelectionEvents()
    End Sub

    ''' <summary>
    ''' Attaches resource-based help text to the editing controls through a single ToolTip instance.
    ''' </summary>
    Private Sub LoadTooltips()
        Dim tt As ToolTip = New ToolTip
        tt.SetToolTip(Me.tbServerName, My.Resources.TTSettingsAccountServerName)
        tt.SetToolTip(nudPortNumber, My.Resources.TTSettingsAccountPortNumber)
        tt.SetToolTip(tbDescription, My.Resources.TTSettingsAccountDescription)
        tt.SetToolTip(Me.tbUserName, My.Resources.TTSettingsAccountAsteriskUsername)
        tt.SetToolTip(Me.tbPassword, My.Resources.TTSettingsAccountAsteriskPassword)
        tt.SetToolTip(Me.tbExtension, My.Resources.TTSettingsAccountExtension)
        tt.SetToolTip(Me.tbContext, My.Resources.TTSettingsAccountAsteriskContext)
        tt.SetToolTip(Me.btnMonExtSortTop, My.Resources.TTSettingsAccountSortToTop)
        tt.SetToolTip(Me.btnMonExtSortUp, My.Resources.TTSettingsAccountSortUp)
        tt.SetToolTip(Me.btnMonExtSortDown, My.Resources.TTSettingsAccountSortDown)
        tt.SetToolTip(Me.btnMonExtSortBottom, My.Resources.TTSettingsAccountSortToBottom)
        tt.SetToolTip(Me.Button1, My.Resources.TTSettingsAccountMonitorRemove)
        tt.SetToolTip(Me.DataGridView1, My.Resources.TTSettingsAccountMonitorGrid)
        tt.SetToolTip(Me.ECballoonIncomingCallEnabled, My.Resources.TTSettingsAccountEventToggleIncommingBalloon)
        tt.SetToolTip(Me.ECballoonOutgoingCallEnabled, My.Resources.TTSettingsAccountEventToggleOutgoingBalloon)
        tt.SetToolTip(Me.ECOnAsteriskConnectedEnabled, My.Resources.TTSettingsAccountEventToggleOnConnect)
        tt.SetToolTip(Me.ECOnAsteriskLogoffEnabled, My.Resources.TTSettingsAccountEventToggleOnLogoff)
        tt.SetToolTip(Me.ECOnRingEnabled, My.Resources.TTSettingsAccountEventToggleOnRing)
        tt.SetToolTip(Me.ECOnAnswerEnabled, My.Resources.TTSettingsAccountEventToggleOnAnswer)
        tt.SetToolTip(Me.ECOnHangupEnabled, My.Resources.TTSettingsAccountEventToggleOnHangup)
        tt.SetToolTip(Me.ECOnInitiatedEnabled, My.Resources.TTSettingsAccountEventToggleOnInitiated)
        tt.SetToolTip(Me.ECOnSessionLockEnabled, My.Resources.TTSettingsAccountEventToggleOnSessionLock)
        tt.SetToolTip(Me.ECOnSessionUnlockEnabled, My.Resources.TTSettingsAccountEventToggleOnSessionUnlock)
        tt.SetToolTip(Me.btnClnNumSortTop, My.Resources.TTSettingsAccountDialTransformSortToTop)
        tt.SetToolTip(Me.btnClnNumSortUp, My.Resources.TTSettingsAccountDialTransformSortUp)
        tt.SetToolTip(Me.btnClnNumSortDown, My.Resources.TTSettingsAccountDialTransformSortDown)
        tt.SetToolTip(Me.btnClnNumSortBottom, My.Resources.TTSettingsAccountDialTransformSortToBottom)
        tt.SetToolTip(Me.btnClnNumTemplate, My.Resources.TTSettingsAccountDialTransformLoadTemplate)
        tt.SetToolTip(Me.btnClnNumDel, My.Resources.TTSettingsAccountDialTransformRemoveRow)
        tt.SetToolTip(Me.btnDelete, My.Resources.TTSettingsAccountDeleteAccount)
    End Sub

    ''' <summary>
    ''' Copies the account into the controls and then turns change detection on. Until this
    ''' finishes, every handler that calls SetChanged does nothing, so it must run before edits are
    ''' meant to be recorded.
    ''' </summary>
    Public Sub LoadSettings()
        tbDescription.Text = _account.Description
        ' The description box's Tag records whether its text counts as chosen by the user. It is
        ' True when the account already has a description and False otherwise; only when it is
        ' False may tbExtension_TextChanged copy the extension into it.
        tbDescription.Tag = Not String.IsNullOrEmpty(_account.Description)
        tbExtension.Text = _account.Extension
        tbServerName.Text = _account.Server
        nudPortNumber.Value = _account.Port
        tbUserName.Text = _account.Username
        tbPassword.Text = _account.Password
        tbContext.Text = _account.Context

        ' A new account has nothing stored to delete; SetChanged enables the button once the
        ' account is first edited.
        btnDelete.Enabled = Not _account.IsNew

        ' Each stored definition is routed by its event type to one text box and checkbox, and the
        ' text box is enabled only when the event is enabled. Types with no stored definition keep
        ' their designer defaults, and if a type occurs twice the later entry wins.
        If Not IsNothing(_account.EventCatchList) Then
            For Each eventCatchList As UserAttachedEventDefinition In _account.EventCatchList
                Select Case eventCatchList.EventType
                    Case SettingsADATEventType.OnBalloonClickOnRing
                        Me.ECballoonIncomingCallURI.Text = eventCatchList.URI
                        Me.ECballoonIncomingCallURI.Enabled = eventCatchList.Enabled
                        Me.ECballoonIncomingCallEnabled.Checked = eventCatchList.Enabled
                    Case SettingsADATEventType.OnBalloonClickOnOutgoingCall
                        Me.ECballoonOutgoingCallURI.Text = eventCatchList.URI
                        Me.ECballoonOutgoingCallURI.Enabled = eventCatchList.Enabled
                        Me.ECballoonOutgoingCallEnabled.Checked = eventCatchList.Enabled
                    Case SettingsADATEventType.OnRing
                        Me.ECOnRingURI.Text = eventCatchList.URI
                        Me.ECOnRingURI.Enabled = eventCatchList.Enabled
                        Me.ECOnRingEnabled.Checked = eventCatchList.Enabled
                    Case SettingsADATEventType.OnOriginated
                        Me.ECOnInitiatedURI.Text = eventCatchList.URI
                        Me.ECOnInitiatedURI.Enabled = eventCatchList.Enabled
                        Me.ECOnInitiatedEnabled.Checked = eventCatchList.Enabled
                    Case SettingsADATEventType.OnAnswered
                        Me.ECOnAnswerURI.Text = eventCatchList.URI
                        Me.ECOnAnswerURI.Enabled = eventCatchList.Enabled
                        Me.ECOnAnswerEnabled.Checked = eventCatchList.Enabled
                    Case SettingsADATEventType.OnHangup
                        Me.ECOnHangupURI.Text = eventCatchList.URI
                        Me.ECOnHangupURI.Enabled = eventCatchList.Enabled
                        Me.ECOnHangupEnabled.Checked = eventCatchList.Enabled
                    Case SettingsADATEventType.OnAccountConnected
                        Me.ECOnAsteriskConnectedURI.Text = eventCatchList.URI
                        Me.ECOnAsteriskConnectedURI.Enabled = eventCatchList.Enabled
                        Me.ECOnAsteriskConnectedEnabled.Checked = eventCatchList.Enabled
                    Case SettingsADATEventType.OnAccountLogoff
                        Me.ECOnAsteriskLogoffURI.Text = eventCatchList.URI
                        Me.ECOnAsteriskLogoffURI.Enabled = eventCatchList.Enabled
                        Me.ECOnAsteriskLogoffEnabled.Checked = eventCatchList.Enabled
                    Case SettingsADATEventType.OnSessionLock
                        Me.ECOnSessionLock.Text = eventCatchList.URI
                        Me.ECOnSessionLock.Enabled = eventCatchList.Enabled
                        Me.ECOnSessionLockEnabled.Checked = eventCatchList.Enabled
                    Case SettingsADATEventType.OnSessionUnlock
                        Me.ECOnSessionUnlock.Text = eventCatchList.URI
                        Me.ECOnSessionUnlock.Enabled = eventCatchList.Enabled
                        Me.ECOnSessionUnlockEnabled.Checked = eventCatchList.Enabled
                End Select
            Next
        End If

        ' Grid rows are added to whatever the grids already hold.
        Call SetMonitoringExtensions(_account.MonitoringExtensions)
        Call SetNumberCleanRows(_account.CleaningRows)

        ' Only from here on do edits count as changes.
        _enableChangeDetection = True
    End Sub

    ''' <summary>
    ''' Copies every control back into the account and replaces its lists with freshly built ones.
    ''' SetChanged calls this on every edit, so once editing has begun the account always mirrors
    ''' the controls.
    ''' </summary>
    Private Sub InternalSave()
        _account.Description = tbDescription.Text
        _account.Extension = tbExtension.Text
        _account.Server = tbServerName.Text
        _account.Port = CInt(nudPortNumber.Value)
        _account.Username = tbUserName.Text
        _account.Password = tbPassword.Text
        _account.Context = tbContext.Text
        _account.MonitoringExtensions = GetMonitoringExtensions()
        _account.CleaningRows = GetCleaningRows()
        _account.EventCatchList = GetEventCatchList()
    End Sub

    ''' <summary>
    ''' Persists only when something changed since the last save. The controls are not read here,
    ''' because InternalSave already updated the account during editing. The deleted flag is passed
    ''' along, so a deletion goes through this same call.
    ''' </summary>
    Public Sub SaveSettings()
        If Me.Changed Then
            SettingsAccountWrapper.SaveAccount(_account, _deleted)
            _changed = False
        End If
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Adds one grid row per non-null extension, with the name first and then the extension; a null
    ''' list adds nothing.
    ''' </summary>
    Private Sub SetMonitoringExtensions(extensions As IEnumerable(Of SettingsMonitoringExtension))
        If Not extensions Is Nothing Then
            For Each extension As SettingsMonitoringExtension In extensions
                If Not extension Is Nothing Then Me.DataGridView1.Rows.Add(extension.Name, extension.Extension)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills the cleaning grid in two passes, so plain entries always come before regex-type
    ''' entries whatever their stored order: for [regex A, plain B] the grid shows B then A. Plain
    ''' entries get an unticked regex column, while regex-type entries carry their own flag. A null
    ''' array adds no rows.
    ''' </summary>
    Private Sub SetNumberCleanRows(cleaningRows As SettingsNumberCleaning())
        If Not cleaningRows Is Nothing Then
            For Each cleaning In cleaningRows
                If Not TypeOf cleaning Is SettingsNumberCleaningRegex AndAlso Not cleaning Is Nothing Then
                    DataGridView2.Rows.Add(cleaning.Search, cleaning.Replace, False)
                End If
            Next

            For Each item In cleaningRows
                Dim cleaning As SettingsNumberCleaningRegex = TryCast(item, SettingsNumberCleaningRegex)
                If Not cleaning Is Nothing Then
                    Me.DataGridView2.Rows.Add(cleaning.Search, cleaning.Replace, cleaning.IsRegex)
                End If
            Next
        End If
    End Sub

    Private Function GetMonitoringExtensions() As SettingsMonitoringExtension()
        ' The grid's last row is the placeholder for new input, so Count - 2 is the last index of
        ' the real rows. With three entries plus the placeholder (Count 4), the array has indexes
        ' 0 to 2. The counter skips the placeholder, so entries fill the array in display order.
        ReDim GetMonitoringExtensions(DataGridView1.Rows.Count - 2)

        Dim counter As Int32 = 0

        For Each row As DataGridViewRow In DataGridView1.Rows
            If Not row.IsNewRow Then
                GetMonitoringExtensions(counter) = New SettingsMonitoringExtension
                ' Cells are looked up by column name; an empty cell becomes Nothing through CStr.
                GetMonitoringExtensions(counter).Name = CStr(row.Cells("NameCol").Value)
                GetMonitoringExtensions(counter).Extension = CStr(row.Cells("Extension").Value)
                counter += 1
            End If
        Next
    End Function

    ''' <summary>
    ''' Builds every row as the regex type, so on the next load SetNumberCleanRows places all of
    ''' them in its second pass and keeps their grid order. An empty grid gives Nothing; otherwise
    ''' the array is sized as in GetMonitoringExtensions, leaving out the placeholder row.
    ''' </summary>
    Private Function GetCleaningRows() As SettingsNumberCleaningRegex()
        If Me.DataGridView2.Rows.Count <= 0 Then Return Nothing

        ReDim GetCleaningRows(DataGridView2.Rows.Count - 2)

        Dim counter As Int32 = 0

        For Each row As DataGridViewRow In Me.DataGridView2.Rows
            If Not row.IsNewRow Then
                GetCleaningRows(counter) = New SettingsNumberCleaningRegex
                ' Columns are read by position: 0 is the search text, 1 the replacement and 2 the
                ' regex flag.
                GetCleaningRows(counter).Search = CStr(row.Cells(0).Value)
                GetCleaningRows(counter).Replace = CStr(row.Cells(1).Value)
                ' A missing RegEx value, or one that is neither Boolean nor "True" as text, is saved
                ' as False.
                If row.Cells(2).Value IsNot Nothing Then
                    If TypeOf row.Cells(2).Value Is Boolean Then
                        GetCleaningRows(counter).IsRegex = CBool(row.Cells(2).Value)
                    ElseIf TypeOf row.Cells(2).Value Is String Then
                        ' SwapRows and ReshuffleRows write moved cells back as strings, so a moved
                        ' checkbox cell may hold "True" or "False" text; the comparison ignores
                        ' letter case.
                        GetCleaningRows(counter).IsRegex = String.Equals(CStr(row.Cells(2).Value), Boolean.TrueString, StringComparison.OrdinalIgnoreCase)
                    Else
                        GetCleaningRows(counter).IsRegex = False
                    End If
                Else
                    GetCleaningRows(counter).IsRegex = False
                End If
                counter += 1
            End If
        Next
    End Function

    ''' <summary>
    ''' Implements ISettings.Changed from the flag that SetChanged sets and SaveSettings clears.
    ''' </summary>
    Public ReadOnly Property Changed As Boolean Implements ISettings.Changed
        Get
            Return _changed
        End Get
    End Property

    ''' <summary>
    ''' Central change hook for the edit handlers. Before LoadSettings finishes it does nothing.
    ''' Afterwards it marks the page changed and copies all controls into the account. On the first
    ''' edit of a new account it also clears IsNew, enables deletion and raises AccountUsed, and it
    ''' then raises SettingsChanged. Because it runs on every edit, controls changed by code after
    ''' loading also update the account.
    ''' </summary>
    Private Sub SetChanged()
        If _enableChangeDetection Then
            _changed = True
            InternalSave()
            If IsNew Then
                _account.IsNew = False
                btnDelete.Enabled = True
                RaiseEvent AccountUsed()
            End If

            RaiseEvent SettingsChanged(Me, New SettingsChangedEventArgs(_changed, False))
        End If
    End Sub

    ''' <summary>
    ''' NoMoreAccountsAllowed disables the tabs, shows the covering panel and returns early;
    ''' DefaultStatus falls through, which enables the tabs and hides the panel.
    ''' </summary>
    Private Sub SetSpecialStatus(status As PanelAccountStatus)
        Select Case status
            Case PanelAccountStatus.ShowReadOnly
                Throw New NotImplementedException("Readonly settings page not available yet")
            Case PanelAccountStatus.NoMoreAccountsAllowed
                TabControl1.Enabled = False
                pnlNoMoreAccountsAllowed.Visible = True
                Exit Sub
        End Select

        TabControl1.Enabled = True
        pnlNoMoreAccountsAllowed.Visible = False
    End Sub

    ''' <summary>
    ''' Any keypress marks the description as chosen by the user, which stops the extension box from
    ''' overwriting it. Text set by code raises no KeyPress, so copying from the extension leaves
    ''' the flag False.
    ''' </summary>
    Private Sub tbDescription_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbDescription.KeyPress
        tbDescription.Tag = True
    End Sub

    Private Sub tbDescription_TextChanged(sender As Object, e As EventArgs) Handles tbDescription.TextChanged
        SetChanged()
    End Sub

    ''' <summary>
    ''' While the description is not yet chosen by the user, it follows the extension: typing 201 as
    ''' the extension sets the description to 201 as well, and that assignment runs SetChanged
    ''' again.
    ''' </summary>
    Private Sub tbExtension_TextChanged(sender As Object, e As EventArgs) Handles tbExtension.TextChanged
        SetChanged()

        If _enableChangeDetection Then
            ' A Tag of Nothing is treated the same as False.
            If IsNothing(tbDescription.Tag) OrElse Not CBool(tbDescription.Tag) Then
                tbDescription.Text = tbExtension.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' After loading, every change to the server name starts a reachability check.
    ''' </summary>
    Private Sub tbServerName_TextChanged(sender As Object, e As EventArgs) Handles tbServerName.TextChanged
        SetChanged()

        If _enableChangeDetection Then CheckConnection()
    End Sub

    ''' <summary>
    ''' A keypress is handled as a value change, so SetChanged and the connection check run while
    ''' the user types, not only when the box commits a new value. The check reads the box's current
    ''' Value.
    ''' </summary>
    Private Sub nudPortNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles nudPortNumber.KeyPress
        nudPortNumber_ValueChanged(sender, e)
    End Sub

    Private Sub nudPortNumber_ValueChanged(sender As Object, e As EventArgs) Handles nudPortNumber.ValueChanged
        SetChanged()

        If _enableChangeDetection Then CheckConnection()
    End Sub

    Private Sub tbUserName_TextChanged(sender As Object, e As EventArgs) Handles tbUserName.TextChanged
        SetChanged()
    End Sub

    Private Sub tbPassword_TextChanged(sender As Object, e As EventArgs) Handles tbPassword.TextChanged
        SetChanged()
    End Sub

    Private Sub tbContext_TextChanged(sender As Object, e As EventArgs) Handles tbContext.TextChanged
        SetChanged()
    End Sub

    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        SetChanged()
    End Sub

    ''' <summary>
    ''' Rows removed by the remove buttons or by the template's clear reach SetChanged through this
    ''' event, which is why those handlers do not call it themselves.
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        SetChanged()
    End Sub

    Private Sub DataGridView2_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellValueChanged
        SetChanged()
    End Sub

    Private Sub DataGridView2_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView2.RowsRemoved
        SetChanged()
    End Sub

    ''' <summary>
    ''' Set only by the delete button; SaveSettings passes it to the wrapper.
    ''' </summary>
    Private _deleted As Boolean = False
    Public ReadOnly Property IsDeleted As Boolean
        Get
            Return _deleted
        End Get
    End Property

    ''' <summary>
    ''' The flag must be set before SetChanged runs, so that the account is marked changed and
    ''' SaveSettings passes the deletion on. The event then tells listeners which account was
    ''' removed.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        _deleted = True
        SetChanged()
        RaiseEvent AccountDeleted(sender, New AccountDeletedEventArgs(_account))
    End Sub
#End Region

#Region "IPChecks"
    ''' <summary>
    ''' Declared WithEvents so that cc_Status receives its Status events.
    ''' </summary>
    Private WithEvents cc As New IPConnectionChecker

    ''' <summary>
    ''' Asks the checker about the current server text and port; it is called after each server or
    ''' port change once loading has finished.
    ''' </summary>
    Private Sub CheckConnection()
        cc.Check(tbServerName.Text, CInt(nudPortNumber.Value), 500)
    End Sub

    ''' <summary>
    ''' Delegate matching ChangeConnectionState, used to move status updates onto the UI thread.
    ''' </summary>
    Public Delegate Sub SetIPConnectionCheckStatus(ByVal sender As Object, ByVal e As ConnectionCheckStatus)

    ''' <summary>
    ''' Status events may arrive on a thread other than the one that owns the controls. In that case
    ''' the update is invoked on the owning thread, and skipped while the window handle does not
    ''' exist, since Invoke needs a handle. Otherwise the picture box is updated directly.
    ''' </summary>
    Private Sub cc_Status(sender As Object, e As ConnectionCheckEventArgs) Handles cc.Status
        If PictureBox1.InvokeRequired Then
            Dim d As New SetIPConnectionCheckStatus(AddressOf ChangeConnectionState)
            If Me.IsHandleCreated Then Me.Invoke(d, New Object() {Nothing, e.Status})
        Else
            ChangeConnectionState(Nothing, e.Status)
        End If
    End Sub

    ''' <summary>
    ''' Maps each check status to an image. Searching alternates between two images on successive
    ''' events, and any status not listed leaves the image as it was.
    ''' </summary>
    Private Sub ChangeConnectionState(sender As Object, e As ConnectionCheckStatus)
        Select Case e
            Case ConnectionCheckStatus.ConnectionAvailable
                PictureBox1.Image = My.Resources.ConnectionTestOK

            Case ConnectionCheckStatus.Error
                PictureBox1.Image = My.Resources.ConnectionTestFailed

            Case ConnectionCheckStatus.Searching
                PictureBox1.Image = GetNextSearchImage()

            Case ConnectionCheckStatus.Timeout
                PictureBox1.Image = My.Resources.ConnectionTestTimeout
        End Select
    End Sub

    Private Function GetNextSearchImage() As Image
        ' The Static flag keeps its value between calls on this instance, so results alternate:
        ' the first call returns the B image, the next the A image, and so on.
        Static imgState As Boolean = False

        Dim result As Image

        If imgState Then
            imgState = False
            result = My.Resources.ConnectionTestA
        Else
            imgState = True
            result = My.Resources.ConnectionTestB
        End If

        Return result
    End Function
#End Region

#Region "Event Catching"
    ''' <summary>
    ''' Dialog title and file filter shared by every browse button in the event section.
    ''' </summary>
    Private Const EventCatcherExcutableSearchTitle As String = "Select file to be executed on selected event"
    Private Const EventCatcherExcutableSearchFilter As String = "Executables (*.exe, *.com, *.bat)|*.exe;*.com;*.bat;|All files (*.*)|*.*"

    ''' <summary>
    ''' The text box follows the checkbox only after loading, because LoadSettings sets both
    ''' controls itself. The same pattern repeats for each event below.
    ''' </summary>
    Private Sub ECballoonIncomingCallEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles ECballoonIncomingCallEnabled.CheckedChanged
        If _enableChangeDetection Then Me.ECballoonIncomingCallURI.Enabled = Me.ECballoonIncomingCallEnabled.Checked
        SetChanged()
    End Sub

    Private Sub ECballoonIncomingCallURI_TextChanged(sender As Object, e As EventArgs) Handles ECballoonIncomingCallURI.TextChanged
        SetChanged()
    End Sub

    ''' <summary>
    ''' The text box receives the helper's result for the chosen file and the current text. Setting
    ''' Text raises TextChanged, which records the change.
    ''' </summary>
    Private Sub btnECballoonIncomingCall_Click(sender As Object, e As EventArgs) Handles btnECballoonIncomingCall.Click
        ECballoonIncomingCallURI.Text = TTT.StringHelper.isEmpty(TTT.IO.IO.BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECballoonIncomingCallURI.Text)
    End Sub

    Private Sub ECballoonOutgoingCallEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles ECballoonOutgoingCallEnabled.CheckedChanged
        If _enableChangeDetection Then Me.ECballoonOutgoingCallURI.Enabled = Me.ECballoonOutgoingCallEnabled.Checked
        SetChanged()
    End Sub

    Private Sub ECballoonOutgoingCallURI_TextChanged(sender As Object, e As EventArgs) Handles ECballoonOutgoingCallURI.TextChanged
        SetChanged()
    End Sub

    Private Sub btnECballoonOutgoingCall_Click(sender As Object, e As EventArgs) Handles btnECballoonOutgoingCall.Click
        ECballoonOutgoingCallURI.Text = TTT.StringHelper.isEmpty(TTT.IO.IO.BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECballoonOutgoingCallURI.Text)
    End Sub

    Private Sub ECOnRingEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles ECOnRingEnabled.CheckedChanged
        If _enableChangeDetection Then Me.ECOnRingURI.Enabled = Me.ECOnRingEnabled.Checked
        SetChanged()
    End Sub

    Private Sub ECOnRingURI_TextChanged(sender As Object, e As EventArgs) Handles ECOnRingURI.TextChanged
        SetChanged()
    End Sub

    Private Sub btnECOnRing_Click(sender As Object, e As EventArgs) Handles btnECOnRing.Click
        ECOnRingURI.Text = TTT.StringHelper.isEmpty(TTT.IO.IO.BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnRingURI.Text)
    End Sub

    Private Sub ECOnAnswerEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles ECOnAnswerEnabled.CheckedChanged
        If _enableChangeDetection Then Me.ECOnAnswerURI.Enabled = Me.ECOnAnswerEnabled.Checked
        SetChanged()
    End Sub

    Private Sub ECOnAnswerURI_TextChanged(sender As Object, e As EventArgs) Handles ECOnAnswerURI.TextChanged
        SetChanged()
    End Sub

    Private Sub btnECOnAnswer_Click(sender As Object, e As EventArgs) Handles btnECOnAnswer.Click
        ECOnAnswerURI.Text = TTT.StringHelper.isEmpty(TTT.IO.IO.BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnAnswerURI.Text)
    End Sub

    Private Sub ECOnHangupEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles ECOnHangupEnabled.CheckedChanged
        If _enableChangeDetection Then Me.ECOnHangupURI.Enabled = Me.ECOnHangupEnabled.Checked
        SetChanged()
    End Sub

    Private Sub ECOnHangupURI_TextChanged(sender As Object, e As EventArgs) Handles ECOnHangupURI.TextChanged
        SetChanged()
    End Sub

    Private Sub btnECOnHangup_Click(sender As Object, e As EventArgs) Handles btnECOnHangup.Click
        ECOnHangupURI.Text = TTT.StringHelper.isEmpty(TTT.IO.IO.BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnHangupURI.Text)
    End Sub

    ''' <summary>
    ''' These handlers are named Outgoing but are wired to the Initiated controls, which
    ''' LoadSettings and GetEventCatchList map to the OnOriginated event type.
    ''' </summary>
    Private Sub ECOnOutgoingEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles ECOnInitiatedEnabled.CheckedChanged
        If _enableChangeDetection Then Me.ECOnInitiatedURI.Enabled = Me.ECOnInitiatedEnabled.Checked
        SetChanged()
    End Sub

    Private Sub ECOnOutgoingURI_TextChanged(sender As Object, e As EventArgs) Handles ECOnInitiatedURI.TextChanged
        SetChanged()
    End Sub

    Private Sub btnECOnOutgoing_Click(sender As Object, e As EventArgs) Handles btnECOnOutgoing.Click
        ECOnInitiatedURI.Text = TTT.StringHelper.isEmpty(TTT.IO.IO.BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnInitiatedURI.Text)
    End Sub

    Private Sub ECOnAsteriskConnectedEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles ECOnAsteriskConnectedEnabled.CheckedChanged
        If _enableChangeDetection Then Me.ECOnAsteriskConnectedURI.Enabled = Me.ECOnAsteriskConnectedEnabled.Checked
        SetChanged()
    End Sub

    Private Sub ECOnAsteriskConnectedURI_TextChanged(sender As Object, e As EventArgs) Handles ECOnAsteriskConnectedURI.TextChanged
        SetChanged()
    End Sub

    Private Sub btnECOnAsteriskConnected_Click(sender As Object, e As EventArgs) Handles btnECOnAsteriskConnected.Click
        ECOnAsteriskConnectedURI.Text = TTT.StringHelper.isEmpty(TTT.IO.IO.BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnAsteriskConnectedURI.Text)
    End Sub

    Private Sub ECOnAsteriskLogoffEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles ECOnAsteriskLogoffEnabled.CheckedChanged
        If _enableChangeDetection Then Me.ECOnAsteriskLogoffURI.Enabled = Me.ECOnAsteriskLogoffEnabled.Checked
        SetChanged()
    End Sub

    Private Sub ECOnAsteriskLogoffURI_TextChanged(sender As Object, e As EventArgs) Handles ECOnAsteriskLogoffURI.TextChanged
        SetChanged()
    End Sub

    Private Sub btnECOnAsteriskLogoff_Click(sender As Object, e As EventArgs) Handles btnECOnAsteriskLogoff.Click
        ECOnAsteriskLogoffURI.Text = TTT.StringHelper.isEmpty(TTT.IO.IO.BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnAsteriskLogoffURI.Text)
    End Sub

    Private Sub ECOnSessionLockEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles ECOnSessionLockEnabled.CheckedChanged
        If _enableChangeDetection Then ECOnSessionLock.Enabled = ECOnSessionLockEnabled.Checked
        SetChanged()
    End Sub

    Private Sub ECOnSessionLock_TextChanged(sender As Object, e As EventArgs) Handles ECOnSessionLock.TextChanged
        SetChanged()
    End Sub

    Private Sub btnECOnSessionLock_Click(sender As Object, e As EventArgs) Handles btnECOnSessionLock.Click
        ECOnSessionLock.Text = TTT.StringHelper.isEmpty(TTT.IO.IO.BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnSessionLock.Text)
    End Sub

    Private Sub ECOnSessionUnlockEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles ECOnSessionUnlockEnabled.CheckedChanged
        If _enableChangeDetection Then ECOnSessionUnlock.Enabled = ECOnSessionUnlockEnabled.Checked
        SetChanged()
    End Sub

    Private Sub ECOnSessionUnlock_TextChanged(sender As Object, e As EventArgs) Handles ECOnSessionUnlock.TextChanged
        SetChanged()
    End Sub

    Private Sub btnECOnSessionUnlock_Click(sender As Object, e As EventArgs) Handles btnECOnSessionUnlock.Click
        ECOnSessionUnlock.Text = TTT.StringHelper.isEmpty(TTT.IO.IO.BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnSessionUnlock.Text)
    End Sub

    ''' <summary>
    ''' Builds the event list in a fixed order, with one entry per text box that holds text. An
    ''' empty box is dropped even if its checkbox is ticked, while a filled box with an unticked
    ''' checkbox is kept as a disabled entry. LoadSettings reverses this mapping.
    ''' </summary>
    Private Function GetEventCatchList() As List(Of UserAttachedEventDefinition)
        Dim result As New List(Of UserAttachedEventDefinition)

        If Not String.IsNullOrEmpty(ECballoonIncomingCallURI.Text) Then
            result.Add(New UserAttachedEventDefinition(ECballoonIncomingCallURI.Text, SettingsADATEventType.OnBalloonClickOnRing, ECballoonIncomingCallEnabled.Checked))
        End If

        If Not String.IsNullOrEmpty(ECballoonOutgoingCallURI.Text) Then
            result.Add(New UserAttachedEventDefinition(ECballoonOutgoingCallURI.Text, SettingsADATEventType.OnBalloonClickOnOutgoingCall, ECballoonOutgoingCallEnabled.Checked))
        End If

        If Not String.IsNullOrEmpty(ECOnRingURI.Text) Then
            result.Add(New UserAttachedEventDefinition(ECOnRingURI.Text, SettingsADATEventType.OnRing, ECOnRingEnabled.Checked))
        End If

        If Not String.IsNullOrEmpty(ECOnInitiatedURI.Text) Then
            result.Add(New UserAttachedEventDefinition(ECOnInitiatedURI.Text, SettingsADATEventType.OnOriginated, ECOnInitiatedEnabled.Checked))
        End If

        If Not String.IsNullOrEmpty(ECOnAnswerURI.Text) Then
            result.Add(New UserAttachedEventDefinition(ECOnAnswerURI.Text, SettingsADATEventType.OnAnswered, ECOnAnswerEnabled.Checked))
        End If

        If Not String.IsNullOrEmpty(ECOnHangupURI.Text) Then
            result.Add(New UserAttachedEventDefinition(ECOnHangupURI.Text, SettingsADATEventType.OnHangup, ECOnHangupEnabled.Checked))
        End If

        If Not String.IsNullOrEmpty(ECOnAsteriskConnectedURI.Text) Then
            result.Add(New UserAttachedEventDefinition(ECOnAsteriskConnectedURI.Text, SettingsADATEventType.OnAccountConnected, ECOnAsteriskConnectedEnabled.Checked))
        End If

        If Not String.IsNullOrEmpty(ECOnAsteriskLogoffURI.Text) Then
            result.Add(New UserAttachedEventDefinition(ECOnAsteriskLogoffURI.Text, SettingsADATEventType.OnAccountLogoff, ECOnAsteriskLogoffEnabled.Checked))
        End If

        If Not String.IsNullOrEmpty(ECOnSessionLock.Text) Then
            result.Add(New UserAttachedEventDefinition(ECOnSessionLock.Text, SettingsADATEventType.OnSessionLock, ECOnSessionLockEnabled.Checked))
        End If

        If Not String.IsNullOrEmpty(ECOnSessionUnlock.Text) Then
            result.Add(New UserAttachedEventDefinition(ECOnSessionUnlock.Text, SettingsADATEventType.OnSessionUnlock, ECOnSessionUnlockEnabled.Checked))
        End If

        Return result
    End Function

    ''' <summary>
    ''' Records the caret of the event text box the user last typed or clicked in. The own-number
    ''' and own-name links are disabled while that box's Tag is "onhangup" and enabled for any other
    ''' box.
    ''' </summary>
    Private Sub EventCatcherTextboxCursorChanged(sender As Object, e As EventArgs)
        Dim senderTextbox As TextBox = DirectCast(sender, TextBox)

        Dim eventType As String = CStr(senderTextbox.Tag)

        If eventType = "onhangup" Then
            LLAddOwnID.Enabled = False
            LLAddOwnName.Enabled = False
        Else
            LLAddOwnID.Enabled = True
            LLAddOwnName.Enabled = True
        End If

        UpdateLastCursorLocation(senderTextbox)
    End Sub

    ''' <summary>
    ''' Stores the box and its selection as a start and end position: a selection starting at 4 with
    ''' length 3 gives start 4 and end 7, and with nothing selected both are equal.
    ''' </summary>
    Private Sub UpdateLastCursorLocation(textboxObject As TextBox)
        _lastSelectedTextBoxObject = textboxObject

        _lastSelectedTextBoxCharLocStart = textboxObject.SelectionStart
        _lastSelectedTextBoxCharLocEnd = textboxObject.SelectionStart + textboxObject.SelectionLength
    End Sub

    ''' <summary>
    ''' Shared between the caret handlers and HandleInsertCodeClicked. The box is Nothing and both
    ''' positions are -1 until the user first types or clicks in an event box.
    ''' </summary>
    Private _lastSelectedTextBoxObject As TextBox = Nothing
    Private _lastSelectedTextBoxCharLocStart As Int32 = -1
    Private _lastSelectedTextBoxCharLocEnd As Int32 = -1

    ''' <summary>
    ''' Attaches the caret handlers only to text boxes that sit directly in a group box placed
    ''' directly on the event tab; deeper nesting is not searched. Both key and mouse down and up
    ''' events are used, so the recorded selection follows every caret movement.
    ''' </summary>
    Private Sub LoadLastSelectionEvents()
        For Each ctrl As Control In tabEventCatchers.Controls
            Dim grb As GroupBox = TryCast(ctrl, GroupBox)
            If grb IsNot Nothing Then
                For Each innerCtrl As Control In grb.Controls
                    Dim txtBox As TextBox = TryCast(innerCtrl, TextBox)
                    If txtBox IsNot Nothing Then
                        AddHandler txtBox.KeyDown, AddressOf EventCatcherTextboxCursorChanged
                        AddHandler txtBox.KeyUp, AddressOf EventCatcherTextboxCursorChanged
                        AddHandler txtBox.MouseDown, AddressOf EventCatcherTextboxCursorChanged
                        AddHandler txtBox.MouseUp, AddressOf EventCatcherTextboxCursorChanged
                    End If
                Next
            End If
        Next
    End Sub
#End Region

#Region "Monitoring extensions"
    ''' <summary>
    ''' Moves the selected monitoring row one place up, then records the change; the other sort
    ''' buttons follow the same pattern.
    ''' </summary>
    Private Sub btnMonExtSortUp_Click(sender As Object, e As EventArgs) Handles btnMonExtSortUp.Click
        SwapRows(Mode.Up, DataGridView1)
        SetChanged()
    End Sub

    Private Sub btnMonExtSortDown_Click(sender As Object, e As EventArgs) Handles btnMonExtSortDown.Click
        SwapRows(Mode.Down, DataGridView1)
        SetChanged()
    End Sub

    ''' <summary>
    ''' Sorting by a column header changes the saved order, so it counts as a change.
    ''' </summary>
    Private Sub DataGridView1_Sorted(sender As Object, e As EventArgs) Handles DataGridView1.Sorted
        SetChanged()
    End Sub
    Private Sub btnMonExtSortTop_Click(sender As Object, e As EventArgs) Handles btnMonExtSortTop.Click
        SwapRows(Mode.Top, DataGridView1)
        SetChanged()
    End Sub
    Private Sub btnMonExtSortBottom_Click(sender As Object, e As EventArgs) Handles btnMonExtSortBottom.Click
        SwapRows(Mode.Bottom, DataGridView1)
        SetChanged()
    End Sub
    ''' <summary>
    ''' Direction for SwapRows: one step (Up, Down) or to an end (Top, Bottom).
    ''' </summary>
    Public Enum Mode As Integer
        Top = 0
        Up = 1
        Down = 2
        Bottom = 3
    End Enum
    ''' <summary>
    ''' Works on the first selected row found from the top. Nothing happens when no row is selected,
    ''' when the placeholder is selected, or when the move would pass an end: Up and Top need a row
    ''' above, and Down and Bottom need a real row below. With three entries plus the placeholder
    ''' (Count 4), Down on row 2 does nothing, while Down on row 1 swaps rows 1 and 2.
    ''' </summary>
    Private Sub SwapRows(range As Mode, ByRef theDatagrid As DataGridView)
        Dim selectedRow As Int32 = -1
        Dim i As Int32
        For i = 0 To theDatagrid.Rows.Count - 1
            If theDatagrid.Rows(i).Selected Then
                selectedRow = i
                Exit For
            End If
        Next
        If selectedRow <> -1 AndAlso selectedRow <> theDatagrid.Rows.Count - 1 Then
            If ((range = Mode.Down OrElse range = Mode.Bottom) AndAlso selectedRow < theDatagrid.Rows.Count - 2) _
                OrElse ((range = Mode.Up OrElse range = Mode.Top) AndAlso selectedRow > 0) Then
                ' Holds the moved row's values as text, with room for at most five columns; an
                ' empty cell becomes an empty string. Because moved values are written back as
                ' strings, a checkbox cell ends up holding "True" or "False" text, which
                ' GetCleaningRows accepts.
                Dim sTmp As String() = New String(4) {}

                ' Copy the row that we wish to insert into a temporary array 
                For i = 0 To theDatagrid.Columns.Count - 1
                    Dim cellValue As Object = theDatagrid.Rows(selectedRow).Cells(i).Value
                    If cellValue IsNot Nothing Then
                        sTmp(i) = cellValue.ToString()
                    Else
                        sTmp(i) = String.Empty
                    End If
                Next

                Dim newRow As Int32
                ' Only the one-step modes need a target here; Top and Bottom work theirs out in
                ' ReshuffleRows.
                If range = Mode.Down Then
                    newRow = selectedRow + 1
                ElseIf range = Mode.Up Then
                    newRow = selectedRow - 1
                End If

                ' Determine the direction that the contents are to be moved 
                If range = Mode.Up OrElse range = Mode.Down Then
                    'Move
                    For i = 0 To theDatagrid.Columns.Count - 1
                        ' The selected row takes the neighbour's original values and the neighbour
                        ' takes the saved text; the selection then moves with the row.
                        theDatagrid.Rows(selectedRow).Cells(i).Value = theDatagrid.Rows(newRow).Cells(i).Value
                        theDatagrid.Rows(newRow).Cells(i).Value = sTmp(i)
                    Next
                    ToSelect(newRow, theDatagrid)
                ElseIf range = Mode.Top OrElse range = Mode.Bottom Then
                    ReshuffleRows(sTmp, selectedRow, range, theDatagrid)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the saved row to an end by shifting the rows in between by one place, then writes the
    ''' saved values into the end row and selects it.
    ''' </summary>
    Private Sub ReshuffleRows(sTmp() As String, selectedRow As Int32, range As Mode, ByRef theDatagrid As DataGridView)

        If range = Mode.Top Then
            Dim newRow = 0
            ' Copying runs upwards from the selected row, so each row is overwritten only after it
            ' has been read. With row 2 selected, row 2 takes row 1, row 1 takes row 0, and row 0
            ' takes the saved values.
            If selectedRow > newRow Then
                ' Move the necessary row contents up one row. 
                For j As Int32 = selectedRow To 1 Step -1
                    For i As Int32 = 0 To theDatagrid.Columns.Count - 1
                        theDatagrid.Rows(j).Cells(i).Value = theDatagrid.Rows(j - 1).Cells(i).Value
                    Next
                Next
                For i As Int32 = 0 To theDatagrid.Columns.Count - 1
                    theDatagrid.Rows(newRow).Cells(i).Value = sTmp(i).ToString()
                Next
                ' Reselect the new row 
                ToSelect(newRow, theDatagrid)
            End If
        Else
            ' The last real row sits just above the placeholder, so Count 5 gives index 3.
            Dim newRow = theDatagrid.Rows.Count - 2
            ' Copying runs downwards from the selected row. With row 1 selected and the last real
            ' row at 3, row 1 takes row 2, row 2 takes row 3, and row 3 takes the saved values.
            If selectedRow < newRow Then
                ' Move the necessary row contents down one row. 
                For j As Int32 = selectedRow To newRow - 1
                    For i As Int32 = 0 To theDatagrid.Columns.Count - 1
                        theDatagrid.Rows(j).Cells(i).Value = theDatagrid.Rows(j + 1).Cells(i).Value
                    Next
                Next
                For i As Int32 = 0 To theDatagrid.Columns.Count - 1
                    theDatagrid.Rows(newRow).Cells(i).Value = sTmp(i).ToString()
                Next
                ' Reselect the new row 
                ToSelect(newRow, theDatagrid)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Selects the row that now holds the moved values.
    ''' </summary>
    Private Sub ToSelect(newRow As Int32, theDatagrid As DataGridView)
        theDatagrid.Rows(newRow).Selected = True
    End Sub
    ''' <summary>
    ''' Removes the selected rows except the placeholder at the last index; each removal reaches
    ''' SetChanged through the RowsRemoved handler.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        For Each row As DataGridViewRow In Me.DataGridView1.SelectedRows
            If row.Index < Me.DataGridView1.Rows.Count - 1 Then
                Me.DataGridView1.Rows.RemoveAt(row.Index)
            End If
        Next
    End Sub

    Private Sub cboMonExtPopupSetting_CheckedChanged(sender As Object, e As EventArgs)
        SetChanged()
    End Sub
#End Region

#Region "Cleaning dial numbers"
    Private Sub btnClnNumSortTop_Click(sender As Object, e As EventArgs) Handles btnClnNumSortTop.Click
        SwapRows(Mode.Top, DataGridView2)
        SetChanged()
    End Sub

    Private Sub btnClnNumSortUp_Click(sender As Object, e As EventArgs) Handles btnClnNumSortUp.Click
        SwapRows(Mode.Up, DataGridView2)
        SetChanged()
    End Sub

    Private Sub btnClnNumSortDown_Click(sender As Object, e As EventArgs) Handles btnClnNumSortDown.Click
        SwapRows(Mode.Down, DataGridView2)
        SetChanged()
    End Sub

    Private Sub btnClnNumSortBottom_Click(sender As Object, e As EventArgs) Handles btnClnNumSortBottom.Click
        SwapRows(Mode.Bottom, DataGridView2)
        SetChanged()
    End Sub

    ''' <summary>
    ''' Same removal as for the monitoring grid, applied to the cleaning rows; SetChanged again runs
    ''' through RowsRemoved.
    ''' </summary>
    Private Sub btnClnNumDel_Click(sender As Object, e As EventArgs) Handles btnClnNumDel.Click
        For Each row As DataGridViewRow In Me.DataGridView2.SelectedRows
            If row.Index < Me.DataGridView2.Rows.Count - 1 Then
                Me.DataGridView2.Rows.RemoveAt(row.Index)
            End If
        Next
    End Sub

    Private Sub DataGridView2_Sorted(sender As Object, e As EventArgs) Handles DataGridView2.Sorted
        SetChanged()
    End Sub

    ''' <summary>
    ''' Loads the template of cleaning rows. When at least one real row exists besides the
    ''' placeholder, the user chooses: Yes clears the grid first, No keeps the rows and appends the
    ''' template, and anything else cancels. The style combines OkCancel (1) and AbortRetryIgnore
    ''' (2) into 3, which is the YesNoCancel button set, so Yes and No are the results tested.
    ''' </summary>
    Private Sub btnClnNumTemplate_Click(sender As Object, e As EventArgs) Handles btnClnNumTemplate.Click
        If Me.DataGridView2.Rows.Count > 1 Then
            Select Case MsgBox("Do you wish to remove all current rows?" & vbCrLf &
                               vbCrLf &
                               "Choose ""Yes"" to remove all rows and add the template (Advised)" & vbCrLf &
                               "Choose ""No"" to append all rows and add the template rows" & vbCrLf &
                               vbCrLf &
                               "Chosen template: Template NL", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "All current cleanup rows will be lost")
                Case MsgBoxResult.Yes
                    Me.DataGridView2.Rows.Clear()
                Case MsgBoxResult.No
                    'Do nothing
                Case Else
                    Exit Sub
            End Select
        End If

        ' Each tuple holds the regex flag, the search text and the replacement; all seven are
        ' plain text replacements.
        Dim lstDefaultValues As New List(Of Tuple(Of Boolean, String, String))

        lstDefaultValues.Add(New Tuple(Of Boolean, String, String)(False, " ", ""))
        lstDefaultValues.Add(New Tuple(Of Boolean, String, String)(False, "-", ""))
        lstDefaultValues.Add(New Tuple(Of Boolean, String, String)(False, "+31(0)", "0"))
        lstDefaultValues.Add(New Tuple(Of Boolean, String, String)(False, "0031", "0"))
        lstDefaultValues.Add(New Tuple(Of Boolean, String, String)(False, "+31", "0"))
        lstDefaultValues.Add(New Tuple(Of Boolean, String, String)(False, "(0)", ""))
        lstDefaultValues.Add(New Tuple(Of Boolean, String, String)(False, "+", "00"))

        ' The rows are converted to the regex type, so SetNumberCleanRows adds them in its second
        ' pass with the regex box unticked.
        Dim arrDefaultValues(lstDefaultValues.Count - 1) As SettingsNumberCleaningRegex

        Dim i As Int32 = 0
        For Each defaultValueTuple In lstDefaultValues
            Dim defaultValueClass As New SettingsNumberCleaningRegex
            defaultValueClass.IsRegex = defaultValueTuple.Item1
            defaultValueClass.Search = defaultValueTuple.Item2
            defaultValueClass.Replace = defaultValueTuple.Item3

            arrDefaultValues(i) = defaultValueClass
            i += 1
        Next

        If Not arrDefaultValues Is Nothing Then
            SetNumberCleanRows(arrDefaultValues)
        End If

        ' Records the template rows in the account.
        SetChanged()
    End Sub

    ''' <summary>
    ''' Handling this event keeps the grid from showing its default error dialog for a cell value it
    ''' cannot use.
    ''' </summary>
    Private Sub DataGridView2_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView2.DataError
    End Sub

    ''' <summary>
    ''' When the user starts a new row, the grid adds a fresh placeholder below it, so the started
    ''' row sits at Index - 1; its regex cell is set to False so that it never stays empty.
    ''' </summary>
    Private Sub DataGridView2_UserAddedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridView2.UserAddedRow
        DataGridView2.Rows(e.Row.Index - 1).Cells(2).Value = False
    End Sub
#End Region

#Region "Event Catcher Replace text"
    ''' <summary>
    ''' Inserts a placeholder code at the last recorded selection in the last used event box. If no
    ''' box has been used yet, the info text is shown instead, with %%ReplacerCode%% replaced by the
    ''' code.
    ''' </summary>
    Private Sub HandleInsertCodeClicked(textBoxToChange As TextBox, replacerCode As String, infoOnNoSelect As String)
        If _lastSelectedTextBoxObject Is Nothing Then
            MessageBox.Show(infoOnNoSelect.Replace("%%ReplacerCode%%", replacerCode))
        Else
            ' The text may have become shorter since the selection was recorded, so the end is
            ' capped at the current length and the start at the end. A recorded range 10 to 12 in
            ' a text now 8 long becomes 8 to 8, which appends the code.
            _lastSelectedTextBoxCharLocEnd = Math.Min(_lastSelectedTextBoxCharLocEnd, _lastSelectedTextBoxObject.TextLength)
            _lastSelectedTextBoxCharLocStart = Math.Min(_lastSelectedTextBoxCharLocStart, _lastSelectedTextBoxCharLocEnd)
            ' Afterwards the inserted code is selected and that selection recorded, so a second
            ' click replaces it instead of inserting another copy beside it.
            UpdateTextboxWithReplaceCode(_lastSelectedTextBoxObject, _lastSelectedTextBoxCharLocStart, _lastSelectedTextBoxCharLocEnd, replacerCode)
            _lastSelectedTextBoxObject.Focus()
            _lastSelectedTextBoxObject.SelectionStart = _lastSelectedTextBoxCharLocStart
            _lastSelectedTextBoxObject.SelectionLength = replacerCode.Length
            UpdateLastCursorLocation(_lastSelectedTextBoxObject)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the text before the start, puts the code in place of the range and keeps the text from
    ''' the end: "abcdef" with start 2, end 4 and code X gives "abXef". Setting Text raises
    ''' TextChanged, which records the change.
    ''' </summary>
    Private Sub UpdateTextboxWithReplaceCode(ByRef textboxToChange As TextBox, startPos As Int32, endPos As Int32, replaceCode As String)
        textboxToChange.Text = textboxToChange.Text.Substring(0, startPos) &
                               replaceCode &
                               _lastSelectedTextBoxObject.Text.Substring(endPos)
    End Sub

    ''' <summary>
    ''' The four link labels differ only in the resource strings they pass: the code to insert and
    ''' the message shown when no event box has been used yet.
    ''' </summary>
    Private Sub LLAddCallerID_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLAddCallerID.LinkClicked
        HandleInsertCodeClicked(_lastSelectedTextBoxObject, My.Resources.UserEventReplaceStringOA, My.Resources.UserEventInfoMessageOAReplace)
    End Sub

    Private Sub LLAddCallerName_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLAddCallerName.LinkClicked
        HandleInsertCodeClicked(_lastSelectedTextBoxObject, My.Resources.UserEventReplaceStringOAName, My.Resources.UserEventInfoMessageOANameReplace)
    End Sub

    Private Sub LLAddOwnID_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLAddOwnID.LinkClicked
        HandleInsertCodeClicked(_lastSelectedTextBoxObject, My.Resources.UserEventReplaceStringDA, My.Resources.UserEventInfoMessageDAReplace)
    End Sub

    Private Sub LLAddOwnName_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LLAddOwnName.LinkClicked
        HandleInsertCodeClicked(_lastSelectedTextBoxObject, My.Resources.UserEventReplaceStringDAName, My.Resources.UserEventInfoMessageDANameReplace)
    End Sub
#End Region

End Class

End Namespace

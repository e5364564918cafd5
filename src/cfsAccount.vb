' Edits one SettingsAccount inside a settings window: the connection fields, a grid of monitored
' extensions, a grid of number-cleaning rows, and ten event hooks that each pair a command path
' with an enabled flag. On Load, loadSettings copies the account into the controls and only then
' switches change detection on. From then on, edits go through setChanged, which writes all
' controls back into the account at once and raises SettingsChanged. saveSettings later hands the
' account and the deleted flag to SettingsAccountWrapper, but only when an edit was seen. Server
' and port edits start a connection check whose Status events are brought back to the UI thread to
' swap a status picture, and both grids share one row-moving routine that treats the last row as
' the grid's new-row placeholder.
Imports ADAT.Enums
Imports ADAT.Events
Imports TTT.StringHelper
Imports TTT.AppInfo
Imports TTT.Generic
Imports TTT.IO
Public Class cfsAccount
    Implements ISettings

    ''' <summary>
    ''' Raised by setChanged on every edit after loading, carrying the changed flag.
    ''' </summary>
    Event SettingsChanged(ByVal sender As Object, ByVal e As SettingsChangedEventArgs) Implements ADAT.ISettings.SettingsChanged
    Event WarningDuringSave(ByVal sender As Object, ByVal e As WarningDuringSaveEventArgs) Implements ISettings.WarningDuringSave

    ''' <summary>
    ''' The account being edited; setChanged writes the control values into it on every edit, and
    ''' saveSettings persists it.
    ''' </summary>
    Private m_account As SettingsAccount

    ''' <summary>
    ''' Set by setChanged and cleared only by saveSettings after a save; Changed exposes it, and
    ''' saveSettings persists nothing while it is False.
    ''' </summary>
    Private m_changed As Boolean = False
    ''' <summary>
    ''' Stays False while loadSettings fills the controls, so the TextChanged and CheckedChanged
    ''' events raised by that filling do not count as edits, do not overwrite the account and do not
    ''' start connection checks. loadSettings sets it True as its last step, and nothing in this
    ''' class sets it back.
    ''' </summary>
    Private m_enablechangedetection As Boolean = False


    ''' <summary>
    ''' The account is only stored here and is not shown until Load calls loadSettings. The notice
    ''' panel is laid over the control with a 15-pixel margin on every side: for a 600 by 400
    ''' control it lands at (15,15) with a size of 570 by 370. Me.Size is read after
    ''' InitializeComponent, so it is the designer size.
    ''' </summary>
    Public Sub New(ByVal account As SettingsAccount)
        m_account = account
        InitializeComponent()
        With pnlNoMoreAccountsAllowed
            .Location = New Drawing.Point(15, 15)
            .Size = New System.Drawing.Size(Me.Size.Width - 30, Me.Size.Height - 30)
        End With

    End Sub


    Public ReadOnly Property SettingsAccount() As ADAT.SettingsAccount
        Get
            Return m_account
        End Get
    End Property

    ''' <summary>
    ''' Raised once, from setChanged, on the first edit of a new account, after isNew has been
    ''' cleared and the delete button enabled.
    ''' </summary>
    Event AccountUsed()
    Event AccountDisplayChanged(ByVal Key As String, ByVal NewDisplay As String)
    ''' <summary>
    ''' Raised by btnDelete_Click after the deletion has already been saved; Key carries the account
    ''' ID as text.
    ''' </summary>
    Event AccountDeleted(ByVal Key As String)

    ''' <summary>
    ''' Returns the ID as string of the account
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Key() As String Implements ISettings.Key
        Get
            ' ID is an Integer and is converted here to its text, so account 7 yields "7".
            Return m_account.ID
        End Get
    End Property

    ''' <summary>
    ''' The string used to show the control usage in the list of controls
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MenuDisplay() As String Implements ADAT.ISettings.MenuDisplay
        Get
            ' A new account is listed as "(new)" until its first edit, when setChanged clears
            ' isNew and the list shows the description instead.
            If isNew Then
                Return "(new)"
            Else
                Return m_account.Description
            End If
        End Get
    End Property

    ''' <summary>
    ''' The string used to show the control usage in the header above the account
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property HeaderDisplay() As String Implements ISettings.HeaderDisplay
        Get
            ' The header reads "Account" whether or not the account is new.
            If isNew Then
                Return "Account"
            Else
                Return "Account"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns if this is just a new account. Used for showing a notice of a new account
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property isNew() As Boolean
        Get
            ' Read straight from the account, so it turns False in the same step in which
            ' setChanged clears the account's isNew.
            Return m_account.isNew
        End Get
    End Property

    Public ReadOnly Property ID() As Integer
        Get
            Return m_account.ID
        End Get
    End Property

    ''' <summary>
    ''' loadSettings must run before anything else here, because change detection is still off while
    ''' it fills the controls.
    ''' </summary>
    Private Sub cfsAccountExtension_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadSettings()
        loadTooltips()
        LoadLastSelectionEvents()
    End Sub

    ''' <summary>
    ''' A single ToolTip instance carries the text for every listed control, each text taken from
    ''' the project resources.
    ''' </summary>
    Private Sub loadTooltips()
        With New ToolTip
            .SetToolTip(tbServerName, My.Resources.TTSettingsAccountServerName)
            .SetToolTip(nudPortNumber, My.Resources.TTSettingsAccountPortNumber)
            .SetToolTip(tbDescription, My.Resources.TTSettingsAccountDescription)
            .SetToolTip(tbUserName, My.Resources.TTSettingsAccountAsteriskUsername)
            .SetToolTip(tbPassword, My.Resources.TTSettingsAccountAsteriskPassword)
            .SetToolTip(tbExtension, My.Resources.TTSettingsAccountExtension)
            .SetToolTip(tbContext, My.Resources.TTSettingsAccountAsteriskContext)

            .SetToolTip(btnMonExtSortTop, My.Resources.TTSettingsAccountSortToTop)
            .SetToolTip(btnMonExtSortUp, My.Resources.TTSettingsAccountSortUp)
            .SetToolTip(btnMonExtSortDown, My.Resources.TTSettingsAccountSortDown)
            .SetToolTip(btnMonExtSortBottom, My.Resources.TTSettingsAccountSortToBottom)
            .SetToolTip(Button1, My.Resources.TTSettingsAccountMonitorRemove)
            .SetToolTip(DataGridView1, My.Resources.TTSettingsAccountMonitorGrid)

            .SetToolTip(ECballoonIncomingCallEnabled, My.Resources.TTSettingsAccountEventToggleIncommingBalloon)
            .SetToolTip(ECballoonOutgoingCallEnabled, My.Resources.TTSettingsAccountEventToggleOutgoingBalloon)


            .SetToolTip(ECOnAsteriskConnectedEnabled, My.Resources.TTSettingsAccountEventToggleOnConnect)
            .SetToolTip(ECOnAsteriskLogoffEnabled, My.Resources.TTSettingsAccountEventToggleOnLogoff)

            .SetToolTip(ECOnRingEnabled, My.Resources.TTSettingsAccountEventToggleOnRing)
            .SetToolTip(ECOnAnswerEnabled, My.Resources.TTSettingsAccountEventToggleOnAnswer)
            .SetToolTip(ECOnHangupEnabled, My.Resources.TTSettingsAccountEventToggleOnHangup)
            .SetToolTip(ECOnInitiatedEnabled, My.Resources.TTSettingsAccountEventToggleOnInitiated)

            .SetToolTip(ECOnSessionLockEnabled, My.Resources.TTSettingsAccountEventToggleOnSessionLock)
            .SetToolTip(ECOnSessionUnlockEnabled, My.Resources.TTSettingsAccountEventToggleOnSessionUnlock)

            .SetToolTip(btnClnNumSortTop, My.Resources.TTSettingsAccountDialTransformSortToTop)
            .SetToolTip(btnClnNumSortUp, My.Resources.TTSettingsAccountDialTransformSortUp)
            .SetToolTip(btnClnNumSortDown, My.Resources.TTSettingsAccountDialTransformSortDown)
            .SetToolTip(btnClnNumSortBottom, My.Resources.TTSettingsAccountDialTransformSortToBottom)
            .SetToolTip(btnClnNumTemplate, My.Resources.TTSettingsAccountDialTransformLoadTemplate)
            .SetToolTip(btnClnNumDel, My.Resources.TTSettingsAccountDialTransformRemoveRow)

            .SetToolTip(btnDelete, My.Resources.TTSettingsAccountDeleteAccount)
        End With
    End Sub

    Public Sub loadSettings() Implements ISettings.loadSettings
        tbDescription.Text = m_account.Description
        ' Tag records whether the description is the user's own text: True when the stored
        ' description is non-empty or, later, once a key is typed into the box. While it is not
        ' True, tbExtension_TextChanged copies the extension into the description.
        tbDescription.Tag = Not String.IsNullOrEmpty(m_account.Description)
        tbExtension.Text = m_account.Extension
        tbServerName.Text = m_account.Server
        ' Assigning Value throws ArgumentOutOfRangeException if the stored port lies outside the
        ' box's Minimum to Maximum range, so the account must hold a port within that range.
        nudPortNumber.Value = m_account.Port
        tbUserName.Text = m_account.Username
        tbPassword.Text = m_account.Password
        tbContext.Text = m_account.Context

        ' A new account has nothing stored to delete, so its delete button stays off until
        ' setChanged clears isNew.
        btnDelete.Enabled = Not m_account.isNew
        ' Each stored definition is routed by its event type to its own textbox and checkbox, and
        ' the textbox is enabled only when the definition is. A type with no entry leaves its
        ' controls at their designer state, and if one type appears twice the later entry wins.
        If Not IsNothing(m_account.EventCatchList) Then
            For Each uaed As UserAttachedEventDefinition In m_account.EventCatchList
                Select Case uaed.EventType
                    Case SettingsADATEventType.OnBalloonClickOnRing
                        ECballoonIncomingCallURI.Text = uaed.URI
                        ECballoonIncomingCallURI.Enabled = uaed.Enabled
                        ECballoonIncomingCallEnabled.Checked = uaed.Enabled
                    Case SettingsADATEventType.OnBalloonClickOnOutgoingCall
                        ECballoonOutgoingCallURI.Text = uaed.URI
                        ECballoonOutgoingCallURI.Enabled = uaed.Enabled
                        ECballoonOutgoingCallEnabled.Checked = uaed.Enabled
                    Case SettingsADATEventType.OnRing
                        ECOnRingURI.Text = uaed.URI
                        ECOnRingURI.Enabled = uaed.Enabled
                        ECOnRingEnabled.Checked = uaed.Enabled
                    Case SettingsADATEventType.OnOriginated
                        ECOnInitiatedURI.Text = uaed.URI
                        ECOnInitiatedURI.Enabled = uaed.Enabled
                        ECOnInitiatedEnabled.Checked = uaed.Enabled
                    Case SettingsADATEventType.OnAnswered
                        ECOnAnswerURI.Text = uaed.URI
                        ECOnAnswerURI.Enabled = uaed.Enabled
                        ECOnAnswerEnabled.Checked = uaed.Enabled
                    Case SettingsADATEventType.OnHangup
                        ECOnHangupURI.Text = uaed.URI
                        ECOnHangupURI.Enabled = uaed.Enabled
                        ECOnHangupEnabled.Checked = uaed.Enabled
                    Case SettingsADATEventType.OnAccountConnected
                        ECOnAsteriskConnectedURI.Text = uaed.URI
                        ECOnAsteriskConnectedURI.Enabled = uaed.Enabled
                        ECOnAsteriskConnectedEnabled.Checked = uaed.Enabled
                    Case SettingsADATEventType.OnAccountLogoff
                        ECOnAsteriskLogoffURI.Text = uaed.URI
                        ECOnAsteriskLogoffURI.Enabled = uaed.Enabled
                        ECOnAsteriskLogoffEnabled.Checked = uaed.Enabled
                    Case SettingsADATEventType.OnSessionLock
                        ECOnSessionLock.Text = uaed.URI
                        ECOnSessionLock.Enabled = uaed.Enabled
                        ECOnSessionLockEnabled.Checked = uaed.Enabled
                    Case SettingsADATEventType.OnSessionUnlock
                        ECOnSessionUnlock.Text = uaed.URI
                        ECOnSessionUnlock.Enabled = uaed.Enabled
                        ECOnSessionUnlockEnabled.Checked = uaed.Enabled
                End Select
            Next
        End If

        ' Rows are appended to whatever the grids already hold; neither grid is cleared first.
        setMonitoringExtensions(m_account.MonitoringExtensions)
        setNumberCleanRows(m_account.CleaningRows)

        ' From here on, every control event counts as an edit through setChanged.
        m_enablechangedetection = True
    End Sub

    ''' <summary>
    ''' Copies every control back into the account at once, so after any single edit the account
    ''' matches the whole page. It runs from setChanged, which means saveSettings itself never reads
    ''' the controls.
    ''' </summary>
    Private Sub internalSave()
        m_account.Description = tbDescription.Text
        m_account.Extension = tbExtension.Text
        m_account.Server = tbServerName.Text
        m_account.Port = nudPortNumber.Value
        m_account.Username = tbUserName.Text
        m_account.Password = tbPassword.Text
        m_account.Context = tbContext.Text
        m_account.MonitoringExtensions = getMonitoringExtensions()
        m_account.CleaningRows = getCleaningRows()
        m_account.EventCatchList = getEventCatchList()
    End Sub

    ''' <summary>
    ''' Persists only when an edit was seen since the last save, and passes m_deleted along with the
    ''' account. The account already holds the control values because setChanged called
    ''' internalSave. Clearing m_changed afterwards makes a second call do nothing until the next
    ''' edit.
    ''' </summary>
    Public Sub saveSettings() Implements ISettings.saveSettings
        If Changed Then
            SettingsAccountWrapper.saveAccount(m_account, m_deleted)
            m_changed = False
        End If
    End Sub

    Private Sub setMonitoringExtensions(ByVal extensions As SettingsMonitoringExtension())
        ' A Nothing array and Nothing entries are skipped; each remaining extension becomes one
        ' row of name and then extension, in array order.
        If Not extensions Is Nothing Then
            For Each ext As ADAT.SettingsMonitoringExtension In extensions
                If Not ext Is Nothing Then
                    DataGridView1.Rows.Add(ext.Name, ext.Extension)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Two passes fix the row order. The first adds every entry that is not a
    ''' SettingsNumberCleaningRegex, with its regex flag shown False; the second adds every
    ''' SettingsNumberCleaningRegex with its own flag. Input of plain, regex, plain therefore shows
    ''' as plain, plain, regex. getCleaningRows produces SettingsNumberCleaningRegex entries, so
    ''' rows saved from this page reload in their saved order.
    ''' </summary>
    Private Sub setNumberCleanRows(ByVal CleaningRows As SettingsNumberCleaning())
        If Not CleaningRows Is Nothing Then
            For Each SettingNumberCleanRow As ADAT.SettingsNumberCleaning In CleaningRows
                ' TypeOf on a Nothing entry is False, so Nothing entries pass this test and are
                ' then dropped by the check inside it.
                If Not TypeOf (SettingNumberCleanRow) Is SettingsNumberCleaningRegex Then
                    If Not SettingNumberCleanRow Is Nothing Then
                        DataGridView2.Rows.Add(SettingNumberCleanRow.Search, SettingNumberCleanRow.Replace, False)
                    End If
                End If
            Next

            For Each SettingNumberCleanRow As ADAT.SettingsNumberCleaning In CleaningRows
                ' TryCast gives Nothing both for plain entries and for Nothing entries, so only
                ' regex entries are added in this pass.
                Dim RegexCleanRow As ADAT.SettingsNumberCleaningRegex = TryCast(SettingNumberCleanRow, ADAT.SettingsNumberCleaningRegex)
                If Not RegexCleanRow Is Nothing Then
                    DataGridView2.Rows.Add(RegexCleanRow.Search, RegexCleanRow.Replace, RegexCleanRow.isRegex)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Counts on the grid ending with the user's new-row placeholder, so the array holds Rows.Count
    ''' - 1 entries (upper bound Rows.Count - 2). For example, three data rows plus the placeholder
    ''' give Count 4 and an array of three. The placeholder is skipped, and the other rows fill the
    ''' array in display order.
    ''' </summary>
    Private Function getMonitoringExtensions() As SettingsMonitoringExtension()
        Dim sRtn(DataGridView1.Rows.Count - 2) As SettingsMonitoringExtension
        Dim i As Integer = 0
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.IsNewRow Then
            Else
                sRtn(i) = New SettingsMonitoringExtension
                sRtn(i).Name = CType(row.Cells("NameCol").Value, String)
                sRtn(i).Extension = CType(row.Cells("Extension").Value, String)
                i = i + 1
            End If
        Next
        Return sRtn
    End Function

    Private Function getCleaningRows() As SettingsNumberCleaningRegex()
        ' A grid with no rows at all yields Nothing. A grid holding only the placeholder (Count 1)
        ' gives an upper bound of -1, which is an empty array.
        If DataGridView2.Rows.Count <= 0 Then Return Nothing
        Dim sRtn(DataGridView2.Rows.Count - 2) As SettingsNumberCleaningRegex
        Dim i As Integer = 0
        For Each row As DataGridViewRow In DataGridView2.Rows
            If row.IsNewRow Then
            Else
                sRtn(i) = New SettingsNumberCleaningRegex
                ' Cells are read by position: 0 is the search text, 1 the replacement and 2 the
                ' regex flag.
                sRtn(i).Search = CType(row.Cells(0).Value, String)
                sRtn(i).Replace = CType(row.Cells(1).Value, String)
                ' A regex cell that is empty or holds anything other than a Boolean counts as
                ' False, so an unset checkbox cell saves as a plain, non-regex row.
                If Not row.Cells(2).Value Is Nothing Then
                    If TypeOf row.Cells(2).Value Is Boolean Then
                        sRtn(i).isRegex = CType(row.Cells(2).Value, Boolean)
                    Else
                        sRtn(i).isRegex = False
                    End If
                Else
                    sRtn(i).isRegex = False
                End If
                i = i + 1
            End If
        Next
        Return sRtn
    End Function

    Public ReadOnly Property Changed() As Boolean Implements ISettings.Changed
        Get
            Return m_changed
        End Get
    End Property

    ''' <summary>
    ''' The single path for edits. With detection on, it marks the page changed, pushes all controls
    ''' into the account, promotes a new account to a used one on its first edit and then raises
    ''' SettingsChanged. Before loadSettings finishes, it does nothing at all.
    ''' </summary>
    Private Sub setChanged()

        If m_enablechangedetection Then
            m_changed = True
            internalsave()
            ' Once isNew is cleared this branch is skipped, so AccountUsed fires only on the first
            ' edit of a new account.
            If isNew Then
                m_account.isNew = False
                btnDelete.Enabled = True
                RaiseEvent AccountUsed()
            End If
            RaiseEvent SettingsChanged(Me, New SettingsChangedEventArgs(m_changed, False))
        End If

    End Sub

#Region "Special status handling" 'special status handling

    Private Enum PanelAccountStatus
        DefaultStatus
        ShowReadOnly
        NoMoreAccountsAllowed
    End Enum

    ''' <summary>
    ''' NoMoreAccountsAllowed disables every tab and shows the notice panel. ShowReadOnly throws
    ''' NotImplementedException. DefaultStatus, and any other value, re-enables the tabs and hides
    ''' the panel.
    ''' </summary>
    Private Sub setSpecialStatus(ByVal status As PanelAccountStatus)
        Select Case status
            Case PanelAccountStatus.NoMoreAccountsAllowed
                TabControl1.Enabled = False
                pnlNoMoreAccountsAllowed.Visible = True
            Case PanelAccountStatus.ShowReadOnly
                Throw New NotImplementedException("Readonly settings page not available yet")
            Case Else
                TabControl1.Enabled = True
                pnlNoMoreAccountsAllowed.Visible = False
        End Select
    End Sub

    Private Sub tbDescription_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbDescription.KeyPress
        ' Any key typed in the description, even one that leaves the text the same, marks the text
        ' as the user's own and stops extension edits from overwriting it. Text set from code
        ' raises no KeyPress, so the copy made in tbExtension_TextChanged does not set this flag.
        tbDescription.Tag = True
    End Sub

    Private Sub tbDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbDescription.TextChanged
        setChanged()
    End Sub

    ''' <summary>
    ''' For example, on a new account with an empty description, typing 201 into the extension box
    ''' fills the description with 201 as well, until a key is pressed in the description box.
    ''' </summary>
    Private Sub tbExtension_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbExtension.TextChanged
        setChanged()
        If m_enablechangedetection Then
            ' A Tag of Nothing counts as not user-owned, so a description box whose Tag was never
            ' set also follows the extension.
            If IsNothing(tbDescription.Tag) OrElse Not CType(tbDescription.Tag, Boolean) Then
                tbDescription.Text = tbExtension.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Once loading is done, every keystroke in the server name starts a fresh connection check.
    ''' </summary>
    Private Sub tbServerName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbServerName.TextChanged
        setChanged()
        If m_enablechangedetection Then
            CheckConnection()
        End If
    End Sub

    Private Sub nudPortNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles nudPortNumber.KeyPress
        ' Under Mono, reading Value while a port is typed rewrites the box with the same text, and
        ' the next typed digit is then taken as no edit and lost. There the typed port becomes the
        ' Value once the key has landed, which raises ValueChanged.
        If Not GenericFunctions.OnMono Then
            ' Outside Mono, each key press runs the ValueChanged handler at once, so typing counts
            ' as an edit and restarts the connection check without waiting for the box to commit
            ' its value.
            nudPortNumber_ValueChanged(sender, e)
        Else
            BeginInvoke(Sub()
                            ' Val reads the leading digits, so "1234x" gives 1234 and empty text
                            ' gives 0. A number outside Minimum to Maximum is ignored rather than
                            ' assigned, since assigning it would throw.
                            Dim port As Decimal = Val(nudPortNumber.Text)
                            If port >= nudPortNumber.Minimum AndAlso port <= nudPortNumber.Maximum Then nudPortNumber.Value = port
                        End Sub)
        End If
    End Sub

    Private Sub nudPortNumber_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudPortNumber.ValueChanged
        ' ValueChanged raised by loadSettings reaches here too, but both steps are held back there
        ' by m_enablechangedetection.
        setChanged()
        If m_enablechangedetection Then CheckConnection()
    End Sub

    Private Sub tbUserName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbUserName.TextChanged
        setChanged()
    End Sub

    Private Sub tbPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPassword.TextChanged
        setChanged()
    End Sub

    Private Sub tbContext_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbContext.TextChanged
        setChanged()
    End Sub

    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        setChanged()
    End Sub

    ''' <summary>
    ''' A removed row lies before the trailing new-row placeholder. Under Mono a grid also drops the
    ''' placeholder itself (the last row) when it rebinds or is disposed, which is no edit.
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        ' For example, with three data rows plus the placeholder, removing row 1 leaves Count 3,
        ' and 1 < 3 counts as an edit; a dropped placeholder at index 3 gives 3 < 3, which does
        ' not.
        If e.RowIndex < DataGridView1.Rows.Count Then setChanged()
    End Sub

    Private Sub DataGridView2_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellValueChanged
        setChanged()
    End Sub

    Private Sub DataGridView2_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView2.RowsRemoved
        ' Same test as for the monitoring grid: only a removed row that lay before the placeholder
        ' counts as an edit.
        If e.RowIndex < DataGridView2.Rows.Count Then setChanged()
    End Sub



#End Region

    ''' <summary>
    ''' Set only by btnDelete_Click, and nothing in this class clears it; saveSettings passes it on
    ''' with the account, and isDeleted exposes it.
    ''' </summary>
    Private m_deleted As Boolean = False

    Public ReadOnly Property isDeleted() As Boolean
        Get
            Return m_deleted
        End Get
    End Property

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Marking the page changed is what lets saveSettings run and pass the deleted flag on. It
        ' runs here, since AccountDeleted takes this page out of the window before Save.
        m_deleted = True
        setChanged()
        saveSettings()
        ' Raised last, so the deletion has reached SettingsAccountWrapper before any handler acts
        ' on Key.
        RaiseEvent AccountDeleted(Key)
    End Sub

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new object unhooks cc_Status from the previous
    ''' one. Only the newest check can therefore change the picture, and status from an older,
    ''' slower check no longer reaches it.
    ''' </summary>
    Private WithEvents cc As IPConnectionChecker
    ''' <summary>
    ''' Replaces cc with a new checker for the current server text and port value and starts it; the
    ''' Status events it raises drive the picture through cc_Status.
    ''' </summary>
    Private Function CheckConnection() As Boolean
        cc = New IPConnectionChecker()
        cc.Check(tbServerName.Text, nudPortNumber.Value, 500)
    End Function

    ''' <summary>
    ''' Status may be raised off the UI thread. In that case the update is marshalled with Invoke,
    ''' and it is dropped when the control has no window handle, since Invoke needs one. On the UI
    ''' thread the picture is changed directly.
    ''' </summary>
    Private Sub cc_Status(ByVal status As Enums.ConnectionCheckStatus) Handles cc.Status
        If PictureBox1.InvokeRequired Then
            Dim d As New SetIPConnectionCheckStatus(AddressOf ChangeConnectionState)
            If Me.IsHandleCreated Then
                Me.Invoke(d, New Object() {Nothing, status})
            End If
        Else
            ChangeConnectionState(Nothing, status)
        End If
    End Sub

    Public Delegate Sub SetIPConnectionCheckStatus(ByVal sender As Object, ByVal e As Enums.ConnectionCheckStatus)

    ''' <summary>
    ''' Maps each check status to its picture, and any other status leaves the current picture in
    ''' place. The sender argument is not read and arrives as Nothing.
    ''' </summary>
    Private Sub ChangeConnectionState(ByVal sender As Object, ByVal e As Enums.ConnectionCheckStatus)
        Select Case e
            Case ADAT.Enums.ConnectionCheckStatus.ConnectionAvailable
                PictureBox1.Image = My.Resources.ConnectionTestOK
            Case ADAT.Enums.ConnectionCheckStatus.Error
                PictureBox1.Image = My.Resources.ConnectionTestFailed
            Case ADAT.Enums.ConnectionCheckStatus.Searching
                ' Each Searching report flips between two pictures, so a run of Searching reports
                ' animates the indicator.
                PictureBox1.Image = getNextSearchImage()
            Case ADAT.Enums.ConnectionCheckStatus.Timeout
                PictureBox1.Image = My.Resources.ConnectionTestTimeout
        End Select
    End Sub

    Private Function getNextSearchImage() As System.Drawing.Image
        ' A Static local in an instance method keeps its value per instance between calls, so the
        ' first call returns ConnectionTestB, then A, then B again.
        Static mod_bool As Boolean = False
        If mod_bool Then
            mod_bool = False
            Return My.Resources.ConnectionTestA
        Else
            mod_bool = True
            Return My.Resources.ConnectionTestB
        End If
    End Function

#Region "EventCatchers"

    Private Sub ECballoonIncomingCallEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECballoonIncomingCallEnabled.CheckedChanged
        ' During loadSettings the textbox's Enabled state is set directly, so it follows the
        ' checkbox here only once loading is done. setChanged is still called on the load-time
        ' change but returns without effect.
        If m_enablechangedetection Then ECballoonIncomingCallURI.Enabled = ECballoonIncomingCallEnabled.Checked
        setChanged()
    End Sub

    Private Sub ECballoonIncomingCallURI_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECballoonIncomingCallURI.TextChanged
        setChanged()
    End Sub

    ''' <summary>
    ''' Dialog title and filter shared by every browse button on the event tab; the filter offers
    ''' executables first and all files second.
    ''' </summary>
    Private Const EventCatcherExcutableSearchTitle As String = "Select file to be executed on selected event"
    Private Const EventCatcherExcutableSearchFilter As String = "Executables (*.exe, *.com, *.bat)|*.exe;*.com;*.bat;|All files (*.*)|*.*"

    Private Sub btnECballoonIncomingCall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnECballoonIncomingCall.Click
        ' The path from the file dialog and the current text are passed through isEmpty, and the
        ' result becomes the new text. Changing Text then counts as an edit through the
        ' TextChanged handler.
        ECballoonIncomingCallURI.Text = isEmpty(BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECballoonIncomingCallURI.Text)
    End Sub

    Private Sub ECballoonOutgoingCallEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECballoonOutgoingCallEnabled.CheckedChanged
        If m_enablechangedetection Then ECballoonOutgoingCallURI.Enabled = ECballoonOutgoingCallEnabled.Checked
        setChanged()
    End Sub

    Private Sub ECballoonOutgoingCallURI_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECballoonOutgoingCallURI.TextChanged
        setChanged()
    End Sub

    Private Sub btnECballoonOutgoingCall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnECballoonOutgoingCall.Click
        ECballoonOutgoingCallURI.Text = isEmpty(BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECballoonOutgoingCallURI.Text)
    End Sub

    Private Sub ECOnRingEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnRingEnabled.CheckedChanged
        If m_enablechangedetection Then ECOnRingURI.Enabled = ECOnRingEnabled.Checked
        setChanged()
    End Sub

    Private Sub ECOnRingURI_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnRingURI.TextChanged
        setChanged()
    End Sub

    Private Sub btnECOnRing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnECOnRing.Click
        ECOnRingURI.Text = isEmpty(BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnRingURI.Text)
    End Sub

    Private Sub ECOnAnswerEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnAnswerEnabled.CheckedChanged
        If m_enablechangedetection Then ECOnAnswerURI.Enabled = ECOnAnswerEnabled.Checked
        setChanged()
    End Sub

    Private Sub ECOnAnswerURI_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnAnswerURI.TextChanged
        setChanged()
    End Sub

    Private Sub btnECOnAnswer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnECOnAnswer.Click
        ECOnAnswerURI.Text = isEmpty(BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnAnswerURI.Text)
    End Sub

    Private Sub ECOnHangupEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnHangupEnabled.CheckedChanged
        If m_enablechangedetection Then ECOnHangupURI.Enabled = ECOnHangupEnabled.Checked
        setChanged()
    End Sub

    Private Sub ECOnHangupURI_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnHangupURI.TextChanged
        setChanged()
    End Sub

    Private Sub btnECOnHangup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnECOnHangup.Click
        ECOnHangupURI.Text = isEmpty(BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnHangupURI.Text)
    End Sub

    ''' <summary>
    ''' Although the names say outgoing, these three handlers are wired to the Initiated controls,
    ''' whose definitions are stored as OnOriginated.
    ''' </summary>
    Private Sub ECOnOutgoingEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnInitiatedEnabled.CheckedChanged
        If m_enablechangedetection Then ECOnInitiatedURI.Enabled = ECOnInitiatedEnabled.Checked
        setChanged()
    End Sub

    Private Sub ECOnOutgoingURI_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnInitiatedURI.TextChanged
        setChanged()
    End Sub

    Private Sub btnECOnOutgoing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnECOnOutgoing.Click
        ECOnInitiatedURI.Text = isEmpty(BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnInitiatedURI.Text)
    End Sub

    Private Sub ECOnAsteriskConnectedEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnAsteriskConnectedEnabled.CheckedChanged
        If m_enablechangedetection Then ECOnAsteriskConnectedURI.Enabled = ECOnAsteriskConnectedEnabled.Checked
        setChanged()
    End Sub

    Private Sub ECOnAsteriskConnectedURI_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnAsteriskConnectedURI.TextChanged
        setChanged()
    End Sub

    Private Sub btnECOnAsteriskConnected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnECOnAsteriskConnected.Click
        ECOnAsteriskConnectedURI.Text = isEmpty(BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnAsteriskConnectedURI.Text)
    End Sub

    Private Sub ECOnAsteriskLogoffEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnAsteriskLogoffEnabled.CheckedChanged
        If m_enablechangedetection Then ECOnAsteriskLogoffURI.Enabled = ECOnAsteriskLogoffEnabled.Checked
        setChanged()
    End Sub

    Private Sub ECOnAsteriskLogoffURI_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnAsteriskLogoffURI.TextChanged
        setChanged()
    End Sub

    Private Sub btnECOnAsteriskLogoff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnECOnAsteriskLogoff.Click
        ECOnAsteriskLogoffURI.Text = isEmpty(BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnAsteriskLogoffURI.Text)
    End Sub

    Private Sub ECOnSessionLockEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnSessionLockEnabled.CheckedChanged
        If m_enablechangedetection Then ECOnSessionLock.Enabled = ECOnSessionLockEnabled.Checked
        setChanged()
    End Sub

    Private Sub ECOnSessionLock_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnSessionLock.TextChanged
        setChanged()
    End Sub

    Private Sub btnECOnSessionLock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnECOnSessionLock.Click
        ECOnSessionLock.Text = isEmpty(BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnSessionLock.Text)
    End Sub

    Private Sub ECOnSessionUnlockEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnSessionUnlockEnabled.CheckedChanged
        If m_enablechangedetection Then ECOnSessionUnlock.Enabled = ECOnSessionUnlockEnabled.Checked
        setChanged()
    End Sub

    Private Sub ECOnSessionUnlock_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ECOnSessionUnlock.TextChanged
        setChanged()
    End Sub

    Private Sub btnECOnSessionUnlock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnECOnSessionUnlock.Click
        ECOnSessionUnlock.Text = isEmpty(BrowseForFile(EventCatcherExcutableSearchTitle, EventCatcherExcutableSearchFilter), ECOnSessionUnlock.Text)
    End Sub

    ''' <summary>
    ''' Rebuilds the whole list from the ten pairs of path box and checkbox. A pair with an empty
    ''' path is left out even if its checkbox is ticked, so a ticked box without a path does not
    ''' survive a save and reload. A path whose checkbox is cleared is kept with Enabled False.
    ''' </summary>
    Private Function getEventCatchList() As List(Of ADAT.UserAttachedEventDefinition)
        Dim CatchEventText As String
        Dim CatchEventEnabled As Boolean

        Dim rtnEventList As New List(Of UserAttachedEventDefinition)

        CatchEventText = ECballoonIncomingCallURI.Text
        CatchEventEnabled = ECballoonIncomingCallEnabled.Checked
        If Not String.IsNullOrEmpty(CatchEventText) Then _
            rtnEventList.Add(New UserAttachedEventDefinition(CatchEventText, SettingsADATEventType.OnBalloonClickOnRing, CatchEventEnabled))

        CatchEventText = ECballoonOutgoingCallURI.Text
        CatchEventEnabled = ECballoonOutgoingCallEnabled.Checked
        If Not String.IsNullOrEmpty(CatchEventText) Then _
            rtnEventList.Add(New UserAttachedEventDefinition(CatchEventText, SettingsADATEventType.OnBalloonClickOnOutgoingCall, CatchEventEnabled))

        CatchEventText = ECOnRingURI.Text
        CatchEventEnabled = ECOnRingEnabled.Checked
        If Not String.IsNullOrEmpty(CatchEventText) Then _
            rtnEventList.Add(New UserAttachedEventDefinition(CatchEventText, SettingsADATEventType.OnRing, CatchEventEnabled))

        CatchEventText = ECOnInitiatedURI.Text
        CatchEventEnabled = ECOnInitiatedEnabled.Checked
        If Not String.IsNullOrEmpty(CatchEventText) Then _
            rtnEventList.Add(New UserAttachedEventDefinition(CatchEventText, SettingsADATEventType.OnOriginated, CatchEventEnabled))

        CatchEventText = ECOnAnswerURI.Text
        CatchEventEnabled = ECOnAnswerEnabled.Checked
        If Not String.IsNullOrEmpty(CatchEventText) Then _
            rtnEventList.Add(New UserAttachedEventDefinition(CatchEventText, SettingsADATEventType.OnAnswered, CatchEventEnabled))

        CatchEventText = ECOnHangupURI.Text
        CatchEventEnabled = ECOnHangupEnabled.Checked
        If Not String.IsNullOrEmpty(CatchEventText) Then _
            rtnEventList.Add(New UserAttachedEventDefinition(CatchEventText, SettingsADATEventType.OnHangup, CatchEventEnabled))

        CatchEventText = ECOnAsteriskConnectedURI.Text
        CatchEventEnabled = ECOnAsteriskConnectedEnabled.Checked
        If Not String.IsNullOrEmpty(CatchEventText) Then _
            rtnEventList.Add(New UserAttachedEventDefinition(CatchEventText, SettingsADATEventType.OnAccountConnected, CatchEventEnabled))

        CatchEventText = ECOnAsteriskLogoffURI.Text
        CatchEventEnabled = ECOnAsteriskLogoffEnabled.Checked
        If Not String.IsNullOrEmpty(CatchEventText) Then _
            rtnEventList.Add(New UserAttachedEventDefinition(CatchEventText, SettingsADATEventType.OnAccountLogoff, CatchEventEnabled))

        CatchEventText = ECOnSessionLock.Text
        CatchEventEnabled = ECOnSessionLockEnabled.Checked
        If Not String.IsNullOrEmpty(CatchEventText) Then _
            rtnEventList.Add(New UserAttachedEventDefinition(CatchEventText, SettingsADATEventType.OnSessionLock, CatchEventEnabled))

        CatchEventText = ECOnSessionUnlock.Text
        CatchEventEnabled = ECOnSessionUnlockEnabled.Checked
        If Not String.IsNullOrEmpty(CatchEventText) Then _
            rtnEventList.Add(New UserAttachedEventDefinition(CatchEventText, SettingsADATEventType.OnSessionUnlock, CatchEventEnabled))

        Return rtnEventList
    End Function

#End Region

#Region "UserControl_Special_Behaviours"

    ''' <summary>
    ''' A textbox tagged "onhangup" turns off the two own-number links, and any other Tag, or none,
    ''' turns them back on. Every call also records the box and its selection for the insert links.
    ''' </summary>
    Private Sub EventCatcherTextboxCursorChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tb As TextBox = sender
        Select Case CStr(tb.Tag)
            Case "onhangup"
                LLAddOwnID.Enabled = False
                LLAddOwnName.Enabled = False
            Case Else
                LLAddOwnID.Enabled = True
                LLAddOwnName.Enabled = True
        End Select
        UpdateLastCursorLocation(tb)
    End Sub

    ''' <summary>
    ''' Set by the cursor-tracking handlers and by HandleInsertCodeClicked. It stays Nothing until
    ''' the user first touches an event textbox, which HandleInsertCodeClicked treats as having no
    ''' target.
    ''' </summary>
    Private LastSelectedTextBoxObject As TextBox = Nothing
    ''' <summary>
    ''' Start and end of the last recorded selection as character offsets, -1 until the first
    ''' record. For example, selecting 3 characters from offset 4 stores 4 and 7.
    ''' </summary>
    Private LastSelectedTextBoxCharLocStart As Integer = -1
    Private LastSelectedTextBoxCharLocEnd As Integer = -1
    Private Sub UpdateLastCursorLocation(ByVal TextboxObject As Windows.Forms.TextBox)
        LastSelectedTextBoxObject = TextboxObject
        LastSelectedTextBoxCharLocStart = TextboxObject.SelectionStart
        LastSelectedTextBoxCharLocEnd = TextboxObject.SelectionStart + TextboxObject.SelectionLength
    End Sub

    Private Sub LoadLastSelectionEvents()
        ' Only textboxes sitting directly in a GroupBox on the event tab are wired; textboxes
        ' placed elsewhere, or nested deeper, are not tracked. Key and mouse events, both down and
        ' up, refresh the recorded selection so it matches the user's last action.
        For Each obj In Me.tabEventCatchers.Controls
            If TypeOf obj Is GroupBox Then
                Dim grb As GroupBox = obj
                For Each obj2 In grb.Controls
                    If TypeOf obj2 Is TextBox Then
                        Dim tb As TextBox = obj2
                        AddHandler tb.KeyDown, AddressOf EventCatcherTextboxCursorChanged
                        AddHandler tb.KeyUp, AddressOf EventCatcherTextboxCursorChanged

                        AddHandler tb.MouseDown, AddressOf EventCatcherTextboxCursorChanged
                        AddHandler tb.MouseUp, AddressOf EventCatcherTextboxCursorChanged
                    End If
                Next
            End If
        Next
    End Sub

#End Region

#Region "Monitoring_Extensions"

    'up/down buttons voor eventspopup
    Private Sub btnMonExtSortUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMonExtSortUp.Click
        ' Each move button marks an edit, even when swapRows refused the move.
        swapRows(mode.up, DataGridView1)
        setChanged()
    End Sub
    Private Sub btnMonExtSortDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMonExtSortDown.Click
        swapRows(mode.down, DataGridView1)
        setChanged()
    End Sub
    ''' <summary>
    ''' Sorting by a column header changes the order that getMonitoringExtensions saves, so it
    ''' counts as an edit.
    ''' </summary>
    Private Sub DataGridView1_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Sorted
        setChanged()
    End Sub
    Private Sub btnMonExtSortTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMonExtSortTop.Click
        swapRows(mode.top, DataGridView1)
        setChanged()
    End Sub
    Private Sub btnMonExtSortBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMonExtSortBottom.Click
        swapRows(mode.bottom, DataGridView1)
        setChanged()
    End Sub


#Region "swap specific rowvalues"

    ''' <summary>
    ''' Directions for swapRows: up and down move a row by one place, while top and bottom move it
    ''' to the first or last data row.
    ''' </summary>
    Public Enum mode
        top = 0
        up = 1
        down = 2
        bottom = 3
    End Enum

    ''' <summary>
    ''' Moves the lowest-index selected row one place (up, down) or to the end (top, bottom) by
    ''' copying cell values rather than moving row objects. The last row is the placeholder and is
    ''' never moved or moved past. Example with four data rows and the placeholder (Count 5): row 2
    ''' down swaps with row 3; row 3 down is refused because 3 &lt; 3 fails; row 0 up or top is
    ''' refused because 0 &gt; 0 fails.
    ''' </summary>
    Private Sub swapRows(ByVal range As mode, ByRef theDatagrid As DataGridView)
        Dim selrowindex As Integer = -1

        For i = 0 To theDatagrid.Rows.Count - 1
            If theDatagrid.Rows(i).Selected Then
                selrowindex = i
                Exit For
            End If
        Next

        ' And binds tighter than Or, so the last part reads as (down or bottom and not already the
        ' last data row) or (up or top and not already the first row).
        If Not selrowindex = -1 And _
        Not selrowindex = theDatagrid.Rows.Count - 1 And _
        ((range = mode.down Or range = mode.bottom) And selrowindex < theDatagrid.Rows.Count - 2 Or _
        (range = mode.up Or range = mode.top) And selrowindex > 0) Then

            'fill array with current row
            Dim sTmp(4) As Object
            ' The saved copy holds up to five columns; both grids have two or three. Cell values
            ' keep their type, so a regex flag stays a Boolean.
            For i = 0 To theDatagrid.Columns.Count - 1
                sTmp(i) = theDatagrid.Rows(selrowindex).Cells(i).Value
            Next

            'check the direction of rowswiping
            Dim iOtherRow As Integer
            ' Only up and down use iOtherRow; top and bottom leave it at 0 and go to
            ' reshuffleRows.
            If range = mode.down Then
                iOtherRow = selrowindex + 1
            ElseIf range = mode.up Then
                iOtherRow = selrowindex - 1
            End If

            'shuffle the rows on 1 space
            If range = mode.up Or range = mode.down Then
                For i = 0 To theDatagrid.Columns.Count - 1
                    theDatagrid.Rows(selrowindex).Cells(i).Value = theDatagrid.Rows(iOtherRow).Cells(i).Value
                    theDatagrid.Rows(iOtherRow).Cells(i).Value = sTmp(i)
                Next
                ' The moved values now sit in iOtherRow, so that row is selected.
                toSelect(iOtherRow, theDatagrid)
            ElseIf range = mode.top Or range = mode.bottom Then
                reshuffleRows(sTmp, selrowindex, range, theDatagrid)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shifts the rows between the selected row and the target end by one place toward the selected
    ''' row's old slot, then writes the saved values into the end row. Top example: with row 3
    ''' selected, rows 3, 2 and 1 copy from 2, 1 and 0, and row 0 takes the saved values. Bottom
    ''' example with Count 5: maxrow is 3, and with row 1 selected, rows 1 and 2 copy from 2 and 3,
    ''' and row 3 takes the saved values.
    ''' </summary>
    Private Sub reshuffleRows(ByVal sTmp() As Object, ByVal iSelectedRow As Integer, ByVal Range As mode, ByRef theDatagrid As DataGridView)
        Dim time As Integer 'top of list
        Dim maxrow As Integer
        Dim iRow As Integer
        Dim iCol As Integer

        If Range = mode.top Then
            time = 0
            If iSelectedRow > time Then
                'time is de index van het target'd object
                'shuffle rijen
                For iRow = iSelectedRow To 1 Step -1
                    ' Running from the selected row toward the top copies each row before it is
                    ' overwritten.
                    For iCol = 0 To theDatagrid.Columns.Count - 1
                        theDatagrid.Rows(iRow).Cells(iCol).Value = theDatagrid.Rows(iRow - 1).Cells(iCol).Value
                    Next
                Next
                'overschrijf de first
                For iColumn = 0 To theDatagrid.Columns.Count - 1
                    theDatagrid.Rows(time).Cells(iColumn).Value = sTmp(iColumn)
                Next
                toSelect(time, theDatagrid)
            End If
        Else
            'end of list (warning: -2 instead of -1 because of the configuration panel emptyrow!!)
            maxrow = theDatagrid.Rows.Count - 2
            If iSelectedRow < maxrow Then
                'shuffle rijen
                For iRow = iSelectedRow To maxrow - 1
                    ' Running from the selected row toward maxrow copies each row before it is
                    ' overwritten.
                    For iCol = 0 To theDatagrid.Columns.Count - 1
                        theDatagrid.Rows(iRow).Cells(iCol).Value = theDatagrid.Rows(iRow + 1).Cells(iCol).Value
                    Next
                Next
                'overschrijf de last
                For iColumn = 0 To theDatagrid.Columns.Count - 1
                    theDatagrid.Rows(maxrow).Cells(iColumn).Value = sTmp(iColumn)
                Next
                toSelect(maxrow, theDatagrid)
            End If
        End If
    End Sub


    'wordt aangeroepen om de verplaatste rij weer te selecteren
    Private Sub toSelect(ByVal iNewRow As Integer, ByVal theDatagrid As DataGridView)
        ' Selects the row that now holds the moved values.
        theDatagrid.Rows(iNewRow).Selected = True
    End Sub

#End Region

    'verwijder button
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The placeholder at the last index is never removed, and each removal raises RowsRemoved,
        ' which records the edit.
        For Each r As DataGridViewRow In DataGridView1.SelectedRows
            If r.Index < DataGridView1.Rows.Count - 1 Then DataGridView1.Rows.RemoveAt(r.Index)
        Next
    End Sub

    Private Sub cboMonExtPopupSetting_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        setChanged()
    End Sub

#End Region

#Region "Cleaner Number"

    Private Sub btnClnNumSortTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClnNumSortTop.Click
        swapRows(mode.top, DataGridView2)
        setChanged()
    End Sub

    Private Sub btnClnNumSortUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClnNumSortUp.Click
        swapRows(mode.up, DataGridView2)
        setChanged()
    End Sub

    Private Sub btnClnNumSortDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClnNumSortDown.Click
        swapRows(mode.down, DataGridView2)
        setChanged()
    End Sub

    Private Sub btnClnNumSortBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClnNumSortBottom.Click
        swapRows(mode.bottom, DataGridView2)
        setChanged()
    End Sub

    Private Sub btnClnNumDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClnNumDel.Click
        For Each r As DataGridViewRow In DataGridView2.SelectedRows
            ' As with the monitoring grid, the placeholder is kept, and RowsRemoved records each
            ' removal as an edit.
            If r.Index < DataGridView2.Rows.Count - 1 Then DataGridView2.Rows.RemoveAt(r.Index)
        Next
    End Sub

    Private Sub DataGridView2_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.Sorted
        setChanged()
    End Sub

    Private Sub btnClnNumTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClnNumTemplate.Click
        ' A Count above 1 means at least one data row besides the placeholder, so only then is the
        ' user asked. Yes clears the grid first, No keeps the rows and appends the template below
        ' them, and Cancel or closing the box changes nothing.
        If DataGridView2.Rows.Count > 1 Then
            ' AbortRetryIgnore is 2 and YesNoCancel is 3, and 2 Or 3 is 3, so the box shows Yes,
            ' No and Cancel.
            Select Case MsgBox( _
                "Do you wish to remove all current rows?" & vbCrLf & vbCrLf & _
                    "Choose ""Yes"" to remove all rows and add the template (Advised)" & vbCrLf & _
                    "Choose ""No"" to append all rows and add the template rows" & vbCrLf & vbCrLf & _
                    "Chosen template: Template NL", _
                MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, _
                "All current cleanup rows will be lost")
                Case MsgBoxResult.Yes
                    DataGridView2.Rows.Clear()
                Case MsgBoxResult.No 'just do nothing
                Case Else : Exit Sub
            End Select
        End If

        ' The seven template rows are literal, non-regex search and replace pairs, added in the
        ' order listed.
        Dim arr As New ArrayList

        arr.Add(New genericDatatypes.TripleValue(Of Boolean, String, String)(False, " ", ""))
        arr.Add(New genericDatatypes.TripleValue(Of Boolean, String, String)(False, "-", ""))
        arr.Add(New genericDatatypes.TripleValue(Of Boolean, String, String)(False, "+31(0)", "0"))
        arr.Add(New genericDatatypes.TripleValue(Of Boolean, String, String)(False, "0031", "0"))
        arr.Add(New genericDatatypes.TripleValue(Of Boolean, String, String)(False, "+31", "0"))
        arr.Add(New genericDatatypes.TripleValue(Of Boolean, String, String)(False, "(0)", ""))
        arr.Add(New genericDatatypes.TripleValue(Of Boolean, String, String)(False, "+", "00"))


        ' Each triple becomes a SettingsNumberCleaningRegex, with isRegex from X, Search from Y
        ' and Replace from Z. setNumberCleanRows adds all of them in its second pass, below any
        ' rows kept when No was chosen.
        Dim SettingsCln(arr.Count - 1) As SettingsNumberCleaningRegex
        Dim i As Integer = 0
        Dim tmp As SettingsNumberCleaningRegex
        For Each val As genericDatatypes.TripleValue(Of Boolean, String, String) In arr
            tmp = New SettingsNumberCleaningRegex
            tmp.isRegex = val.X
            tmp.Search = val.Y
            tmp.Replace = val.Z
            SettingsCln(i) = tmp
            i = i + 1
        Next

        If Not SettingsCln Is Nothing Then setNumberCleanRows(SettingsCln)

        ' Marks the insert as an edit, so the new rows are pushed into the account.
        setChanged()
    End Sub

    ''' <summary>
    ''' Handling DataError with an empty body keeps the grid from showing its default error dialog
    ''' for a bad cell value.
    ''' </summary>
    Private Sub DataGridView2_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView2.DataError
    End Sub

    Private Sub DataGridView2_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView2.UserAddedRow
        ' The row the user just started holds the current cell (e.Row is the fresh placeholder
        ' below it; under Mono it is that row itself, raised as soon as the cell enters it). Its
        ' regex cell gets an explicit False instead of staying empty.
        DataGridView2.CurrentRow.Cells(2).Value = False
    End Sub

#End Region

    ''' <summary>
    ''' Replaces the recorded selection in the last-tracked event textbox with ReplacerCode, then
    ''' focuses that box and selects the inserted code. If no box has been tracked yet, the info
    ''' text is shown instead, with %%ReplacerCode%% replaced by the code.
    ''' </summary>
    Private Sub HandleInsertCodeClicked(ByVal TextBoxToChange As Windows.Forms.TextBox, ByVal ReplacerCode As String, ByVal InfoOnNoSelect As String)
        If LastSelectedTextBoxObject Is Nothing Then
            MsgBox(InfoOnNoSelect.Replace("%%ReplacerCode%%", ReplacerCode))
        Else
            UpdateTextboxWithReplaceCode(LastSelectedTextBoxObject, LastSelectedTextBoxCharLocStart, LastSelectedTextBoxCharLocEnd, ReplacerCode)
            LastSelectedTextBoxObject.Focus()
            LastSelectedTextBoxObject.SelectionStart = LastSelectedTextBoxCharLocStart
            ' Example: text abcdef with offsets 2 and 4 and a three-character code gives ab, then
            ' the code, then ef. The code then sits selected at offset 2 with length 3, and
            ' re-recording stores 2 and 5, so a second click replaces the code just inserted
            ' instead of adding another.
            LastSelectedTextBoxObject.SelectionLength = ReplacerCode.Length
            UpdateLastCursorLocation(LastSelectedTextBoxObject)
        End If
    End Sub

    Private Sub UpdateTextboxWithReplaceCode(ByRef TextboxToChange As Windows.Forms.TextBox, ByVal StartPos As Integer, ByVal EndPos As Integer, ByVal ReplaceCode As String)
        ' Clamping keeps Substring in range when the text has grown shorter since the selection
        ' was recorded: offsets 10 and 12 on a six-character text become 6 and 6, so the code is
        ' appended. An end before the start is raised to the start, so nothing is removed.
        StartPos = Math.Min(StartPos, TextboxToChange.Text.Length)
        EndPos = Math.Min(Math.Max(EndPos, StartPos), TextboxToChange.Text.Length)
        ' The tail is read from LastSelectedTextBoxObject; the one caller passes that same box, so
        ' head and tail come from one text.
        TextboxToChange.Text = TextboxToChange.Text.Substring(0, StartPos) & ReplaceCode & LastSelectedTextBoxObject.Text.Substring(EndPos)
    End Sub

    Private Sub LLAddCallerID_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LLAddCallerID.LinkClicked
        ' Each link passes a resource pair: the code to insert, and the message shown when no
        ' event textbox has been tracked yet.
        HandleInsertCodeClicked(LastSelectedTextBoxObject, My.Resources.UserEventReplaceStringOA, My.Resources.UserEventInfoMessageOAReplace)
    End Sub

    Private Sub LLAddCallerName_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LLAddCallerName.LinkClicked
        HandleInsertCodeClicked(LastSelectedTextBoxObject, My.Resources.UserEventReplaceStringOAName, My.Resources.UserEventInfoMessageOANameReplace)
    End Sub

    Private Sub LLAddOwnID_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LLAddOwnID.LinkClicked
        ' This link and LLAddOwnName are the two turned off when an "onhangup"-tagged box was the
        ' last one touched.
        HandleInsertCodeClicked(LastSelectedTextBoxObject, My.Resources.UserEventReplaceStringDA, My.Resources.UserEventInfoMessageDAReplace)
    End Sub

    Private Sub LLAddOwnName_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LLAddOwnName.LinkClicked
        HandleInsertCodeClicked(LastSelectedTextBoxObject, My.Resources.UserEventReplaceStringDAName, My.Resources.UserEventInfoMessageDANameReplace)
    End Sub

End Class

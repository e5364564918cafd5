''' <summary>
''' Shows the general behavior options: on load it copies stored application settings into check
''' boxes and a numeric field, and saveSettings copies them back only if something changed. Every
''' control change handler calls setChanged, which marks the page dirty and raises SettingsChanged.
''' It does this only after loadSettings has enabled change detection, so filling the controls at
''' load time is never counted as an edit. RefreshAccounts fills the default-account list from the
''' configuration form's current accounts.
''' </summary>
Public Class cfsBehavior
    Implements ISettings

    ''' <summary>
    ''' Dirty flag that setChanged sets and only saveSettings clears; Changed exposes it.
    ''' </summary>
    Dim m_changed As Boolean = False
    ''' <summary>
    ''' Stays False until loadSettings has assigned every control, so the CheckedChanged and
    ''' ValueChanged events raised by those assignments are ignored.
    ''' </summary>
    Dim m_enablechangedetection As Boolean = False

#Region "-- Events --"
    'Event for notification to ConfigurationForm that we have changes
    Public Event SettingsChanged As ISettings.SettingsChangedEventHandler Implements ISettings.SettingsChanged

    Public Event WarningDuringSave As ISettings.WarningDuringSaveEventHandler Implements ISettings.WarningDuringSave
#End Region

#Region "Properties"
    Public ReadOnly Property Key() As String Implements ISettings.Key
        Get
            ' Derived from this control's window handle, so the key differs per instance and per
            ' run; reading Handle forces the handle to be created.
            Return CStr(CInt(Me.Handle))
        End Get
    End Property

    Public ReadOnly Property MenuDisplay() As String Implements ISettings.MenuDisplay
        Get
            Return "General behavior"
        End Get
    End Property

    Public ReadOnly Property HeaderDisplay() As String Implements ISettings.HeaderDisplay
        Get
            Return MenuDisplay()
        End Get
    End Property
#End Region


#Region "-- Events --"
    Private Sub cfsAccountExtension_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Settings are loaded before tooltips, and change detection is switched on at the end of
        ' loadSettings.
        loadSettings()
        loadTooltips()
    End Sub

#End Region

#Region "-- Methods --"
    Private Sub loadTooltips()
        ' One ToolTip component serves all six controls.
        Dim tooltip As New ToolTip
        tooltip.SetToolTip(cbAutoconnectOnStartup, My.Resources.TTSettingsAutoConnectOnStartup)
        tooltip.SetToolTip(cbAutoconnectOnDial, My.Resources.TTSettingsAutoConnectOnDial)
        tooltip.SetToolTip(cbAutoreconnectOnConnectionFailure, My.Resources.TTSettingsAutoConnectOnConnectFail)
        tooltip.SetToolTip(cbSendAutoPickupFromADAT, My.Resources.TTSettingsSendAutoPickup)
        tooltip.SetToolTip(cbPopupBLF, My.Resources.TTSettingsPopupBLF)
        tooltip.SetToolTip(nudDefaultBalloonTimeoutSetting, My.Resources.TTSettingsDefaultBalloonTimeout)
    End Sub

    Public Sub loadSettings() Implements ISettings.loadSettings
        cbAutoconnectOnDial.Checked = My.Settings.AutoConnectOnCalling
        cbAutoreconnectOnConnectionFailure.Checked = My.Settings.AutoReconnectOnFailure
        cbAutoconnectOnStartup.Checked = My.Settings.AutoConnectOnStartup
        cbSendAutoPickupFromADAT.Checked = My.Settings.AutoPickupOnDial
        cbPopupBLF.Checked = My.Settings.PopupBLFonAcitivity
        ' Assigning Value throws if the stored timeout lies outside the control's Minimum and
        ' Maximum.
        nudDefaultBalloonTimeoutSetting.Value = My.Settings.DefaultBalloonTimeout

        ' Set last, so only user edits after this point mark the page changed.
        m_enablechangedetection = True
    End Sub

    Public Sub saveSettings() Implements ISettings.saveSettings
        ' When nothing was flagged, nothing is written, even if the controls differ from stored
        ' values.
        If Changed Then
            My.Settings.AutoConnectOnCalling = cbAutoconnectOnDial.Checked
            My.Settings.AutoReconnectOnFailure = cbAutoreconnectOnConnectionFailure.Checked
            My.Settings.AutoConnectOnStartup = cbAutoconnectOnStartup.Checked
            My.Settings.AutoPickupOnDial = cbSendAutoPickupFromADAT.Checked
            My.Settings.PopupBLFonAcitivity = cbPopupBLF.Checked
            ' The Decimal value is rounded by CInt using banker's rounding, so 2.5 becomes 2 and
            ' 3.5 becomes 4.
            My.Settings.DefaultBalloonTimeout = CInt(nudDefaultBalloonTimeoutSetting.Value)
            ' The flag is cleared silently; no SettingsChanged event reports the return to
            ' unchanged.
            m_changed = False
        End If
    End Sub

    Public ReadOnly Property Changed() As Boolean Implements ISettings.Changed
        Get
            Return m_changed
        End Get
    End Property

    Private Sub setChanged()
        If m_enablechangedetection = True Then
            m_changed = True
            ' The event is raised on every qualifying change, so listeners may receive it many
            ' times before a save.
            RaiseEvent SettingsChanged(Me, New Events.SettingsChangedEventArgs(m_changed, False))
        End If
    End Sub

    Public Sub RefreshAccounts()
        Dim account As SettingsAccount
        ' Entries are appended to whatever the list already holds; the list is not cleared first.
        For Each account In frmConfiguration.getCurrentAccounts
            comboDefaultAccount.Items.Add(account.ToString)
        Next
    End Sub
#End Region

    Private Sub rbUseAccount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbUseAccount.CheckedChanged
        ' Toggling the account radio button also marks the page changed.
        setChanged()
    End Sub

    Private Sub cbAutoconnectOnStartup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAutoconnectOnStartup.CheckedChanged
        setChanged()
    End Sub

    Private Sub cbAutoconnectOnDial_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAutoconnectOnDial.CheckedChanged
        setChanged()
    End Sub

    Private Sub cbAutoconnectOnConnectionFailure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAutoreconnectOnConnectionFailure.CheckedChanged
        setChanged()
    End Sub

    Private Sub cbPopupBLF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPopupBLF.CheckedChanged
        setChanged()
    End Sub

    Private Sub cbSendAutoPickupFromADAT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSendAutoPickupFromADAT.CheckedChanged
        setChanged()
    End Sub

    Private Sub nudDefaultBalloonTimeoutSetting_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudDefaultBalloonTimeoutSetting.ValueChanged
        setChanged()
    End Sub
End Class

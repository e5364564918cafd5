' A settings page that copies general-behaviour values between My.Settings and its checkboxes,
' numeric box and trackbar. On Load it fills the controls from My.Settings and only then turns on
' change detection, so the events fired while filling them do not mark the page changed. After
' that, each edit handler calls SetChanged, which sets the dirty flag and raises SettingsChanged.
' SaveSettings assigns the control values back to My.Settings only when that flag is set, then
' clears it.
Namespace Settings
Public Class cfsBehavior
    Implements ADAT.[Interface].ISettings

    ''' <summary>
    ''' Dirty flag exposed through Changed; only SetChanged sets it and only SaveSettings clears it.
    ''' </summary>
    Private _changed As Boolean = False
    ''' <summary>
    ''' False until LoadSettings ends, so a second LoadSettings call that alters any control value
    ''' will mark the page changed.
    ''' </summary>
    Private _enableChangeDetection As Boolean = False

#Region "Constructor"
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' LoadSettings runs first; its control assignments fire the handlers below while detection is
    ''' still off.
    ''' </summary>
    Private Sub cfsAccountExtension_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        LoadSettings()
        LoadTooltips()
    End Sub

    Private Sub LoadTooltips()
        ' A fresh ToolTip is built on each call and not kept in a field.
        Dim ttTooltips As New ToolTip()
        With ttTooltips
            .SetToolTip(cbAutoconnectOnStartup, My.Resources.TTSettingsAutoConnectOnStartup)
            .SetToolTip(cbAutoconnectOnDial, My.Resources.TTSettingsAutoConnectOnDial)
            .SetToolTip(cbAutoreconnectOnConnectionFailure, My.Resources.TTSettingsAutoConnectOnConnectFail)
            .SetToolTip(cbSendAutoPickupFromADAT, My.Resources.TTSettingsSendAutoPickup)
            .SetToolTip(cbPopupBLF, My.Resources.TTSettingsPopupBLF)
            .SetToolTip(nudDefaultBalloonTimeoutSetting, My.Resources.TTSettingsDefaultBalloonTimeout)
        End With
    End Sub
#End Region

#Region "Settings implementation"
    Public Sub LoadSettings() Implements [Interface].ISettings.LoadSettings
        cbAutoconnectOnDial.Checked = My.Settings.AutoConnectOnCalling
        cbAutoreconnectOnConnectionFailure.Checked = My.Settings.AutoReconnectOnFailure
        cbAutoconnectOnStartup.Checked = My.Settings.AutoConnectOnStartup
        cbSendAutoPickupFromADAT.Checked = My.Settings.AutoPickupOnDial
        cbPopupBLF.Checked = My.Settings.PopupBLFonAcitivity
        ' TrackBar and NumericUpDown throw ArgumentOutOfRangeException if the stored value lies
        ' outside the control's Minimum to Maximum range.
        tbBusylightVolume.Value = My.Settings.BusylightVolume
        cbEnableBusylight.Checked = My.Settings.BusylightEnabled
        ' Set directly because cbEnableBusylight_CheckedChanged fires only when Checked actually
        ' changes, which misses the case where the stored value equals the control's current
        ' state.
        tbBusylightVolume.Enabled = My.Settings.BusylightEnabled
        tlpBusyLightInner.Enabled = My.Settings.BusylightEnabled
        nudDefaultBalloonTimeoutSetting.Value = My.Settings.DefaultBalloonTimeout

        _enableChangeDetection = True
    End Sub

    Public Sub SaveSettings() Implements [Interface].ISettings.SaveSettings
        ' With no edits since the last load or save, My.Settings is left untouched.
        If Changed Then
            My.Settings.AutoConnectOnCalling = cbAutoconnectOnDial.Checked
            My.Settings.AutoReconnectOnFailure = cbAutoreconnectOnConnectionFailure.Checked
            My.Settings.AutoConnectOnStartup = cbAutoconnectOnStartup.Checked
            My.Settings.AutoPickupOnDial = cbSendAutoPickupFromADAT.Checked
            My.Settings.PopupBLFonAcitivity = cbPopupBLF.Checked
            ' CInt on the Decimal uses banker's rounding, so 2.5 becomes 2 and 3.5 becomes 4.
            My.Settings.DefaultBalloonTimeout = CInt(nudDefaultBalloonTimeoutSetting.Value)
            My.Settings.BusylightVolume = tbBusylightVolume.Value
            My.Settings.BusylightEnabled = cbEnableBusylight.Checked
            _changed = False
        End If

    End Sub

    Public ReadOnly Property Changed() As Boolean Implements [Interface].ISettings.Changed
        Get
            Return _changed
        End Get
    End Property

    Private Sub SetChanged()
        ' Events raised during LoadSettings reach here while detection is off and are dropped.
        If _enableChangeDetection Then
            _changed = True
            RaiseEvent SettingsChanged(Me, New ADAT.Events.SettingsChangedEventArgs(_changed, False))
        End If
    End Sub

    Public Sub RefreshAccounts()
        ' Items are appended without clearing the list first, so calling this twice lists each
        ' account twice.
        For Each cfsAccount As SettingsAccount In Configuration.FormConfiguration.GetCurrentAccounts()
            comboDefaultAccount.Items.Add(cfsAccount.ToString())
        Next
    End Sub

    Public Event SettingsChanged(ByVal Sender As Object, ByVal e As ADAT.Events.SettingsChangedEventArgs) Implements [Interface].ISettings.SettingsChanged
    Public Event WarningDuringSave(ByVal Sender As Object, ByVal e As ADAT.Events.WarningDuringSaveEventArgs) Implements [Interface].ISettings.WarningDuringSave

#End Region

#Region "ISettingPage implementation"
    Public ReadOnly Property Key() As String
        Get
            ' Reading Handle forces the window to be created, and CInt converts the IntPtr before
            ' it is turned into text.
            Return CStr(CInt(Me.Handle))
        End Get
    End Property

    Public ReadOnly Property MenuDisplay() As String Implements [Interface].ISettings.MenuDisplay
        Get
            Return "General behavior"
        End Get
    End Property

    Public ReadOnly Property HeaderDisplay() As String Implements [Interface].ISettings.HeaderDisplay
        Get
            ' The header shows the same text as the menu entry.
            Return MenuDisplay
        End Get
    End Property
#End Region

#Region "Event handlers for changing settings"
#Region "General checkboxes"
    ''' <summary>
    ''' This marks the page changed, but SaveSettings writes no setting for rbUseAccount, so the
    ''' save only re-assigns the other values.
    ''' </summary>
    Private Sub rbUseAccount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbUseAccount.CheckedChanged
        SetChanged()
    End Sub
    Private Sub cbAutoconnectOnStartup_CheckedChanged(sender As Object, e As EventArgs) Handles cbAutoconnectOnStartup.CheckedChanged
        SetChanged()
    End Sub
    Private Sub cbAutoconnectOnDial_CheckedChanged(sender As Object, e As EventArgs) Handles cbAutoconnectOnDial.CheckedChanged
        SetChanged()
    End Sub
    Private Sub cbAutoconnectOnConnectionFailure_CheckedChanged(sender As Object, e As EventArgs) Handles cbAutoreconnectOnConnectionFailure.CheckedChanged
        SetChanged()
    End Sub
    Private Sub cbPopupBLF_CheckedChanged(sender As Object, e As EventArgs) Handles cbPopupBLF.CheckedChanged
        Call SetChanged()
    End Sub
    Private Sub cbSendAutoPickupFromADAT_CheckedChanged(sender As Object, e As EventArgs) Handles cbSendAutoPickupFromADAT.CheckedChanged
        Call SetChanged()
    End Sub
#End Region
#Region "Balloon behavior"
    Private Sub nudDefaultBalloonTimeoutSetting_ValueChanged(sender As Object, e As EventArgs) Handles nudDefaultBalloonTimeoutSetting.ValueChanged
        Call SetChanged()
    End Sub
#End Region
#Region "BusyLight"
    ''' <summary>
    ''' The trackbar fires on each step of a drag, and each step raises SettingsChanged again.
    ''' </summary>
    Private Sub tbBusylightVolume_ValueChanged(sender As System.Object,
                                               e As System.EventArgs) Handles tbBusylightVolume.ValueChanged
        SetChanged()
    End Sub
    Private Sub cbEnableBusylight_CheckedChanged(sender As System.Object,
                                             e As System.EventArgs) Handles cbEnableBusylight.CheckedChanged
        SetChanged()
        ' Follows the checkbox live, matching the enabling that LoadSettings does from the stored
        ' value.
        tbBusylightVolume.Enabled = cbEnableBusylight.Checked
        tlpBusyLightInner.Enabled = cbEnableBusylight.Checked
    End Sub
#End Region
#End Region
End Class
End Namespace

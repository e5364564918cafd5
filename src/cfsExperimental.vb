' Settings page implementing ISettings that binds four check boxes to four boolean values in
' My.Settings. On Load it copies stored values into the boxes and only then turns on change
' detection, so those assignments do not mark the page changed. Later toggles call setChanged,
' which sets the flag and raises SettingsChanged; saveSettings writes the boxes back only while
' the flag is set, then clears it.
Imports ADAT.LORVELORGeneric.Logging
Imports ADAT.Events
Imports System.Windows.Forms
Public Class cfsExperimental
    Implements ISettings
    Private m_changed As Boolean = False
    Private m_enablechangedetection As Boolean = False

    Public Event SettingsChanged As ISettings.SettingsChangedEventHandler Implements ISettings.SettingsChanged

    Public Event WarningDuringSave As ISettings.WarningDuringSaveEventHandler Implements ISettings.WarningDuringSave

    ''' <summary>
    ''' Reading Handle creates the window handle if it does not exist yet; its numeric value as text
    ''' tells live instances apart.
    ''' </summary>
    Public ReadOnly Property Key() As String Implements ISettings.Key
        Get
            Return CStr(CInt(Me.Handle))
        End Get
    End Property

    Public ReadOnly Property MenuDisplay() As String Implements ISettings.MenuDisplay
        Get
            Return "Experimental features"
        End Get
    End Property

    Public ReadOnly Property HeaderDisplay() As String Implements ISettings.HeaderDisplay
        Get
            Return MenuDisplay
        End Get
    End Property

    Private Sub cfsAccountExtension_Load(sender As Object, e As EventArgs) Handles Me.Load
        loadSettings()
        loadTooltips()
    End Sub

    Private Sub loadTooltips()
        Dim ttContainer As ToolTip = New ToolTip()

        ttContainer.SetToolTip(cbEnableHistoryWindow, My.Resources.TTSettingsExperimentalShowHistory)
        ttContainer.SetToolTip(cbShowIncomming, My.Resources.TTSettingsExperimentalShowIncommingCalls)
        ttContainer.SetToolTip(cbShowOutgoing, My.Resources.TTSettingsExperimentalShowOutgoingCalls)
        ttContainer.SetToolTip(cbSelfOriginatingDials, My.Resources.TTSettingsExperimentalSelfOriginatingDial)
    End Sub

    ''' <summary>
    ''' Detection stays on after the first call, so calling again raises SettingsChanged for each
    ''' box whose value actually changes.
    ''' </summary>
    Public Sub loadSettings() Implements ISettings.loadSettings
        cbEnableHistoryWindow.Checked = My.Settings.ShowHistoryWindow
        cbShowIncomming.Checked = My.Settings.LogWindowShowIncomming
        cbShowOutgoing.Checked = My.Settings.LogWindowShowOutgoing
        cbSelfOriginatingDials.Checked = My.Settings.OldVersionOriginate
        ' Enabled last so the Checked assignments above, which fire CheckedChanged, are not taken
        ' as user changes.
        m_enablechangedetection = True
    End Sub

    ''' <summary>
    ''' Does nothing while unchanged; values go to My.Settings in memory only.
    ''' </summary>
    Public Sub saveSettings() Implements ISettings.saveSettings
        If Changed = True Then
            My.Settings.ShowHistoryWindow = cbEnableHistoryWindow.Checked
            My.Settings.LogWindowShowIncomming = cbShowIncomming.Checked
            My.Settings.LogWindowShowOutgoing = cbShowOutgoing.Checked
            My.Settings.OldVersionOriginate = cbSelfOriginatingDials.Checked
            m_changed = False


        End If
    End Sub
    Public ReadOnly Property Changed() As Boolean Implements ISettings.Changed
        Get
            Return m_changed
        End Get
    End Property

    ''' <summary>
    ''' Raises SettingsChanged on every toggle, even when the page is already marked changed.
    ''' </summary>
    Private Sub setChanged()
        If m_enablechangedetection = True Then
            m_changed = True
            RaiseEvent SettingsChanged(Me, New SettingsChangedEventArgs(m_changed, False))
        End If
    End Sub

    Private Sub cbEnableHistoryWindow_CheckedChanged(sender As Object, e As EventArgs) Handles cbEnableHistoryWindow.CheckedChanged
        setChanged()
    End Sub

    Private Sub cbShowIncomming_CheckedChanged(sender As Object, e As EventArgs) Handles cbShowIncomming.CheckedChanged
        setChanged()
    End Sub

    Private Sub cbShowOutgoingCalls_CheckedChanged(sender As Object, e As EventArgs) Handles cbShowOutgoing.CheckedChanged
        setChanged()
    End Sub

    Private Sub cbSelfOriginatingDials_CheckedChanged(sender As Object, e As EventArgs) Handles cbSelfOriginatingDials.CheckedChanged
        setChanged()
    End Sub
End Class

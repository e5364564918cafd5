Imports ADAT.Events
Namespace Settings
''' <summary>
''' Settings page for the history window and the self originating dial option. Each checkbox maps
''' one to one to a My.Settings value.
''' </summary>
Public Class cfsExperimental
    Implements ISettings

    ''' <summary>
    ''' _changed stays set until SaveSettings copies the values. _enableChangeDetection stays False
    ''' until the first LoadSettings, so the initial Checked assignments don't count as edits.
    ''' </summary>
    Private _changed As Boolean = False
    Private _enableChangeDetection As Boolean = False

    ''' <summary>
    ''' Eventwrapper that fires when a setting is being changed
    ''' </summary>
    ''' <remarks>
    ''' Status: Untested
    ''' </remarks>
    Public Event SettingsChanged(sender As Object, e As SettingsChangedEventArgs) Implements ISettings.SettingsChanged

    ''' <summary>
    ''' Eventwrapper that fires when during the saving of settings problems occur
    ''' </summary>
    ''' <remarks>
    ''' Status: Untested
    ''' </remarks>
    Public Event WarningDuringSave As ISettings.WarningDuringSaveEventHandler Implements ISettings.WarningDuringSave

#Region "Properties"

    ''' <summary>
    ''' A unique identifier for this user control, defaults to hwnd
    ''' </summary>
    ''' <remarks>
    ''' Status: Untested
    ''' </remarks>
    Public ReadOnly Property Key() As String Implements ISettings.Key
        Get
            ' Reading Handle creates the window handle if it does not exist yet.
            Return Me.Handle.ToString()
        End Get
    End Property

    ''' <summary>
    ''' The menu entry
    ''' </summary>
    ''' <remarks>
    ''' Status: Untested
    ''' </remarks>
    Public ReadOnly Property MenuDisplay() As String Implements ISettings.MenuDisplay
        Get
            Return "Experimental features"
        End Get
    End Property

    ''' <summary>
    ''' The header display
    ''' </summary>
    ''' <remarks>
    ''' Status: Untested
    ''' </remarks>
    Public ReadOnly Property HeaderDisplay() As String Implements ISettings.HeaderDisplay
        Get
            Return Me.MenuDisplay
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Do some initialization when the form is first loaded
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Status: Untested
    ''' </remarks>
    Private Sub cfsAccountExtension_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        LoadSettings()
        LoadTooltips()
    End Sub

    ''' <summary>
    ''' Loads all tooltips
    ''' </summary>
    ''' <remarks>
    ''' Status: Untested
    ''' </remarks>
    Private Sub LoadTooltips()
        Dim tt As ToolTip = New ToolTip()

        tt.SetToolTip(Me.cbEnableHistoryWindow, My.Resources.TTSettingsExperimentalShowHistory)
        tt.SetToolTip(Me.cbShowIncomming, My.Resources.TTSettingsExperimentalShowIncommingCalls)
        tt.SetToolTip(Me.cbShowOutgoing, My.Resources.TTSettingsExperimentalShowOutgoingCalls)
        tt.SetToolTip(Me.cbSelfOriginatingDials, My.Resources.TTSettingsExperimentalSelfOriginatingDial)
    End Sub

    ''' <summary>
    ''' Loads all settings
    ''' </summary>
    ''' <remarks>
    ''' Status: Untested
    ''' </remarks>
    Public Sub LoadSettings() Implements ISettings.LoadSettings

        ' Assigning Checked raises CheckedChanged, but detection is still off here, so these lines
        ' leave _changed False.
        Me.cbEnableHistoryWindow.Checked = My.Settings.ShowHistoryWindow
        Me.cbShowIncomming.Checked = My.Settings.LogWindowShowIncomming
        Me.cbShowOutgoing.Checked = My.Settings.LogWindowShowOutgoing
        Me.cbSelfOriginatingDials.Checked = My.Settings.OldVersionOriginate
        ' Switched on only after all four checkboxes are filled. Moving it up would mark the page
        ' changed as soon as it opens.
        _enableChangeDetection = True
    End Sub

    ''' <summary>
    ''' Saves all settings
    ''' </summary>
    ''' <remarks>
    ''' Status: Untested
    ''' </remarks>
    Public Sub SaveSettings() Implements ISettings.SaveSettings
        ' Nothing is written unless a checkbox changed since the last load or save. This only
        ' assigns My.Settings values and never calls My.Settings.Save.
        If Me.Changed Then
            My.Settings.ShowHistoryWindow = Me.cbEnableHistoryWindow.Checked
            My.Settings.LogWindowShowIncomming = Me.cbShowIncomming.Checked
            My.Settings.LogWindowShowOutgoing = Me.cbShowOutgoing.Checked
            My.Settings.OldVersionOriginate = Me.cbSelfOriginatingDials.Checked

            ' Reset so that a second save without new edits writes nothing.
            _changed = False
        End If
    End Sub

    ''' <summary>
    ''' Checks if any settings were changed
    ''' </summary>
    Public ReadOnly Property Changed() As Boolean Implements ISettings.Changed
        Get
            Return _changed

        End Get
    End Property

    ''' <summary>
    ''' Set the change flag
    ''' </summary>
    ''' <remarks>
    ''' Status: Untested
    ''' </remarks>
    Private Sub SetChanged()
        If _enableChangeDetection Then
            _changed = True

            ' Raised on every checkbox change, even when the page was already marked as changed.
            RaiseEvent SettingsChanged(Me, New SettingsChangedEventArgs(_changed, False))
        End If
    End Sub

    ''' <summary>
    ''' All four handlers share SetChanged. A new checkbox needs its own handler here as well as
    ''' lines in LoadSettings and SaveSettings.
    ''' </summary>
    Private Sub cbEnableHistoryWindow_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbEnableHistoryWindow.CheckedChanged
        Call SetChanged()
    End Sub

    Private Sub cbShowIncomming_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbShowIncomming.CheckedChanged
        Call SetChanged()
    End Sub

    Private Sub cbShowOutgoingCalls_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbShowOutgoing.CheckedChanged
        Call SetChanged()
    End Sub

    Private Sub cbSelfOriginatingDials_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbSelfOriginatingDials.CheckedChanged
        Call SetChanged()
    End Sub
End Class
End Namespace

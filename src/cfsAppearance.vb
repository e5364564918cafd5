' A settings page that loads the appearance options from My.Settings and the main form's location
' into its controls, tracks the user's edits, and writes them back on save. loadSettings must run
' first, on Load, because change detection stays off until it finishes. Each edit handler calls
' setChanged, which sets the changed flag and raises SettingsChanged; saveSettings writes only
' once that flag is set. The opacity sliders also apply their values straight to the main form
' while it is visible.
Imports ADAT.Events

Public Class cfsAppearance
    Implements ISettings


#Region "Member vars"
    Private m_position As Point
    ''' <summary>
    ''' Set to True only by setChanged; nothing in this class clears it again after a save.
    ''' </summary>
    Private m_changed As Boolean = False ' Tracks if there are changes in this class

    ''' <summary>
    ''' Stays False until loadSettings finishes, so assigning stored values to the controls during
    ''' load, which fires CheckedChanged, doesn't mark the page as changed.
    ''' </summary>
    Private m_enablechangedetection As Boolean = False ' Used to temporary disable the change event when initialising
#End Region

#Region "ISettings members"

    Public Event SettingsChanged(ByVal Sender As Object, ByVal e As SettingsChangedEventArgs) Implements ISettings.SettingsChanged
    Public Event WarningDuringSave(ByVal Sender As Object, ByVal e As WarningDuringSaveEventArgs) Implements ISettings.WarningDuringSave

    Public ReadOnly Property Key() As String Implements ISettings.Key
        Get
            ' Built from the control's window handle, converted to an integer and then to text, so
            ' it differs between instances and between runs.
            Return CStr(CInt(Me.Handle))
        End Get
    End Property

    Public ReadOnly Property MenuDisplay() As String Implements ISettings.MenuDisplay
        Get
            Return "General appearance settings"
        End Get
    End Property

    Public ReadOnly Property HeaderDisplay() As String Implements ISettings.HeaderDisplay
        Get
            Return MenuDisplay()
        End Get
    End Property
#End Region

    ''' <summary>
    ''' loadSettings runs before the tooltips are set, so change detection is enabled only once the
    ''' controls hold their stored values.
    ''' </summary>
    Private Sub cfsAccountExtension_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadSettings()
        loadTooltips()
    End Sub

    Private Sub loadTooltips()
        Dim ttp As ToolTip = New ToolTip()
        ttp.SetToolTip(btnResetPosition, My.Resources.TTSettingsAppearanceResetPosition)
        ttp.SetToolTip(cbAlwaysOnTop, My.Resources.TTSettingsAppearanceAlwaysOnTop)
        ttp.SetToolTip(trackOpacityFocus, My.Resources.TTSettingsAppearanceOpacityWhenActive)
        ttp.SetToolTip(trackOpacityNonfocus, My.Resources.TTSettingsAppearanceOpacityWhenInactive)
        ttp.SetToolTip(trackHorizontalPos, My.Resources.TTSettingsAppearancePositionHorizontal)
        ttp.SetToolTip(trackHorizontalPosMessages, My.Resources.TTSettingsAppearancePositionMessagesHorizontal)
    End Sub

#Region "ISettings functions"

    Public Sub loadSettings() Implements ISettings.loadSettings
        m_position = frmADAT.Location
        ' The reset button is disabled when the main form already sits at its default position,
        ' since there is nothing to reset.
        If m_position = frmADAT.getDefaultPosition() Then
            btnResetPosition.Enabled = False
        Else
            btnResetPosition.Enabled = True
        End If
        ' A TrackBar throws ArgumentOutOfRangeException if the stored value lies outside its
        ' Minimum to Maximum range.
        trackOpacityFocus.Value = My.Settings.OpacityFocus
        trackOpacityNonfocus.Value = My.Settings.OpacityNonFocus
        cbAlwaysOnTop.Checked = My.Settings.AlwaysOnTopIfOpened
        trackHorizontalPos.Value = My.Settings.HorizontalPopupsPosition
        trackHorizontalPosMessages.Value = My.Settings.HorizontalMessagesPosition
        ' Enable change detection now that the initialisaton is done
        m_enablechangedetection = True
    End Sub

    ''' <summary>
    ''' Writes nothing unless an edit was flagged. m_position is written as it stands, so after a
    ''' reset it stores the zero point set in btnResetPosition_Click.
    ''' </summary>
    Public Sub saveSettings() Implements ISettings.saveSettings
        ' Apply settings to mysettings
        ' Only if changes are detected
        If Me.Changed() Then
            My.Settings.MainformPosition = m_position
            My.Settings.OpacityFocus = trackOpacityFocus.Value
            My.Settings.OpacityNonFocus = trackOpacityNonfocus.Value
            My.Settings.AlwaysOnTopIfOpened = cbAlwaysOnTop.Checked
            My.Settings.HorizontalPopupsPosition = trackHorizontalPos.Value
            My.Settings.HorizontalMessagesPosition = trackHorizontalPosMessages.Value
        End If
    End Sub

    Public ReadOnly Property Changed() As Boolean Implements ISettings.Changed
        Get
            Return m_changed
        End Get
    End Property

    ''' <summary>
    ''' Does nothing before loadSettings completes. Once enabled, every call raises SettingsChanged
    ''' again, even if the page was already marked changed.
    ''' </summary>
    Private Sub setChanged()
        If m_enablechangedetection = True Then
            m_changed = True
            RaiseEvent SettingsChanged(Me, New SettingsChangedEventArgs(m_changed, False))
        End If
    End Sub
#End Region

#Region "Form change functions"
    ' All change functions should call setChanged() if a significant change of the state occurs
    ' setChanged() will raise the changed event
    Private Sub btnResetPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetPosition.Click
        ' Nothing on a Point gives the default (0,0), which saveSettings then stores as
        ' MainformPosition.
        m_position = Nothing
        btnResetPosition.Enabled = False
        setChanged()
    End Sub

    Private Sub cbShowOnStart_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        setChanged()
    End Sub

    Private Sub trackOpacity_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackOpacityFocus.Scroll
        setChanged()
        ' Any exception while previewing on the main form is swallowed, so the slider keeps
        ' working and its value is still saved later.
        Try
            If frmADAT.Visible = True Then
                frmADAT.OpacityOnFocus = trackOpacityFocus.Value
            End If
        Catch ex As Exception
            ' Nothing to do
        End Try
    End Sub

    Private Sub trackOpacityNonfocus_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackOpacityNonfocus.Scroll
        setChanged()
        Try
            If frmADAT.Visible = True Then
                frmADAT.OpacityOnNonFocus = trackOpacityNonfocus.Value
            End If
        Catch ex As Exception
            ' Nothing to do
        End Try
    End Sub

    Private Sub cbAlwaysOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAlwaysOnTop.CheckedChanged
        setChanged()
    End Sub

    ''' <summary>
    ''' One handler serves both horizontal position sliders.
    ''' </summary>
    Private Sub trackHorizontalPos_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackHorizontalPos.Scroll, trackHorizontalPosMessages.Scroll
        setChanged()
    End Sub
#End Region
End Class

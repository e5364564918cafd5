' A settings page that shows the main form's appearance options (position, two opacity levels,
' always-on-top and two horizontal positions) and writes them to My.Settings. On Load,
' LoadSettings fills the controls from My.Settings and the form's current location, then tooltips
' are attached and the always-on-top caption is formatted. Control events call SetChanged, which
' marks the page dirty and raises SettingsChanged only after LoadSettings has enabled change
' detection. SaveSettings writes back only when the page is dirty. The opacity sliders also apply
' live to the main form while it is visible.
Namespace Settings
Public Class cfsAppearance
    Implements ISettings

    ''' <summary>
    ''' Main form location captured at load, or Point.Empty after the reset button is clicked;
    ''' SaveSettings stores this value.
    ''' </summary>
    Private _position As Point
    Private _changed As Boolean = False
    ''' <summary>
    ''' Stays False until LoadSettings finishes, so a CheckedChanged raised by assigning
    ''' cbAlwaysOnTop.Checked during loading does not mark the page dirty.
    ''' </summary>
    Private _enableChangeDetection As Boolean = False

    Public Event SettingsChanged(ByVal sender As ISettings, ByVal e As Events.SettingsChangedEventArgs) Implements ISettings.SettingsChanged

    Public Event WarningDuringSave(ByVal sender As ISettings, ByVal Message As String) Implements ISettings.WarningDuringSave

    Public ReadOnly Property Key As String Implements ISettings.Key
        Get
            Return Handle
        End Get
    End Property

    Public ReadOnly Property MenuDisplay As String Implements ISettings.MenuDisplay
        Get
            Return "General appearance settings"
        End Get
    End Property

    Public ReadOnly Property HeaderDisplay() As String Implements ISettings.HeaderDisplay
        Get
            Return MenuDisplay
        End Get
    End Property

    Private Sub cfsAccountExtension_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadSettings()
        LoadTooltips()
        FormatControlStrings()
    End Sub

    ''' <summary>
    ''' Must run after the designer has set control texts, because the existing text is used as the
    ''' format pattern.
    ''' </summary>
    Private Sub FormatControlStrings()
        FormatControlText(Me.cbAlwaysOnTop, Application.ProductName)
    End Sub

    ''' <summary>
    ''' The control's current text is treated as a composite format string, so "{0}" in the caption
    ''' becomes args(0); any literal braces in the text must be written doubled.
    ''' </summary>
    Private Sub FormatControlText(ByVal control As System.Windows.Forms.Control, ByVal ParamArray args As Object())
        Dim line As String = control.Text
        Dim lineFormat As String = String.Format(line, args)
        control.Text = lineFormat
    End Sub

    Private Sub LoadTooltips()
        With New ToolTip
            .SetToolTip(btnResetPosition, My.Resources.TTSettingsAppearanceResetPosition)
            .SetToolTip(cbAlwaysOnTop, My.Resources.TTSettingsAppearanceAlwaysOnTop)
            .SetToolTip(trackOpacityFocus, My.Resources.TTSettingsAppearanceOpacityWhenActive)
            .SetToolTip(trackOpacityNonfocus, My.Resources.TTSettingsAppearanceOpacityWhenInactive)
            .SetToolTip(trackHorizontalPos, My.Resources.TTSettingsAppearancePositionHorizontal)
            .SetToolTip(trackHorizontalPosMessages, My.Resources.TTSettingsAppearancePositionMessagesHorizontal)
        End With
    End Sub

    Public Sub LoadSettings() Implements ISettings.LoadSettings
        _position = FormADAT.Location
        ' Resetting would change nothing when the form already sits at its default position, so
        ' the button starts disabled in that case.
        If _position = FormADAT.GetDefaultPosition Then
            Me.btnResetPosition.Enabled = False
        Else
            Me.btnResetPosition.Enabled = True
        End If

        Me.trackOpacityFocus.Value = My.Settings.OpacityFocus
        Me.trackOpacityNonfocus.Value = My.Settings.OpacityNonFocus
        Me.cbAlwaysOnTop.Checked = My.Settings.AlwaysOnTopIfOpened

        Me.trackHorizontalPos.Value = My.Settings.HorizontalPopupsPosition
        Me.trackHorizontalPosMessages.Value = My.Settings.HorizontalMessagesPosition

        ' Enabled last so that the value assignments above cannot trigger SetChanged.
        _enableChangeDetection = True
    End Sub

    Public Sub SaveSettings() Implements ISettings.SaveSettings
        ' Nothing is written unless a control event or the reset button has run after loading.
        If Me.Changed Then
            My.Settings.MainformPosition = _position
            My.Settings.OpacityFocus = Me.trackOpacityFocus.Value
            My.Settings.OpacityNonFocus = Me.trackOpacityNonfocus.Value
            My.Settings.AlwaysOnTopIfOpened = Me.cbAlwaysOnTop.Checked
            My.Settings.HorizontalPopupsPosition = Me.trackHorizontalPos.Value
            My.Settings.HorizontalMessagesPosition = Me.trackHorizontalPosMessages.Value
        End If
    End Sub

    Public ReadOnly Property Changed() As Boolean Implements ADAT.ISettings.Changed
        Get
            Return _changed
        End Get
    End Property

    Private Sub SetChanged()
        ' Events fired before or during LoadSettings are ignored here.
        If _enableChangeDetection Then
            _changed = True

            RaiseEvent SettingsChanged(Me, New Events.SettingsChangedEventArgs(_changed, False))
        End If
    End Sub

    Private Sub btnResetPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetPosition.Click
        _position = Point.Empty 'signals that the position property should be reset to default
        Me.btnResetPosition.Enabled = False
        Me.SetChanged()
    End Sub

    Private Sub cbShowOnStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.SetChanged()
    End Sub


    Private Sub trackOpacity_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackOpacityFocus.Scroll
        SetChanged()
        ' Previews the opacity on the main form immediately; any exception from that preview is
        ' swallowed, so the slider change is still recorded as dirty.
        Try
            If FormADAT.Visible Then FormADAT.OpacityOnFocus = Me.trackOpacityFocus.Value
        Catch ex As Exception

        End Try
    End Sub

    Private Sub trackOpacityNonfocus_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackOpacityNonfocus.Scroll
        SetChanged()
        Try
            If FormADAT.Visible Then FormADAT.OpacityOnNonFocus = Me.trackOpacityNonfocus.Value
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cbAlwaysOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAlwaysOnTop.CheckedChanged
        SetChanged()
    End Sub

    ''' <summary>
    ''' One handler serves both horizontal position sliders; unlike the opacity sliders, it only
    ''' marks the page dirty and applies nothing live.
    ''' </summary>
    Private Sub trackHorizontalPos_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackHorizontalPos.Scroll, trackHorizontalPosMessages.Scroll
        SetChanged()
    End Sub
End Class
End Namespace

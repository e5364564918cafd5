' Loads the hotkey, startup and display options from My.Settings and registry state into the
' page's controls, tracks edits, and writes them back on save. LoadSettings fills the controls and
' only then turns on change detection, so control events raised during loading do not count as
' edits. After that, control handlers go through SetChanged, which raises SettingsChanged with the
' changed and elevation flags. SaveSettings acts only when a change was recorded: it stores the
' hotkey and display options, applies autorun, Internet Explorer context menu and callto:
' registration, reports failures of the last two through WarningDuringSave, then clears both
' flags.
Namespace Settings
Public Class cfsAccessibility
    Implements ISettings

    ''' <summary>
    ''' Set by SetChanged and cleared by ResetChangedFlag; SaveSettings does nothing while it is
    ''' False.
    ''' </summary>
    Private _changed As Boolean = False
    ''' <summary>
    ''' Reported to listeners in SettingsChangedEventArgs together with _changed.
    ''' </summary>
    Private _changeRequiresUAC As Boolean = False
    ''' <summary>
    ''' False until LoadSettings has filled every control, so SetChanged ignores the CheckedChanged
    ''' events that loading itself triggers.
    ''' </summary>
    Private _enableChangeDetection As Boolean = False

    Public Event SettingsChanged(ByVal sender As System.Object, ByVal SettingsChangedEventArgs As Events.SettingsChangedEventArgs) Implements ISettings.SettingsChanged
    Public Event WarningDuringSave(ByVal sender As System.Object, ByVal e As Events.WarningDuringSaveEventArgs) Implements ISettings.WarningDuringSave

    ''' <summary>
    ''' Raised with True when the hotkey box gets focus and False when it loses focus.
    ''' </summary>
    Public Shadows Event AccessibilityChangingHotkey(ByVal sender As System.Object, ByVal arg As Boolean)

#Region "ISettings"
    Public ReadOnly Property Key As String Implements ISettings.Key
        Get
            ' Derived from the window handle, so the key differs for each live instance of the
            ' page instead of being a fixed name.
            Return Me.Handle.ToString()
        End Get
    End Property

    Public ReadOnly Property MenuDisplay As String Implements ISettings.MenuDisplay
        Get
            Return "Accessibility & Integration"
        End Get
    End Property

    Public ReadOnly Property HeaderDisplay As String Implements ISettings.HeaderDisplay
        Get
            Return Me.MenuDisplay
        End Get
    End Property
#End Region
#Region "Settings Handling"

#Region "Setup & Identity"
    Private Sub cfsAccessibility_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadSettings()
        LoadTooltips()
        ' Runs after LoadSettings so the formatted texts are in place once the page is shown.
        FormatControlStrings()
    End Sub

    Private Sub FormatControlStrings()
        FormatControlText(gbHotkey, Application.ProductName)
        FormatControlText(radioShowADATfirst, Application.ProductName)
        FormatControlText(cbAutoStartup, Application.ProductName)
        FormatControlText(cbShowOnStart, Application.ProductName)

    End Sub

    ''' <summary>
    ''' The control's current text is used as a composite format string, so "Show {0} first" with a
    ''' product name of X becomes "Show X first". A text with an unmatched brace makes String.Format
    ''' throw a FormatException.
    ''' </summary>
    Private Sub FormatControlText(ByVal control As Control, ByVal ParamArray args() As Object)
        control.Text = String.Format(control.Text, args)
    End Sub


    Private Sub LoadTooltips()
        ' One ToolTip instance serves every control on the page.
        Dim tt As New ToolTip

        tt.SetToolTip(hsbHotkey, My.Resources.TTSettingsHotkeyChoose)
        tt.SetToolTip(radioDirectDialAfterhotkey, My.Resources.TTSettingsHotkeyAutoRedirect)
        tt.SetToolTip(radioShowADATfirst, My.Resources.TTSettingsHotkeyNoAutoRedirect)

        tt.SetToolTip(cbAutoStartup, My.Resources.TTSettingsStartOnWindowsStart)
        tt.SetToolTip(cbShowOnStart, My.Resources.TTSettingsStartMaximized)

        tt.SetToolTip(cbIntegrateIE, My.Resources.TTSettingsIntegrateInInternetExplorer)

        tt.SetToolTip(lblCurrentlyRegisteredCallto, My.Resources.TTSettingsCalltoCurrentSituation)
        tt.SetToolTip(cbCalltoOnlyForMe, My.Resources.TTSettingsCalltoSetOnlyForCurrentUSer)
        tt.SetToolTip(cbCalltoForAllUsers, My.Resources.TTSettingsCalltoSetForAllUsers)
    End Sub
#End Region
#Region "Load Settings"
    Public ReadOnly Property Changed As Boolean Implements ISettings.Changed
        Get
            Return _changed
        End Get
    End Property


    Public Sub LoadSettings() Implements ISettings.LoadSettings
        ' The key is stored as an Integer and cast back to Keys; the three modifiers are stored as
        ' separate Booleans.
        Dim loadHotkey As New TTT.WindowsControls.HotkeyDefinition(CType(My.Settings.HotkeyKey, Keys), My.Settings.HotkeyCtrl, My.Settings.HotkeyAlt, My.Settings.HotkeyShift)

        hsbHotkey.HotKeyDefinition = loadHotkey
        cbShowOnStart.Checked = My.Settings.ShowADATOnStart
        radioDirectDialAfterhotkey.Checked = My.Settings.HotkeyDirectDial
        ' Set as the exact complement of the other radio button, so exactly one of the two is
        ' checked.
        radioShowADATfirst.Checked = Not radioDirectDialAfterhotkey.Checked

        ' Tri-state mapping: Indeterminate marks an autorun entry owned by another application.
        ' SaveSettings only acts on Checked and Unchecked, so that entry is left alone unless the
        ' user changes the box.
        Select Case RegistryEdit.AutoRun_IsSetByMe
            Case ADAT_Common.RegistryState.IsManagedByMe
                cbAutoStartup.CheckState = CheckState.Checked
            Case ADAT_Common.RegistryState.IsManagedByAnotherApp
                cbAutoStartup.CheckState = CheckState.Indeterminate
            Case Else
                cbAutoStartup.CheckState = CheckState.Unchecked
        End Select

        ' Ownership is checked against the script path next to the executable, the same path
        ' CreateScript writes to.
        Select Case RegistryEdit.IEContextMenu_IsSetByMe(GetDefaultScriptLocation)
            Case ADAT_Common.RegistryState.IsManagedByMe
                cbIntegrateIE.CheckState = CheckState.Checked
            Case ADAT_Common.RegistryState.IsManagedByAnotherApp
                cbIntegrateIE.CheckState = CheckState.Indeterminate
            Case Else
                cbIntegrateIE.CheckState = CheckState.Unchecked
        End Select

        ' Sets the two callto: checkboxes; their handlers fire, but detection is still off here.
        UpdateCallToRegistratorInfo()

        ' Enabled last so that none of the assignments above marks the page as changed.
        _enableChangeDetection = True
    End Sub
#End Region
#Region "Save Settings"
    Public Sub SaveSettings() Implements ISettings.SaveSettings


        If Changed = True Then
            ' Read once so that all four hotkey values come from the same definition.
            Dim hotkeysnapshot As TTT.WindowsControls.HotkeyDefinition = hsbHotkey.HotKeyDefinition
            My.Settings.HotkeyCtrl = hotkeysnapshot.ModifierControl
            My.Settings.HotkeyAlt = hotkeysnapshot.ModifierAlt
            My.Settings.HotkeyShift = hotkeysnapshot.ModifierShift
            My.Settings.HotkeyKey = CType(hotkeysnapshot.key, Integer)

            My.Settings.ShowADATOnStart = cbShowOnStart.Checked
            My.Settings.HotkeyDirectDial = radioDirectDialAfterhotkey.Checked

            ' An Indeterminate box matches neither case, so autorun registration is skipped.
            Select Case cbAutoStartup.CheckState
                Case CheckState.Checked
                    RegisterAutorun(True)
                Case CheckState.Unchecked
                    RegisterAutorun(False)
            End Select


            ' Kept in its own Try so that a failure here still lets the callto: step run. The
            ' warning carries the exception.
            Try
                Select Case cbIntegrateIE.CheckState
                    Case CheckState.Checked
                        RegisterIEDial(True)
                    Case CheckState.Unchecked
                        RegisterIEDial(False)
                End Select
            Catch ex As Exception
                RaiseEvent WarningDuringSave(Me, New Events.WarningDuringSaveEventArgs(True, My.Resources.ERRContextMenuInIECannotBeSet, ex))
            End Try

            Try
                ' CalltoWasChanged compares the checkboxes with the registry, so the association
                ' is only touched when they differ.
                If CalltoWasChanged() = True Then
                    UpdateCallto()
                End If
            Catch ex As Exception
                RaiseEvent WarningDuringSave(Me, New Events.WarningDuringSaveEventArgs(True, My.Resources.ERRCalltoCannotBeSet, ex))

            End Try


            ' Reached even after warnings were raised, because both Try blocks catch their
            ' exceptions.
            ResetChangedFlag()
        End If
    End Sub

    Private Sub ResetChangedFlag()
        _changed = False
        _changeRequiresUAC = False
    End Sub

    ''' <summary>
    ''' Chooses where to act based on where the autorun entry currently lives. If it is in the
    ''' machine-wide location and the user is an admin, enabling installs it and then removes the
    ''' machine-wide entry, and disabling removes everything. A non-admin enabling only removes a
    ''' current-user entry if one exists (result True otherwise), and disabling calls
    ''' AutoRun_Remove_All. With no machine-wide entry, it installs or removes the current-user
    ''' entry.
    ''' </summary>
    Private Function RegisterAutorun(ByVal enable As Boolean) As Boolean
        Dim hasUAC As Boolean
        Dim autoRunIsSetInCU As Boolean
        Dim autoRunIsSetInLM As Boolean


        ' Both flags are passed for AutoRun_IsSetRegKeyLocation to fill.
        RegistryEdit.AutoRun_IsSetRegKeyLocation(autoRunIsSetInLM, autoRunIsSetInCU)

        If autoRunIsSetInLM = True Then
            If UACSecurity.IsAdmin = True Then
                If enable = True Then
                    ' AndAlso makes the machine-wide removal run only when AutoRun_Install
                    ' returned True.
                    hasUAC = RegistryEdit.AutoRun_Install AndAlso RegistryEdit.AutoRun_Remove_LocalMachine
                Else
                    hasUAC = RegistryEdit.AutoRun_Remove_All
                End If
            Else
                If enable = True Then
                    If autoRunIsSetInCU = True Then
                        hasUAC = RegistryEdit.AutoRun_Remove_CurrentUser
                    Else
                        hasUAC = True
                    End If
                Else
                    hasUAC = RegistryEdit.AutoRun_Remove_All
                End If
            End If
        Else
            If enable = True Then
                hasUAC = RegistryEdit.AutoRun_Install
            Else
                hasUAC = RegistryEdit.AutoRun_Remove_CurrentUser
            End If
        End If

        Return hasUAC
    End Function

    ''' <summary>
    ''' Enabling installs only when this application does not already own the context menu entry,
    ''' writing a fresh script through CreateScript. Disabling calls IEContextMenu_Remove whoever
    ''' owns the entry. Exceptions from CreateScript reach the Try in SaveSettings.
    ''' </summary>
    Private Sub RegisterIEDial(ByVal enable As Boolean)
        Dim isOkay As Boolean = False
        If RegistryEdit.IEContextMenu_IsSetByMe(GetDefaultScriptLocation) = ADAT_Common.RegistryState.IsManagedByMe Then
            isOkay = True
        End If

        If enable = True Then
            If isOkay = False Then
                RegistryEdit.IEContextMenu_Install(CreateScript)
            End If
        Else
            RegistryEdit.IEContextMenu_Remove()
        End If
    End Sub

    Private Function GetDefaultScriptLocation() As String
        Return IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "iedial.htm")
    End Function

    ''' <summary>
    ''' Takes the IEDIAL resource, replaces %%EXECLOC%% with the executable path, and writes the
    ''' result as UTF-8 to the default location. It returns that path once the file is seen on disk.
    ''' The exception thrown for a missing file is itself caught by the Catch below, logged again
    ''' and passed on as the inner exception.
    ''' </summary>
    Private Function CreateScript() As String
        Dim iediallocation As String = GetDefaultScriptLocation()
        Dim iedialcontent As String = My.Resources.IEDIAL
        iedialcontent = iedialcontent.Replace("%%EXECLOC%%", Application.ExecutablePath)
        Try
            TTT.IO.Generic.stringToFile(iediallocation, iedialcontent, TTT.IO.Generic.TextEncoding.UTF8, False)

            If IO.File.Exists(iediallocation) Then
                Return iediallocation
            Else
                My.LogManager.WriteEntry("Context menu script for Internet Explorer missing after generating file. Target path: [" & iediallocation & "].")
                Throw New Exceptions.ScriptNotGeneratedException("Context menu script for Internet Explorer missing after generating file", iediallocation)
            End If
        Catch ex As Exception
            My.LogManager.WriteEntry("Unknown error while generating context menu script for Internet Explorer. Created path: [" & iediallocation & "]. Problem: " & ex.ToString)
            Throw New Exceptions.ScriptNotGeneratedException("Unknown error while generating context menu script for Internet Explorer.", iediallocation, ex)
        End Try
    End Function

    ''' <summary>
    ''' _changeRequiresUAC stays True once any change since the last load or save needed
    ''' elevation. A later SetChanged() without an argument keeps an earlier True.
    ''' </summary>
    Private Sub SetChanged(Optional ByVal andNeedUAC As Boolean = False)
        ' Ignored until LoadSettings has finished.
        If _enableChangeDetection = True Then
            _changed = True
            _changeRequiresUAC = _changeRequiresUAC OrElse andNeedUAC
            ' Raised on every recorded edit, even when the page was already marked as changed.
            RaiseEvent SettingsChanged(Me, New Events.SettingsChangedEventArgs(_changed, _changeRequiresUAC))
        End If
    End Sub
#End Region

#End Region

#Region "UI Checks"
    Private Sub radioDirectDialAfterhotkey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioDirectDialAfterhotkey.CheckedChanged
        SetChanged()
    End Sub

    Private Sub radioShowADATfirst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioShowADATfirst.CheckedChanged
        SetChanged()
    End Sub

    ''' <summary>
    ''' Elevation is flagged only when the lookup succeeds and the existing entry is in the
    ''' machine-wide location.
    ''' </summary>
    Private Sub cbAutoStartup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAutoStartup.CheckedChanged
        Dim autoRunIsSetInCU As Boolean
        Dim autoRunIsSetInLM As Boolean

        If RegistryEdit.AutoRun_IsSetRegKeyLocation(autoRunIsSetInLM, autoRunIsSetInCU) = True Then
            SetChanged(autoRunIsSetInLM)
        Else
            SetChanged()
        End If
    End Sub

    Private Sub cbIntegrateIE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIntegrateIE.CheckedChanged
        SetChanged()
    End Sub

    Private Sub hsbHotkey_HotkeySet(ByVal sender As Object, ByVal hotkey As TTT.WindowsControls.HotkeyDefinition) Handles hsbHotkey.HotkeySet
        SetChanged()
    End Sub

    Private Sub cbShowOnStart_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShowOnStart.CheckedChanged
        SetChanged()
    End Sub

    ''' <summary>
    ''' Each checkbox is compared with whether this application owns the association:
    ''' IsSetByMe(True) checks the current user and IsSetByMe(False) checks all users. Only
    ''' differences are acted on. The per-user change is applied directly. The all-users change
    ''' needs no prompt when elevation is not required; otherwise the user is asked whether to quit,
    ''' and either answer leaves the registration as it was.
    ''' </summary>
    Private Function UpdateCallto() As Boolean
        Dim isManagedInCU As Boolean
        Dim isManagedInLM As Boolean

        If UrlAssociations.CallTo.IsSetByMe(True) = ADAT_Common.RegistryState.IsManagedByMe Then
            isManagedInCU = True
        Else
            isManagedInCU = False
        End If
        If UrlAssociations.CallTo.IsSetByMe(False) = ADAT_Common.RegistryState.IsManagedByMe Then
            isManagedInLM = True
        Else
            isManagedInLM = False
        End If

        If cbCalltoOnlyForMe.Checked <> isManagedInCU Then
            If cbCalltoOnlyForMe.Checked = True Then
                UrlAssociations.CallTo.Install(Application.ExecutablePath, True)
            Else
                UrlAssociations.CallTo.Remove(True)
            End If
        End If

        If cbCalltoForAllUsers.Checked <> isManagedInLM Then
            If UACSecurity.ElevationRequired Then
                Dim action As String = "change"
                If cbCalltoForAllUsers.Checked = True Then action = "register" Else action = "remove"
                ' Application.Exit returns to this method, so the refresh below and the rest of
                ' SaveSettings still run.
                If MessageBox.Show(My.Application.Info.ProductName & " needs to be restarted with administrator rights in order to " & action & " callto links for all Users." & ControlChars.NewLine _
                         & ControlChars.NewLine & _
                         "Do you want to quit now?", "Administrator Rights required", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    Application.Exit()
                End If

            Else
                If cbCalltoForAllUsers.Checked = True Then
                    UrlAssociations.CallTo.Install(Application.ExecutablePath, False)
                Else
                    UrlAssociations.CallTo.Remove(False)
                End If
            End If
        End If

        ' Re-reads the registry into the checkboxes, so a declined all-users change reverts its
        ' box. The resulting CheckedChanged events call SetChanged, and SaveSettings clears the
        ' flags afterwards.
        UpdateCallToRegistratorInfo()
        Return False

    End Function

    ''' <summary>
    ''' True when either checkbox disagrees with the registry. For example, if the per-user
    ''' association is owned by this application but its box is unchecked, the method returns True.
    ''' </summary>
    Private Function CalltoWasChanged() As Boolean
        Dim isManagedInCU As Boolean
        Dim isManagedInLM As Boolean
        Dim ret As Boolean
        If UrlAssociations.CallTo.IsSetByMe(True) = ADAT_Common.RegistryState.IsManagedByMe Then
            isManagedInCU = True
        Else
            isManagedInCU = False
        End If
        If UrlAssociations.CallTo.IsSetByMe(False) = ADAT_Common.RegistryState.IsManagedByMe Then
            isManagedInLM = True
        Else
            isManagedInLM = False
        End If

        If cbCalltoOnlyForMe.Checked = isManagedInCU AndAlso cbCalltoForAllUsers.Checked = isManagedInLM Then
            ret = False
        Else
            ret = True
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Shows the registered handler details for both scopes, with a note on the per-user block when
    ''' both are set. When neither is set, it offers to register this application for the current
    ''' user; No and Cancel do nothing.
    ''' </summary>
    Private Sub lblCurrentlyRegisteredCallto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCurrentlyRegisteredCallto.Click

        Dim cidc, ciduf, cidgsur As String
        Dim calltolm, calltolmsur, calltoicon As String
        Dim cu_isSet As Boolean
        Dim lm_isSet As Boolean
        Dim allmessage As String

        ' Starting values are empty, so any value SetInfo leaves untouched shows as blank rather
        ' than as "(not specified)".
        cidc = "" : ciduf = "" : cidgsur = ""
        calltolm = "" : calltolmsur = "" : calltoicon = ""

        cu_isSet = UrlAssociations.CallTo.SetInfo(cidc, ciduf, cidgsur, True)
        lm_isSet = UrlAssociations.CallTo.SetInfo(calltolm, calltolmsur, calltoicon, False)

        If cu_isSet = True OrElse lm_isSet = True Then
            allmessage = ""
            If cu_isSet = True Then
                Dim textupdate As String = ""
                If lm_isSet = True Then
                    textupdate = " Takes precedence over ""All Users""-setting."
                End If

                allmessage &= "[Current User]" & textupdate & ControlChars.NewLine
                allmessage &= GetCalltoSetInfo(cidc, ciduf, cidgsur)
                allmessage &= ControlChars.NewLine
            End If
            If lm_isSet = True Then
                allmessage &= "[All Users]" & ControlChars.NewLine
                allmessage &= GetCalltoSetInfo(calltolm, calltolmsur, calltoicon)
                allmessage &= ControlChars.NewLine
            End If

            MessageBox.Show(allmessage, My.Application.Info.ProductName & " - Current Callto: Handler", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim menuresult As DialogResult = MessageBox.Show("The handler for ""callto:"" is not used by " & My.Application.Info.ProductName & " at the moment. Do you wish to attach " & _
                            My.Application.Info.ProductName & "? ", _
                            My.Application.Info.ProductName & " - Current Callto: Handler", _
                            MessageBoxButtons.YesNoCancel)

            If menuresult = Windows.Forms.DialogResult.Yes Then
                ' Registers right away instead of waiting for SaveSettings. The refresh then
                ' checks the per-user box, whose handler marks the page as changed although the
                ' registry already matches, so CalltoWasChanged later finds no difference.
                UrlAssociations.CallTo.Install(Application.ExecutablePath, True)
                UpdateCallToRegistratorInfo()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Creates a formatted string representing the provided SET VALUES.
    ''' </summary>
    ''' <param name="description">CallTo Shell Description (of standard command)</param>
    ''' <param name="sURL">URL to protocol [OPTIONAL: may be null]</param>
    ''' <param name="iconFile">URL to icon [OPTIONAL: may be null]</param>
    ''' <returns>formatted string</returns>
    ''' <remarks></remarks>
    Private Function GetCalltoSetInfo(ByVal description As String, ByVal sURL As String, ByVal iconFile As String) As String
        Dim ret As String = ""

        ret &= "Description: " & If(description Is Nothing, "(not specified)", description) & ControlChars.NewLine
        ret &= "URL: " & If(sURL Is Nothing, "(not specified)", sURL) & ControlChars.NewLine
        ret &= "ICON File: " & If(iconFile Is Nothing, "(not specified)", iconFile) & ControlChars.NewLine

        Return ret
    End Function

    ''' <summary>
    ''' Removes only the current-user association, immediately; the all-users registration is not
    ''' touched.
    ''' </summary>
    Private Sub btnClearCallto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearCallto.Click
        UrlAssociations.CallTo.Remove(True)
        UpdateCallToRegistratorInfo()
    End Sub

    ''' <summary>
    ''' Syncs both callto: checkboxes with the registry and sets the label. The per-user state
    ''' decides the label text when it names an owner; the all-users state fills it only when the
    ''' per-user lookup left it empty. For example, per-user unset and all-users owned elsewhere
    ''' gives "Another (unknown) application".
    ''' </summary>
    Private Sub UpdateCallToRegistratorInfo()

        Dim infotext As String = ""

        Select Case UrlAssociations.CallTo.IsSetByMe(True)
            Case ADAT_Common.RegistryState.IsManagedByMe
                infotext = Application.ProductName & " (This application)"
                cbCalltoOnlyForMe.Checked = True
            Case ADAT_Common.RegistryState.IsManagedByAnotherApp
                infotext = "Another (unknown) application"
                cbCalltoOnlyForMe.Checked = False
            Case Else
                cbCalltoOnlyForMe.Checked = False
        End Select

        Select Case UrlAssociations.CallTo.IsSetByMe(False)
            Case ADAT_Common.RegistryState.IsManagedByMe
                If String.IsNullOrEmpty(infotext) Then
                    infotext = My.Application.Info.ProductName & " (This application)"
                End If
                cbCalltoForAllUsers.Checked = True
            Case ADAT_Common.RegistryState.IsManagedByAnotherApp
                If String.IsNullOrEmpty(infotext) Then
                    infotext = "Another (unknown) application"
                End If
                cbCalltoForAllUsers.Checked = False
            Case Else
                If String.IsNullOrEmpty(infotext) Then
                    infotext = "Not set by any application!"
                End If
                cbCalltoForAllUsers.Checked = False
        End Select

        If Not String.IsNullOrEmpty(infotext) Then
            lblCurrentlyRegisteredCallto.Text = infotext
        End If

    End Sub

    Private Sub cbCalltoOnlyForMe_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCalltoOnlyForMe.CheckedChanged
        SetChanged()
    End Sub

    Private Sub cbCalltoForAllUsers_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCalltoForAllUsers.CheckedChanged
        ' Any all-users callto: edit is flagged as needing elevation.
        SetChanged(True)
    End Sub

#End Region


    Private Sub hsbHotkey_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles hsbHotkey.Leave
        RaiseEvent AccessibilityChangingHotkey(Me, False)
    End Sub

    Private Sub hsbHotkey_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles hsbHotkey.Enter
        RaiseEvent AccessibilityChangingHotkey(Me, True)
    End Sub
End Class

End Namespace

' Provides a settings page for the global hotkey, start-up behaviour, Windows autorun, the
' Internet Explorer context-menu entry and the "callto:" protocol handler. loadSettings copies
' My.Settings and the current registry state into the controls and only then turns on change
' detection. After that, each control change goes through setChanged, which marks the page dirty,
' records whether elevation is needed and raises SettingsChanged. saveSettings does nothing unless
' the page is dirty; it then writes My.Settings, updates the autorun, IE and callto registry
' entries, reports each failure through WarningDuringSave instead of throwing, and clears the
' flags last. Focus moving into or out of the hotkey box raises AccessibilityChangingHotkey.
#Region "Imports"
Imports ADAT.Events

#End Region

Public Class cfsAccessibility
    Implements ISettings

#Region "Members"
    ''' <summary>
    ''' Dirty flag read through Changed; set only by setChanged and cleared only by
    ''' resetChangedFlag.
    ''' </summary>
    Private m_changed As Boolean = False
    ''' <summary>
    ''' Set when any pending change needs elevation, and kept set until resetChangedFlag runs.
    ''' </summary>
    Private m_changeRequiresUAC As Boolean = False
    ''' <summary>
    ''' Stays False while loadSettings fills the controls, so the CheckedChanged events fired during
    ''' loading do not mark the page dirty.
    ''' </summary>
    Private m_enablechangedetection As Boolean = False
#End Region


#Region "Events / Handlers"
    Public Event SettingsChanged(ByVal sender As Object, ByVal e As ADAT.Events.SettingsChangedEventArgs) Implements ADAT.ISettings.SettingsChanged
    Public Event WarningDuringSave(ByVal sender As Object, ByVal e As ADAT.Events.WarningDuringSaveEventArgs) Implements ADAT.ISettings.WarningDuringSave

    ''' <summary>
    ''' Raised if we are entering/leaving the hotkey box, allowing the
    ''' main form/context menu to accept or drop your hotkey press..
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="arg"></param>
    ''' <remarks></remarks>
    Public Event AccessibilityChangingHotkey(ByVal sender As Object, ByVal arg As Boolean)
#End Region


#Region "Properties"
    Public ReadOnly Property Key() As String Implements ADAT.ISettings.Key
        Get
            ' Built from the window handle, so two instances that exist at the same time get
            ' different keys. Reading Handle also forces the window handle to be created.
            Return CStr(CInt(Me.Handle))
        End Get
    End Property

    Public ReadOnly Property MenuDisplay() As String Implements ADAT.ISettings.MenuDisplay
        Get
            Return "Accessibility & Integration"
        End Get
    End Property

    Public ReadOnly Property HeaderDisplay() As String Implements ADAT.ISettings.HeaderDisplay
        Get
            Return MenuDisplay
        End Get
    End Property
#End Region

#Region "Load GUI etc"

    ''' <summary>
    ''' Settings are loaded before tooltips. loadSettings ends by enabling change detection, so
    ''' later control events count as user edits.
    ''' </summary>
    Private Sub cfsAccessibility_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadSettings()

        loadTooltips()
    End Sub

    Private Sub loadTooltips()
        ' A single ToolTip instance serves all the controls listed below.
        Dim tt As New ToolTip

        tt.SetToolTip(Me.hsbHotkey, My.Resources.TTSettingsHotkeyChoose)

        tt.SetToolTip(Me.radioDirectDialAfterhotkey, My.Resources.TTSettingsHotkeyAutoRedirect)
        tt.SetToolTip(Me.radioShowADATfirst, My.Resources.TTSettingsHotkeyNoAutoRedirect)

        tt.SetToolTip(Me.cbAutoStartup, My.Resources.TTSettingsStartOnWindowsStart)
        tt.SetToolTip(Me.cbShowOnStart, My.Resources.TTSettingsStartMaximized)

        tt.SetToolTip(Me.cbIntegrateIE, My.Resources.TTSettingsIntegrateInInternetExplorer)

        tt.SetToolTip(Me.lblCurrentlyRegisteredCallto, My.Resources.TTSettingsCalltoCurrentSituation)
        tt.SetToolTip(Me.cbCalltoOnlyForMe, My.Resources.TTSettingsCalltoSetOnlyForCurrentUSer)
        tt.SetToolTip(Me.cbCalltoForAllUsers, My.Resources.TTSettingsCalltoSetForAllUsers)
    End Sub


#End Region

#Region "Load and save"

    Public ReadOnly Property Changed() As Boolean Implements ADAT.ISettings.Changed
        Get
            Return m_changed
        End Get
    End Property

    Public Sub loadSettings() Implements ADAT.ISettings.loadSettings

        ' Rebuilds the hotkey from its four separate stored parts: key code plus the Ctrl, Alt and
        ' Shift modifiers.
        Dim HKdef As New TTT.WindowsControls.HotkeyDefinition(CInt(My.Settings.HotkeyKey), _
                                                              My.Settings.HotkeyCtrl, _
                                                              My.Settings.HotkeyAlt, _
                                                              My.Settings.HotkeyShift)
        Me.hsbHotkey.HotKeyDefinition = HKdef

        Me.cbShowOnStart.Checked = My.Settings.ShowADATOnStart

        Me.radioDirectDialAfterhotkey.Checked = My.Settings.HotkeyDirectDial
        ' The second radio button is set explicitly as the inverse of the first, so exactly one
        ' option is selected even if the stored value leaves both unchecked.
        Me.radioShowADATfirst.Checked = Not (Me.radioDirectDialAfterhotkey.Checked)


        ' Maps the three-way registry state onto the check box: Checked means set by this
        ' application, Different becomes Indeterminate, and any other value becomes Unchecked.
        ' saveSettings leaves an Indeterminate box untouched.
        Select Case RegistryEdit.AutoRun_IsSetByMe()
            Case Enums.RegistryState.Checked
                Me.cbAutoStartup.CheckState = CheckState.Checked
            Case Enums.RegistryState.Different
                Me.cbAutoStartup.CheckState = CheckState.Indeterminate
            Case Else
                Me.cbAutoStartup.CheckState = CheckState.Unchecked
        End Select
        Select Case RegistryEdit.IEContextMenu_IsSetByMe(getDefaultScriptLocation())
            Case Enums.RegistryState.Checked
                Me.cbIntegrateIE.CheckState = CheckState.Checked
            Case Enums.RegistryState.Different
                Me.cbIntegrateIE.CheckState = CheckState.Indeterminate
            Case Else
                Me.cbIntegrateIE.CheckState = CheckState.Unchecked
        End Select


        ' Runs while detection is still off, so the callto check boxes it sets do not mark the
        ' page dirty.
        UpdateCallToRegistratorInfo()

        ' Must stay the last step; moving it earlier would make loading itself raise
        ' SettingsChanged.
        m_enablechangedetection = True
    End Sub

    Public Sub saveSettings() Implements ADAT.ISettings.saveSettings
        ' Without a prior control change this whole method does nothing, including the registry
        ' work.
        If Me.Changed Then
            Dim BRes As Boolean
            Dim HKdef As TTT.WindowsControls.HotkeyDefinition = Me.hsbHotkey.HotKeyDefinition
            My.Settings.HotkeyCtrl = HKdef.ModifierControl
            My.Settings.HotkeyAlt = HKdef.ModifierAlt
            My.Settings.HotkeyShift = HKdef.ModifierShift
            My.Settings.HotkeyKey = HKdef.key
            My.Settings.ShowADATOnStart = Me.cbShowOnStart.Checked

            My.Settings.HotkeyDirectDial = Me.radioDirectDialAfterhotkey.Checked

            ' Starts as success, so an Indeterminate autorun box (neither case below) writes
            ' nothing and raises no warning.
            BRes = True
            Select Case Me.cbAutoStartup.CheckState
                Case CheckState.Checked
                    BRes = RegisterAutorun(True)
                Case CheckState.Unchecked
                    BRes = RegisterAutorun(False)
            End Select
            If Not BRes Then
                RaiseEvent WarningDuringSave(Me, New WarningDuringSaveEventArgs(True, "Autostart setting cannot be set.", Nothing))
            End If
            ' Errors from the IE step, including ScriptNotGeneratedException from createScript,
            ' become a warning so the callto step still runs.
            Try
                Select Case Me.cbIntegrateIE.CheckState
                    Case CheckState.Checked
                        RegisterIEDial(True)
                    Case CheckState.Unchecked
                        RegisterIEDial(False)
                End Select
            Catch ex As Exception
                RaiseEvent WarningDuringSave(Me, New WarningDuringSaveEventArgs(True, My.Resources.errContextMenuInIECannotBeSet, ex))
            End Try

            Try
                ' The callto registry is only touched when a box differs from the registry state,
                ' so saving unrelated settings prompts no elevation dialog.
                If Me.CalltoWasChanged Then
                    Me.updateCallto()
                End If
            Catch ex As Exception
                RaiseEvent WarningDuringSave(Me, New WarningDuringSaveEventArgs(True, My.Resources.errCalltoCannotBeSet, ex))
            End Try
            ' Runs after the callto update, so check-box changes made by
            ' UpdateCallToRegistratorInfo during saving are cleared too and the page ends clean.
            resetChangedFlag()
        End If
    End Sub

    Private Sub resetChangedFlag()
        m_changed = False
        m_changeRequiresUAC = False
    End Sub

    ''' <summary>
    ''' The result of the location query is replaced in every branch, so the return value always
    ''' comes from the install or remove calls. Example: not admin, Enable True, no other-user
    ''' entry: nothing is written and True is returned.
    ''' </summary>
    Private Function RegisterAutorun(ByVal Enable As Boolean) As Boolean
        Dim bNeedsAdmin As Boolean
        Dim bSomeOtherUserAutorunEnabled As Boolean
        Dim bRes As Boolean = False

        ' Fills both ByRef flags, which choose the branch below.
        bRes = RegistryEdit.AutoRun_IsSetRegKeyLocation(bNeedsAdmin, bSomeOtherUserAutorunEnabled)

        If bNeedsAdmin = True Then
            If UACSecurity.isAdmin Then
                'We are admin
                If Enable Then
                    ' And, not AndAlso, so the LocalMachine removal runs even if the install
                    ' fails; the result is True only when both succeed.
                    bRes = (RegistryEdit.AutoRun_Install()) And _
                    (RegistryEdit.AutoRun_Remove_LocalMachine())
                Else
                    bRes = RegistryEdit.AutoRun_Remove_All()
                End If
            Else
                'We are normal user
                If Enable Then
                    ' A non-admin cannot install here; it only removes the current-user entry when
                    ' another entry exists, otherwise it reports success without writing.
                    If (bSomeOtherUserAutorunEnabled = True) Then
                        bRes = RegistryEdit.AutoRun_Remove_CurrentUser()
                    Else
                        bRes = True
                    End If
                Else
                    bRes = RegistryEdit.AutoRun_Remove_All()
                End If
            End If
        Else
            If Enable Then
                bRes = RegistryEdit.AutoRun_Install()
            Else
                bRes = RegistryEdit.AutoRun_Remove_CurrentUser()
            End If
        End If

        Return bRes
    End Function

    ''' <summary>
    ''' Failures are not caught here; they reach the Try around the IE step in saveSettings.
    ''' </summary>
    Private Sub RegisterIEDial(ByVal Enable As Boolean)

        Dim bIntegratedAlready As Boolean = False

        ' Only the Checked state counts as integrated. A Different state still leads to a fresh
        ' install, which overwrites the entry and regenerates the script.
        If RegistryEdit.IEContextMenu_IsSetByMe(Me.getDefaultScriptLocation) = Enums.RegistryState.Checked Then
            bIntegratedAlready = True
        End If

        If Enable Then
            If Not bIntegratedAlready Then
                'Create the script
                RegistryEdit.IEContextMenu_Install(Me.createScript())
            End If
        Else
            ' Removal runs whatever the current state is, even when no entry exists.
            RegistryEdit.IEContextMenu_Remove()
        End If
    End Sub


    ''' <summary>
    ''' Example: an executable at C:\App\adat.exe gives C:\App\iedial.htm. The same path is used to
    ''' query the registry, so it must match what createScript writes.
    ''' </summary>
    Private Function getDefaultScriptLocation() As String
        Dim s_ret As String = String.Empty
        Dim s_Exe As String
        Dim s_ExeDir As String

        s_Exe = Application.ExecutablePath
        s_ExeDir = System.IO.Path.GetDirectoryName(s_Exe)

        s_ret = System.IO.Path.Combine(s_ExeDir, "iedial.htm")

        Return s_ret
    End Function


    ''' <summary>
    ''' Returns the path only after the file is confirmed on disk; any failure is logged and
    ''' rethrown as ScriptNotGeneratedException carrying the target path.
    ''' </summary>
    Private Function createScript() As String
        Dim s_ret As String = String.Empty
        Dim s_ScriptCode As String
        Dim s_ScriptFile As String = Me.getDefaultScriptLocation


        s_ScriptCode = My.Resources.IEDIAL

        ' Puts the running executable's full path into the script template, so the installed
        ' script launches this same executable.
        s_ScriptCode = s_ScriptCode.Replace("%%EXECLOC%%", Application.ExecutablePath)

        Try

            TTT.IO.Generic.stringToFile(s_ScriptFile, _
                                        s_ScriptCode, _
                                        TTT.IO.Generic.TextEncoding.Ascii, _
                                        False)

            ' Writing can appear to succeed while leaving no file, so the file's existence is
            ' checked before the path is returned.
            If System.IO.File.Exists(s_ScriptFile) Then
                s_ret = s_ScriptFile

            Else
                My.LogManager.WriteEntry("Context menu script for Internet Explorer missing after generating file. " & _
                                         "Target path: [" & s_ScriptFile & "].")
                ' This exception is caught by the Catch below, so this case is logged twice and
                ' ends up wrapped as the inner exception of a second ScriptNotGeneratedException.
                Throw New Exceptions.ScriptNotGeneratedException("Context menu script for Internet Explorer missing after generating file", _
                                                                 s_ScriptFile)
            End If

        Catch ex As Exception
            My.LogManager.WriteEntry("Unknown error while generating context menu script for Internet Explorer. " & _
                                     "Created path: [" & s_ScriptFile & "]. Problem: " & ex.ToString)

            Throw New Exceptions.ScriptNotGeneratedException("Unknown error while generating context menu script for Internet Explorer.", _
                                                             s_ScriptFile, _
                                                             ex)
        End Try

        Return s_ret
    End Function
#End Region

#Region "Event handlers (adapted from OutputsettingsDialog"
    ''' <summary>
    ''' Ignored while loading. Each call combines AndNeedUAC with the earlier UAC flag, so a pending
    ''' need for UAC stays until the flags are reset.
    ''' </summary>
    Private Sub setChanged(Optional ByVal AndNeedUAC As Boolean = False)
        If Me.m_enablechangedetection Then
            m_changed = True
            m_changeRequiresUAC = m_changeRequiresUAC OrElse AndNeedUAC
            ' The event carries both the dirty flag and the accumulated UAC flag, so a listener
            ' can tell whether saving will need elevation.
            RaiseEvent SettingsChanged(Me, New SettingsChangedEventArgs(m_changed, m_changeRequiresUAC))
        End If
    End Sub

    Private Sub radioDirectDialAfterhotkey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioDirectDialAfterhotkey.CheckedChanged
        setChanged()
    End Sub

    Private Sub radioShowADATfirst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioShowADATfirst.CheckedChanged
        setChanged()
    End Sub

    Private Sub cbAutoStartup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAutoStartup.CheckedChanged
        Dim bNeedsAdmin As Boolean
        Dim bSomeOtherUserAutorunEnabled As Boolean


        ' When the location query succeeds, its admin flag decides whether this edit needs UAC;
        ' otherwise the change is recorded without it.
        If RegistryEdit.AutoRun_IsSetRegKeyLocation(bNeedsAdmin, bSomeOtherUserAutorunEnabled) Then
            setChanged(bNeedsAdmin)

        Else
            setChanged()
        End If
    End Sub


    Private Sub cbIntegrateIE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbIntegrateIE.CheckedChanged
        setChanged()
    End Sub

    Private Sub hsbHotkey_HotkeySet(ByVal sender As Object, ByVal hotkey As TTT.WindowsControls.HotkeyDefinition) Handles hsbHotkey.HotkeySet
        setChanged()
    End Sub

    Private Sub cbShowOnStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShowOnStart.CheckedChanged
        setChanged()
    End Sub


#End Region

#Region "Callto"
    ''' <summary>
    ''' Applies only the differences between the two check boxes and the registry. Current-user
    ''' changes are written directly, while all-users changes either need elevation or are written
    ''' directly.
    ''' </summary>
    Private Function updateCallto() As Boolean
        Dim allusers As Boolean
        Dim thisuser As Boolean

        ' Only Checked counts as registered here; a handler owned by another application counts as
        ' not registered.
        If RegistryEdit.CallTo_IsSetByMe(True) = Enums.RegistryState.Checked Then
            thisuser = True
        Else
            thisuser = False
        End If

        If RegistryEdit.CallTo_IsSetByMe(False) = Enums.RegistryState.Checked Then
            allusers = True
        Else
            allusers = False
        End If

        If Me.cbCalltoOnlyForMe.Checked <> thisuser Then
            If Me.cbCalltoOnlyForMe.Checked Then
                'We install call-to by current user
                RegistryEdit.CallTo_Install(Application.ExecutablePath, True)
            Else
                'We remove callto by current user
                RegistryEdit.CallTo_Remove(True)
            End If
        End If

        If Me.cbCalltoForAllUsers.Checked <> allusers Then
            ' With elevation required nothing is written. Answering Yes quits the application;
            ' answering No skips the change, and the resync below then turns the all-users box
            ' back to the registry state.
            If UACSecurity.ElevationRequired Then
                Dim tempResult As DialogResult
                Dim sSetOrRemove As String = "change"

                If Me.cbCalltoForAllUsers.Checked Then
                    sSetOrRemove = "register"
                Else
                    sSetOrRemove = "remove"
                End If


                tempResult = MessageBox.Show(My.Application.Info.ProductName() & " needs to be restarted with administrator rights in order to " & sSetOrRemove & " callto links for all Users." & _
                                "" & vbNewLine & vbNewLine & "Do you want to quit now?", "Administrator Rights required", _
                                MessageBoxButtons.YesNo)

                If (tempResult = DialogResult.Yes) Then
                    Application.Exit()
                End If
            Else
                If Me.cbCalltoForAllUsers.Checked Then
                    'We install call-to for everybody
                    RegistryEdit.CallTo_Install(Application.ExecutablePath, False)
                Else
                    'We remove callto for everybody
                    RegistryEdit.CallTo_Remove(False)
                End If
            End If
        End If

        'Finally update our registrator info
        UpdateCallToRegistratorInfo()
    End Function

    ''' <summary>
    ''' Uses the same Checked-only rule as updateCallto. Example: all-users box unchecked with the
    ''' registry showing Different is not a change.
    ''' </summary>
    Private Function CalltoWasChanged() As Boolean
        Dim AllUsers As Boolean
        Dim ThisUser As Boolean

        If RegistryEdit.CallTo_IsSetByMe(True) = Enums.RegistryState.Checked Then
            ThisUser = True
        Else
            ThisUser = False
        End If


        If RegistryEdit.CallTo_IsSetByMe(False) = Enums.RegistryState.Checked Then
            AllUsers = True
        Else
            AllUsers = False
        End If

        If (Me.cbCalltoOnlyForMe.Checked <> ThisUser) OrElse (Me.cbCalltoForAllUsers.Checked <> AllUsers) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub lblCurrentlyRegisteredCallto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCurrentlyRegisteredCallto.Click
        Dim sCurrentUser_Description As String = ""
        Dim sCurrentUser_Url As String = ""
        Dim sCurrentUser_iconfile As String = ""
        Dim sAllUsers_Description As String = ""
        Dim sAllUsers_Url As String = ""
        Dim sAllUsers_iconfile As String = ""
        Dim foundcalltoForCurrentUser As Boolean = False
        Dim foundcalltoForAllUsers As Boolean = False

        ' The two calls fill the ByRef strings for the current-user and all-users scopes and
        ' report whether each scope has a handler.
        foundcalltoForCurrentUser = RegistryEdit.CallTo_SetInfo(sCurrentUser_Description, sCurrentUser_Url, sCurrentUser_iconfile, True)
        foundcalltoForAllUsers = RegistryEdit.CallTo_SetInfo(sAllUsers_Description, sAllUsers_Url, sAllUsers_iconfile, False)

        If (foundcalltoForCurrentUser = True) Or (foundcalltoForAllUsers = True) Then
            Dim sMsg As String = ""

            If (foundcalltoForCurrentUser) Then
                Dim messageSuffix As String = ""
                If foundcalltoForAllUsers Then
                    ' With both scopes set, the current-user entry is listed first and marked as
                    ' overriding the all-users entry.
                    messageSuffix = " Takes precedence over ""All Users""-setting."
                End If

                sMsg += "[Current User]" & messageSuffix & vbNewLine
                sMsg += getCalltoSetInfo(sCurrentUser_Description, sCurrentUser_Url, sCurrentUser_iconfile)
                sMsg += vbNewLine
            End If
            If (foundcalltoForAllUsers) Then
                sMsg += "[All Users]" & vbNewLine
                sMsg += getCalltoSetInfo(sAllUsers_Description, sAllUsers_Url, sAllUsers_iconfile)
                sMsg += vbNewLine
            End If

            MsgBox(sMsg, MsgBoxStyle.OkOnly, My.Application.Info.ProductName() & " - Current Callto: Handler")
        Else
            ' Only Yes acts; it registers for the current user alone, straight away and outside
            ' saveSettings. No and Cancel do nothing.
            Dim out As MsgBoxResult = MsgBox("The handler for ""callto:"" is not used by " & My.Application.Info.ProductName() & _
                                          " at the moment. Do you wish to attach " & My.Application.Info.ProductName() & "? ", _
                                          MsgBoxStyle.YesNoCancel, _
                                          My.Application.Info.ProductName() & " - Current Callto: Handler")

            Select Case (out)
                Case MsgBoxResult.Yes
                    RegistryEdit.CallTo_Install(Application.ExecutablePath, True)
                    ' Resyncs the label and boxes right away. Because detection is on by now, the
                    ' box change can mark the page dirty.
                    UpdateCallToRegistratorInfo()
            End Select

        End If
    End Sub

    Private Function getCalltoSetInfo(ByVal sDescription As String, _
                                      ByVal sURL As String, _
                                      ByVal sIconFile As String) As String
        Dim sRes As String = ""

        ' Only Nothing becomes "(not specified)"; an empty string is printed as empty.
        sRes += "Description: " & IIf((sDescription Is Nothing), "(not specified)", sDescription) & vbNewLine
        sRes += "URL: " & IIf((sURL Is Nothing), "(not specified)", sURL) & vbNewLine
        sRes += "ICON File: " & IIf((sIconFile Is Nothing), "(not specified)", sIconFile) & vbNewLine

        Return sRes
    End Function

    ''' <summary>
    ''' Removes only the current-user registration, and does so at once rather than waiting for
    ''' saveSettings.
    ''' </summary>
    Private Sub btnClearCallto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearCallto.Click
        RegistryEdit.CallTo_Remove(True)
        UpdateCallToRegistratorInfo()
    End Sub

    ''' <summary>
    ''' Syncs both callto boxes to the registry and sets the label. The current-user state decides
    ''' the label when it is Checked or Different; otherwise the all-users state decides it.
    ''' Example: current user unset and all users Different gives "Another (unknown) application".
    ''' </summary>
    Private Sub UpdateCallToRegistratorInfo()
        Dim sName As String = ""

        Select Case RegistryEdit.CallTo_IsSetByMe(True)
            Case Enums.RegistryState.Checked
                sName = My.Application.Info.ProductName() & " (This application)"
                Me.cbCalltoOnlyForMe.Checked = True
            Case Enums.RegistryState.Different
                sName = "Another (unknown) application"
                Me.cbCalltoOnlyForMe.Checked = False
            Case Else
                Me.cbCalltoOnlyForMe.Checked = False
        End Select

        Select Case RegistryEdit.CallTo_IsSetByMe(False)
            Case Enums.RegistryState.Checked
                ' The label is only filled here when the current-user check above left it empty.
                If String.IsNullOrEmpty(sName) Then
                    sName = My.Application.Info.ProductName() & " (This application)"
                End If
                Me.cbCalltoForAllUsers.Checked = True
            Case Enums.RegistryState.Different
                If String.IsNullOrEmpty(sName) Then
                    sName = "Another (unknown) application"
                End If
                Me.cbCalltoForAllUsers.Checked = False
            Case Else
                If String.IsNullOrEmpty(sName) Then
                    sName = "Not set by any application!"
                End If
                Me.cbCalltoForAllUsers.Checked = False
        End Select

        If Not (String.IsNullOrEmpty(sName)) Then
            Me.lblCurrentlyRegisteredCallto.Text = sName
        End If
    End Sub

    Private Sub cbCalltoOnlyForMe_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCalltoOnlyForMe.CheckedChanged
        setChanged()
    End Sub

    Private Sub cbCalltoForAllUsers_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCalltoForAllUsers.CheckedChanged
        ' Always flags UAC, because all-users registration can require elevation in updateCallto.
        setChanged(True)
    End Sub
#End Region

#Region "eventhandlers"
    Private Sub hsbHotkey_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles hsbHotkey.Leave
        ' False on leaving and True on entering the hotkey box, so listeners can stop treating
        ' hotkey presses normally while the box has focus.
        RaiseEvent AccessibilityChangingHotkey(Me, False)
    End Sub

    Private Sub hsbHotkey_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles hsbHotkey.Enter
        RaiseEvent AccessibilityChangingHotkey(Me, True)
    End Sub
#End Region
   
End Class

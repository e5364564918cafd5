' Hosts the settings window, where a tree menu picks which of several settings panels stacked in
' pnlSettings is seen. Each time the form becomes visible it discards its panels and rebuilds them
' from stored settings. While rebuilding, it wires each panel's change and save-warning events
' back to this form. Change events enable the save button, and saving asks each panel to write its
' values before persisting My.Settings. Account panels are added and removed as accounts are used
' or deleted, and new IDs are chosen above every stored and on-screen account.
Imports ADAT.Events

Public Class frmConfiguration
    Public Sub New()
        'this call is required by the designer.
        InitializeComponent()

        'add any initialization after the initializecomponent() call.
        InitializeForm()
        ' CustomizeForm sets a generic header, which ShowPanel later replaces with the chosen
        ' panel's HeaderDisplay.
        CustomizeForm()
    End Sub

    Private Sub InitializeForm()
        'initialize the form
        Me.Icon = My.Resources.icoDefault
        ' The hand cursor marks the logo as clickable; PictureBox1_Click opens the company URL
        ' from it.
        PictureBox1.Cursor = Cursors.Hand

        LoadToolTips()
    End Sub

    Private Sub CustomizeForm()
        'customize the form
        lblConfigHeader.Text = My.Application.Info.ProductName & " Configuration"
        Me.Text = My.Application.Info.ProductName & " Configuration"
    End Sub

    Private Sub LoadToolTips()
        'set tooltips if the strings have been loaded
        If Not String.IsNullOrEmpty(My.Resources.TTSettingsFrameLogo) Then
            ' Only the logo tooltip is guarded against an empty resource string; the other three
            ' tooltips are set regardless.
            Me.ttToolTip.SetToolTip(Me.PictureBox1, My.Resources.TTSettingsFrameLogo)
        End If
        Me.ttToolTip.SetToolTip(Me.btnSaveClose, My.Resources.TTSettingsFrameSaveClose)
        Me.ttToolTip.SetToolTip(Me.btnCancel, My.Resources.TTSettingsFrameCancel)
        Me.ttToolTip.SetToolTip(Me.lblConfigFile, My.Resources.TTSettingsFrameConfigFile)
    End Sub
    Private Sub frmConfiguration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveClose.Click
        'Save all settings and close the configuration window
        Me.Hide()
        ' The window is hidden first, and VisibleChanged only reloads when Visible turns True, so
        ' hiding does not rebuild the panels. The reinit flag is set before SaveSettings so that
        ' the My.Settings.Save inside it persists the flag together with the panels' values.
        My.Settings.SettingsChangeRequiresReinit = True 'If a change is detected, flag the processor controller for a restart
        SaveSettings()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'Just close the window
        Me.Close()
    End Sub

    Private Sub settingsMenu_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles settingsMenu.AfterSelect
        'Handle when a setting is selected and corresponding panel is shown
        ShowPanel(e.Node.Text)
    End Sub

    ''' <summary>
    ''' Each control in pnlSettings is cast to ISettings, so every panel added must implement it or
    ''' the cast throws. The Account node has no panel key of its own, so any cfsAccount matches it
    ''' by type. When several panels match, the header ends up with the last match's HeaderDisplay.
    ''' </summary>
    Private Sub ShowPanel(ByVal PanelName As String)
        'Wrapper class for panels
        Dim iSettingsForm As ISettings

        For Each ctlTemp As System.Windows.Forms.Control In pnlSettings.Controls
            iSettingsForm = CType(ctlTemp, ISettings)
            If iSettingsForm.MenuDisplay = PanelName OrElse (PanelName = "Account" AndAlso TypeOf ctlTemp Is cfsAccount) Then
                ctlTemp.Show()
                lblConfigHeader.Text = CType(ctlTemp, ISettings).HeaderDisplay
            Else
                ctlTemp.Hide()
            End If
        Next

    End Sub

    Private Sub UnloadPanels()
        'clear menu and controls
        For i As Integer = pnlSettings.Controls.Count - 1 To 0 Step -1
            ' The loop counts down because disposing a control takes it out of its parent's
            ' Controls, which would shift the indexes under a forward loop.
            pnlSettings.Controls(i).Dispose()
        Next
        pnlSettings.Controls.Clear()
        ' The save button is disabled afterwards, so it stays off until a freshly loaded panel
        ' raises SettingsChanged.
        settingsMenu.Nodes.Clear()

        'reset save button
        btnSaveClose.Enabled = False
    End Sub

    ''' <summary>
    ''' The order of addPanel calls sets the panel order in pnlSettings, and the order of Nodes.Add
    ''' sets the menu order. Nothing here picks the visible panel; that happens in ShowPanel when a
    ''' node is selected.
    ''' </summary>
    Private Sub LoadPanels()
        'fill in all the panels used in config
        Dim cfsAccessibility As New cfsAccessibility
        AddHandler cfsAccessibility.AccessibilityChangingHotkey, New cfsAccessibility.AccessibilityChangingHotkeyEventHandler(AddressOf Me.HotkeyEditing_Event)
        addPanel(cfsAccessibility)
        AddHandler CType(cfsAccessibility, ISettings).SettingsChanged, New ISettings.SettingsChangedEventHandler(AddressOf Me.SettingsChanged)
        AddHandler CType(cfsAccessibility, ISettings).WarningDuringSave, New ISettings.WarningDuringSaveEventHandler(AddressOf Me.ErrorWhileSavingDetected)

        settingsMenu.Nodes.Add(cfsAccessibility.Key, cfsAccessibility.MenuDisplay)

        ' A single Account node stands for all account panels, which get no nodes of their own;
        ' ShowPanel matches this node by panel type.
        settingsMenu.Nodes.Add("Account", "Account")

        'if accounts exist, load and display the default account. Otherwise, display add account window
        If SettingsAccountWrapper.getAccountsCount > 0 Then
            ' With stored accounts, only the default account gets a panel at load. Its AccountUsed
            ' event adds a further blank panel through AccountAddNew.
            Dim cfsA As cfsAccount 'Account window to be displayed

            'Load default account
            Dim CAccount As SettingsAccount = SettingsAccountWrapper.getDefaultCalloutAccount()

            'Add it to the settings tree
            cfsA = New cfsAccount(CAccount)
            AddHandler CType(cfsA, ISettings).SettingsChanged, New ISettings.SettingsChangedEventHandler(AddressOf Me.SettingsChanged)
            AddHandler CType(cfsA, ISettings).WarningDuringSave, New ISettings.WarningDuringSaveEventHandler(AddressOf Me.ErrorWhileSavingDetected)
            AddHandler cfsA.AccountUsed, New cfsAccount.AccountUsedEventHandler(AddressOf Me.AccountAddNew)
            AddHandler cfsA.AccountDisplayChanged, New cfsAccount.AccountDisplayChangedEventHandler(AddressOf Me.AccountDisplayChanged)
            AddHandler cfsA.AccountDeleted, New cfsAccount.AccountDeletedEventHandler(AddressOf Me.AccountDeleted)
            addPanel(cfsA)
        Else
            '0 account records: Add the default settings window
            AccountAddNew()
        End If

        Dim cfsAppearance As New cfsAppearance
        addPanel(cfsAppearance)
        AddHandler CType(cfsAppearance, ISettings).SettingsChanged, New ISettings.SettingsChangedEventHandler(AddressOf Me.SettingsChanged)
        AddHandler CType(cfsAppearance, ISettings).WarningDuringSave, New ISettings.WarningDuringSaveEventHandler(AddressOf Me.ErrorWhileSavingDetected)
        settingsMenu.Nodes.Add(cfsAppearance.Key, cfsAppearance.MenuDisplay)

        Dim cfsBehavior As New cfsBehavior
        addPanel(cfsBehavior)
        AddHandler CType(cfsBehavior, ISettings).SettingsChanged, New ISettings.SettingsChangedEventHandler(AddressOf Me.SettingsChanged)
        AddHandler CType(cfsBehavior, ISettings).WarningDuringSave, New ISettings.WarningDuringSaveEventHandler(AddressOf Me.ErrorWhileSavingDetected)
        settingsMenu.Nodes.Add(cfsBehavior.Key, cfsBehavior.MenuDisplay)

        Dim cfsContacts As New cfsContacts
        addPanel(cfsContacts)
        AddHandler CType(cfsContacts, ISettings).SettingsChanged, New ISettings.SettingsChangedEventHandler(AddressOf Me.SettingsChanged)
        AddHandler CType(cfsContacts, ISettings).WarningDuringSave, New ISettings.WarningDuringSaveEventHandler(AddressOf Me.ErrorWhileSavingDetected)
        settingsMenu.Nodes.Add(cfsContacts.Key, cfsContacts.MenuDisplay)

        Dim cfsExperimental As New cfsExperimental
        addPanel(cfsExperimental)
        AddHandler CType(cfsExperimental, ISettings).SettingsChanged, New ISettings.SettingsChangedEventHandler(AddressOf Me.SettingsChanged)
        AddHandler CType(cfsExperimental, ISettings).WarningDuringSave, New ISettings.WarningDuringSaveEventHandler(AddressOf Me.ErrorWhileSavingDetected)
        settingsMenu.Nodes.Add(cfsExperimental.Key, cfsExperimental.MenuDisplay)

        settingsMenu.ExpandAll()
    End Sub

    Private Sub SaveSettings()
        'Save all settings and persist to memory
        For Each ctlControl As Windows.Forms.Control In pnlSettings.Controls
            ' Each panel writes its own values first, so the single My.Settings.Save that follows
            ' persists all of them together. Like ShowPanel, this needs every control to implement
            ' ISettings.
            CType(ctlControl, ISettings).saveSettings()
        Next
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The button follows only the latest event, so a panel reporting changed as False disables it
    ''' even if another panel changed earlier. The UAC shield is added only when the change needs
    ''' elevation and the process is not running as administrator.
    ''' </summary>
    Private Sub SettingsChanged(ByVal sender As Object, ByVal e As SettingsChangedEventArgs)
        'Enable save button if setting changed
        btnSaveClose.Enabled = e.changed

        If Not UACSecurity.isAdmin() AndAlso e.UACNeeded Then
            UACSecurity.addShieldToButton(btnSaveClose)
        End If
    End Sub

    Public Event HotkeyEditing(ByVal sender As Object, ByVal arg As Boolean)

    ''' <summary>
    ''' Save warnings are passed on with the original panel as sender, whereas HotkeyEditing_Event
    ''' substitutes this form as sender.
    ''' </summary>
    Private Sub ErrorWhileSavingDetected(ByVal sender As Object, ByVal e As WarningDuringSaveEventArgs)
        'Propogate errors
        RaiseEvent WarningDuringSave(sender, e)
    End Sub

    Private Sub HotkeyEditing_Event(ByVal sender As Object, ByVal args As Boolean)
        'Propogate hotkey editing events
        RaiseEvent HotkeyEditing(Me, args)
    End Sub

    ''' <summary>
    ''' Every show rebuilds all panels from stored settings, so edits not saved before the form was
    ''' hidden are dropped. Unloading first keeps the menu and the panel list from collecting
    ''' duplicates.
    ''' </summary>
    Private Sub frmConfiguration_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        'Reload form if form has been unloaded
        If Me.Visible Then
            UnloadPanels()
            LoadPanels()
        End If
    End Sub

    ''' <summary>
    ''' Each panel fills pnlSettings, so the panels overlap and ShowPanel's Show and Hide calls
    ''' decide which one is seen.
    ''' </summary>
    Private Sub addPanel(ByVal panel As Windows.Forms.Control)
        panel.Dock = DockStyle.Fill
        pnlSettings.Controls.Add(panel)
    End Sub

    ''' <summary>
    ''' Because it is Shared, it reads the default instance from My.Forms, which VB creates on first
    ''' access. It returns the SettingsAccount of each cfsAccount panel, including blank ones not
    ''' yet saved. The exact type comparison skips subclasses of cfsAccount.
    ''' </summary>
    Public Shared Function getCurrentAccounts() As ArrayList
        'fill in current accounts as settings windows
        Dim accounts As New ArrayList
        For Each ctl As Object In My.Forms.frmConfiguration.pnlSettings.Controls
            If ctl.GetType Is GetType(cfsAccount) Then
                accounts.Add(CType(ctl, cfsAccount).SettingsAccount)
            End If
        Next

        Return accounts
    End Function

    ''' <summary>
    ''' The removed panel is not disposed here. Exit For is required because Remove changes
    ''' pnlSettings.Controls during the For Each, and continuing would enumerate a modified
    ''' collection. A key that matches no account panel changes nothing.
    ''' </summary>
    Private Sub AccountDeleted(ByVal AccountKey As String)
        'Find and remove an account window
        Dim ISA As ISettings
        Dim CISA As cfsAccount

        'Find account settings windows
        For Each ctlSettingForm As ISettings In pnlSettings.Controls
            ISA = ctlSettingForm
            If TypeOf ISA Is cfsAccount AndAlso ISA.Key = AccountKey Then
                'If account window is found, remove from list and display a new account setting
                CISA = CType(ISA, cfsAccount)
                pnlSettings.Controls.Remove(CISA)
                ' The removed account panel is replaced by a new blank account panel.
                AccountAddNew()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Takes the highest ID among the stored accounts and the account panels, so the ID of an
    ''' unsaved panel is not handed out twice. For example, stored IDs 1 and 3 plus an unsaved panel
    ''' with ID 4 give 5, and with no accounts at all the result is 1.
    ''' </summary>
    Private Function getNewAccountID() As Integer
        Dim AccountID As Integer = 0

        If Not IsNothing(My.Settings.Accounts) Then
            For Each SA As SettingsAccount In SettingsAccountWrapper.getAccounts
                If SA.ID > AccountID Then
                    AccountID = SA.ID
                End If
            Next
        End If

        For Each SA As System.Windows.Forms.Control In pnlSettings.Controls
            If SA.GetType Is GetType(cfsAccount) Then
                With CType(SA, cfsAccount)
                    If .ID > AccountID Then
                        AccountID = .ID
                    End If
                End With
            End If
        Next

        Return AccountID + 1
    End Function

    ''' <summary>
    ''' Wires the same events as the default-account panel in LoadPanels, so using this blank panel
    ''' spawns another and deleting one replaces it. It adds no tree node and does not show the
    ''' panel.
    ''' </summary>
    Private Sub AccountAddNew()
        'Add a new settings menu for an account
        Dim cfsA As New cfsAccount(New SettingsAccount(getNewAccountID, True))
        AddHandler CType(cfsA, ISettings).SettingsChanged, New ISettings.SettingsChangedEventHandler(AddressOf Me.SettingsChanged)
        AddHandler CType(cfsA, ISettings).WarningDuringSave, New ISettings.WarningDuringSaveEventHandler(AddressOf Me.ErrorWhileSavingDetected)
        AddHandler cfsA.AccountUsed, New cfsAccount.AccountUsedEventHandler(AddressOf Me.AccountAddNew)
        AddHandler cfsA.AccountDisplayChanged, New cfsAccount.AccountDisplayChangedEventHandler(AddressOf Me.AccountDisplayChanged)
        AddHandler cfsA.AccountDeleted, New cfsAccount.AccountDeletedEventHandler(AddressOf Me.AccountDeleted)
        addPanel(cfsA)
    End Sub

    Private Function getTreeNodeByName(ByVal name As String) As System.Windows.Forms.TreeNode
        Return Nothing
    End Function

    Private Sub AccountDisplayChanged(ByVal Key As String, ByVal NewDisplay As String)
        'Update settings display name window with a new name
        If Not IsNothing(getTreeNodeByName(Key)) Then
            getTreeNodeByName(Key).Text = NewDisplay
        End If
    End Sub

    Private Sub lblConfigFile_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblConfigFile.LinkClicked
        ' Yes saves through SaveSettings but neither sets the reinit flag nor closes the form. No
        ' goes on without saving, and Cancel stops before any folder is opened.
        If btnSaveClose.Enabled = True Then
            'changes were detected and save has not been clicked yet
            Select Case MsgBox("The current changes to the settings have not yet been saved, do you wish to save the new settings first?", MsgBoxStyle.YesNoCancel, My.Application.Info.ProductName & " - Question")
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    'Save before opening files
                    Me.SaveSettings()
                Case MsgBoxResult.No
                    'Do nothing
            End Select
        End If
        ' Both paths come from the per-user configuration levels, and only the folder containing
        ' each file is opened later.
        Dim sPathConfigFile As String = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.PerUserRoamingAndLocal).FilePath
        Dim sPathConfigRoamingFile As String = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.PerUserRoaming).FilePath
        ' Mono's settings provider keeps user.config in folders of its own, not the ones
        ' ConfigurationManager names; its paths are read from the provider.
        If GenericFunctions.OnMono Then
            ' The provider type and its properties are non-public, so they are fetched by
            ' reflection with NonPublic and Static flags. GetValue receives Nothing because the
            ' properties are static.
            Dim monoProvider As Type = GetType(System.Configuration.LocalFileSettingsProvider).Assembly.GetType("System.Configuration.CustomizableFileSettingsProvider")
            Dim internalStatic As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
            sPathConfigFile = monoProvider.GetProperty("UserLocalFullPath", internalStatic).GetValue(Nothing)
            sPathConfigRoamingFile = monoProvider.GetProperty("UserRoamingFullPath", internalStatic).GetValue(Nothing)
        End If
        Dim fiConfigFile As IO.FileInfo

        ' A right click opens the roaming folder, and any other button opens the local one.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            fiConfigFile = New IO.FileInfo(sPathConfigRoamingFile)
        Else
            fiConfigFile = New IO.FileInfo(sPathConfigFile)
        End If

        ' Create makes the folder if the settings file was never written and does nothing if it
        ' already exists, so the shell is given an existing folder.
        fiConfigFile.Directory.Create()
        GenericFunctions.openWithShell(fiConfigFile.Directory.FullName)

    End Sub

    ''' <summary>
    ''' The URL resource may be empty, in which case clicking the logo does nothing.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        'open URL of site
        If Not String.IsNullOrEmpty(My.Resources.URLCompanyURL) Then
            GenericFunctions.openWithShell(My.Resources.URLCompanyURL)
        End If
    End Sub

    Public Event WarningDuringSave(ByVal sender As Object, ByVal e As WarningDuringSaveEventArgs)
End Class

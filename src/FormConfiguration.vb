' Builds a settings dialog from a set of panel controls that all implement ISettings, stacks them
' in pnlSettings, and lists them in a tree menu that picks which one is visible. Each time the
' form becomes visible, it throws away the old panels and builds new ones, so the Save button
' starts disabled. Panels report edits through SettingsChanged, which enables saving. Saving asks
' every panel to write its values before the application settings are persisted. Account panels
' are added, replaced and numbered on the fly as the user uses or deletes accounts.
Imports ADAT.Settings

Imports System.Configuration

Public Class FormConfiguration
    ''' <summary>
    ''' Raised with this form as sender whenever the accessibility panel reports that a hotkey is
    ''' being edited, passing its Boolean on unchanged.
    ''' </summary>
    Public Event HotkeyEditing(ByVal sender As Object, ByVal arg As Boolean)
    ''' <summary>
    ''' Relays save warnings from any panel, keeping the panel that raised it as the sender.
    ''' </summary>
    Public Event WarningDuringSave(ByVal sender As Object, ByVal e As Events.WarningDuringSaveEventArgs)

    ''' <summary>
    ''' Panels are not built here; they are built by the VisibleChanged handler each time the form
    ''' is shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        InitializeForm()
        CustomizeForm()
    End Sub

#Region "Initialization functions"
    Private Sub InitializeForm()
        ' Set the form icon
        Me.Icon = My.Resources.icoDefault

        ' Set the company logo 'mouse cursor' to a hand
        Me.PictureBox1.Cursor = Cursors.Hand

        Me.LoadToolTips()
    End Sub

    Private Sub CustomizeForm()
        Me.lblConfigHeader.Text = My.Application.Info.ProductName & " Configuration"
        Me.Text = My.Application.Info.ProductName & " Configuration"
    End Sub

    Private Sub LoadToolTips()
        ' The logo gets a tooltip only when the resource text is non-empty.
        If Not String.IsNullOrEmpty(My.Resources.TTSettingsFrameLogo) Then
            Me.ttToolTip.SetToolTip(Me.PictureBox1, My.Resources.TTSettingsFrameLogo)
        End If

        Me.ttToolTip.SetToolTip(Me.btnSaveClose, My.Resources.TTSettingsFrameSaveClose)
        Me.ttToolTip.SetToolTip(Me.btnCancel, My.Resources.TTSettingsFrameCancel)
        Me.ttToolTip.SetToolTip(Me.lblConfigFile, My.Resources.TTSettingsFrameConfigFile)
    End Sub
#End Region

#Region "Form opening and closing"


    ''' <summary>
    ''' The reinit flag is set before SaveSettings so that the My.Settings.Save call at its end
    ''' persists the flag together with the panel values.
    ''' </summary>
    Private Sub btnSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveClose.Click
        Me.Hide()

        ' Force the application to reinitialize
        My.Settings.SettingsChangeRequiresReinit = True

        Me.SaveSettings()

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "Functions for displaying the panels"
    Private Sub settingsMenu_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles settingsMenu.AfterSelect
        Me.ShowPanel(e.Node.Text)
    End Sub

    ''' <summary>
    ''' Every control in pnlSettings is cast with CType, so each one must implement ISettings or
    ''' this throws. The "Account" node text is special-cased to match any cfsAccount panel. When
    ''' several panels match, the header shows the last match's HeaderDisplay.
    ''' </summary>
    Private Sub ShowPanel(ByVal panelName As String)
        For Each c As Control In Me.pnlSettings.Controls
            Dim settingsPane As ISettings = CType(c, ISettings)

            If settingsPane.MenuDisplay = panelName OrElse (panelName = "Account" AndAlso TypeOf c Is cfsAccount) Then
                c.Show()
                Me.lblConfigHeader.Text = settingsPane.HeaderDisplay
            Else
                c.Hide()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Controls are disposed from the last index down, then the collection and menu are cleared.
    ''' The Save button is disabled until a panel raises SettingsChanged again.
    ''' </summary>
    Private Sub UnloadPanels()
        ' Clear components
        For i As Integer = Me.pnlSettings.Controls.Count - 1 To 0 Step -1
            Me.pnlSettings.Controls(i).Dispose()
        Next
        Me.pnlSettings.Controls.Clear()
        Me.settingsMenu.Nodes.Clear()


        ' Disable save button
        Me.btnSaveClose.Enabled = False
    End Sub

    ''' <summary>
    ''' The order of the calls here sets the order of both the panels and the menu nodes. The
    ''' Account node uses the fixed key and text "Account", which ShowPanel recognises. If the
    ''' Accounts setting is Nothing, a blank account panel with a fresh ID is added instead of the
    ''' default callout account.
    ''' </summary>
    Private Sub LoadPanels()
        Dim cfsAccessibility As New cfsAccessibility
        AddHandler cfsAccessibility.AccessibilityChangingHotkey, AddressOf HotkeyEditing_Event
        Me.AddPanel(cfsAccessibility)
        AddHandler CType(cfsAccessibility, ISettings).SettingsChanged, AddressOf SettingsChanged
        AddHandler CType(cfsAccessibility, ISettings).WarningDuringSave, AddressOf ErrorWhileSavingDetected
        Me.settingsMenu.Nodes.Add(cfsAccessibility.Key, cfsAccessibility.MenuDisplay)

        Me.settingsMenu.Nodes.Add("Account", "Account")
        If Not IsNothing(My.Settings.Accounts) Then
            ' add default callout

            Dim calloutAccount As SettingsAccount = SettingsAccountWrapper.GetDefaultCalloutAccount
            Dim calloutAccountPanel As New cfsAccount(calloutAccount)
            AddHandler CType(calloutAccountPanel, ISettings).SettingsChanged, AddressOf SettingsChanged
            AddHandler CType(calloutAccountPanel, ISettings).WarningDuringSave, AddressOf ErrorWhileSavingDetected
            AddHandler calloutAccountPanel.AccountUsed, AddressOf AccountAddNew
            AddHandler calloutAccountPanel.AccountDisplayChanged, AddressOf AccountDisplayChanged
            AddHandler calloutAccountPanel.AccountDeleted, AddressOf AccountDeleted
            AddPanel(calloutAccountPanel)
        Else
            AccountAddNew()
        End If

        Dim displaySettings As New cfsAppearance
        Me.AddPanel(displaySettings)
        AddHandler CType(displaySettings, ISettings).SettingsChanged, AddressOf SettingsChanged
        AddHandler CType(displaySettings, ISettings).WarningDuringSave, AddressOf ErrorWhileSavingDetected
        Me.settingsMenu.Nodes.Add(displaySettings.Key, displaySettings.MenuDisplay)

        Dim behaviorSettings As New cfsBehavior
        Me.AddPanel(behaviorSettings)
        AddHandler CType(behaviorSettings, ISettings).SettingsChanged, AddressOf SettingsChanged
        AddHandler CType(behaviorSettings, ISettings).WarningDuringSave, AddressOf ErrorWhileSavingDetected
        Me.settingsMenu.Nodes.Add(behaviorSettings.Key, behaviorSettings.MenuDisplay)

        Dim contactSettings As New cfsContacts
        Me.AddPanel(contactSettings)
        AddHandler CType(contactSettings, ISettings).SettingsChanged, AddressOf SettingsChanged
        AddHandler CType(contactSettings, ISettings).WarningDuringSave, AddressOf ErrorWhileSavingDetected
        Me.settingsMenu.Nodes.Add(contactSettings.Key, contactSettings.MenuDisplay)


        Dim experimentalSettings As New cfsExperimental
        AddPanel(experimentalSettings)
        AddHandler CType(experimentalSettings, ISettings).SettingsChanged, AddressOf SettingsChanged
        AddHandler CType(experimentalSettings, ISettings).WarningDuringSave, AddressOf ErrorWhileSavingDetected
        Me.settingsMenu.Nodes.Add(experimentalSettings.Key, experimentalSettings.MenuDisplay)

        Me.settingsMenu.ExpandAll()
    End Sub

    ''' <summary>
    ''' Panels are saved in control order, and each writes its own values before a single
    ''' My.Settings.Save persists them all.
    ''' </summary>
    Private Sub SaveSettings()
        For Each c As Control In Me.pnlSettings.Controls
            Dim s As ISettings = CType(c, ISettings)
            s.SaveSettings()
        Next

        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Enabling is sticky, because OR-ing with the current state means a later event with Changed
    ''' False cannot disable the button. The UAC shield is added only when the process is not
    ''' elevated and the panel says elevation is needed.
    ''' </summary>
    Private Sub SettingsChanged(ByVal sender As Object, ByVal e As Events.SettingsChangedEventArgs)
        ' Once any panel reports a change, the button stays enabled.
        Me.btnSaveClose.Enabled = Me.btnSaveClose.Enabled OrElse e.Changed
        If Not UACSecurity.IsAdmin AndAlso e.UACNeeded Then
            UACSecurity.AddShieldToButton(Me.btnSaveClose)
        End If
    End Sub

    Private Sub ErrorWhileSavingDetected(ByVal sender As Object, ByVal e As Events.WarningDuringSaveEventArgs)
        RaiseEvent WarningDuringSave(sender, e)
    End Sub

    Private Sub HotkeyEditing_Event(ByVal sender As Object, ByVal args As Boolean)
        RaiseEvent HotkeyEditing(Me, args)
    End Sub
#End Region

    ''' <summary>
    ''' This runs on both showing and hiding, but it rebuilds only on showing. Unsaved edits from an
    ''' earlier opening are therefore dropped.
    ''' </summary>
    Private Sub frmConfiguration_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            UnloadPanels()
            LoadPanels()
        End If
    End Sub

    ''' <summary>
    ''' Fill docking makes every panel occupy the whole container. ShowPanel decides which single
    ''' one is visible.
    ''' </summary>
    Private Sub AddPanel(ByVal panel As Control)
        panel.Dock = DockStyle.Fill
        Me.pnlSettings.Controls.Add(panel)
    End Sub

    ''' <summary>
    ''' This reads the panels of the default form instance, not of a particular instance, and
    ''' returns the SettingsAccount of each cfsAccount panel in control order. If no account panel
    ''' is loaded, it returns an empty list.
    ''' </summary>
    Public Shared Function GetCurrentAccounts() As List(Of SettingsAccount)
        Dim accounts As New List(Of SettingsAccount)

        For Each c As Control In My.Forms.FormConfiguration.pnlSettings.Controls
            Dim acc As cfsAccount = TryCast(c, cfsAccount)
            If acc IsNot Nothing Then
                accounts.Add(acc.SettingsAccount)
            End If
        Next

        Return accounts
    End Function

    ''' <summary>
    ''' The account is saved with the True flag before its panel is looked up. After that, the panel
    ''' is replaced either by the current default callout account or, when there is none, by a blank
    ''' new account.
    ''' </summary>
    Private Sub AccountDeleted(ByVal sender As Object, ByVal e As Events.AccountDeletedEventArgs)
        SettingsAccountWrapper.SaveAccount(e.ForAccount, True)

        For Each c As ISettings In pnlSettings.Controls
            Dim acc As cfsAccount = TryCast(c, cfsAccount)

            ' Panels are matched by reference to the deleted SettingsAccount, not by ID.
            If acc IsNot Nothing AndAlso acc.SettingsAccount Is e.ForAccount Then
                pnlSettings.Controls.Remove(acc)

                ' try to add an account if there's no default callout account
                Dim calloutAccount As SettingsAccount = SettingsAccountWrapper.GetDefaultCalloutAccount
                If calloutAccount Is Nothing Then
                    AccountAddNew()
                Else
                    AccountAddExisting(calloutAccount)
                End If
                ' Leaving the loop right after the Remove and Add calls matters, because
                ' continuing the For Each after the collection has changed would fail.
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns one more than the highest ID found in the saved accounts and in the loaded account
    ''' panels, so unsaved panels are counted too. For example, saved IDs 1 and 3 plus a panel with
    ''' ID 4 give 5. With no accounts at all, it returns 1.
    ''' </summary>
    Private Function GetNewAccountID() As Integer
        Dim id As Integer = 0

        If Not IsNothing(My.Settings.Accounts) Then
            For Each acc As SettingsAccount In SettingsAccountWrapper.GetAccounts
                If acc.ID > id Then
                    id = acc.ID
                End If
            Next
        End If

        For Each c As Control In Me.pnlSettings.Controls
            Dim acc As cfsAccount = TryCast(c, cfsAccount)

            If Not acc Is Nothing Then
                If acc.ID > id Then
                    id = acc.ID
                End If
            End If
        Next

        Return id + 1
    End Function

    ''' <summary>
    ''' This also handles AccountUsed from every account panel, so each time an account panel is
    ''' used, another blank panel with the next ID is appended.
    ''' </summary>
    Private Sub AccountAddNew()
        ' Panels added here pass their save warnings on through this form.
        Dim newAccount As New cfsAccount(New SettingsAccount(GetNewAccountID, True))
        AddHandler CType(newAccount, ISettings).SettingsChanged, AddressOf SettingsChanged
        AddHandler CType(newAccount, ISettings).WarningDuringSave, AddressOf ErrorWhileSavingDetected
        AddHandler newAccount.AccountUsed, AddressOf AccountAddNew
        AddHandler newAccount.AccountDisplayChanged, AddressOf AccountDisplayChanged
        AddHandler newAccount.AccountDeleted, AddressOf AccountDeleted

        Me.AddPanel(newAccount)
    End Sub

    ''' <summary>
    ''' This wires the same five handlers as AccountAddNew, but it wraps an existing SettingsAccount
    ''' instead of creating one.
    ''' </summary>
    Private Sub AccountAddExisting(ByVal loadAccount As SettingsAccount)
        Dim newAccount As New cfsAccount(loadAccount)
        AddHandler CType(newAccount, ISettings).SettingsChanged, AddressOf SettingsChanged
        AddHandler CType(newAccount, ISettings).WarningDuringSave, AddressOf ErrorWhileSavingDetected
        AddHandler newAccount.AccountUsed, AddressOf AccountAddNew
        AddHandler newAccount.AccountDisplayChanged, AddressOf AccountDisplayChanged
        AddHandler newAccount.AccountDeleted, AddressOf AccountDeleted

        Me.AddPanel(newAccount)
    End Sub

    Private Function GetTreeNodeByName(ByVal name As String) As TreeNode
        Return Nothing
    End Function


    Private Sub AccountDisplayChanged(ByVal key As String, ByVal newDisplay As String)
        If Me.GetTreeNodeByName(key) IsNot Nothing Then
            Me.GetTreeNodeByName(key).Text = newDisplay
        End If
    End Sub

    Private Sub lblConfigFile_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblConfigFile.LinkClicked
        ' An enabled Save button is the only sign of unsaved changes here. Yes saves without
        ' closing, No continues as it is, and Cancel or closing the box stops before any folder is
        ' opened.
        If btnSaveClose.Enabled Then
            'settings have changed

            Select Case MsgBox("The current changes to the settings have not yet been saved, do you wish to save the new settings first?", MsgBoxStyle.YesNoCancel, My.Application.Info.ProductName & " - Question")
                Case MsgBoxResult.Yes
                    SaveSettings()
                Case MsgBoxResult.No
                    'do nothing
                Case Else
                    'cancel
                    Exit Sub
            End Select
        End If

        Dim configFileUser As String = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal).FilePath
        Dim configFileRoaming As String = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoaming).FilePath
        Dim configFile As System.IO.FileInfo

        ' A right click opens the roaming per-user config folder, and any other button opens the
        ' local per-user one.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            configFile = New System.IO.FileInfo(configFileRoaming)
        Else
            configFile = New System.IO.FileInfo(configFileUser)
        End If

        ' Creating the directory first means the folder exists when Process.Start opens it, even
        ' before any settings have been written.
        configFile.Directory.Create()
        Process.Start(configFile.Directory.FullName)
    End Sub

    ''' <summary>
    ''' Clicking the logo does nothing when the URL resource is empty.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        If Not String.IsNullOrEmpty(My.Resources.URLCompanyURL) Then
            Process.Start(My.Resources.URLCompanyURL)
        End If
    End Sub

    ''' <summary>
    ''' Opens the folder the executable was started from.
    ''' </summary>
    Private Sub lblOpenDir_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblOpenDir.LinkClicked
        Process.Start(Application.StartupPath)
    End Sub
  
End Class

''' <summary>
''' A settings page for importing contacts and for phonebook suggestions. On Load it copies values
''' from My.Settings into its controls. After that, any edit marks the page changed and raises
''' SettingsChanged. saveSettings then writes every control back to My.Settings, not just the edited
''' ones. loadSettings has to run before edits count, because it turns change detection on only as
''' its last step.
''' </summary>
Public Class cfsContacts
    Implements ISettings


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Set only by setChanged and never cleared in this class, so once any edit happens Changed
    ''' stays true for this instance.
    ''' </summary>
    Private m_changed As Boolean = False
    ''' <summary>
    ''' Stays False while loadSettings fills the controls, so the CheckedChanged, TextChanged and
    ''' ValueChanged events that filling fires do not mark the page changed.
    ''' </summary>
    Private m_enablechangedetection As Boolean = False
    Public Event SettingsChanged(ByVal sender As Object, ByVal e As Events.SettingsChangedEventArgs) Implements ISettings.SettingsChanged
    Public Event WarningDuringSave(ByVal sender As Object, ByVal e As Events.WarningDuringSaveEventArgs) Implements ISettings.WarningDuringSave

    Public ReadOnly Property Key() As String Implements ISettings.Key
        Get
            Return Me.Handle
        End Get
    End Property
    Public ReadOnly Property MenuDisplay() As String Implements ISettings.MenuDisplay
        Get
            Return "Contacts data"
        End Get
    End Property
    Public ReadOnly Property HeaderDisplay() As String Implements ISettings.HeaderDisplay
        Get
            Return MenuDisplay
        End Get
    End Property
    ''' <summary>
    ''' loadSettings runs first, so the controls hold the stored values and change detection is on
    ''' before the user can touch anything.
    ''' </summary>
    Private Sub cfsAccountExtension_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.loadSettings()
        Me.LoadTooltips()

        Me.LoadCustomTexts()
    End Sub

    Private Sub LoadCustomTexts()
        Me.grpContactDataImport.Text = "Import of contacts data at startup of " & My.Application.Info.ProductName

        ' With no specification URL the link is hidden; the click handler checks the same resource
        ' again before opening it.
        If String.IsNullOrEmpty(My.Resources.URLContactFileSpecification) Then
            llContactsImportSpecificationLink.Visible = False
        End If
    End Sub

    Private Sub LoadTooltips()
        Dim toolTip As ToolTip = New ToolTip()

        toolTip.SetToolTip(Me.cbAllowMSOutlook, My.Resources.TTSettingsContactsOutlookIntegration)
        toolTip.SetToolTip(Me.cbImportContactsAtStartup, My.Resources.TTSettingsContactsContactImportToggle)
        toolTip.SetToolTip(Me.tbContactsImportURI, My.Resources.TTSettingsContactsContactImportLocation)
        toolTip.SetToolTip(Me.nudSuggestCount, My.Resources.TTSettingsContactsSuggestionsLimit)
        toolTip.SetToolTip(Me.cbDialAfterClick, My.Resources.TTSettingsContactsActionAfterChoosingNumber)
        toolTip.SetToolTip(Me.rbSuggestionsAbove, My.Resources.TTSettingsContactsSuggestionsAbove)
        toolTip.SetToolTip(Me.rbSuggestionsBelow, My.Resources.TTSettingsContactsSuggestionsBelow)
    End Sub

    Public Sub loadSettings() Implements ISettings.loadSettings
        Me.cbAllowMSOutlook.Checked = My.Settings.ContactsImportFromOutlook
        Me.cbImportContactsAtStartup.Checked = My.Settings.ContactsImportURIenabled
        Me.tbContactsImportURI.Text = My.Settings.ContactsImportURI

        ' NumericUpDown throws ArgumentOutOfRangeException if the stored count is outside the
        ' control's Minimum and Maximum.
        Me.nudSuggestCount.Value = My.Settings.SuggestItemCount

        ' Both buttons come from one Boolean, so exactly one is checked, and saveSettings needs
        ' only rbSuggestionsAbove to store it.
        Me.rbSuggestionsAbove.Checked = My.Settings.PhonebookSuggestionsAbove
        Me.rbSuggestionsBelow.Checked = Not My.Settings.PhonebookSuggestionsAbove
        Me.cbDialAfterClick.Checked = My.Settings.PhonebookDialOnClick

        ' Enabled last, after every control assignment above has already raised its change event.
        m_enablechangedetection = True
    End Sub
    Public Sub saveSettings() Implements ISettings.saveSettings
        ' Without an edit, My.Settings is left untouched. Nothing here calls My.Settings.Save, so
        ' writing the settings out is left to the caller.
        If Changed() Then
            My.Settings.ContactsImportFromOutlook = Me.cbAllowMSOutlook.Checked
            My.Settings.ContactsImportURIenabled = Me.cbImportContactsAtStartup.Checked
            My.Settings.ContactsImportURI = Me.tbContactsImportURI.Text

            My.Settings.SuggestItemCount = Me.nudSuggestCount.Value
            My.Settings.PhonebookSuggestionsAbove = Me.rbSuggestionsAbove.Checked
            My.Settings.PhonebookDialOnClick = Me.cbDialAfterClick.Checked

        End If
    End Sub
    Public ReadOnly Property Changed() As Boolean Implements ISettings.Changed
        Get
            Return m_changed
        End Get
    End Property
    Private Sub setChanged()
        If m_enablechangedetection Then
            m_changed = True
            ' Raised on every edit, not just the first, so one user action can raise it several
            ' times.
            RaiseEvent SettingsChanged(Me, New Events.SettingsChangedEventArgs(m_changed, False))
        End If
    End Sub

    Private Sub cbImportContactsAtStartup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbImportContactsAtStartup.CheckedChanged
        ' The path box can be edited only while startup import is on.
        Me.tbContactsImportURI.Enabled = Me.cbImportContactsAtStartup.Checked
        setChanged()
    End Sub

    Private Sub tbContactsImportURI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbContactsImportURI.TextChanged
        setChanged()
    End Sub

    Private Sub cbAllowMSOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAllowMSOutlook.CheckedChanged
        setChanged()
    End Sub

    Private Sub llContactsImportSpecificationLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llContactsImportSpecificationLink.LinkClicked
        If Not String.IsNullOrEmpty(My.Resources.URLContactFileSpecification) Then
            GenericFunctions.openWithShell(My.Resources.URLContactFileSpecification)
        End If
    End Sub

    Private Sub nudSuggestCount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudSuggestCount.ValueChanged
        setChanged()
    End Sub

    ''' <summary>
    ''' Clicking one radio button unchecks the other, so both handlers fire and SettingsChanged is
    ''' raised twice for one click.
    ''' </summary>
    Private Sub rbSuggestionsBelow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSuggestionsBelow.CheckedChanged
        setChanged()
    End Sub

    Private Sub rbSuggestionsAbove_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSuggestionsAbove.CheckedChanged
        setChanged()
    End Sub

    Private Sub cbDialAfterClick_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDialAfterClick.CheckedChanged
        setChanged()
    End Sub

    Private Sub btnContactsImportBrowse_Click(sender As System.Object, e As System.EventArgs) Handles btnContactsImportBrowse.Click
        Dim ofd As OpenFileDialog = New OpenFileDialog()

        ofd.Filter = My.Resources.TTSettingsFileDialogFilter
        ofd.RestoreDirectory = True
        ofd.Title = My.Resources.TTSettingsFileDialogTitle
        ofd.Multiselect = False

        ' On OK both assignments below fire their change handlers, which marks the page changed
        ' and enables the path box. Cancel leaves everything as it was.
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            tbContactsImportURI.Text = ofd.FileName
            cbImportContactsAtStartup.Checked = True
        End If
    End Sub
End Class

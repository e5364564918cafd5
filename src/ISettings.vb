''' <summary>
''' Contract for a settings section: load and save methods, a changed flag, a key and display texts,
''' plus events raised on change and on save warnings.
''' </summary>
Public Interface ISettings

#Region " Events "

    Event SettingsChanged(ByVal sender As Object, ByVal e As ADAT.Events.SettingsChangedEventArgs)
    Event WarningDuringSave(ByVal sender As Object, ByVal e As ADAT.Events.WarningDuringSaveEventArgs)

#End Region

#Region " Properties "

    ReadOnly Property Changed() As Boolean
    ReadOnly Property Key() As String
    ReadOnly Property MenuDisplay() As String
    ReadOnly Property HeaderDisplay() As String

#End Region

#Region " Methods "

    Sub saveSettings()
    Sub loadSettings()

#End Region

End Interface

' Holds a serializable pair of strings, a name and an extension, each exposed as a read-write
' property over its own private field.
Namespace Settings

  <Serializable()> _
  Public Class SettingsMonitoringExtension
    Private _extension As String
    Private _name As String

    Public Property Name As String
      Get
        Return _name
      End Get
      Set(value As String)
        _name = value
      End Set
    End Property

    Public Property Extension As String
      Get
        Return _extension
      End Get
      Set(value As String)
        _extension = value
      End Set
    End Property
  End Class

End Namespace

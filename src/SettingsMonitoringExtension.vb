' Serializable pair of an extension and a name; SettingsAccount holds an array of these, written
' and read inside its XML.
Imports ADAT.LORVELORGeneric

<Serializable()> _
Public Class SettingsMonitoringExtension
    Private m_extension As String
    Private m_name As String

    Public Property Name() As String
        Get
            Return m_name
        End Get
        Set(ByVal Value As String)
            m_name = Value
        End Set
    End Property

    Public Property Extension() As String
        Get
            Return m_extension
        End Get
        Set(ByVal Value As String)
            m_extension = Value
        End Set
    End Property
End Class

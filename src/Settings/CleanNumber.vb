' Holds a serializable pair of search and replace strings; the subclass adds an IsRegex flag
' stored alongside the inherited pair.
Namespace Settings
<Serializable()> _
Public Class SettingsNumberCleaning

#Region "Properties"
    Private _search As String
    Public Property Search() As String
        Get
            Return _search
        End Get
        Set(value As String)
            _search = value
        End Set
    End Property

    Private _replace As String
    Public Property Replace() As String
        Get
            Return _replace
        End Get
        Set(value As String)
            _replace = value
        End Set
    End Property
#End Region

End Class

Public Class SettingsNumberCleaningRegex
    Inherits SettingsNumberCleaning

#Region "Properties"
    ''' <summary>
    ''' Like any Boolean field it starts False until IsRegex is set.
    ''' </summary>
    Private _regex As Boolean
    Public Property IsRegex() As Boolean
        Get
            Return _regex
        End Get
        Set(value As Boolean)
            _regex = value
        End Set
    End Property

#End Region
End Class
End Namespace

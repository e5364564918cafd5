' Holds a search and replace text pair, and a subclass adds a flag saying the search text is a
' regular expression. SettingsAccount stores arrays of the subclass, and getCleaningRows turns
' each row into a flag, search, replace triple.
Imports ADAT.LORVELORGeneric.Logging
Imports System.Xml.Serialization

<Serializable()> _
Public Class SettingsNumberCleaning
    Private m_Search As String
    Private m_Replace As String

    Public Property Search() As String
        Get
            Return m_Search
        End Get
        Set(ByVal Value As String)
            m_Search = Value
        End Set
    End Property

    Public Property Replace() As String
        Get
            Return m_Replace
        End Get
        Set(ByVal Value As String)
            m_Replace = Value
        End Set
    End Property
End Class

''' <summary>
''' isRegex is False unless set.
''' </summary>
Public Class SettingsNumberCleaningRegex
    Inherits SettingsNumberCleaning

    Private m_Regex As Boolean

    Public Property isRegex() As Boolean
        Get
            Return m_Regex
        End Get
        Set(ByVal Value As Boolean)
            m_Regex = Value
        End Set
    End Property
End Class

' Stand-in for Microsoft.Office.Interop.Outlook, written for ADAT: only what OutlookIntegration.vb
' uses. There is no Outlook here; the contacts folder is read from the tab-separated UTF-8 file
' named by ADAT_OUTLOOK_CONTACTS (a header line of ContactItem property names, then one contact
' a line). Without that file the folder is empty.
Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlDefaultFolders
        olFolderContacts = 10
    End Enum

    Public Class Application
        Public Function GetNamespace(ByVal type As String) As [NameSpace]
            Return New [NameSpace]()
        End Function
    End Class

    Public Class [NameSpace]
        ''' <summary>
        ''' This does nothing in the stub: no profile is read and no session is opened, unlike
        ''' Outlook's Logon.
        ''' </summary>
        Public Sub Logon(ByVal profile As Object, ByVal password As Object, ByVal showDialog As Object, ByVal newSession As Object)
        End Sub

        Public Function GetDefaultFolder(ByVal folder As OlDefaultFolders) As MAPIFolder
            Dim result As New MAPIFolder()
            ' The folder argument is never read, so every folder asked for comes back as the
            ' contacts from the file, whereas Outlook returns the default folder that was
            ' requested.
            Dim file As String = Environment.GetEnvironmentVariable("ADAT_OUTLOOK_CONTACTS")
            If String.IsNullOrEmpty(file) OrElse Not System.IO.File.Exists(file) Then Return result
            Dim lines() As String = System.IO.File.ReadAllLines(file, System.Text.Encoding.UTF8)
            If lines.Length = 0 Then Return result
            Dim columns() As String = lines(0).Split(ControlChars.Tab)
            For Each line As String In lines.Skip(1)
                If line.Trim() = "" Then Continue For
                Dim contact As New ContactItem()
                Dim values() As String = line.Split(ControlChars.Tab)
                For i As Integer = 0 To Math.Min(columns.Length, values.Length) - 1
                    Dim prop = GetType(ContactItem).GetProperty(columns(i).Trim())
                    If prop IsNot Nothing Then prop.SetValue(contact, values(i))
                Next
                result.Items.List.Add(contact)
            Next
            Return result
        End Function
    End Class

    Public Class MAPIFolder
        Public ReadOnly Property Items As New Items()
    End Class

    Public Class Items
        Friend ReadOnly List As New List(Of Object)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' Indexed from 1, as in Outlook.
        Default Public ReadOnly Property Item(ByVal index As Object) As Object
            Get
                Return List(CInt(index) - 1)
            End Get
        End Property
    End Class

    Public Interface _ContactItem
        Property FullName As String
        Property NickName As String
        Property CompanyName As String
        Property HomeTelephoneNumber As String
        Property BusinessTelephoneNumber As String
        Property MobileTelephoneNumber As String
        Property Home2TelephoneNumber As String
        Property Business2TelephoneNumber As String
        Property OtherTelephoneNumber As String
        Property PrimaryTelephoneNumber As String
    End Interface

    Public Class ContactItem
        Implements _ContactItem
        Public Property FullName As String = "" Implements _ContactItem.FullName
        Public Property NickName As String = "" Implements _ContactItem.NickName
        Public Property CompanyName As String = "" Implements _ContactItem.CompanyName
        Public Property HomeTelephoneNumber As String = "" Implements _ContactItem.HomeTelephoneNumber
        Public Property BusinessTelephoneNumber As String = "" Implements _ContactItem.BusinessTelephoneNumber
        Public Property MobileTelephoneNumber As String = "" Implements _ContactItem.MobileTelephoneNumber
        Public Property Home2TelephoneNumber As String = "" Implements _ContactItem.Home2TelephoneNumber
        Public Property Business2TelephoneNumber As String = "" Implements _ContactItem.Business2TelephoneNumber
        Public Property OtherTelephoneNumber As String = "" Implements _ContactItem.OtherTelephoneNumber
        Public Property PrimaryTelephoneNumber As String = "" Implements _ContactItem.PrimaryTelephoneNumber
    End Class

End Namespace

' Reads the default Outlook contacts folder and copies each contact that has at least one phone
' number into a table supplied by the caller. getContacts opens Outlook through COM interop, logs
' on to MAPI and walks the folder items. For each item it calls getNumberData, which collects the
' cleaned and de-duplicated numbers. The table needs Name, Company, Numbers and Keywords columns,
' and Numbers holds a NumberInfo array.
Imports Outlook = Microsoft.Office.Interop.Outlook

Public Class OutlookIntegration


    ''' <summary>
    ''' Returns Nothing when no phone field yields a non-empty cleaned value.
    ''' </summary>
    Private Shared Function getNumberData(ByRef contact As Outlook.ContactItem) As NumberInfo()
        ' Keyed by the cleaned number, so a number stored in several fields keeps the type of the
        ' first field read: home, business, mobile, home 2, business 2, other, primary.
        Dim tmp As Dictionary(Of String, NumberInfo) = New Dictionary(Of String, NumberInfo)
        Dim tmp2 As String

        tmp2 = [ADAT].Contacts.FixPhoneNumbers(CType(contact, Outlook._ContactItem).HomeTelephoneNumber)
        If tmp2 <> "" AndAlso Not tmp.ContainsKey(tmp2) Then
            tmp.Add(tmp2, New NumberInfo(tmp2, Enums.NumberType.Home))
        End If
        tmp2 = [ADAT].Contacts.FixPhoneNumbers(CType(contact, Outlook._ContactItem).BusinessTelephoneNumber)
        If tmp2 <> "" AndAlso Not tmp.ContainsKey(tmp2) Then
            tmp.Add(tmp2, New NumberInfo(tmp2, Enums.NumberType.Business))
        End If
        tmp2 = [ADAT].Contacts.FixPhoneNumbers(CType(contact, Outlook._ContactItem).MobileTelephoneNumber)
        If tmp2 <> "" AndAlso Not tmp.ContainsKey(tmp2) Then
            tmp.Add(tmp2, New NumberInfo(tmp2, Enums.NumberType.Mobile))
        End If
        tmp2 = [ADAT].Contacts.FixPhoneNumbers(CType(contact, Outlook._ContactItem).Home2TelephoneNumber)
        If tmp2 <> "" AndAlso Not tmp.ContainsKey(tmp2) Then
            tmp.Add(tmp2, New NumberInfo(tmp2, Enums.NumberType.Home))
        End If
        tmp2 = [ADAT].Contacts.FixPhoneNumbers(CType(contact, Outlook._ContactItem).Business2TelephoneNumber)
        If tmp2 <> "" AndAlso Not tmp.ContainsKey(tmp2) Then
            tmp.Add(tmp2, New NumberInfo(tmp2, Enums.NumberType.Business))
        End If
        tmp2 = [ADAT].Contacts.FixPhoneNumbers(CType(contact, Outlook._ContactItem).OtherTelephoneNumber)
        If tmp2 <> "" AndAlso Not tmp.ContainsKey(tmp2) Then
            tmp.Add(tmp2, New NumberInfo(tmp2, Enums.NumberType.Other))
        End If
        tmp2 = [ADAT].Contacts.FixPhoneNumbers(CType(contact, Outlook._ContactItem).PrimaryTelephoneNumber)
        If tmp2 <> "" AndAlso Not tmp.ContainsKey(tmp2) Then
            tmp.Add(tmp2, New NumberInfo(tmp2, Enums.NumberType.Other))
        End If

        If tmp.Count > 0 Then
            Dim tmp3(tmp.Count - 1) As NumberInfo
            ' tmp2 still holds the primary number, which goes first. If home and primary are both
            ' "123", the single Home entry is what lands in slot 0.
            If tmp2 <> "" Then
                tmp3(0) = tmp.Item(tmp2)
                Dim j As Integer = 1
                For Each entry As String In tmp.Keys
                    Dim tmp4 As NumberInfo = tmp.Item(entry)
                    ' This is a reference comparison that skips the entry already in slot 0, so
                    ' the rest fill exactly Count - 1 slots.
                    If tmp4 IsNot tmp3(0) Then
                        tmp3(j) = tmp4
                        j += 1
                    End If
                Next
            Else
                ' With no primary number, the entries are copied in the dictionary's enumeration
                ' order.
                Dim k As Integer = 0
                Dim tmp5 As String = Nothing
                For Each entry As String In tmp.Keys
                    tmp3(k) = tmp.Item(entry)
                    k += 1
                Next
            End If
            Return tmp3
        End If
        Return Nothing
    End Function

    Public Shared Sub getContacts(ByRef contactsTable As DataTable)
        Dim app As New Outlook.Application
        Dim ns As Outlook.NameSpace = app.GetNamespace("MAPI")
        ' Logs on with an empty profile name and the password omitted, showing no dialog and
        ' asking for a new session.
        ns.Logon(String.Empty, System.Reflection.Missing.Value, False, True)
        Dim folder As Outlook.MAPIFolder = ns.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        Dim cItems As Outlook.Items = folder.Items
        Dim counter As Integer = 0

        Dim item As Outlook.ContactItem

        ' Outlook's Items collection is indexed from 1 through Count.
        For i As Integer = 1 To cItems.Count
            Try
                ' An item that is not a ContactItem makes this cast throw, and the empty Catch
                ' below skips it.
                item = CType(cItems(i), Outlook.ContactItem)
                Dim x() As NumberInfo = getNumberData(item)
                If x IsNot Nothing Then
                    Dim t As DataRow = contactsTable.NewRow

                    ' Gives "FullName (NickName) " with surrounding spaces when a nickname exists,
                    ' otherwise just the full name.
                    t.Item("Name") = item.FullName + [TTT].StringHelper.IIfs(item.NickName <> "", " (" & item.NickName & ") ", "")
                    t.Item("Company") = item.CompanyName
                    t.Item("Numbers") = x
                    ' Holds the same numbers as one "; "-separated string.
                    t.Item("Keywords") = NumberInfo.getJoinedString(x)

                    contactsTable.Rows.Add(t)
                End If
            Catch ex As Exception

            End Try
        Next
        ' Drops the local references to the Outlook objects once every item has been read.
        app = Nothing

        cItems = Nothing

        item = Nothing


    End Sub

End Class

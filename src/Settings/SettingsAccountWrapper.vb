' Keeps user accounts as serialized strings in the application's Accounts setting and offers
' lookups and edits over them. Every read goes through GetAccounts, which deserializes the whole
' collection and skips strings that fail to deserialize. Objects handed out are rebuilt from those
' strings, so edits to them take effect only once SaveAccount writes them back, matched by ID.
' SaveAccount creates the collection on first use and changes only the in-memory settings; no Save
' call is made here.
Imports ADAT.Backend

Namespace Settings
Public Class SettingsAccountWrapper

    ''' <summary>
    ''' Tells the caller of SaveAccount which change it applied to the stored collection.
    ''' </summary>
    Public Enum AppliedActionType
        Added
        Removed
        Changed
    End Enum

    Public Shared Function GetAccountsCount() As Integer
        If IsNothing(My.Settings.Accounts) = True Then
            GetAccountsCount = 0
        Else
            GetAccountsCount = My.Settings.Accounts.Count
        End If
    End Function

    Public Shared Function GetAccountByID(id As Integer) As SettingsAccount
        If IsNothing(My.Settings.Accounts) = False Then
            ' The first account whose ID matches wins; Nothing comes back when none matches or
            ' none can be deserialized.
            For Each act As SettingsAccount In GetAccounts()
                If act.ID = id Then
                    Return act
                End If
            Next
        End If
        GetAccountByID = Nothing
    End Function

    Public Shared Function GetAccount(index As Integer) As SettingsAccount

        If IsNothing(My.Settings.Accounts) = False Then
            ' The index counts only entries that deserialized, so it can differ from the position
            ' in the raw settings collection, and an index past the end of that list throws.
            GetAccount = GetAccounts().Item(index)
        Else
            GetAccount = Nothing
        End If

    End Function

    Public Shared Function GetDefaultCalloutAccount() As SettingsAccount
        ' A stored ID below zero means no default was chosen, so the first account is used: with
        ' accounts of ID 5 and 9 and a setting of -1, the account with ID 5 is returned. A
        ' non-negative ID that matches no account gives Nothing and does not fall back.
        If My.Settings.DefaultCalloutAccount > -1 Then
            GetDefaultCalloutAccount = GetAccountByID(My.Settings.DefaultCalloutAccount)
        Else
            If GetAccountsCount() > 0 Then
                GetDefaultCalloutAccount = GetAccount(0)
            Else
                GetDefaultCalloutAccount = Nothing
            End If
        End If
    End Function

    Public Shared Function GetAccounts() As List(Of SettingsAccount)
        Dim accs As New List(Of SettingsAccount)
        If My.Settings.Accounts IsNot Nothing Then
            For Each acc As String In My.Settings.Accounts
                Dim newAcc As SettingsAccount = SettingsAccount.DeSerializeString(acc)
                If newAcc Is Nothing Then Continue For
                ' Anything loaded from settings is marked as already stored.
                newAcc.IsNew = False
                accs.Add(newAcc)
            Next
        End If
        Return accs
    End Function

    Public Shared Function SaveAccount(account As SettingsAccount, Optional delete As Boolean = False) As AppliedActionType
        If My.Settings.Accounts Is Nothing Then My.Settings.Accounts = New System.Collections.Specialized.StringCollection
        If delete = True Then
            For i As Integer = 0 To My.Settings.Accounts.Count - 1
                Dim currentSet As SettingsAccount = SettingsAccount.DeSerializeString(My.Settings.Accounts.Item(i))
                If currentSet IsNot Nothing AndAlso currentSet.ID = account.ID Then
                    ' Only the first entry with this ID is removed, and leaving the loop at once
                    ' avoids reading past the end after RemoveAt shifts later items. Removed is
                    ' reported even when nothing matched.
                    My.Settings.Accounts.RemoveAt(i)
                    Exit For
                End If
            Next
            SaveAccount = AppliedActionType.Removed
        Else
            Dim changed As Boolean = False
            For i As Integer = 0 To My.Settings.Accounts.Count - 1
                Dim currentSet As SettingsAccount = SettingsAccount.DeSerializeString(My.Settings.Accounts.Item(i))
                If currentSet IsNot Nothing AndAlso currentSet.ID = account.ID Then
                    ' Replacing in place keeps the account's position in the stored order.
                    My.Settings.Accounts.Item(i) = account.Serialize
                    changed = True
                    Exit For
                End If
            Next
            If changed = True Then
                SaveAccount = AppliedActionType.Changed
            Else
                ' With no ID match the account is appended, so new accounts go at the end.
                My.Settings.Accounts.Add(account.Serialize)
                SaveAccount = AppliedActionType.Added
            End If

        End If

    End Function


    Public Shared Function GetAccountByConnection(hostname As String, port As Integer) As SettingsAccount
        For Each acc As SettingsAccount In GetAccounts()
            ' The port must match exactly while the host name is compared ignoring case; accounts
            ' without a server never match, and the first match is returned.
            If acc.Port = port AndAlso acc.Server IsNot Nothing AndAlso acc.Server.Equals(hostname, StringComparison.OrdinalIgnoreCase) Then
                Return acc
            End If
        Next
        Return Nothing
    End Function

    Public Shared Function GetAccountByConnection(connection As ADATConnection) As SettingsAccount
        If connection IsNot Nothing Then
            Return GetAccountByConnection(connection.Server, connection.Port)
        Else
            Return Nothing
        End If
    End Function

    ''' <returns>Tuple of (Regex cleaning code, searching pattern, replacing code)</returns>
    Public Shared Function GetCleaningRows(account As SettingsAccount) As List(Of Tuple(Of Boolean, String, String))
        Dim rows As New List(Of Tuple(Of Boolean, String, String))
        If account IsNot Nothing Then
            ' A missing account yields an empty list, but an account with no cleaning rows yields
            ' Nothing, so callers must handle both.
            If account.CleaningRows Is Nothing Then Return Nothing
            For Each comClean As SettingsNumberCleaning In account.CleaningRows
                ' Plain rows go into the list first with the regex flag False, ahead of any regex
                ' rows.
                If TypeOf comClean Is SettingsNumberCleaningRegex = False AndAlso comClean IsNot Nothing Then
                    rows.Add(Tuple.Create(Of Boolean, String, String)(False, comClean.Search, comClean.Replace))
                End If
            Next
            For Each comClean As SettingsNumberCleaningRegex In account.CleaningRows
                If comClean IsNot Nothing Then
                    rows.Add(Tuple.Create(Of Boolean, String, String)(comClean.IsRegex, comClean.Search, comClean.Replace))
                End If
            Next
        End If
        Return rows
    End Function

End Class
End Namespace

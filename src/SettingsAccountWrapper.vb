' Keeps accounts in My.Settings.Accounts, a StringCollection holding one serialized
' SettingsAccount per entry, and offers listing, lookup and save or delete over it. Every read
' deserializes the collection afresh through getAccounts, so returned objects are new instances
' and edits count only once passed back to saveAccount, which matches entries by ID. Entries that
' fail to deserialize are skipped when listing, while getAccountsCount counts raw strings, so the
' count can be larger than the listed accounts.
Imports ADAT.LORVELORGeneric.Logging
Imports System.Xml.Serialization
Imports ADAT.genericDatatypes

Public Class SettingsAccountWrapper
    Public Shared Function getAccountsCount() As Integer
        If IsNothing(My.Settings.Accounts) Then
            Return 0
        Else
            Return My.Settings.Accounts.Count
        End If
    End Function

    Public Shared Function getAccountByID(ByVal ID As Integer) As SettingsAccount
        If Not IsNothing(My.Settings.Accounts) Then
            For Each nAccount As SettingsAccount In getAccounts()
                If nAccount.ID = ID Then
                    Return nAccount
                End If
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The index counts only readable entries, and one outside the list makes ArrayList throw
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Shared Function getAccount(ByVal index As Integer) As SettingsAccount
        If Not IsNothing(My.Settings.Accounts) Then
            Return getAccounts()(index)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' A stored ID above -1 decides the result alone, even when no account has it. Example: setting
    ''' 7 with no account 7 gives Nothing; setting -1 with exactly one stored entry returns that
    ''' account.
    ''' </summary>
    Public Shared Function getDefaultCalloutAccount() As SettingsAccount
        If My.Settings.DefaultCalloutAccount > -1 Then
            Return getAccountByID(My.Settings.DefaultCalloutAccount)
        End If
        If getAccountsCount() = 1 Then
            Return getAccount(0)
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' Returns a new list, empty when nothing is stored; isNew is cleared because deserialization
    ''' leaves it True.
    ''' </summary>
    Public Shared Function getAccounts() As ArrayList
        Dim arrAr As New ArrayList
        If Not My.Settings.Accounts Is Nothing Then
            For Each entry As String In My.Settings.Accounts()
                Dim account As SettingsAccount = SettingsAccount.DeSerializeString(entry)
                If account Is Nothing Then Continue For
                account.isNew = False
                arrAr.Add(account)
            Next
        End If
        Return arrAr
    End Function

    Enum AppliedActionType As Integer
        Added
        Removed
        Changed
    End Enum

    ''' <summary>
    ''' Creates the collection when missing. Delete removes the first entry with a matching ID and
    ''' reports Removed even when none matched; otherwise the first match is overwritten (Changed)
    ''' or the account is appended (Added). Only the in-memory settings change here.
    ''' </summary>
    Public Shared Function saveAccount(ByVal account As SettingsAccount, Optional ByVal delete As Boolean = False) As AppliedActionType
        If My.Settings.Accounts Is Nothing Then
            My.Settings.Accounts = New Specialized.StringCollection
        End If
        If delete Then
            For i = 0 To My.Settings.Accounts.Count - 1
                ' For an unreadable entry ?.ID yields Nothing, the comparison is then Nothing, and
                ' If treats it as False, so such entries are skipped and kept.
                If SettingsAccount.DeSerializeString(My.Settings.Accounts.Item(i))?.ID = account.ID Then
                    ' Exit For must follow RemoveAt, because the loop bound was fixed before
                    ' removal and later indexes would shift or overrun.
                    My.Settings.Accounts.RemoveAt(i)
                    Exit For
                End If
            Next
            Return AppliedActionType.Removed
        Else
            Dim found As Boolean = False
            For i = 0 To My.Settings.Accounts.Count - 1
                If SettingsAccount.DeSerializeString(My.Settings.Accounts.Item(i))?.ID = account.ID Then
                    My.Settings.Accounts.Item(i) = account.Serialize
                    found = True
                    Exit For
                End If
            Next i
            If Not found Then
                My.Settings.Accounts.Add(account.Serialize)
            End If

            If found Then
                Return AppliedActionType.Changed
            Else
                Return AppliedActionType.Added
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the first account whose port equals and whose server matches ignoring case, so "PBX"
    ''' matches "pbx".
    ''' </summary>
    Public Shared Function getAccountByConnection(ByVal Hostname As String, ByVal port As Integer) As SettingsAccount
        Dim entries As New ArrayList
        For Each entry As SettingsAccount In getAccounts()
            If (entry.Port = port) AndAlso (String.Equals(entry.Server, Hostname, StringComparison.OrdinalIgnoreCase)) Then
                Return entry
            End If
        Next
        Return Nothing
    End Function

    Public Shared Function getAccountByConnection(ByVal Connection As ADATConnection) As SettingsAccount
        If Not Connection Is Nothing Then
            Return getAccountByConnection(Connection.Server, Connection.Port)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Yields Nothing when the account has no rows array but an empty list when the account itself
    ''' is Nothing. Each row becomes a (regex flag, search, replace) triple; rows not of the Regex
    ''' type come first with flag False, then Regex rows with their own flag.
    ''' </summary>
    Public Shared Function getCleaningRows(ByVal account As SettingsAccount) As ArrayList
        Dim tmpList As New ArrayList
        If Not account Is Nothing Then
            If account.CleaningRows Is Nothing Then
                Return Nothing
            End If
            For Each nrow As SettingsNumberCleaning In account.CleaningRows
                If (TypeOf nrow Is SettingsNumberCleaningRegex) = False Then
                    If Not nrow Is Nothing Then
                        tmpList.Add(New TripleValue(Of Boolean, String, String)(False, nrow.Search, nrow.Replace))
                    End If
                End If
            Next
            For Each nrow As SettingsNumberCleaningRegex In account.CleaningRows
                If Not nrow Is Nothing Then
                    tmpList.Add(New TripleValue(Of Boolean, String, String)(nrow.isRegex, nrow.Search, nrow.Replace))
                End If
            Next
        End If
        Return tmpList
    End Function
End Class

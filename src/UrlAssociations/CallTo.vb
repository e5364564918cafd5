' Registers, checks and removes the application as the handler for callto: links under
' SOFTWARE\Classes\callto, in either the current-user or the local-machine hive. Install first
' clears the existing DefaultIcon and shell subtrees through Remove, then writes the icon value
' and the shell\open\command line. IsSet, IsSetByMe and SetInfo read that same layout back. Each
' public method takes a flag that picks the hive, so reads must pass the same flag as the write
' they check.
Imports System.IO
Imports Microsoft.Win32
Imports ADAT_Common
Namespace UrlAssociations
Public NotInheritable Class CallTo
    Private Const SubKey As String = "SOFTWARE\Classes\callto"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Consumes key: it is disposed once the child exists, so callers can chain child =
    ''' CreateChild(child, ...) down a path without holding every level open. Callers must not use
    ''' key after the call.
    ''' </summary>
    Private Shared Function CreateChild(key As RegistryKey, name As String) As RegistryKey
        Using key
            Return key.CreateSubKey(name)
        End Using
    End Function

    ''' <summary>
    ''' Works like CreateChild but for reading: the passed key is disposed, and the child is
    ''' returned, or Nothing if it is absent.
    ''' </summary>
    Private Shared Function OpenChild(key As RegistryKey, name As String) As RegistryKey
        Using key
            Return key.OpenSubKey(name)
        End Using
    End Function

    Public Shared Function Install(path As String, Optional forCurrentUser As Boolean = True) As Boolean
        Try
            ' The result is ignored, so writing goes ahead even when the old subtrees could not be
            ' deleted.
            Remove(forCurrentUser)

            Dim parent As RegistryKey

            If forCurrentUser Then
                parent = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SubKey)
            Else
                parent = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(SubKey)
            End If

            Using parent
                ' The default value becomes the quoted path plus icon index 1; for example,
                ' C:\x\a.exe gives "C:\x\a.exe",1. IsSetByMe later uses this value to tell who
                ' owns the handler.
                Dim child As RegistryKey = parent.CreateSubKey("DefaultIcon", RegistryKeyPermissionCheck.ReadWriteSubTree)

                If child IsNot Nothing Then
                    Using child
                        child.SetValue("", ("""" & path) + """,1")
                    End Using
                Else
                    Return False
                End If

                child = parent.CreateSubKey("shell", RegistryKeyPermissionCheck.ReadWriteSubTree)

                If child IsNot Nothing Then

                    ' Each step disposes the level above it, so only the command key stays open,
                    ' and the Using below disposes it. A Nothing at any level returns False.
                    child = CreateChild(child, "open")

                    If child IsNot Nothing Then

                        child = CreateChild(child, "command")

                        If child IsNot Nothing Then

                            Using child
                                ' The shell replaces %1 with the clicked link, running for example
                                ' "C:\x\a.exe" "callto:123".
                                child.SetValue("", ("""" & path) + """ ""%1""")
                            End Using

                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End Using
        Catch ex As Exception
            ' Exceptions, such as UnauthorizedAccessException when writing the local-machine hive
            ' without rights, are shown to the user and reported as False.
            MessageBox.Show(ex.Message.ToString())
            Return False
        End Try

        Return True
    End Function

    Public Shared Function IsSet(Optional checkCurrentUser As Boolean = True) As Boolean
        Dim subKey1 As RegistryKey

        If checkCurrentUser Then
            subKey1 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey)
        Else
            subKey1 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(SubKey)
        End If

        ' Returns True only when both the callto key and its shell subkey exist; DefaultIcon is
        ' not checked.
        If subKey1 Is Nothing Then Return False
        Using shell As RegistryKey = OpenChild(subKey1, "shell")
            Return shell IsNot Nothing
        End Using
    End Function

    Public Shared Function IsSetByMe(Optional checkCurrentUser As Boolean = True) As RegistryState

        Dim parent As RegistryKey

        If checkCurrentUser Then
            parent = Registry.CurrentUser.OpenSubKey(SubKey)
        Else
            parent = Registry.LocalMachine.OpenSubKey(SubKey)
        End If

        ' A missing callto key, a missing DefaultIcon and an empty icon value all return NoAccess.
        If parent Is Nothing Then
            Return RegistryState.NoAccess
        End If

        Dim child As RegistryKey = OpenChild(parent, "DefaultIcon")

        If child Is Nothing Then
            Return RegistryState.NoAccess
        End If

        Using child
            Dim icon As String

            Try
                icon = CStr(child.GetValue("", ""))
            Catch ex As Exception
                icon = ""
            End Try

            If icon.Equals(String.Empty) Then
                Return RegistryState.NoAccess
            ElseIf icon.ToUpper().Contains(GetType(RegistryEdit).Assembly.Location.ToUpper()) Then
                Return RegistryState.Ours
            Else
                Return RegistryState.Others
            End If
        End Using
    End Function

    Public Shared Function Remove(Optional forCurrentUser As Boolean = True) As Boolean
        Try

            ' When IsSet is false there is nothing to delete, and the method still returns True.
            If IsSet(forCurrentUser) Then

                Dim subKey1 As RegistryKey

                If forCurrentUser Then
                    subKey1 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey, True)
                Else
                    subKey1 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(SubKey, True)
                End If

                Using subKey1
                    ' DeleteSubKeyTree throws when the subkey is absent, so a shell key with no
                    ' DefaultIcon lands in the catch and returns False with shell left in place.
                    ' The callto key itself is never deleted.
                    subKey1.DeleteSubKeyTree("DefaultIcon")

                    subKey1.DeleteSubKeyTree("shell")
                End Using
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ' returns state, if false: set the needed info to empty values!
    Public Shared Function SetInfo(ByRef callToDescription As String, ByRef callToURL As String, ByRef callToIcon As String, Optional checkCurrentUser As Boolean = True) As Boolean
        ' Fills the three ByRef outputs from the default values of the callto key,
        ' shell\open\command and DefaultIcon. Any missing key or unreadable value gives "".
        Dim subKey1 As RegistryKey

        If checkCurrentUser Then
            subKey1 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey)
        Else
            subKey1 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(SubKey)
        End If

        If subKey1 Is Nothing Then
            callToDescription = String.Empty
            callToURL = String.Empty
            callToIcon = String.Empty
            Return False
        End If

        Using subKey1
            Dim shell As RegistryKey

            Try
                callToDescription = CStr(subKey1.GetValue("", ""))
            Catch ex As Exception
                callToDescription = ""
            End Try

            shell = subKey1.OpenSubKey("shell")

            If shell Is Nothing Then
                callToURL = ""
            Else

                ' OpenChild disposes shell and then open, so only the command key is left for the
                ' Close below.
                shell = OpenChild(shell, "open")

                If shell Is Nothing Then
                    callToURL = ""
                Else

                    shell = OpenChild(shell, "command")

                    If shell Is Nothing Then
                        callToURL = ""
                    Else
                        Try
                            callToURL = CStr(shell.GetValue("", ""))
                        Catch ex As Exception
                            callToURL = ""
                        End Try
                        shell.Close()

                    End If
                End If
            End If

            Dim ico As RegistryKey = subKey1.OpenSubKey("DefaultIcon")

            If ico Is Nothing Then
                callToIcon = ""
            Else

                Try
                    callToIcon = CStr(ico.GetValue("", ""))
                Catch ex As Exception
                    callToIcon = ""
                End Try
                ico.Close()
            End If
            ' Returns True if any one of the three values is non-empty; an icon alone with no
            ' command still returns True.
            If (Not String.IsNullOrEmpty(callToDescription) OrElse Not String.IsNullOrEmpty(callToURL) OrElse Not String.IsNullOrEmpty(callToIcon)) Then
                Return True
            End If
            Return False
        End Using
    End Function
End Class
End Namespace

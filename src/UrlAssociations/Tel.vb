' Manages the tel: link handler under SOFTWARE\Classes\tel in the current-user or local-machine
' hive, using the same layout as CallTo. DefaultIcon holds the quoted executable, and a
' shell\open\command line passes the link as %1. Install deletes the old DefaultIcon and shell
' subtrees through Remove before rebuilding them. IsSet checks for shell, IsSetByMe compares the
' icon with the assembly location, and SetInfo reads the three values back. Keys are released with
' Close in Try/Finally rather than Using, and CreateChild and OpenChild close the key passed to
' them.
Imports Microsoft.Win32
Imports ADAT_Common
Namespace UrlAssociations
Public NotInheritable Class Tel
    Private Const SubKey As String = "SOFTWARE\Classes\tel"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Finally closes key even when CreateSubKey throws, so the caller's reference is closed after
    ''' any outcome; only the returned child should be kept.
    ''' </summary>
    Private Shared Function CreateChild(key As RegistryKey, name As String) As RegistryKey
        Try
            Return key.CreateSubKey(name)
        Finally
            key.Close()
        End Try
    End Function

    ''' <summary>
    ''' The reading version: the parent is closed and the child is returned, or Nothing if it does
    ''' not exist.
    ''' </summary>
    Private Shared Function OpenChild(key As RegistryKey, name As String) As RegistryKey
        Try
            Return key.OpenSubKey(name)
        Finally
            key.Close()
        End Try
    End Function

    Public Shared Function Install(path As String, Optional forCurrentUser As Boolean = True) As Boolean
        ' Both keys are declared outside the Try so Finally can close whichever are still open on
        ' every return path, including the early False returns.
        Dim parent As RegistryKey = Nothing
        Dim child As RegistryKey = Nothing
        Try
            Remove(forCurrentUser)

            If forCurrentUser Then
                parent = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SubKey)
            Else
                parent = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(SubKey)
            End If

            child = parent.CreateSubKey("DefaultIcon", RegistryKeyPermissionCheck.ReadWriteSubTree)

            If child IsNot Nothing Then
                child.SetValue("", ("""" & path) + """,1")
                ' Closed here because child is reused for the shell key next, and Finally only
                ' sees the last key assigned to child.
                child.Close()
            Else
                Return False
            End If

            child = parent.CreateSubKey("shell", RegistryKeyPermissionCheck.ReadWriteSubTree)

            If child IsNot Nothing Then

                ' After these two steps, child is the command key and shell and open are already
                ' closed; Finally closes command.
                child = CreateChild(child, "open")

                If child IsNot Nothing Then

                    child = CreateChild(child, "command")

                    If child IsNot Nothing Then

                        ' For C:\x\a.exe this writes "C:\x\a.exe" "%1", and the shell puts the
                        ' clicked tel: link in place of %1.
                        child.SetValue("", ("""" & path) + """ ""%1""")

                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            ' Errors are shown and mapped to False; Finally still runs and closes the keys.
            MessageBox.Show(ex.Message.ToString())
            Return False
        Finally
            If child IsNot Nothing Then
                child.Close()
            End If
            If parent IsNot Nothing Then
                parent.Close()
            End If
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

        If subKey1 Is Nothing Then
            Return False
        End If

        ' Both the tel key and the shell key are closed on return, and the result is True only
        ' when shell exists.
        Using subKey1
            Using shellKey As RegistryKey = subKey1.OpenSubKey("shell")
                Return shellKey IsNot Nothing
            End Using
        End Using
    End Function

    Public Shared Function IsSetByMe(Optional checkCurrentUser As Boolean = True) As RegistryState

        Dim parent As RegistryKey

        If checkCurrentUser Then
            parent = Registry.CurrentUser.OpenSubKey(SubKey)
        Else
            parent = Registry.LocalMachine.OpenSubKey(SubKey)
        End If

        If parent Is Nothing Then
            Return RegistryState.NoAccess
        End If

        ' OpenChild closes parent, and child is closed right after its value is read.
        Dim child As RegistryKey = OpenChild(parent, "DefaultIcon")

        If child Is Nothing Then
            Return RegistryState.NoAccess
        End If

        Dim icon As String

        Try
            icon = CStr(child.GetValue("", ""))
        Catch ex As Exception
            icon = ""
        End Try
        child.Close()

        ' An empty or unreadable icon counts as NoAccess. Otherwise an upper-cased substring match
        ' against the RegistryEdit assembly location decides between Ours and Others.
        If icon.Equals(String.Empty) Then
            Return RegistryState.NoAccess
        ElseIf icon.ToUpper().Contains(GetType(RegistryEdit).Assembly.Location.ToUpper()) Then
            Return RegistryState.Ours
        Else
            Return RegistryState.Others
        End If
    End Function

    Public Shared Function Remove(Optional forCurrentUser As Boolean = True) As Boolean
        Try

            ' When there is no shell key, removal is skipped and True is returned.
            If IsSet(forCurrentUser) Then

                Dim subKey1 As RegistryKey

                If forCurrentUser Then
                    subKey1 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKey, True)
                Else
                    subKey1 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(SubKey, True)
                End If

                Using subKey1
                    ' Throws if DefaultIcon is missing, and the catch returns False before shell
                    ' is deleted. The tel key itself always remains.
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
        ' Reads the description from the tel key's default value, the command from
        ' shell\open\command and the icon from DefaultIcon. Any missing piece becomes "".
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

            ' Chaining through OpenChild closes shell and then open, so shell ends up holding at
            ' most the command key, which is closed below.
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

        End If
        ' Here shell is the command key, or Nothing if a level was missing; every remaining handle
        ' is closed before the result is worked out.
        If shell IsNot Nothing Then
            shell.Close()
        End If
        If ico IsNot Nothing Then
            ico.Close()
        End If
        subKey1.Close()
        ' Returns True when at least one value was found; a description alone gives True with an
        ' empty URL and icon.
        If (Not String.IsNullOrEmpty(callToDescription) OrElse Not String.IsNullOrEmpty(callToURL) OrElse Not String.IsNullOrEmpty(callToIcon)) Then
            Return True
        End If
        Return False
    End Function
End Class
End Namespace

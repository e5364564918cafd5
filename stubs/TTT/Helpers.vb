' Stand-in for the date, string and file helpers of TTT (the maker's own library), written for ADAT
' from its callers. Only what ADAT calls; plain .NET work.
Namespace TTT

    Public Module DateTimeHelper
        Public Function getISOdate(ByVal d As Date, Optional ByVal separator As String = "-") As String
            Return String.Format("{0:0000}{3}{1:00}{3}{2:00}", d.Year, d.Month, d.Day, separator)
        End Function

        Public Function getISOTime(ByVal d As Date, Optional ByVal separator As String = ":", Optional ByVal withMilliseconds As Boolean = False) As String
            Dim s As String = String.Format("{0:00}{3}{1:00}{3}{2:00}", d.Hour, d.Minute, d.Second, separator)
            Return If(withMilliseconds, s & "." & d.Millisecond.ToString("000"), s)
        End Function
    End Module

    Public Module StringHelper
        ' Removes every trailing repetition of trimString.
        Public Function TrimEnd(ByVal str As String, ByVal trimString As String) As String
            If str Is Nothing OrElse String.IsNullOrEmpty(trimString) Then Return str
            While str.EndsWith(trimString, StringComparison.Ordinal)
                str = str.Substring(0, str.Length - trimString.Length)
            End While
            Return str
        End Function

        Public Function IIfs(ByVal condition As Boolean, ByVal truePart As String, ByVal falsePart As String) As String
            Return If(condition, truePart, falsePart)
        End Function

        Public Function isEmpty(ByVal value As String, ByVal replacement As String) As String
            Return If(String.IsNullOrEmpty(value), replacement, value)
        End Function
    End Module

End Namespace

Namespace TTT.IO

    ' A module, so its members are reachable both as TTT.IO.Generic.x and TTT.IO.x.
    Public Module Generic
        Public Enum TextEncoding
            UTF8
            Ascii
        End Enum

        Private Function toEncoding(ByVal enc As TextEncoding) As System.Text.Encoding
            Return If(enc = TextEncoding.Ascii, System.Text.Encoding.ASCII, System.Text.Encoding.UTF8)
        End Function

        Public Function getStringFromFile(ByVal file As String, Optional ByVal encoding As TextEncoding = TextEncoding.UTF8) As String
            Return System.IO.File.ReadAllText(file, toEncoding(encoding))
        End Function

        Public Sub stringToFile(ByVal file As String, ByVal content As String, Optional ByVal encoding As TextEncoding = TextEncoding.UTF8, Optional ByVal append As Boolean = False)
            If append Then
                System.IO.File.AppendAllText(file, content, toEncoding(encoding))
            Else
                System.IO.File.WriteAllText(file, content, toEncoding(encoding))
            End If
        End Sub

        ' Returns the chosen file, or "" when the dialog is cancelled.
        Public Function BrowseForFile(ByVal title As String, ByVal filter As String) As String
            Using dlg As New OpenFileDialog With {.Title = title, .Filter = filter}
                Return If(dlg.ShowDialog() = DialogResult.OK, dlg.FileName, "")
            End Using
        End Function
    End Module

End Namespace

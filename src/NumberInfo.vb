''' <summary>
''' A serializable record that pairs a phone number string with its category, plus a helper that
''' joins several records into one delimited string.
''' </summary>
<Serializable()> Public Class NumberInfo
    Public Number As String
    ''' <summary>
    ''' Stays Other when the parameterless constructor is used.
    ''' </summary>
    Public Type As ADAT.Enums.NumberType = Enums.NumberType.Other

    Public Sub New()

    End Sub
    Public Sub New(ByVal Number As String, Optional ByVal Type As ADAT.Enums.NumberType = Enums.NumberType.Other)
        Me.Number = Number
        Me.Type = Type
    End Sub

    Public Shared Function getJoinedString(ByVal numbers() As ADAT.NumberInfo, Optional ByVal separator As String = "; ") As String
        Dim result = ""

        For Each oneNumber As ADAT.NumberInfo In numbers
            ' The separator is appended after every number, so "1" and "2" give "1; 2; " before
            ' TrimEnd runs.
            result = [result] & oneNumber.Number & separator

        Next

        Return [TTT].StringHelper.TrimEnd(result, separator)
    End Function

End Class

Imports System.Reflection


Public Class GenericFunctions

    ''' <summary>
    ''' Returns the part of the product version after its first colon, or the whole version if it
    ''' has no colon. For example, "1.2:345" gives "345". Returns "" if the version cannot be read.
    ''' </summary>
    Public Shared Function getApplicationRevision() As String
        Dim ReturnValue As String = ""

        Try
            Dim oAssembly As Assembly = GetType(ADAT.frmADAT).Assembly
            Dim myFileVersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(oAssembly.Location)
            ReturnValue = myFileVersionInfo.ProductVersion
            Dim revision_number_colonofs As Integer = ReturnValue.IndexOf(":")
            If revision_number_colonofs > -1 Then
                ReturnValue = ReturnValue.Substring(revision_number_colonofs + 1)
            End If
        Catch ex As Exception

        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' The field that is set wins. When both are set, PreferLast picks Asterisk18Field. When
    ''' neither is set, the result is "" rather than Nothing.
    ''' </summary>
    Public Shared Function getValueFromMultiversionObject(ByVal Asterisk14Field As String, ByVal Asterisk18Field As String, Optional ByVal PreferLast As Boolean = True) As String
        Dim ReturnValue As String = Nothing
        If Asterisk14Field Is Nothing And Not Asterisk18Field Is Nothing Then
            ReturnValue = Asterisk18Field
        ElseIf Not Asterisk14Field Is Nothing And Asterisk18Field Is Nothing Then
            ReturnValue = Asterisk14Field
        ElseIf Not Asterisk14Field Is Nothing And Not Asterisk18Field Is Nothing Then
            If PreferLast Then
                ReturnValue = Asterisk18Field
            Else
                ReturnValue = Asterisk14Field
            End If
        Else
            ReturnValue = ""
        End If
        Return ReturnValue
    End Function

    ''' <summary>Mono's runtime, where some calls of the program take another way (each says why).</summary>
    Public Shared ReadOnly OnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    ''' <summary>
    ''' Hands a folder or address to the desktop, which opens it with its default handler.
    ''' </summary>
    Public Shared Sub openWithShell(ByVal target As String)
        Try
            Process.Start(target)
        Catch ex As System.ComponentModel.Win32Exception When OnMono
            ' Mono 6.8's shell-execute never runs xdg-open and refuses every folder and address.
            Process.Start("xdg-open", """" & target & """")
        End Try
    End Sub

End Class

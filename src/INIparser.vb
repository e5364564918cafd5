''' <summary>
''' Reads and writes single keys of one INI file through the Windows ANSI profile-string functions.
''' The file path comes from the constructor and can be changed later through fileName.
''' </summary>
Public Class INIparser


    Private Declare Function apiGetPrivateProfileString Lib "Kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpsKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Short, ByVal lpFileName As String) As Short

    Private Declare Function apiWritePrivateProfileString Lib "Kernel32" Alias "WritePrivateProfileStringA" (ByVal Appname As String, ByVal sKeyName As String, ByVal NewString As String, ByVal FileName As String) As Boolean

    ''' <summary>
    ''' GetINIValue returns this when the section or key is missing.
    ''' </summary>
    Dim sDefaultReturnValue As String = "undefined"
    Dim sFilename As String = "myapp.ini"

    Public Property DefaultReturnValue() As String
        Get
            Return sDefaultReturnValue
        End Get
        Set(ByVal Value As String)
            sDefaultReturnValue = Value
        End Set
    End Property

    Public Property fileName() As String
        Get
            Return sFilename
        End Get
        Set(ByVal Value As String)
            sFilename = Value
        End Set
    End Property

    Sub New(ByVal iniFile As String)
        fileName = iniFile
    End Sub

    Public Function GetINIValue(ByRef sSection As String, ByRef sKeyName As String) As String
        Dim s As String
        Dim i As Short
        ' A 255-character buffer of nulls that the API fills; longer values come back cut to fit.
        s = New String(vbNullChar, 255)
        i = apiGetPrivateProfileString(sSection, sKeyName, sDefaultReturnValue, s, CShort(s.Length), sFilename)
        ' Keeps the text before the first null: for "abc", InStr gives 4, so Left takes 3
        ' characters.
        GetINIValue = Left(s, InStr(1, s, vbNullChar) - 1)
    End Function

    Public Function WriteINIValue(ByRef sSection As String, ByRef sKeyName As String, ByRef sValue As String) As Boolean
        Dim retVal As Boolean
        ' True when the API reports success.
        retVal = apiWritePrivateProfileString(sSection, sKeyName, sValue, sFilename)
        WriteINIValue = retVal
    End Function

End Class

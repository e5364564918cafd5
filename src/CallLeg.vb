''' <summary>
''' One party of a call, held as an ID with an optional display name.
''' </summary>
Public Class CallLeg
    ' VARS: constants
    Private Const spacer = " "
    Private Const OpeningTag = "<"
    Private Const ClosingTag = ">"

    ' VARS: ID
    Private _LegID As String
    ' VARS: NAME
    Private _LegName As String

    ' nothing much to do here; it just a simple class
#Region " Properties "
    Public Property LegID() As String
        Get
            Return _LegID
        End Get
        Set(ByVal Value As String)
            _LegID = Value
        End Set
    End Property

    Public Property LegName() As String
        Get
            Return _LegName
        End Get
        Set(ByVal Value As String)
            _LegName = Value
        End Set
    End Property

#End Region

#Region " Constructors "
    ' INIT
    Public Sub New(ByVal ID As String, Optional ByVal Name As String = "")
        ' Name defaults to an empty string, so ToString shows just the ID.
        LegID = ID
        LegName = Name
    End Sub
#End Region

#Region " Methods "
    ' Display compact of CL
    Public Overrides Function ToString() As String
        Dim tmp As String = LegID

        ' Nothing and empty count the same here. Examples: ID 201 with name Reception gives
        ' "Reception <201>", ID only gives "201", name only gives "Reception", and neither
        ' gives "".
        If (Not String.IsNullOrEmpty(LegName)) AndAlso (Not String.IsNullOrEmpty(LegID)) Then
            ' we have a name and an ID
            tmp = LegName + spacer + OpeningTag + LegID + ClosingTag
        ElseIf String.IsNullOrEmpty(LegName) AndAlso (Not String.IsNullOrEmpty(LegID)) Then
            ' we just have the ID
            tmp = LegID
        ElseIf (Not String.IsNullOrEmpty(LegName)) AndAlso String.IsNullOrEmpty(LegID) Then
            tmp = LegName
        Else
            ' we have no ID and no name
            tmp = String.Empty
        End If

        Return tmp
    End Function
#End Region

End Class

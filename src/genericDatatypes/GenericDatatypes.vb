' Generic holders for two or three values of independent types, with slot-by-slot equality and
' text joined by " & ". DualValue exposes One and Other properties over private fields, and
' TripleValue does the same with X, Y and Z. IsMirror and AllEqual compare the slots of one
' instance with each other through each value's own Equals. The Equals overrides compare two
' instances of the same closed generic type slot by slot. Any slot that is Nothing makes these
' comparisons and ToString throw, because they call members on the stored value.
Namespace genericDatatypes
Public Class DualValue(Of TypeOfOne, TypeOfOther)

#Region "Members"
    Private TheOne As TypeOfOne
    Private TheOther As TypeOfOther
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Assigns through the property setters rather than the fields.
    ''' </summary>
    Public Sub New(ByVal NewOne As TypeOfOne, ByVal NewOther As TypeOfOther)
        Me.One = NewOne
        Me.Other = NewOther
    End Sub
#End Region

#Region "Accessors"
    Public Property One As TypeOfOne
        Get
            Return TheOne
        End Get
        Set(ByVal newValue As TypeOfOne)
            TheOne = newValue
        End Set
    End Property

    Public Property Other As TypeOfOther
        Get
            Return TheOther
        End Get
        Set(ByVal newValue As TypeOfOther)
            TheOther = newValue
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>Testing if the two valuetypes are the same.</summary>
    Public Function IsMirror() As Boolean
        ' Uses One's own Equals with Other as its argument. For example, (5, 5) as Integer and
        ' Integer gives True, but (5, 5L) as Integer and Long gives False, because Integer.Equals
        ' rejects a boxed Long.
        If Me.One.Equals(Me.Other) Then
            Return True
        End If
        Return False
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' The type test includes the type arguments, so a DualValue(Of Integer, String) never
        ' equals a DualValue(Of Long, String), even when the values match.
        If TypeOf obj Is DualValue(Of TypeOfOne, TypeOfOther) Then


            Dim otherD As DualValue(Of TypeOfOne, TypeOfOther) = DirectCast(obj, DualValue(Of TypeOfOne, TypeOfOther))
            ' Calls Equals on the other instance's values, so a Nothing slot in obj throws rather
            ' than returning False.
            If otherD.One.Equals(Me.One) Then
                If otherD.Other.Equals(Me.Other) Then
                    Return True
                End If
            End If
            Return False
        Else
            Return False
        End If
    End Function
#End Region

#Region "Textgen"
    Public Overrides Function ToString() As String
        ' For example, (1, "a") gives "1 & a".
        Return (Me.One.ToString & " & " & Me.Other.ToString)
    End Function
#End Region

End Class

Public Class TripleValue(Of XType, YType, ZType)

#Region "Members"

    Private XValue As XType
    Private YValue As YType
    Private ZValue As ZType

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Unlike DualValue, this constructor writes the fields directly instead of going through the
    ''' properties.
    ''' </summary>
    Public Sub New(ByVal x As XType, ByVal y As YType, ByVal z As ZType)
        XValue = x
        YValue = y
        ZValue = z
    End Sub

#End Region

#Region "Accesors"

    Public Property X() As XType
        Get
            Return XValue
        End Get
        Set(ByVal value As XType)
            XValue = value
        End Set
    End Property

    Public Property Y() As YType
        Get
            Return YValue
        End Get
        Set(ByVal value As YType)
            YValue = value
        End Set
    End Property

    Public Property Z() As ZType
        Get
            Return ZValue
        End Get
        Set(ByVal value As ZType)
            ZValue = value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Y and Z are each compared against X only. For example, (2, 2, 3) passes the X = Y test,
    ''' fails X = Z, and returns False.
    ''' </summary>
    Public Function AllEqual() As Boolean
        If Me.X.Equals(Me.Y) Then
            If Me.X.Equals(Me.Z) Then
                Return True
            End If
        End If
        Return False

    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' As in DualValue, the type arguments must match exactly for this test to pass.
        If TypeOf obj Is TripleValue(Of XType, YType, ZType) Then


            Dim otherD As TripleValue(Of XType, YType, ZType) = DirectCast(obj, TripleValue(Of XType, YType, ZType))
            If otherD.X.Equals(Me.X) Then
                If otherD.Y.Equals(Me.Y) Then
                    If otherD.Z.Equals(Me.Z) Then
                        Return True
                    End If
                End If
            End If
            Return False
        Else
            Return False
        End If
    End Function
#End Region

#Region "Text"

    Public Overrides Function ToString() As String
        ' For example, (1, 2, 3) gives "1 & 2 & 3".
        Return (Me.X.ToString & " & " & Me.Y.ToString & " & " & Me.Z.ToString)
    End Function

#End Region


End Class
End Namespace

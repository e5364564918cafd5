Namespace Events

    ''' <summary>
    ''' Two independent flags with no link between them. UACNeeded may be True while changed is
    ''' False. There is no parameterless constructor, so the raiser must decide both.
    ''' </summary>
    Public Class SettingsChangedEventArgs
        Inherits EventArgs

#Region "Properties"

        ''' <summary>
        ''' Indicate whether the configuration has been changed
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property changed() As Boolean
            Get
                Return _changed
            End Get
            Set(ByVal value As Boolean)
                _changed = value
            End Set
        End Property
        Private _changed As Boolean

        ''' <summary>
        ''' Indicates whether UAC approval is needed
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property UACNeeded() As Boolean
            Get
                Return _UACNeeded
            End Get
            Set(ByVal value As Boolean)
                _UACNeeded = value
            End Set
        End Property
        Private _UACNeeded As Boolean

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Intiates a new SettingsChangedEventArgs object
        ''' </summary>
        ''' <param name="isChanged">Indicates any change in the configuration</param>
        ''' <param name="isUACNeeded">Inidicates if UAC processing is needed</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal isChanged As Boolean, ByVal isUACNeeded As Boolean)
            Me.changed = isChanged
            Me.UACNeeded = isUACNeeded
        End Sub

#End Region


    End Class

End Namespace

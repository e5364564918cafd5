''' <summary>
''' Carries the extension and its display name from a clicked contact row; FlashPanelContact raises
''' ClickedContact with its own Extension and ExtensionName, and both properties remain writable for
''' handlers.
''' </summary>
Public Class ContactClickEventArgs
    Inherits EventArgs


    Private _Extension As String
    Private _ExtensionName As String

    Sub New(ByVal [extension] As String, ByVal extensionName As String)
        Me.Extension = [extension]
        Me.ExtensionName = extensionName
    End Sub

    Public Property Extension() As String
        Get
            Return _Extension
        End Get
        Set(ByVal value As String)
            _Extension = value
        End Set
    End Property

    Public Property ExtensionName() As String
        Get
            Return _ExtensionName
        End Get
        Set(ByVal value As String)
            _ExtensionName = value
        End Set
    End Property


End Class

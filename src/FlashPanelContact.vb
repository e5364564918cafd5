''' <summary>
''' One contact row in the panel. A transparent overlay covers the row so that a click or hover
''' anywhere on it reaches one set of handlers.
''' </summary>
Public Class FlashPanelContact
    Private m_statusicons As ImageList

    Public Event ClickedContact(ByVal sender As Object, ByVal e As ContactClickEventArgs)

    ''' <summary>
    ''' StatusIcons must hold at least four images, because setState reads indexes 0 to 3. The list
    ''' is kept by reference.
    ''' </summary>
    Public Sub New(ByRef StatusIcons As ImageList)
        InitializeComponent()

        AddClickEverywhereHandlers()

        m_statusicons = StatusIcons

        ' The overlay is resized to match Panel1. It was added to Controls first, so it sits in
        ' front of the labels and the icon and takes their mouse input.
        tpOverlay.Location = Panel1.Location
        tpOverlay.Size = Panel1.Size
    End Sub


    Private Sub AddClickEverywhereHandlers()
        AddHandler tpOverlay.Click, AddressOf ContactPanelItem_Click
        AddHandler tpOverlay.MouseHover, AddressOf ContactPanelItem_MouseHover
        AddHandler tpOverlay.MouseLeave, AddressOf ContactPanelItem_MouseLeave

        tpOverlay.Cursor = Cursors.Hand
    End Sub

    Public Sub addAllHandlers(ByVal c As Control)
    End Sub

    Public Property ExtensionName() As String
        Get
            Return Me.lblName.Text
        End Get
        Set(ByVal value As String)
            Me.lblName.Text = value
        End Set
    End Property

    Public Property Extension() As String
        Get
            Return lblExtension.Text
        End Get
        Set(ByVal value As String)
            lblExtension.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Any state not listed here leaves the current icon as it is.
    ''' </summary>
    Public Sub setState(ByVal state As Enums.ApplicationStatus)
        Select Case state
            Case Enums.ApplicationStatus.NotLoggedIn
                PictureBox1.Image = m_statusicons.Images(1)
            Case Enums.ApplicationStatus.LoggedIn
                PictureBox1.Image = m_statusicons.Images(3)
            Case Enums.ApplicationStatus.InCall
                PictureBox1.Image = m_statusicons.Images(0)
            Case Enums.ApplicationStatus.Ringing
                PictureBox1.Image = m_statusicons.Images(2)
        End Select


    End Sub

    Public Overloads Sub Dispose()
        Me.lblExtension.Dispose()
        MyBase.Dispose()
    End Sub

    ' contact panel event handling
    Private Sub ContactPanelItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The event carries the label texts as they are at click time.
        RaiseEvent ClickedContact(Me, New ContactClickEventArgs(Me.Extension, Me.ExtensionName))
    End Sub

    Private Sub ContactPanelItem_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Panel1.BackColor = Color.LightSkyBlue
        lblExtension.ForeColor = Color.Black
        lblName.ForeColor = Color.Black
    End Sub

    Private Sub ContactPanelItem_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Panel1.BackColor = Color.White
        lblExtension.ForeColor = Color.DimGray
        lblName.ForeColor = Color.DimGray
    End Sub



End Class

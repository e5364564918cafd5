''' <summary>
''' One contact row in the panel. A click or hover anywhere on the row reaches one set of handlers.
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
    End Sub


    ''' <summary>
    ''' Mono paints nothing for the see-through overlay, so over the row it showed black. The
    ''' overlay is hidden and the row's own parts take the click and hover instead.
    ''' </summary>
    Private Sub AddClickEverywhereHandlers()
        tpOverlay.Visible = False
        For Each c As Control In New Control() {Panel1, lblName, lblExtension, PictureBox1}
            AddHandler c.Click, AddressOf ContactPanelItem_Click
            AddHandler c.MouseHover, AddressOf ContactPanelItem_MouseHover
            AddHandler c.MouseLeave, AddressOf ContactPanelItem_MouseLeave
            c.Cursor = Cursors.Hand
        Next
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

' Fills the About box from the assembly's application info when the form loads, closes it on OK,
' and opens the company URL resource through the shell when the link is clicked.
Imports System.IO

Public NotInheritable Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim applicationTitle As String
        ' Falls back to the assembly name without its extension when no title is set, so the
        ' caption never reads just "About ".
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName

        ' Always add the applications main revision number.
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString()) & _
                                "" & " (" & GenericFunctions.getApplicationRevision() & ")"

        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description
        ' The link text comes from CompanyName, but a click uses the separate URLCompanyURL
        ' resource, so the two can disagree.
        If Not String.IsNullOrEmpty(My.Application.Info.CompanyName) Then
            llCompanyLink.Text = My.Application.Info.CompanyName & " website"
        Else
            llCompanyLink.Visible = False
        End If
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub llCompanyLink_Click(sender As System.Object, e As System.EventArgs) Handles llCompanyLink.Click
        ' An empty URL resource makes the click do nothing, even while the link is visible.
        If Not String.IsNullOrEmpty(My.Resources.URLCompanyURL) Then
            GenericFunctions.openWithShell(My.Resources.URLCompanyURL)
        End If
    End Sub

End Class

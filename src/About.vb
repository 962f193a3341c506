''' <summary>
''' Shows the program's name, version and description from its assembly information.
''' </summary>
Public Class About
    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.Title
        LabelProductName.Text = My.Application.Info.ProductName
        LabelVersion.Text = "Version " & My.Application.Info.Version.ToString
        LabelDescription.Text = My.Application.Info.Description
    End Sub
End Class

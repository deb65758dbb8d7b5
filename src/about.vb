''' <summary>
''' The About dialog: the product's name and version beside its logo.
''' </summary>
Public Class about

    Private Sub about_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbl_product.Text = My.Application.Info.ProductName
        lbl_version.Text = "Version " + My.Application.Info.Version.ToString
    End Sub
End Class

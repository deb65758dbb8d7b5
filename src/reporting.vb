''' <summary>
''' On load, the browser control navigates to one fixed support topic page.
''' </summary>
Public Class reporting

    Private Sub reporting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WebBrowser1.Navigate("http://support.example/topic.php?topic=328")
    End Sub
End Class

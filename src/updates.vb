' When the form loads, it fetches a fixed product page by HTTP GET, keeps only the text between
' "updates: " and ":::Last Updated:", and shows it in the rich text box; any failure shows
' "Connection failed".
Imports System.Text.RegularExpressions
Imports System.Net
Imports System.IO
Public Class updates
    'get html source of particular URL
    Private Function getHtml(ByVal url As String) As String
        Try
            Dim hwrequest As HttpWebRequest = WebRequest.Create(url)
            hwrequest.Method = "GET"
            Using hwresponse As HttpWebResponse = hwrequest.GetResponse()
                Dim sr As StreamReader = New StreamReader(hwresponse.GetResponseStream())
                Dim htmlSource As String = String.Empty
                htmlSource = sr.ReadToEnd()
                hwresponse.Close()
                Return htmlSource
            End Using
        Catch ex As Exception
            RichTextBox1.Text = "Connection failed"
        End Try
        ' Reached only after an exception, so update_check's Regex.Split then throws on Nothing
        ' and shows the same message.
        Return Nothing
    End Function

    Private Sub update_check()
        Try
            Dim product_page_url As String = "http://updates.example/p/video-converters.html"
            Dim str As String = getHtml(product_page_url)
            ' Index 1 is the text after the first "updates: "; a page without it throws, caught
            ' below.
            str = Regex.Split(str, "updates: ")(1)
            ' Searching from index 1, "1.2:::Last Updated: x" gives 3, so Remove keeps "1.2".
            Dim number As Integer = str.IndexOf(":::Last Updated:", 1)
            str = str.Remove(number, str.Length - number)
            RichTextBox1.Text = str
        Catch ex As Exception
            RichTextBox1.Text = "Connection failed"
        End Try
    End Sub

    Private Sub updates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        update_check()
    End Sub
End Class

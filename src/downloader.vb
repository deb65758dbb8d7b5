''' <summary>
''' Downloads one stream into the download folder as videotitle.format while the bar shows its
''' progress, then hands the file on to the converter when an output format was chosen.
''' </summary>
Public Class downloader

    Dim convertafter As Boolean
    Dim path As String
    Dim conversion As String
    Dim format As String
    Dim videotitle As String
    Dim file As String
    Private WithEvents client As New System.Net.WebClient

    Public Sub New(ByVal convertafter As Boolean, ByVal path As String, ByVal conversion As String, ByVal format As String, ByVal videotitle As String)
        InitializeComponent()
        Me.convertafter = convertafter
        Me.path = path
        Me.conversion = conversion
        Me.format = format
        Me.videotitle = videotitle
    End Sub

    Private Sub downloader_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            file = System.IO.Path.Combine(converter.DownloadFolder(), videotitle + "." + format)
            lbl_status.Text = "Downloading " + videotitle + "." + format
            ' An empty path, left by a quality text that main does not list, throws here.
            client.DownloadFileAsync(New Uri(path), file)
        Catch ex As Exception
            lbl_status.Text = "Download failed: " + ex.Message
        End Try
    End Sub

    Private Sub client_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles client.DownloadProgressChanged
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub client_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles client.DownloadFileCompleted
        If e.Error IsNot Nothing Then
            lbl_status.Text = "Download failed: " + e.Error.Message
            Return
        End If
        ProgressBar1.Value = ProgressBar1.Maximum
        lbl_status.Text = "Download complete"
        If convertafter Then
            Dim c = New converter(file, conversion, format, videotitle)
            c.Show()
        End If
    End Sub
End Class

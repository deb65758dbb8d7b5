Imports System.IO
Imports youtube_video_downloader

Public Class DownloadTests

    ''' <summary>
    ''' Check File on a served page whose stream is at the given address, then Download its entry
    ''' to the output format; gives the downloader, if one opened, once the download ended.
    ''' </summary>
    Private Function Downloaded(ByVal form As main, ByVal stream As String, ByVal output As String) As downloader
        ' The path holds funnyordie.com, whose single video src becomes the only entry, so
        ' SelectedIndex 0 picks the given stream.
        form.txt_filepath.Text = Ui.Page(Ui.Local("funnyordie.com/videos/1"), "<title>Served: clip</title><video src=""" & stream & """>")
        form.btn_detectformats.PerformClick()
        form.cmb_quality.SelectedIndex = 0
        form.cmb_format.Text = output
        form.btn_download.PerformClick()
        Dim downloader As downloader = Ui.Opened(Of downloader)()
        ' The Nothing check ends the wait at once when main opened no downloader; otherwise it
        ' waits until DownloadFileCompleted replaces the "Downloading" status.
        Ui.Until(Function() downloader Is Nothing OrElse Not downloader.lbl_status.Text.StartsWith("Downloading"))
        Return downloader
    End Function

    <Fact>
    Sub A_stream_lands_in_the_download_folder_as_title_and_format()
        Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes("the stream's own bytes")
        File.WriteAllBytes(Ui.Served(Ui.Local("files/a.mp4")), bytes)
        Using form = Ui.Started(), downloader = Downloaded(form, Ui.Local("files/a.mp4"), "No conversion")
            Assert.Equal("Download complete", downloader.lbl_status.Text)
            ' Worked example of the naming: the title "Served: clip" arrives as Served__clip and
            ' the format as m4p, and the served bytes come back unchanged.
            Assert.Equal(bytes, File.ReadAllBytes(Path.Combine(Ui.Downloads, "Served__clip.m4p")))
            ' With "No conversion", convertafter is False, so DownloadFileCompleted opens no
            ' converter.
            Assert.Null(Ui.Opened(Of converter)())
        End Using
    End Sub

    <Fact>
    Sub A_downloaded_stream_is_handed_on_to_the_converter()
        File.Copy(Ui.Clip(), Ui.Served(Ui.Local("files/clip.flv")), True)
        Using form = Ui.Started(), downloader = Downloaded(form, Ui.Local("files/clip.flv"), "MP3-player (audio only)")
            Using converter = Ui.Opened(Of converter)()
                ' The converter opens from DownloadFileCompleted, so this second wait covers the
                ' ffmpeg run; its output keeps the title and takes the mp3 extension.
                Ui.Until(Function() Not converter.lbl_status.Text.StartsWith("Converting"))
                Assert.Equal("Conversion complete", converter.lbl_status.Text)
                Assert.Equal("mp3,audio", Ui.Streams(Path.Combine(Ui.Downloads, "Served__clip.mp3")).Trim())
            End Using
        End Using
    End Sub

    <Fact>
    Sub A_stream_that_answers_404_shows_the_failure()
        Using form = Ui.Started(), downloader = Downloaded(form, Ui.Local("files/missing.mp4"), "No conversion")
            Assert.StartsWith("Download failed", downloader.lbl_status.Text)
        End Using
    End Sub

    <Fact>
    Sub No_output_format_starts_nothing()
        Using form = Ui.Started()
            ' Only the folder is made; nothing is fetched, because an empty output format stops
            ' main before any downloader opens.
            Ui.Served(Ui.Local("files/a.mp4"))
            Assert.Equal("Please select an output format", Ui.Message(Sub() Downloaded(form, Ui.Local("files/a.mp4"), "")))
            Assert.Null(Ui.Opened(Of downloader)())
        End Using
    End Sub

End Class

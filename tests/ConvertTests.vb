Imports System.IO
Imports youtube_video_downloader

''' <summary>
''' Every test starts main through Ui.Started, which rewrites settings/settings.txt to name
''' Ui.Downloads, so each converted file is looked for there, under the input's name clip.
''' </summary>
Public Class ConvertTests

    ''' <summary>
    ''' Check File on the file, then Convert to the output format; gives the converter once ffmpeg ended.
    ''' </summary>
    Private Function Converted(ByVal form As main, ByVal file As String, ByVal output As String) As converter
        form.txt_filepath.Text = file
        form.btn_detectformats.PerformClick()
        Assert.Equal("Local FLV file", form.cmb_quality.Items(0))
        Assert.True(form.btn_convert.Visible)
        form.cmb_format.Text = output
        form.btn_convert.PerformClick()
        Dim converter As converter = Ui.Opened(Of converter)()
        ' converter_Load sets a "Converting" status only once the worker has started, so this
        ' waits up to sixty seconds for the worker's result; a format that Load rejects leaves
        ' another status and returns at once.
        Ui.Until(Function() Not converter.lbl_status.Text.StartsWith("Converting"))
        Return converter
    End Function

    <Fact>
    Sub Local_flv_converts_to_mp3_audio()
        Using form = Ui.Started(), converter = Converted(form, Ui.Clip(), "MP3-player (audio only)")
            Assert.Equal("Conversion complete", converter.lbl_status.Text)
            ' ffprobe prints one line per stream; a lone "mp3,audio" line shows that -vn dropped
            ' the picture.
            Assert.Equal("mp3,audio", Ui.Streams(Path.Combine(Ui.Downloads, "clip.mp3")).Trim())
        End Using
    End Sub

    <Fact>
    Sub Local_flv_converts_to_H263_3gp_video()
        Using form = Ui.Started(), converter = Converted(form, Ui.Clip(), "Mobile phone (H.263 3GP)")
            Assert.Equal("Conversion complete", converter.lbl_status.Text)
            ' Contains is used because the 3gp file also holds an audio line; 176,144 is the frame
            ' size that -s sets.
            Assert.Contains("h263,video,176,144", Ui.Streams(Path.Combine(Ui.Downloads, "clip.3gp")))
        End Using
    End Sub

    <Fact>
    Sub A_file_that_ffmpeg_cannot_read_fails()
        Dim broken As String = Path.Combine(Ui.Root, "broken.flv")
        Using form = Ui.Started()
            File.WriteAllText(broken, "not a video")
            Using converter = Converted(form, broken, "XVid MPEG-4 (AVI)")
                ' Converted has already asserted that Check File listed this text file as a local
                ' FLV, so the failure comes from ffmpeg's non-zero exit code.
                Assert.Equal("Conversion failed", converter.lbl_status.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Sub No_conversion_starts_no_ffmpeg()
        Using form = Ui.Started(), converter = Converted(form, Ui.Clip(), "No conversion")
            ' "No conversion" falls to Case Else in converter_Load, so no worker or ffmpeg runs.
            Assert.Equal("Please select an output format", converter.lbl_status.Text)
        End Using
    End Sub

    <Fact>
    Sub Check_File_on_a_missing_path_says_so()
        Using form = Ui.Started()
            form.txt_filepath.Text = Path.Combine(Ui.Root, "missing.flv")
            Assert.Equal("File does not exist", Ui.Message(AddressOf form.btn_detectformats.PerformClick))
            ' The failed check leaves cmb_quality with no entries.
            Assert.Empty(form.cmb_quality.Items)
        End Using
    End Sub

End Class

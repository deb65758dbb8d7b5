''' <summary>
''' Converts a local or downloaded file with ffmpeg into the download folder as videotitle with
''' the extension of the chosen output format. ffmpeg runs on a worker, so the window stays
''' responsive.
''' </summary>
Public Class converter

    Dim fpath As String
    Dim conversion As String
    Dim videotitle As String
    Private WithEvents worker As New System.ComponentModel.BackgroundWorker

    Public Sub New(ByVal fpath As String, ByVal conversion As String, ByVal format As String, ByVal videotitle As String)
        InitializeComponent()
        Me.fpath = fpath
        Me.conversion = conversion
        Me.videotitle = videotitle
    End Sub

    Private Sub converter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each choice of cmb_format gives its extension, codecs and frame size.
        Dim ext As String
        Dim options As String
        Select Case conversion
            Case "MP3-player (audio only)"
                ext = "mp3"
                options = "-vn -acodec libmp3lame -ab 128k"
            Case "XVid MPEG-4 (AVI)"
                ext = "avi"
                options = "-vcodec libxvid -acodec libmp3lame"
            Case "Windows Media Video (V.7 WMV)"
                ext = "wmv"
                options = "-vcodec wmv1 -acodec wmav2"
            Case "Mobile phone (H.263 3GP)"
                ext = "3gp"
                options = "-vcodec h263 -s 176x144 -acodec aac -ac 1"
            Case "Mobile phone (H.263 MP4)"
                ' The plain mp4 writer takes no H.263, so the file is written with the 3GP brand.
                ext = "mp4"
                options = "-vcodec h263 -s 176x144 -acodec aac -f 3gp"
            Case "PSP video (MPEG-4 MP4)"
                ext = "mp4"
                options = "-vcodec mpeg4 -s 320x240 -acodec aac"
            Case "iPhone4 video (H.264 MP4)"
                ext = "mp4"
                options = "-vcodec libx264 -pix_fmt yuv420p -s 960x640 -acodec aac"
            Case "iPad video (H.264 MP4)"
                ext = "mp4"
                options = "-vcodec libx264 -pix_fmt yuv420p -s 1024x768 -acodec aac"
            Case Else
                lbl_status.Text = "Please select an output format"
                Return
        End Select
        Try
            Dim output As String = System.IO.Path.Combine(DownloadFolder(), videotitle + "." + ext)
            lbl_status.Text = "Converting to " + output
            ProgressBar1.Style = ProgressBarStyle.Marquee
            worker.RunWorkerAsync("-nostdin -loglevel error -y -i """ + fpath + """ " + options + " """ + output + """")
        Catch ex As Exception
            lbl_status.Text = "Conversion failed: " + ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The download folder, made when it is missing: the first line of settings/settings.txt, as Show
    ''' Files reads it. The downloader saves into it too.
    ''' </summary>
    Friend Shared Function DownloadFolder() As String
        Dim reader As New System.IO.StreamReader("settings/settings.txt")
        Dim folder As String = reader.ReadLine()
        reader.Close()
        System.IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

    Private Sub worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles worker.DoWork
        Dim ffmpeg As New System.Diagnostics.ProcessStartInfo("ffmpeg", CStr(e.Argument))
        ffmpeg.UseShellExecute = False
        ffmpeg.CreateNoWindow = True
        Using p As System.Diagnostics.Process = System.Diagnostics.Process.Start(ffmpeg)
            p.WaitForExit()
            e.Result = p.ExitCode
        End Using
    End Sub

    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles worker.RunWorkerCompleted
        ProgressBar1.Style = ProgressBarStyle.Blocks
        ' A missing ffmpeg arrives here as e.Error, an input it cannot read as a non-zero exit code.
        If e.Error Is Nothing AndAlso CInt(e.Result) = 0 Then
            ProgressBar1.Value = ProgressBar1.Maximum
            lbl_status.Text = "Conversion complete"
        Else
            lbl_status.Text = "Conversion failed"
        End If
    End Sub
End Class

Imports System.IO
Imports youtube_video_downloader

Public Class WebTests

    Private Const UpdatePage As String = "http://updates.example/p/video-converters.html"

    ''' <summary>
    ''' The dialog is captured inside the callback so that it can be disposed after its RichTextBox1
    ''' text has been read and returned.
    ''' </summary>
    Private Function UpdateMessage(ByVal form As main) As String
        Dim dialog As updates = Nothing
        Dim message = Ui.Modal(Sub() Ui.Click(form.PictureBox2), Function(f)
                                                                     dialog = CType(f, updates)
                                                                     Return dialog.RichTextBox1.Text
                                                                 End Function)
        dialog.Dispose()
        Return message
    End Function

    <Fact>
    Sub Update_shows_the_message_of_the_product_page_or_that_it_failed()
        Using form = Ui.Started()
            ' The expected message is the text between "updates: " and ":::". For this page that
            ' gives "Version 2 is out", and the "Last Updated" part is dropped.
            Ui.Page(UpdatePage, "<p>updates: Version 2 is out:::Last Updated: today</p>")
            Assert.Equal("Version 2 is out", UpdateMessage(form))
            ' The same form is queried again after the File.Delete, so the second read must come
            ' back with the failure text.
            File.Delete(Ui.Served(UpdatePage))
            Assert.Equal("Connection failed", UpdateMessage(form))
        End Using
    End Sub

    ''' <summary>
    ''' Waits for explorer.exe or iexplore.exe to be started with the argument.
    ''' </summary>
    Private Function Opened(ByVal program As String, ByVal argument As String) As Boolean
        ' Contains matches the program, one space and the argument anywhere in the file's text, so
        ' an argument that only starts with the given text also passes.
        Return Ui.Until(Function() File.Exists(Ui.Opens) AndAlso File.ReadAllText(Ui.Opens).Contains(program & " " & argument), 10)
    End Function

    ''' <summary>
    ''' Each image is 10 pixels high, and its width is the only thing that tells the two banners
    ''' apart once one is displayed.
    ''' </summary>
    Private Sub Banner(ByVal address As String, ByVal width As Integer)
        Using image As New Drawing.Bitmap(width, 10)
            image.Save(Ui.Served(address), Drawing.Imaging.ImageFormat.Png)
        End Using
    End Sub

    <Fact>
    Sub Banners_from_the_feed_rotate_and_open_their_links()
        Ui.Setup()
        Ui.Page("http://www.google.com/", "online")
        ' Banners and links are each separated by '*' and paired by position, so 1.png goes with
        ' sponsor link 1.
        Ui.Page("http://banners.example/p/banners.html", "<advertiserbanners>http://banners.example/p/1.png*http://banners.example/p/2.png</advertiserbanners>" &
                "<advertiserlinks>http://sponsor.example/1*http://sponsor.example/2</advertiserlinks>")
        Banner("http://banners.example/p/1.png", 21)
        Banner("http://banners.example/p/2.png", 22)
        Using form As New main()
            form.Timer1.Interval = 100
            form.Timer2.Interval = 1000
            form.Show()
            For Each shown As Integer In {21, 22}
                Assert.True(Ui.Until(Function() form.PictureBox3.Image.Width = shown, 20))
                Ui.Click(form.PictureBox3)
                Assert.True(Opened("iexplore.exe", "http://sponsor.example/" & shown - 20))
            Next
        End Using
        File.Delete(Ui.Served("http://www.google.com/"))
    End Sub

    <Fact>
    Sub Offline_the_bundled_banner_shows_and_the_checks_stop()
        Ui.Setup()
        Using form As New main()
            form.Timer1.Interval = 100
            ' The image is cleared first so that the wait can only pass once the form assigns an
            ' image itself.
            form.PictureBox3.Image = Nothing
            form.Show()
            Assert.True(Ui.Until(Function() form.PictureBox3.Image IsNot Nothing, 20))
            Assert.False(form.Timer1.Enabled)
        End Using
    End Sub

    <Fact>
    Sub Donate_and_the_Facebook_image_open_Internet_Explorer()
        ' The path is built with "/" onto the application directory. The check that follows
        ' confirms the file is present under the base directory.
        Dim donate As String = youtube_video_downloader.My.MyProject.Application.Info.DirectoryPath & "/donate/donate.html"
        Using form = Ui.Started()
            Ui.Click(form.LinkLabel4)
            Assert.True(Opened("iexplore.exe", donate))
            Assert.True(File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "donate/donate.html")))
            Ui.Click(form.PictureBox4)
            Assert.True(Opened("iexplore.exe", "http://www.facebook.com/pages/"))
        End Using
    End Sub

    <Fact>
    Sub Show_Files_opens_the_download_folder_in_Explorer()
        Using form = Ui.Started()
            form.btn_browsefiles.PerformClick()
            Assert.True(Opened("explorer.exe", Ui.Downloads))
            ' Without a settings file it opens the folder it opened last.
            File.Delete(Ui.Opens)
            ' This is a relative path, resolved against the current directory.
            File.Delete("settings/settings.txt")
            form.btn_browsefiles.PerformClick()
            Assert.True(Opened("explorer.exe", Ui.Downloads))
        End Using
    End Sub

End Class

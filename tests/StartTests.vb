Imports System.IO
Imports youtube_video_downloader

Public Class StartTests

    <Fact>
    Sub Program_starts_main_with_its_caption_and_images()
        ' Setup is called directly because the program's own startup creates main here, not
        ' Ui.Started.
        Ui.Setup()
        Dim caption As String = Nothing
        Dim images As Boolean
        ' Runs whenever the message loop goes idle; it reads the first visible main it finds and
        ' closes it, which ends Application.Run below.
        Dim idle As EventHandler = Sub()
                                       For Each f As Form In Application.OpenForms
                                           If TypeOf f Is main AndAlso f.Visible Then
                                               caption = f.Text
                                               images = CType(f, main).PictureBox3.Image IsNot Nothing AndAlso f.Icon IsNot Nothing
                                               f.Close()
                                               Exit For
                                           End If
                                       Next
                                   End Sub
        AddHandler Application.Idle, idle
        ' Blocks until the idle handler closes main.
        youtube_video_downloader.My.MyProject.Application.Run(New String() {})
        ' Removed so that later tests' message loops do not close their own main.
        RemoveHandler Application.Idle, idle
        ' The caption ends with the assembly version, the same value that about shows through
        ' My.Application.Info.Version.
        Assert.Equal("Video Downloader and Converter " & GetType(main).Assembly.GetName().Version.ToString(), caption)
        Assert.True(images)
    End Sub

    <Fact>
    Sub About_and_Supported_Websites_open_from_their_links()
        Using form = Ui.Started()
            ' Ui.Modal reads lbl_version, which about_Load fills, while about is open, then closes
            ' it.
            Dim version = Ui.Modal(Sub() Ui.Click(form.LinkLabel1), Function(f) CType(f, about).lbl_version.Text)
            Assert.Equal("Version " & GetType(main).Assembly.GetName().Version.ToString(), version)
            Dim sites = Ui.Modal(Sub() Ui.Click(form.LinkLabel2), Function(f) CType(f, supportedwebsites).RichTextBox2.Text)
            Assert.Contains("http://www.metacafe.com", sites)
        End Using
    End Sub

    <Fact>
    Sub Settings_shows_the_folder_and_Ok_saves_what_Cancel_leaves()
        Using form = Ui.Started()
            ' Trim allows for the line feed that Setup writes after the folder in settings.txt.
            Assert.Equal(Ui.Downloads, InSettings(form, Function(s) s.txt_folderpath.Text).Trim())
            Dim chosen As String = Path.Combine(Ui.Root, "chosen")
            ' Pick returns Nothing, so Modal's value goes unused; what Ok saved is checked by
            ' reopening the dialog.
            InSettings(form, Function(s) Pick(s, chosen, s.btn_ok))
            Assert.Equal(chosen, InSettings(form, Function(s) s.txt_folderpath.Text).Trim())
            InSettings(form, Function(s) Pick(s, "elsewhere", s.btn_cancel))
            ' Read straight from the file, showing that Cancel wrote nothing.
            Assert.Equal(chosen, File.ReadAllText("settings/settings.txt").Trim())
            ' Cancel in the folder dialog that Browse opens keeps the folder shown.
            Assert.Equal(chosen, InSettings(form, Function(s) Ui.Modal(AddressOf s.btn_browse.PerformClick, Function(f) "") & s.txt_folderpath.Text))
        End Using
    End Sub

    <Fact>
    Sub Settings_opens_without_a_settings_file_and_Ok_writes_one()
        Using form = Ui.Started()
            ' Ui.Started has just rewritten the file, so deleting it affects only this test.
            File.Delete("settings/settings.txt")
            Assert.Equal("", InSettings(form, Function(s) s.txt_folderpath.Text))
            InSettings(form, Function(s) Pick(s, Ui.Downloads, s.btn_ok))
            Assert.Equal(Ui.Downloads, File.ReadAllText("settings/settings.txt").Trim())
        End Using
    End Sub

    Private Function InSettings(ByVal form As main, ByVal act As Func(Of settings, String)) As String
        ' Ui.Click raises OnLinkClicked on link_settings as a user's click would, and act runs
        ' while the dialog is open.
        Return Ui.Modal(Sub() Ui.Click(form.link_settings), Function(f) act(CType(f, settings)))
    End Function

    Private Function Pick(ByVal dialog As settings, ByVal folder As String, ByVal button As Button) As String
        dialog.txt_folderpath.Text = folder
        button.PerformClick()
        Return Nothing
    End Function

End Class

Imports youtube_video_downloader

''' <summary>
''' Check File on a page of each supported site, served on 127.0.0.1 under a path that holds the
''' site's marker: the title, the quality entries and the stream addresses that Download reads.
''' </summary>
Public Class SiteTests

    Private Function Checked(ByVal path As String, ByVal page As String) As main
        Dim form = Ui.Started()
        form.txt_filepath.Text = Ui.Page(Ui.Local(path), page)
        form.btn_detectformats.PerformClick()
        Return form
    End Function

    Private Function Listed(ByVal form As main) As String()
        ' The entries of cmb_quality as strings, in the order they were added.
        Return form.cmb_quality.Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Sub YouTube_lists_each_stream_when_stream_34_comes_first()
        ' Six number|address pairs, percent-encoded and comma-separated; the first address carries
        ' its own query, a=1&b=2.
        Dim streams As String = "34%7Chttp%3A%2F%2Fy.example%2F34%3Fa%3D1%26b%3D2%2C35%7Chttp%3A%2F%2Fy.example%2F35%2C5%7Chttp%3A%2F%2Fy.example%2F5" &
            "%2C37%7Chttp%3A%2F%2Fy.example%2F37%2C22%7Chttp%3A%2F%2Fy.example%2F22%2C18%7Chttp%3A%2F%2Fy.example%2F18"
        ' The title comes from the TWITTER_VIDEO_TITLE value; the map ends at &amp;, since the
        ' last address comes back without it.
        Using form = Checked("youtube.com/watch?v=1", "'TWITTER_VIDEO_TITLE': ""Six streams"", flashvars=""fmt_url_map=" & streams & "&amp;""")
            Assert.Equal("Six streams", form.vidtitle.Text)
            ' One entry per pair, six in all, in the order the pairs appear.
            Assert.Equal({"flv-High Quality - 640x380", "flv-Medium Quality - 400x226", "flv-Low Quality - 320x240",
                          "mp4-High Definition - 1920x1280", "mp4-High Definition - 1280x720", "mp4-High Quality - 480x360"}, Listed(form))
            ' The labels are fixed slots rather than page order: Label1 gets stream 35 and Label2
            ' stream 34, though 34 comes first, and the query of 34 survives the split on commas
            ' and bars.
            Assert.Equal({"http://y.example/35", "http://y.example/34?a=1&b=2", "http://y.example/5", "http://y.example/37", "http://y.example/22", "http://y.example/18"},
                         {form.Label1.Text, form.Label2.Text, form.Label3.Text, form.Label4.Text, form.Label5.Text, form.Label6.Text})
        End Using
    End Sub

    ''' <summary>
    ''' The map appears twice, once in flashvars and once in an src attribute, where the address of
    ''' 18 carries ?a=1 and the value stops at &amp;csi_page.
    ''' </summary>
    Private Const OneStream As String = "'TWITTER_VIDEO_TITLE': ""One"", flashvars=""fmt_url_map=18%7Chttp%3A%2F%2Fy.example%2F18&amp;"" " &
        "src=""p?&fmt_url_map=18%7Chttp%3A%2F%2Fy.example%2F18%3Fa%3D1&csi_page=1"""

    <Fact>
    Sub YouTube_with_one_stream_lists_it()
        Using form = Checked("youtube.com/watch?v=2", OneStream)
            Assert.Equal("One", form.vidtitle.Text)
            Assert.Equal({"flv-Low Quality - 320x240"}, Listed(form))
            ' Label3 ends in ?a=1, so with a single stream the address is read from the src copy,
            ' not the flashvars one.
            Assert.Equal("http://y.example/18?a=1", form.Label3.Text)
        End Using
    End Sub

    <Fact>
    Sub Kalam_lists_both_files()
        ' file= names the first address and hd.file= the second; the title runs from title= to the
        ' closing quote.
        Using form = Checked("kalam.tv/video/1", "<param value=""file=http://k.example/high.flv&image=http://k.example/i.jpg&title=Kalam talk""><img src=""i.jpg""> " &
                             "hd.file=http://k.example/low.flv&drelated.dposition=1")
            Assert.Equal("Kalam talk", form.vidtitle.Text)
            ' Low comes first and goes to Label7 from hd.file; High goes to Label8 from file=.
            Assert.Equal({"flv-Low Quality-kalam", "flv-High Quality-kalam"}, Listed(form))
            Assert.Equal({"http://k.example/low.flv", "http://k.example/high.flv"}, {form.Label7.Text, form.Label8.Text})
        End Using
    End Sub

    Private Function Format(ByVal code As Integer, ByVal file As String, ByVal ending As String) As String
        ' Builds one Bing or MSN format entry from its code and an address whose \x3a and \x2f
        ' escapes the assertions expect back as ":" and "/"; ending closes the entry or the array.
        Return "{formatCode: " & code & ", url: 'http\x3a\x2f\x2fb.example\x2f" & file & ending
    End Function

    <Fact>
    Sub Bing_with_format_104_lists_four_streams()
        Using form = Checked("bing.com/videos/watch/1", "<title>Bing clip - Bing Videos</title>[" & Format(101, "1.mp4", "'},") & Format(102, "2.wmv", "'},") &
                             Format(103, "3.mp4", "'},") & Format(104, "4.wmv", "'}]"))
            ' The " - Bing Videos" suffix is cut from the title.
            Assert.Equal("Bing clip", form.vidtitle.Text)
            ' The middle word follows each address's extension and the last part follows the code:
            ' 101 Low Quality, 102 Better Quality, 103 Best Quality, 104 HQ.
            Assert.Equal({"Bing Video-mp4-Low Quality", "Bing Video-wmv-Better Quality", "Bing Video-mp4-Best Quality", "Bing Video-wmv-HQ"}, Listed(form))
            Assert.Equal({"http://b.example/1.mp4", "http://b.example/2.wmv", "http://b.example/3.mp4", "http://b.example/4.wmv"},
                         {form.Label1.Text, form.Label2.Text, form.Label3.Text, form.Label4.Text})
        End Using
    End Sub

    <Fact>
    Sub Bing_without_format_104_ends_at_103_and_reads_1002_and_1003()
        ' The first array closes at 103, and a second array holds 1002 and 1003.
        Using form = Checked("bing.com/videos/watch/2", "<title>Bing clip - Bing Videos</title>[" & Format(101, "1.mp4", "'},") & Format(103, "3.wmv", "'}]") &
                             "[" & Format(1002, "5.wmv", "'},") & Format(1003, "6.flv", "'},") & "]")
            ' Code 103's wmv address gives "wmv-Best Quality" where the mp4 in the test above gave
            ' "mp4-Best Quality"; 1002 and 1003 become HD1 and HD2.
            Assert.Equal({"Bing Video-mp4-Low Quality", "Bing Video-wmv-Best Quality", "Bing Video-wmv-HD1", "Bing Video-flv-HD2"}, Listed(form))
            ' Each code keeps its own label, 101 in Label1, 103 in Label3, 1002 in Label5 and 1003
            ' in Label6, so Label2 and Label4 are not asserted.
            Assert.Equal({"http://b.example/1.mp4", "http://b.example/3.wmv", "http://b.example/5.wmv", "http://b.example/6.flv"},
                         {form.Label1.Text, form.Label3.Text, form.Label5.Text, form.Label6.Text})
        End Using
    End Sub

    <Fact>
    Sub MSN_decodes_the_title_and_lists_its_streams()
        Using form = Checked("msn.com/watch/video/1", "<title>Tom &#38; Jerry&#33; &#8211; &#39;Live&#39;</title>[" & Format(101, "1.mp4", "'},") & Format(104, "4.wmv", "'}]"))
            ' Numeric character references in the title are decoded: &#38; to &, &#33; to !,
            ' &#8211; to an en dash and &#39; to an apostrophe.
            Assert.Equal("Tom & Jerry! – 'Live'", form.vidtitle.Text)
            Assert.Equal({"MSN Video-mp4-Low Quality", "MSN Video-wmv-HQ"}, Listed(form))
            Assert.Equal({"http://b.example/1.mp4", "http://b.example/4.wmv"}, {form.Label1.Text, form.Label4.Text})
        End Using
    End Sub

    ''' <summary>
    ''' The percent-encoded start of one media object, up to the opening of its mediaURL value; each
    ''' test appends the file name, the key and the closing.
    ''' </summary>
    Private Const Media As String = "%7B%22jpn%22%3Afalse%2C%22buffer%22%3A0%2C%22bitRate%22%3A0%2C%22mediaURL%22%3A%22http%3A%5C%2F%5C%2Fm.example%5C%2F"

    <Fact>
    Sub Metacafe_with_highDefinitionMP4_lists_both_streams()
        Using form = Checked("metacafe.com/watch/1", "<title>Meta</title>mediaData=%7B%22MP4%22%3A" & Media & "sd.mp4%22%2C%22key%22%3A%22k1%22%7D%2C%22highDefinitionMP4%22%3A" &
                             Media & "hd.mp4%22%2C%22key%22%3A%22k2%22%7D%7D&postRollContentURL=x")
            Assert.Equal("Meta", form.vidtitle.Text)
            Assert.Equal({"mp4-High Quality-metacafe", "mp4-HD-metacafe"}, Listed(form))
            ' Each address gains ?__gda__= with its own key; the plain MP4 stream goes to Label10
            ' and highDefinitionMP4 to Label11.
            Assert.Equal({"http://m.example/sd.mp4?__gda__=k1", "http://m.example/hd.mp4?__gda__=k2"}, {form.Label10.Text, form.Label11.Text})
        End Using
    End Sub

    <Fact>
    Sub Metacafe_without_highDefinitionMP4_lists_one_stream()
        Using form = Checked("metacafe.com/watch/2", "<title>Meta</title>mediaData=%7B%22MP4%22%3A" & Media & "sd.mp4%22%2C%22key%22%3A%22k1%22%7D%7D&postRollContentURL=x")
            ' Without highDefinitionMP4, only the first entry is listed.
            Assert.Equal({"mp4-High Quality-metacafe"}, Listed(form))
            Assert.Equal("http://m.example/sd.mp4?__gda__=k1", form.Label10.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("5min.com/Video/1", "<h1 class=""videoTitle"">Five</h1>videoUrl=http%3a%2f%2ff.example%2fv.flv&pageUrl=x", "Five", "flv-High Quality-5min.com", "http://f.example/v.flv")>
    <InlineData("funnyordie.com/videos/1", "<title>Funny</title><video src=""http://f.example/v.mp4"">", "Funny", "mp4-High Quality-funny or die", "http://f.example/v.mp4")>
    <InlineData("youjizz.com/videos/1", "<title>YJ</title>add(""file"",""http://f.example/v.flv"");", "YJ", "flv-High Quality-Adult Video Site", "http://f.example/v.flv")>
    <InlineData("video.xnxx.com/video1", "<title>XN - XNXX.COM</title>flv_url=http%3A%2F%2Ff.example%2Fv.flv&amp;", "XN", "flv-High Quality-Adult Video Site", "http://f.example/v.flv")>
    <InlineData("badjojo.com/1", "<title>BJ</title>play(""files/videos/a/v.flv"");", "BJ", "flv-High Quality-Adult Video Site", "http://media.badjojo.com/files/videos/a/v.flv")>
    Sub Single_stream_sites_list_their_stream(ByVal path As String, ByVal page As String, ByVal title As String, ByVal entry As String, ByVal url As String)
        ' Each row gives a page with the site's title and stream markers, and the entry and
        ' address it should yield; the last row's relative path gains a fixed media host.
        Using form = Checked(path, page)
            Assert.Equal(title, form.vidtitle.Text)
            Assert.Equal({entry}, Listed(form))
            ' Every one of these sites puts its one address in Label11.
            Assert.Equal(url, form.Label11.Text)
        End Using
    End Sub

    <Fact>
    Sub A_page_without_its_markers_or_that_fails_to_load_lists_nothing()
        Using form = Ui.Started()
            ' A youtube.com path whose page holds none of the stream markers.
            form.txt_filepath.Text = Ui.Page(Ui.Local("youtube.com/watch?v=3"), "<p>a new layout</p>")
            ' Message joins every message box that the click shows, one per line; only one appears
            ' here.
            Assert.Equal("No video found on this page", Ui.Message(AddressOf form.btn_detectformats.PerformClick))
            Assert.Empty(Listed(form))
        End Using
        ' An address with www and no scheme passes the address check but not the fetch; the page
        ' checked before it listed a stream.
        Using form = Checked("youtube.com/watch?v=2", OneStream)
            Assert.Equal({"flv-Low Quality - 320x240"}, Listed(form))
            form.txt_filepath.Text = Ui.Page("http://www.youtube.com/watch?v=4", "a page").Substring(7)
            ' Two boxes: the fetch error, then the same "No video found" that a page without
            ' markers gives.
            Assert.Equal("Error In retreiving code" & vbLf & "No video found on this page", Ui.Message(AddressOf form.btn_detectformats.PerformClick))
            ' The failed check leaves the list empty, although the check before it had filled it.
            Assert.Empty(Listed(form))
        End Using
    End Sub

    <Fact>
    Sub An_empty_address_says_Enter_url()
        Using form = Ui.Started()
            form.txt_filepath.Text = ""
            Assert.Equal("Enter url", Ui.Message(AddressOf form.btn_detectformats.PerformClick))
        End Using
    End Sub

End Class

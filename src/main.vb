''' <summary>
''' Lets the user pick a local video file or enter a page address, finds the video streams that page
''' offers, and passes the chosen one to a download or conversion form. Detection fetches the page
''' into rtxt_1, and site-specific blocks cut stream addresses out of the markup. Each address is
''' stored in one of Label1 to Label11, and a matching name is added to cmb_quality.
''' btn_download_Click later maps the selected name back to its label and a format code. Facebook
''' pages are instead loaded in WebBrowser1 and parsed in its DocumentCompleted handler. Separately,
''' two timers and three background workers check connectivity, load a banner list and rotate a
''' banner image in PictureBox3.
''' </summary>
Public Class main

    ''' <summary>
    ''' Format code handed to the downloader and converter forms: "flv", "m4p" or "wmv". It is set
    ''' by local-file detection or by btn_download_Click, and otherwise keeps the value from the
    ''' previous run.
    ''' </summary>
    Dim format As String = String.Empty
    Dim conversion As String
    ''' <summary>
    ''' False only when cmb_format reads exactly "No conversion". Any other non-empty choice asks
    ''' the downloader to convert after downloading.
    ''' </summary>
    Dim convertafter As Boolean
    ''' <summary>
    ''' Folder that btn_browsefiles_Click opens in Explorer. It is read from the first line of the
    ''' settings file on each click and kept between clicks.
    ''' </summary>
    Dim showfilespath As String
    ''' <summary>
    ''' For a local file this is the file name with its extension, which btn_convert_Click strips.
    ''' For a download it is the cleaned-up text of vidtitle.
    ''' </summary>
    Dim videotitle As String
    Dim fpath As String
    ''' <summary>
    ''' Index of the next banner in cmb_images and cmb_links.
    ''' </summary>
    Dim counter As Integer = 0
    ''' <summary>
    ''' Image address of the current banner. Timer2_Tick sets it from cmb_images, and
    ''' BackgroundWorker3 reads it on a worker thread.
    ''' </summary>
    Dim imagepath As String = ""
    ''' <summary>
    ''' Target opened when PictureBox3 is clicked. BackgroundWorker3 resets it to this same default
    ''' whenever it is offline or a banner image fails to load.
    ''' </summary>
    Dim imagelink As String = "https://www.alertpay.com/?ACCOUNT_ID_PLACEHOLDER"
    ''' <summary>
    ''' Set by BackgroundWorker1 on a worker thread and read by the timers and the other workers to
    ''' choose between the online banners and the built-in image.
    ''' </summary>
    Dim connected As Boolean
    ''' <summary>
    ''' Starts True and is cleared when BackgroundWorker2 first runs. After that, a finished
    ''' connectivity check no longer starts BackgroundWorker2; Timer2 takes over that job.
    ''' </summary>
    Dim checker As Boolean = True

    ''' <summary>
    ''' Signature that images and links use to call themselves again on the UI thread when a worker
    ''' thread calls them.
    ''' </summary>
    Public Delegate Sub SetTextCallback(ByVal text As String)

    ''' <summary>
    ''' Starting Timer1 begins the chain Timer1, BackgroundWorker1, BackgroundWorker2, Timer2 that
    ''' drives the banner rotation. The window title includes the assembly version.
    ''' </summary>
    Private Sub main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Start()
        Me.Text = "Video Downloader and Converter " + My.Application.Info.Version.ToString

    End Sub
    Private Sub btn_browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browse.Click
        ' The dialog result is not checked, so txt_filepath receives whatever FileName holds when
        ' the dialog closes. Changing that text fires txt_filepath_TextChanged, which clears the
        ' quality list.
        ofd.ShowDialog()
        txt_filepath.Text = ofd.FileName
    End Sub

    ''' <summary>
    ''' The input counts as a local file only when it is non-empty and UrlIsValid returns False.
    ''' That call makes a network request even for a file path, and this handler runs on the UI
    ''' thread. Any address whose probe fails, such as one with an unknown host, is treated as a
    ''' local path, which then leads to "File does not exist".
    ''' </summary>
    Private Sub btn_detectformats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_detectformats.Click

        ' Every label that holds a stream address is cleared, together with the title, so a
        ' selection can only map to an address found by this run.
        cmb_quality.Items.Clear()
        Label1.Text = ""
        Label2.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        vidtitle.Text = ""


        ' ------FOR LOCAL FILE --------------

        If txt_filepath.Text <> String.Empty AndAlso Not UrlIsValid(txt_filepath.Text) Then

            Try
                ' GetFullPath resolves a relative path against the current working directory.
                ' Illegal path characters make it throw, and the Catch below reports that as a
                ' file error.
                If System.IO.File.Exists(System.IO.Path.GetFullPath(txt_filepath.Text)) Then
                    Dim fileinfo As System.IO.FileInfo
                    fileinfo = My.Computer.FileSystem.GetFileInfo(txt_filepath.Text)

                    ' The extension checks are exact and case-sensitive. A file named "clip.FLV"
                    ' adds no item and leaves format at its previous value, yet btn_convert still
                    ' becomes visible below.
                    If (fileinfo.Extension = ".flv") Then
                        format = "flv"
                        cmb_quality.Items.Add("Local FLV file")
                    End If
                    If (fileinfo.Extension = ".mp4") Then
                        ' MP4 files get the same "m4p" format code as M4P files.
                        ' btn_download_Click also uses "m4p" for every MP4 stream.
                        format = "m4p"
                        cmb_quality.Items.Add("Local MP4 file")
                    End If
                    If (fileinfo.Extension = ".m4p") Then
                        format = "m4p"
                        cmb_quality.Items.Add("Local M4P file")
                    End If
                    If (fileinfo.Extension = ".wmv") Then
                        format = "wmv"
                        cmb_quality.Items.Add("Local WMV file")
                    End If
                    videotitle = fileinfo.Name
                    ' Making btn_convert visible fires btn_convert_VisibleChanged, which hides
                    ' btn_download. The two buttons are kept mutually exclusive this way.
                    btn_convert.Visible = True
                Else
                    MessageBox.Show("File does not exist")
                End If
            Catch ex As Exception
                MessageBox.Show("File error")
            End Try
        Else

            ' Showing btn_download hides btn_convert through btn_download_VisibleChanged.
            btn_download.Visible = True

            Dim line As String = txt_filepath.Text
            ' After this message the method still enters the site checks with an empty line.
            ' IndexOf on an empty string returns -1, so no site block matches and nothing else
            ' happens.
            If line = String.Empty Then
                MessageBox.Show("Enter url")
            Else
                Try
                    ' If the fetch fails, rtxt_1 is emptied. Any matching site block then throws
                    ' on its first Split index, so the user sees "No video found on this page"
                    ' after the retrieval error.
                    Dim code As String = getHtml(line)
                    rtxt_1.Text = code
                Catch ex As Exception
                    MessageBox.Show("Error In retreiving code")
                    rtxt_1.Text = String.Empty

                End Try
            End If

            Try
            ' --------------FOR YOUTUBE------------

            If line.IndexOf("youtube.com/watch") > 0 Then
                Dim n As String = rtxt_1.Text
                Dim k As String
                k = n
                ' Split returns a single element when the marker is missing, so indexing (1)
                ' throws. Every site block below relies on its markers being present in the
                ' fetched page, and the Catch after them reports a page without them.
                k = System.Text.RegularExpressions.Regex.Split(k, "'TWITTER_VIDEO_TITLE': """)(1)
                Dim titleLenght As Integer
                ' The title ends at the first `",` found from index 1 of the text after the title
                ' marker.
                titleLenght = k.IndexOf(""",", 1)
                k = k.Remove(titleLenght, k.Length - titleLenght)
                vidtitle.Text = k

                Dim a As Integer
                a = 0
                Dim counter As Integer
                counter = 0
                ' The map runs from "fmt_url_map=" up to the next "&amp;". Its entries are
                ' percent-encoded, with "%7C" between a code and its address and "%2C" between
                ' entries.
                n = System.Text.RegularExpressions.Regex.Split(n, "fmt_url_map=")(1)
                ' Here and in the blocks below, IndexOf starts at 1, so a marker at position 0 is
                ' skipped. When no marker is found it returns -1, and Remove then throws, so an
                ' empty value whose end marker sits at index 0 also throws.
                Dim int As Integer = n.IndexOf("&amp;", 1)
                n = n.Remove(int, n.Length - int)


                ' A "%2C" separator means several entries, handled here. A map without one goes to
                ' the single-entry branch below.
                If n.IndexOf("%2C") > 0 Then
                    Dim r1 As New System.Text.RegularExpressions.Regex("%2C")
                    Dim text2F As String = n
                    Dim matchC As System.Text.RegularExpressions.MatchCollection = r1.Matches(text2F)
                    For Each match1 As System.Text.RegularExpressions.Match In matchC
                        a += 1
                    Next

                    ' The greedy ".*" makes a single match that runs from the first two digits
                    ' followed by "%7Chttp" to the last "%2C". rtxt_2 therefore ends up holding
                    ' that one match.
                    Dim r As New System.Text.RegularExpressions.Regex("[0123456789][0123456789]%7Chttp.*%2C")

                    Dim text As String = n

                    Dim matches As System.Text.RegularExpressions.MatchCollection = r.Matches(text)
                    For Each match As System.Text.RegularExpressions.Match In matches

                        rtxt_2.Text = match.Value

                    Next
                    Dim quality As String = n
                    quality = quality.Replace(rtxt_2.Text, "")
                    Dim codesnew As String
                    codesnew = rtxt_2.Text + quality + "%2C"
                    ' "35%7C" is replaced before "5%7C"; otherwise "35%7C" would turn into
                    ' "3Format3". Any other code ending in 5, such as "45%7C", still becomes
                    ' "4Format3" in the step below.
                    codesnew = codesnew.Replace("35%7C", "Format1")
                    codesnew = codesnew.Replace("34%7C", "Format2")
                    codesnew = codesnew.Replace("5%7C", "Format3")
                    codesnew = codesnew.Replace("37%7C", "Format4")
                    codesnew = codesnew.Replace("22%7C", "Format5")
                    codesnew = codesnew.Replace("18%7C", "Format6")

                    Dim codes1 As String = codesnew
                    Dim codes2 As String = codesnew
                    Dim codes3 As String = codesnew
                    Dim codes4 As String = codesnew
                    Dim codes5 As String = codesnew
                    Dim codes6 As String = codesnew
                    rtxt_2.Text = codesnew
                    If codesnew.IndexOf("Format1") >= 0 Then

                        ' Each FormatN block takes the text after its token, cuts it at the next
                        ' "%2C" searched from index 1, and percent-decodes a fixed set of escapes.
                        ' Here "%25" is decoded first, so "%252C" becomes "%2C" and then ",".
                        codes1 = System.Text.RegularExpressions.Regex.Split(codes1, "Format1")(1)
                        Dim number As Integer = codes1.IndexOf("%2C", 1)
                        codes1 = codes1.Remove(number, codes1.Length - number)
                        codes1 = codes1.Replace("%25", "%")
                        codes1 = codes1.Replace("%2F", "/")
                        codes1 = codes1.Replace("%2C", ",")
                        codes1 = codes1.Replace("%3D", "=")
                        codes1 = codes1.Replace("%3F", "?")
                        codes1 = codes1.Replace("%3A", ":")
                        codes1 = codes1.Replace("%26", "&")
                        Label1.Text = codes1
                        ' This text must match the string compared in btn_download_Click
                        ' exactly, because that handler finds the URL, here Label1, from the
                        ' selected text.
                        cmb_quality.Items.Add("flv-High Quality - 640x380")

                    End If


                    If codesnew.IndexOf("Format2") >= 0 Then

                        ' Unlike the Format1 block, this one decodes "%2C" before "%25". A "%252C"
                        ' therefore ends as "%2C" instead of ",". Blocks 5 and 6 use the same
                        ' order.
                        codes2 = System.Text.RegularExpressions.Regex.Split(codes2, "Format2")(1)
                        Dim number As Integer = codes2.IndexOf("%2C", 1)
                        codes2 = codes2.Remove(number, codes2.Length - number)
                        codes2 = codes2.Replace("%2C", ",")
                        codes2 = codes2.Replace("%25", "%")
                        codes2 = codes2.Replace("%2F", "/")
                        codes2 = codes2.Replace("%3D", "=")
                        codes2 = codes2.Replace("%3F", "?")
                        codes2 = codes2.Replace("%3A", ":")
                        codes2 = codes2.Replace("%26", "&")
                        Label2.Text = codes2
                        cmb_quality.Items.Add("flv-Medium Quality - 400x226")
                    End If


                    ' Code 5 maps to Format3, and its address goes to Label3. The single-entry
                    ' branch below also uses Label3 and the same name.
                    If codesnew.IndexOf("Format3") >= 0 Then

                        codes3 = System.Text.RegularExpressions.Regex.Split(codes3, "Format3")(1)
                        Dim number As Integer = codes3.IndexOf("%2C", 1)
                        codes3 = codes3.Remove(number, codes3.Length - number)
                        codes3 = codes3.Replace("%25", "%")
                        codes3 = codes3.Replace("%2C", ",")
                        codes3 = codes3.Replace("%2F", "/")
                        codes3 = codes3.Replace("%3D", "=")
                        codes3 = codes3.Replace("%3F", "?")
                        codes3 = codes3.Replace("%3A", ":")
                        codes3 = codes3.Replace("%26", "&")
                        Label3.Text = codes3
                        cmb_quality.Items.Add("flv-Low Quality - 320x240")

                    End If


                    ' The address for code 37 goes to Label4. btn_download_Click looks it up by
                    ' the exact name added here.
                    If codesnew.IndexOf("Format4") >= 0 Then

                        codes4 = System.Text.RegularExpressions.Regex.Split(codes4, "Format4")(1)
                        Dim number As Integer = codes4.IndexOf("%2C", 1)
                        codes4 = codes4.Remove(number, codes4.Length - number)
                        codes4 = codes4.Replace("%25", "%")
                        codes4 = codes4.Replace("%2C", ",")
                        codes4 = codes4.Replace("%2F", "/")
                        codes4 = codes4.Replace("%3D", "=")
                        codes4 = codes4.Replace("%3F", "?")
                        codes4 = codes4.Replace("%3A", ":")
                        codes4 = codes4.Replace("%26", "&")
                        Label4.Text = codes4
                        cmb_quality.Items.Add("mp4-High Definition - 1920x1280")

                    End If


                    If codesnew.IndexOf("Format5") >= 0 Then

                        codes5 = System.Text.RegularExpressions.Regex.Split(codes5, "Format5")(1)
                        Dim number As Integer = codes5.IndexOf("%2C", 1)
                        codes5 = codes5.Remove(number, codes5.Length - number)
                        codes5 = codes5.Replace("%2C", ",")
                        codes5 = codes5.Replace("%25", "%")
                        codes5 = codes5.Replace("%2F", "/")
                        codes5 = codes5.Replace("%3D", "=")
                        codes5 = codes5.Replace("%3F", "?")
                        codes5 = codes5.Replace("%3A", ":")
                        codes5 = codes5.Replace("%26", "&")
                        Label5.Text = codes5
                        cmb_quality.Items.Add("mp4-High Definition - 1280x720")

                    End If


                    If codesnew.IndexOf("Format6") >= 0 Then

                        codes6 = System.Text.RegularExpressions.Regex.Split(codes6, "Format6")(1)
                        Dim number As Integer = codes6.IndexOf("%2C", 1)
                        codes6 = codes6.Remove(number, codes6.Length - number)
                        codes6 = codes6.Replace("%2C", ",")
                        codes6 = codes6.Replace("%25", "%")
                        codes6 = codes6.Replace("%2F", "/")
                        codes6 = codes6.Replace("%3D", "=")
                        codes6 = codes6.Replace("%3F", "?")
                        codes6 = codes6.Replace("%3A", ":")
                        codes6 = codes6.Replace("%26", "&")

                        Label6.Text = codes6
                        cmb_quality.Items.Add("mp4-High Quality - 480x360")

                    End If


                Else

                    ' A single entry has no "%2C". The whole page is re-read, and the map is taken
                    ' from "&fmt_url_map" up to "&csi_page".
                    If n.IndexOf("%7C") > 0 Then

                        n = rtxt_1.Text
                        Dim ax As String

                        n = System.Text.RegularExpressions.Regex.Split(n, "&fmt_url_map")(1)

                        ax = System.Text.RegularExpressions.Regex.Split(n, "=")(1)
                        Dim cx As Integer = ax.IndexOf("http", 1)
                        ax = ax.Remove(cx, ax.Length - cx)
                        n = n.Replace("=" + ax, "")
                        Dim ay As Integer = n.IndexOf("&csi_page", 1)
                        n = n.Remove(ay, n.Length - ay)
                        n = n.Replace("%25", "%")
                        n = n.Replace("%2C", ",")
                        n = n.Replace("%2F", "/")
                        n = n.Replace("%3D", "=")
                        n = n.Replace("%3F", "?")
                        n = n.Replace("%3A", ":")
                        n = n.Replace("%26", "&")
                        ' Whatever its code, a lone entry is always listed as the low-quality FLV
                        ' and stored in Label3, which is where btn_download_Click looks for that
                        ' name.
                        cmb_quality.Items.Add("flv-Low Quality - 320x240")
                        Label3.Text = n

                    End If

                End If

            End If

            '--------------kalam.tv-----------------
            If line.IndexOf("kalam.tv") >= 0 Then
                Dim n As String = rtxt_1.Text

                ' This needs "hd.file=" past index 0. The address after "hd.file=" is listed as
                ' low quality in Label7, and the one after value="file= as high quality in Label8.
                If n.IndexOf("hd.file=") > 0 Then

                    n = rtxt_1.Text

                    Dim jk As String
                    jk = n
                    jk = System.Text.RegularExpressions.Regex.Split(jk, "&title=")(1)
                    Dim titleLenght As Integer
                    titleLenght = jk.IndexOf("""><img", 1)
                    jk = jk.Remove(titleLenght, jk.Length - titleLenght)
                    vidtitle.Text = jk

                    Dim codes As String
                    codes = n
                    codes = System.Text.RegularExpressions.Regex.Split(codes, "hd.file=")(1)
                    Dim number As Integer = codes.IndexOf("&drelated.dposition=", 1)
                    codes = codes.Remove(number, codes.Length - number)
                    cmb_quality.Items.Add("flv-Low Quality-kalam")
                    Label7.Text = codes

                    Dim code As String
                    code = n
                    code = System.Text.RegularExpressions.Regex.Split(code, "value=""file=")(1)
                    Dim number1 As Integer = code.IndexOf("&image=http", 1)
                    code = code.Remove(number1, code.Length - number1)
                    cmb_quality.Items.Add("flv-High Quality-kalam")
                    Label8.Text = code

                End If
            End If

            '----------FOR FACEBOOK-----------------
            If line.IndexOf("facebook.com") >= 0 Then
                ' Facebook is not parsed from rtxt_1. WebBrowser1 loads the page, and
                ' WebBrowser1_DocumentCompleted adds the items later, after this handler has
                ' returned.
                WebBrowser1.Navigate(line)
                plzwait.Text = "plz wait"
            End If

            '----------------FOR BING-------------

            If line.IndexOf("bing.com/videos") >= 0 Then

                Dim n As String = rtxt_1.Text

                Dim c As String
                c = n
                ' The title is the <title> text before " - Bing Videos</title>". Without that
                ' suffix, IndexOf gives -1, and Remove throws into the Catch at the end.
                c = System.Text.RegularExpressions.Regex.Split(c, "<title>")(1)
                Dim titleLenght As Integer
                titleLenght = c.IndexOf(" - Bing Videos</title>", 1)
                c = c.Remove(titleLenght, c.Length - titleLenght)
                vidtitle.Text = c

                If n.IndexOf("formatCode: 101, url:") >= 0 Then
                    Dim rr As String
                    rr = n
                    rr = System.Text.RegularExpressions.Regex.Split(rr, "formatCode: 101, url:")(1)
                    Dim gg As Integer = rr.IndexOf("'},", 1)
                    rr = rr.Remove(gg, rr.Length - gg)
                    rr = rr.Replace(" '", "")
                    rr = rr.Replace("\x2f", "/")
                    rr = rr.Replace("\x3a", ":")
                    If rr.EndsWith(".mp4") Then
                        cmb_quality.Items.Add("Bing Video-mp4-Low Quality")
                        Label1.Text = rr
                    End If
                    If rr.EndsWith(".wmv") Then
                        cmb_quality.Items.Add("Bing Video-wmv-Low Quality")
                        Label1.Text = rr
                    End If
                End If


                If n.IndexOf("formatCode: 102, url:") >= 0 Then
                    Dim zz As String
                    zz = n
                    zz = System.Text.RegularExpressions.Regex.Split(zz, "formatCode: 102, url:")(1)
                    Dim we As Integer = zz.IndexOf("'},", 1)
                    zz = zz.Remove(we, zz.Length - we)
                    zz = zz.Replace(" '", "")
                    zz = zz.Replace("\x2f", "/")
                    zz = zz.Replace("\x3a", ":")
                    If zz.EndsWith(".mp4") Then
                        cmb_quality.Items.Add("Bing Video-mp4-Better Quality")
                        Label2.Text = zz
                    End If
                    If zz.EndsWith(".wmv") Then
                        cmb_quality.Items.Add("Bing Video-wmv-Better Quality")
                        Label2.Text = zz
                    End If
                End If


                ' Whether code 104 exists decides which entry closes the list with "'}]". With
                ' 104, code 103 ends in "'}," and 104 ends in "'}]"; without it, 103 ends in
                ' "'}]". Looking for the wrong end marker makes Remove throw and stops the
                ' remaining checks.
                If Not n.IndexOf("formatCode: 104, url:") = -1 Then
                    If n.IndexOf("formatCode: 103, url:") >= 0 Then
                        Dim oo As String
                        oo = n
                        oo = System.Text.RegularExpressions.Regex.Split(oo, "formatCode: 103, url:")(1)
                        Dim qw As Integer = oo.IndexOf("'},", 1)
                        oo = oo.Remove(qw, oo.Length - qw)
                        oo = oo.Replace(" '", "")
                        oo = oo.Replace("\x2f", "/")
                        oo = oo.Replace("\x3a", ":")

                        If oo.EndsWith(".mp4") Then
                            cmb_quality.Items.Add("Bing Video-mp4-Best Quality")
                            Label3.Text = oo
                        End If
                        If oo.EndsWith(".wmv") Then
                            cmb_quality.Items.Add("Bing Video-wmv-Best Quality")
                            Label3.Text = oo
                        End If
                    End If

                    If n.IndexOf("formatCode: 104, url:") >= 0 Then
                        Dim xx As String
                        xx = n
                        xx = System.Text.RegularExpressions.Regex.Split(xx, "formatCode: 104, url:")(1)
                        Dim mm As Integer = xx.IndexOf("'}]", 1)
                        xx = xx.Remove(mm, xx.Length - mm)
                        xx = xx.Replace(" '", "")
                        xx = xx.Replace("\x2f", "/")
                        xx = xx.Replace("\x3a", ":")
                        If xx.EndsWith(".mp4") Then
                            cmb_quality.Items.Add("Bing Video-mp4-HQ")
                            Label4.Text = xx
                        End If
                        If xx.EndsWith(".wmv") Then
                            cmb_quality.Items.Add("Bing Video-wmv-HQ")
                            Label4.Text = xx
                        End If
                    End If

                Else

                    If n.IndexOf("formatCode: 103, url:") >= 0 Then
                        Dim oo As String
                        oo = n
                        oo = System.Text.RegularExpressions.Regex.Split(oo, "formatCode: 103, url:")(1)
                        Dim qw As Integer = oo.IndexOf("'}]", 1)
                        oo = oo.Remove(qw, oo.Length - qw)
                        oo = oo.Replace(" '", "")
                        oo = oo.Replace("\x2f", "/")
                        oo = oo.Replace("\x3a", ":")

                        If oo.EndsWith(".mp4") Then
                            cmb_quality.Items.Add("Bing Video-mp4-Best Quality")
                            Label3.Text = oo
                        End If
                        If oo.EndsWith(".wmv") Then
                            cmb_quality.Items.Add("Bing Video-wmv-Best Quality")
                            Label3.Text = oo
                        End If
                    End If

                    ' For Bing, codes 1002 and 1003 are only looked for when code 104 is absent.
                    If n.IndexOf("formatCode: 1002, url:") >= 0 Then
                        Dim bb As String
                        bb = n
                        bb = System.Text.RegularExpressions.Regex.Split(bb, "formatCode: 1002, url:")(1)
                        Dim nm As Integer = bb.IndexOf("'},", 1)
                        bb = bb.Remove(nm, bb.Length - nm)
                        bb = bb.Replace(" '", "")
                        bb = bb.Replace("\x2f", "/")
                        bb = bb.Replace("\x3a", ":")
                        If bb.EndsWith(".mp4") Then
                            cmb_quality.Items.Add("Bing Video-mp4-HD1")
                            Label5.Text = bb
                        End If
                        If bb.EndsWith(".wmv") Then
                            cmb_quality.Items.Add("Bing Video-wmv-HD1")
                            Label5.Text = bb
                        End If
                    End If


                    If n.IndexOf("formatCode: 1003, url:") >= 0 Then
                        Dim hh As String
                        hh = n
                        hh = System.Text.RegularExpressions.Regex.Split(hh, "formatCode: 1003, url:")(1)
                        Dim bb As Integer = hh.IndexOf("'},", 1)
                        hh = hh.Remove(bb, hh.Length - bb)
                        hh = hh.Replace(" '", "")
                        hh = hh.Replace("\x2f", "/")
                        hh = hh.Replace("\x3a", ":")
                        ' Code 1003 accepts .flv or .wmv endings, while the other codes accept
                        ' .mp4 or .wmv.
                        If hh.EndsWith(".flv") Then
                            cmb_quality.Items.Add("Bing Video-flv-HD2")
                            Label6.Text = hh
                        End If
                        If hh.EndsWith(".wmv") Then
                            cmb_quality.Items.Add("Bing Video-wmv-HD2")
                            Label6.Text = hh
                        End If
                    End If

                End If

            End If

            '--------------MSN-----------------
            If line.IndexOf("msn.com/watch/video") >= 0 Then

                Dim n As String = rtxt_1.Text

                Dim z As String
                z = n
                z = System.Text.RegularExpressions.Regex.Split(z, "<title>")(1)
                Dim titleLenght As Integer
                titleLenght = z.IndexOf("</title>", 1)
                ' The title runs to the first "</title>" after index 1, and the numeric character
                ' references below are then turned into plain characters.
                z = z.Remove(titleLenght, z.Length - titleLenght)

                'part where we remove and replace and correct the title
                z = z.Replace("&#32;", " ")
                ' The references are replaced one by one in this order, so "&#38;" runs before
                ' "&#39;" and "&#38;#39;" ends as "'".
                z = z.Replace("&#33;", "!")
                z = z.Replace("&#34;", """")
                z = z.Replace("&#35;", "#")
                z = z.Replace("&#36;", "$")
                z = z.Replace("&#37;", "%")
                z = z.Replace("&#38;", "&")
                z = z.Replace("&#39;", "'")
                z = z.Replace("&#40;", "(")
                z = z.Replace("&#41;", ")")
                z = z.Replace("&#42;", "*")
                z = z.Replace("&#43;", "+")
                z = z.Replace("&#44;", ",")
                z = z.Replace("&#45;", "-")
                z = z.Replace("&#46;", ".")
                z = z.Replace("&#47;", "/")
                z = z.Replace("&#8211;", "–")
                z = z.Replace("&#8212;", "—")
                z = z.Replace("&#8216;", "'")
                ' &#8217; becomes a space followed by an apostrophe, unlike &#8216;, which becomes
                ' the apostrophe alone.
                z = z.Replace("&#8217;", " '")
                z = z.Replace("&#8218;", "‚")
                z = z.Replace("&#8220;", """")
                z = z.Replace("&#8221;", """")
                z = z.Replace("&#8222;", "„")
                z = z.Replace("&#8224;", "†")
                z = z.Replace("&#8225;", "‡")
                z = z.Replace("&#8226;", "•")
                z = z.Replace("&#8230;", "…")
                z = z.Replace("&#8240;", "‰")
                z = z.Replace("&#8364;", "€")
                z = z.Replace("&#8482;", "™")


                ' Characters such as ! and : that reach this title are replaced again in
                ' btn_download_Click before it becomes a file name.
                vidtitle.Text = z

                If n.IndexOf("formatCode: 101, url:") >= 0 Then
                    Dim k As String
                    k = n
                    k = System.Text.RegularExpressions.Regex.Split(k, "formatCode: 101, url:")(1)
                    Dim li As Integer = k.IndexOf("'},", 1)
                    k = k.Remove(li, k.Length - li)
                    k = k.Replace(" '", "")
                    k = k.Replace("\x2f", "/")
                    k = k.Replace("\x3a", ":")
                    If k.EndsWith(".mp4") Then
                        cmb_quality.Items.Add("MSN Video-mp4-Low Quality")
                        Label1.Text = k
                    End If
                    If k.EndsWith(".wmv") Then
                        cmb_quality.Items.Add("MSN Video-wmv-Low Quality")
                        Label1.Text = k
                    End If
                End If

                If n.IndexOf("formatCode: 102, url:") >= 0 Then
                    Dim l As String
                    l = n
                    l = System.Text.RegularExpressions.Regex.Split(l, "formatCode: 102, url:")(1)
                    Dim li As Integer = l.IndexOf("'},", 1)
                    l = l.Remove(li, l.Length - li)
                    l = l.Replace(" '", "")
                    l = l.Replace("\x2f", "/")
                    l = l.Replace("\x3a", ":")
                    If l.EndsWith(".mp4") Then
                        cmb_quality.Items.Add("MSN Video-mp4-Better Quality")
                        Label2.Text = l
                    End If
                    If l.EndsWith(".wmv") Then
                        cmb_quality.Items.Add("MSN Video-wmv-Better Quality")
                        Label2.Text = l
                    End If
                End If


                ' The 103/104 end-marker choice works as in the Bing block above.
                If Not n.IndexOf("formatCode: 104, url:") = -1 Then
                    If n.IndexOf("formatCode: 103, url:") >= 0 Then
                        Dim l As String
                        l = n
                        l = System.Text.RegularExpressions.Regex.Split(l, "formatCode: 103, url:")(1)
                        Dim li As Integer = l.IndexOf("'},", 1)
                        l = l.Remove(li, l.Length - li)
                        l = l.Replace(" '", "")
                        l = l.Replace("\x2f", "/")
                        l = l.Replace("\x3a", ":")
                        If l.EndsWith(".mp4") Then
                            cmb_quality.Items.Add("MSN Video-mp4-Best Quality")
                            Label3.Text = l
                        End If
                        If l.EndsWith(".wmv") Then
                            cmb_quality.Items.Add("MSN Video-wmv-Best Quality")
                            Label3.Text = l
                        End If
                    End If

                    If n.IndexOf("formatCode: 104, url:") >= 0 Then
                        Dim l As String
                        l = n
                        l = System.Text.RegularExpressions.Regex.Split(l, "formatCode: 104, url:")(1)
                        Dim li As Integer = l.IndexOf("'}]", 1)
                        l = l.Remove(li, l.Length - li)
                        l = l.Replace(" '", "")
                        l = l.Replace("\x2f", "/")
                        l = l.Replace("\x3a", ":")
                        If l.EndsWith(".mp4") Then
                            cmb_quality.Items.Add("MSN Video-mp4-HQ")
                            Label4.Text = l
                        End If
                        If l.EndsWith(".wmv") Then
                            cmb_quality.Items.Add("MSN Video-wmv-HQ")
                            Label4.Text = l
                        End If
                    End If
                Else

                    If n.IndexOf("formatCode: 103, url:") >= 0 Then
                        Dim l As String
                        l = n
                        l = System.Text.RegularExpressions.Regex.Split(l, "formatCode: 103, url:")(1)
                        Dim li As Integer = l.IndexOf("'}]", 1)
                        l = l.Remove(li, l.Length - li)
                        l = l.Replace(" '", "")
                        l = l.Replace("\x2f", "/")
                        l = l.Replace("\x3a", ":")
                        If l.EndsWith(".mp4") Then
                            cmb_quality.Items.Add("MSN Video-mp4-Best Quality")
                            Label3.Text = l
                        End If
                        If l.EndsWith(".wmv") Then
                            cmb_quality.Items.Add("MSN Video-wmv-Best Quality")
                            Label3.Text = l
                        End If
                    End If


                End If

                ' Unlike the Bing block, MSN checks codes 1002 and 1003 whether or not code 104
                ' exists.
                If n.IndexOf("formatCode: 1002, url:") >= 0 Then
                    Dim l As String
                    l = n
                    l = System.Text.RegularExpressions.Regex.Split(l, "formatCode: 1002, url:")(1)
                    Dim li As Integer = l.IndexOf("'},", 1)
                    l = l.Remove(li, l.Length - li)
                    l = l.Replace(" '", "")
                    l = l.Replace("\x2f", "/")
                    l = l.Replace("\x3a", ":")
                    If l.EndsWith(".mp4") Then
                        cmb_quality.Items.Add("MSN Video-mp4-HD1")
                        Label5.Text = l
                    End If
                    If l.EndsWith(".wmv") Then
                        cmb_quality.Items.Add("MSN Video-wmv-HD1")
                        Label5.Text = l
                    End If
                End If


                If n.IndexOf("formatCode: 1003, url:") >= 0 Then
                    Dim l As String
                    l = n
                    l = System.Text.RegularExpressions.Regex.Split(l, "formatCode: 1003, url:")(1)
                    Dim li As Integer = l.IndexOf("'},", 1)
                    l = l.Remove(li, l.Length - li)
                    l = l.Replace(" '", "")
                    l = l.Replace("\x2f", "/")
                    l = l.Replace("\x3a", ":")
                    If l.EndsWith(".flv") Then
                        cmb_quality.Items.Add("MSN Video-flv-HD2")
                        Label6.Text = l
                    End If
                    If l.EndsWith(".wmv") Then
                        cmb_quality.Items.Add("MSN Video-wmv-HD2")
                        Label6.Text = l
                    End If
                End If


            End If

            '-----------------5min.com--------------------------
            If line.IndexOf("5min.com/Video") >= 0 Then
                Dim n As String = rtxt_1.Text

                Dim turn As String
                turn = n
                ' The title sits between the videoTitle heading tag and "</h1>".
                turn = System.Text.RegularExpressions.Regex.Split(turn, "<h1 class=""videoTitle"">")(1)
                Dim nm As Integer = turn.IndexOf("</h1>", 1)
                turn = turn.Remove(nm, turn.Length - nm)
                vidtitle.Text = turn

                Dim codes As String
                codes = n
                ' The address runs from "videoUrl=" to "&pageUrl". Only lower-case escapes are
                ' decoded here because Replace is case-sensitive, so an upper-case "%2F" would
                ' stay encoded.
                codes = System.Text.RegularExpressions.Regex.Split(codes, "videoUrl=")(1)
                Dim number As Integer = codes.IndexOf("&pageUrl", 1)
                codes = codes.Remove(number, codes.Length - number)
                codes = codes.Replace("%25", "%")
                codes = codes.Replace("%2c", ",")
                codes = codes.Replace("%2f", "/")
                codes = codes.Replace("%3d", "=")
                codes = codes.Replace("%3f", "?")
                codes = codes.Replace("%3a", ":")
                codes = codes.Replace("%26", "&")
                cmb_quality.Items.Add("flv-High Quality-5min.com")
                ' Label11 is shared by 5min, funnyordie, metacafe HD and the adult-site blocks.
                ' btn_download_Click reads it for each of their names, which is sound as long as
                ' one page matches only one site.
                Label11.Text = codes

            End If

            '------------funnyordie---------------
            If line.IndexOf("funnyordie.com/videos/") >= 0 Then
                Dim n As String = rtxt_1.Text

                Dim turn As String
                turn = n
                turn = System.Text.RegularExpressions.Regex.Split(turn, "<title>")(1)
                Dim nm As Integer = turn.IndexOf("</title>", 1)
                turn = turn.Remove(nm, turn.Length - nm)
                vidtitle.Text = turn

                Dim codes As String
                codes = n
                ' The first video src attribute is taken up to its closing quote, with no
                ' decoding.
                codes = System.Text.RegularExpressions.Regex.Split(codes, "video src=""")(1)
                Dim number As Integer = codes.IndexOf("""", 1)
                codes = codes.Remove(number, codes.Length - number)
                cmb_quality.Items.Add("mp4-High Quality-funny or die")
                Label11.Text = codes

            End If

            '----------metacafe---------
            If line.IndexOf("metacafe.com/watch") >= 0 Then
                Dim n As String = rtxt_1.Text

                Dim l As String

                l = n
                l = System.Text.RegularExpressions.Regex.Split(l, "<title>")(1)
                Dim nm As Integer = l.IndexOf("</title>", 1)
                l = l.Remove(nm, l.Length - nm)
                vidtitle.Text = l

                ' When an HD stream exists, the standard MP4 address ends just before the
                ' highDefinitionMP4 key and goes to Label10, and the HD one goes to Label11.
                ' Otherwise only the standard address is read, ending at the close of mediaData.
                If n.IndexOf("highDefinitionMP4") >= 0 Then
                    Dim codes As String
                    codes = n
                    codes = System.Text.RegularExpressions.Regex.Split(codes, "mediaData=%7B%22MP4%22%3A%7B%22jpn%22%3Afalse%2C%22buffer%22%3A0%2C%22bitRate%22%3A0%2C%22mediaURL%22%3A%22")(1)
                    Dim number As Integer = codes.IndexOf("%22%7D%2C%22highDefinitionMP4", 1)
                    codes = codes.Remove(number, codes.Length - number)

                    codes = codes.Replace("%25", "%")
                    codes = codes.Replace("%2C", ",")
                    codes = codes.Replace("%2F", "/")
                    codes = codes.Replace("%3D", "=")
                    codes = codes.Replace("%3F", "?")
                    codes = codes.Replace("%3A", ":")
                    codes = codes.Replace("%26", "&")
                    codes = codes.Replace("%5C", "")
                    ' This runs after "%2C" and "%3A" are decoded: the raw "%22%2C%22key%22%3A%22"
                    ' has by then become "%22,%22key%22:%22", which is replaced with a "?__gda__="
                    ' query. "%5C" backslash escapes are dropped just before.
                    codes = codes.Replace("%22,%22key%22:%22", "?__gda__=")
                    cmb_quality.Items.Add("mp4-High Quality-metacafe")
                    Label10.Text = codes

                    Dim codes2 As String
                    codes2 = n
                    codes2 = System.Text.RegularExpressions.Regex.Split(codes2, "highDefinitionMP4%22%3A%7B%22jpn%22%3Afalse%2C%22buffer%22%3A0%2C%22bitRate%22%3A0%2C%22mediaURL%22%3A%22")(1)
                    Dim number2 As Integer = codes2.IndexOf("%22%7D%7D&postRollContentUR", 1)
                    codes2 = codes2.Remove(number2, codes2.Length - number2)

                    codes2 = codes2.Replace("%25", "%")
                    codes2 = codes2.Replace("%2C", ",")
                    codes2 = codes2.Replace("%2F", "/")
                    codes2 = codes2.Replace("%3D", "=")
                    codes2 = codes2.Replace("%3F", "?")
                    codes2 = codes2.Replace("%3A", ":")
                    codes2 = codes2.Replace("%26", "&")
                    codes2 = codes2.Replace("%5C", "")
                    codes2 = codes2.Replace("%22,%22key%22:%22", "?__gda__=")
                    cmb_quality.Items.Add("mp4-HD-metacafe")
                    Label11.Text = codes2


                Else

                    Dim codes2 As String
                    codes2 = n
                    codes2 = System.Text.RegularExpressions.Regex.Split(codes2, "mediaData=%7B%22MP4%22%3A%7B%22jpn%22%3Afalse%2C%22buffer%22%3A0%2C%22bitRate%22%3A0%2C%22mediaURL%22%3A%22")(1)
                    Dim number2 As Integer = codes2.IndexOf("%22%7D%7D&postRollContentUR", 1)
                    codes2 = codes2.Remove(number2, codes2.Length - number2)

                    codes2 = codes2.Replace("%25", "%")
                    codes2 = codes2.Replace("%2C", ",")
                    codes2 = codes2.Replace("%2F", "/")
                    codes2 = codes2.Replace("%3D", "=")
                    codes2 = codes2.Replace("%3F", "?")
                    codes2 = codes2.Replace("%3A", ":")
                    codes2 = codes2.Replace("%26", "&")
                    codes2 = codes2.Replace("%5C", "")
                    codes2 = codes2.Replace("%22,%22key%22:%22", "?__gda__=")
                    cmb_quality.Items.Add("mp4-High Quality-metacafe")
                    Label10.Text = codes2

                End If

            End If

            '------------------- YOUJIZZ.COM-------------------------------
            If line.IndexOf("youjizz.com") >= 0 Then

                Dim s As String = rtxt_1.Text

                Dim l As String
                l = s
                l = System.Text.RegularExpressions.Regex.Split(l, "<title>")(1)
                Dim titleLenght As Integer
                titleLenght = l.IndexOf("</title>", 1)
                l = l.Remove(titleLenght, l.Length - titleLenght)
                vidtitle.Text = l

                Dim k As String
                k = s
                ' The address follows the "file"," marker and ends at the next `")`.
                k = System.Text.RegularExpressions.Regex.Split(k, """file"",""")(1)
                Dim number As Integer = k.IndexOf("""" + ")", 1)
                k = k.Remove(number, k.Length - number)
                cmb_quality.Items.Add("flv-High Quality-Adult Video Site")
                Label11.Text = k

            End If

            '-------------------XNXX.COM-----------------------------

            If line.IndexOf("video.xnxx.com") >= 0 Then

                Dim y As String = rtxt_1.Text

                Dim k As String
                k = y
                k = System.Text.RegularExpressions.Regex.Split(k, "<title>")(1)
                Dim titleLenght As Integer
                titleLenght = k.IndexOf(" - XNXX.COM</title>", 1)
                k = k.Remove(titleLenght, k.Length - titleLenght)
                vidtitle.Text = k

                Dim l As String
                l = y
                ' The address runs from "flv_url=" to the next "&amp" and is percent-decoded like
                ' the other blocks.
                l = System.Text.RegularExpressions.Regex.Split(l, "flv_url=")(1)
                Dim number As Integer = l.IndexOf("&amp", 1)
                l = l.Remove(number, l.Length - number)
                l = l.Replace("%25", "%")
                l = l.Replace("%2C", ",")
                l = l.Replace("%2F", "/")
                l = l.Replace("%3D", "=")
                l = l.Replace("%3F", "?")
                l = l.Replace("%3A", ":")
                l = l.Replace("%26", "&")
                cmb_quality.Items.Add("flv-High Quality-Adult Video Site")
                Label11.Text = l

            End If

            '-------------------------BADJOJO--------------------
            If line.IndexOf("badjojo.com/") >= 0 Then

                Dim x As String = rtxt_1.Text

                Dim k As String
                k = x
                k = System.Text.RegularExpressions.Regex.Split(k, "<title>")(1)
                Dim titleLenght As Integer
                titleLenght = k.IndexOf("</title>", 1)
                k = k.Remove(titleLenght, k.Length - titleLenght)
                vidtitle.Text = k

                Dim l As String
                l = x
                ' The page gives only the part after "files/videos/", up to `");`. The fixed host
                ' prefix turns it into a full address.
                l = System.Text.RegularExpressions.Regex.Split(l, "files/videos/")(1)
                Dim urlLenght As Integer
                urlLenght = l.IndexOf(""");", 1)
                l = l.Remove(urlLenght, l.Length - urlLenght)
                l = "http://media.badjojo.com/files/videos/" + l

                cmb_quality.Items.Add("flv-High Quality-Adult Video Site")
                Label11.Text = l

            End If
            Catch ex As Exception
                ' All site blocks share this one Catch, so the first missing marker ends detection
                ' for the whole page. Items added before the failure stay listed.
                MessageBox.Show("No video found on this page")
            End Try

        End If

        ' The list is enabled even when nothing was found. btn_download stays disabled until an
        ' item is selected.
        cmb_quality.Enabled = True

    End Sub

    ''' <summary>
    ''' A synchronous GET that blocks the calling thread until the body is read. A failing status
    ''' raises a WebException, which btn_detectformats_Click catches. The body is decoded by
    ''' StreamReader's default, UTF-8 with byte-order-mark detection.
    ''' </summary>
    Private Function getHtml(ByVal url As String) As String

        Dim request As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(url)
        request.Method = "GET"
        Dim response As System.Net.HttpWebResponse = request.GetResponse()
        Dim sr As New System.IO.StreamReader(response.GetResponseStream())
        Dim html As String = String.Empty
        html = sr.ReadToEnd()
        response.Close()

        Return html

    End Function

    Private Function UrlIsValid(ByVal url As String) As Boolean
        Dim respStatus As Boolean = False
        If url.ToLower.StartsWith("www.") Then
            url = "http://" + url
        End If
        Dim resp As System.Net.HttpWebResponse = Nothing
        Try
            ' Text that does not parse as an HTTP address, such as a relative file name, throws
            ' here or on the cast, and the plain Catch returns False. That is how local paths
            ' reach the file branch.
            Dim req As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(url)
            resp = req.GetResponse()
            respStatus = True
        Catch ex As System.Net.WebException When ex.Response IsNot Nothing OrElse ex.Status = System.Net.WebExceptionStatus.Timeout
            ' The server answered with an error status or not in time: still a web address.
            resp = ex.Response
            respStatus = True
        Catch
            ' This also covers web failures with no response and no timeout, such as a failed host
            ' lookup, so those addresses also count as not valid.
            respStatus = False
        Finally
            ' Closing the response frees its connection whether it came from success or from the
            ' exception.
            If resp IsNot Nothing Then
                resp.Close()
            End If
        End Try
        Return respStatus
    End Function

    Private Sub link_settings_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles link_settings.LinkClicked
        ' The settings form is modal, so this form waits until it closes.
        Dim setup = New settings
        setup.ShowDialog()

    End Sub

    Private Sub cmb_quality_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_quality.SelectedIndexChanged
        ' Any selection that has text enables downloading. The button was disabled by
        ' txt_filepath_TextChanged or by a previous click.
        If cmb_quality.Items.Count > 0 And cmb_quality.Text <> "" Then
            btn_download.Enabled = True
        End If


    End Sub

    Private Sub btn_download_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_download.Click


        ' The button is disabled at once so a second click cannot start another download. It is
        ' enabled again by a new selection in cmb_quality, or when no output format was chosen.
        btn_download.Enabled = False


        ' Any other choice, including none, means conversion after download. The empty choice is
        ' rejected further down.
        If cmb_format.Text = "No conversion" Then
            convertafter = False
        Else
            convertafter = True
        End If

        Dim path As String = String.Empty

        ' These names must match, character for character, the ones added by
        ' btn_detectformats_Click and WebBrowser1_DocumentCompleted. All tests run, at most one
        ' matches, and if none does, path stays empty and format keeps its previous value.
        If cmb_quality.Text = "flv-High Quality - 640x380" Then
            path = Label1.Text
            format = "flv"
        End If

        If cmb_quality.Text = "flv-Medium Quality - 400x226" Then
            path = Label2.Text
            format = "flv"
        End If

        If cmb_quality.Text = "flv-Low Quality - 320x240" Then
            path = Label3.Text
            format = "flv"
        End If

        If cmb_quality.Text = "mp4-High Definition - 1920x1280" Then
            path = Label4.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "mp4-High Definition - 1280x720" Then
            path = Label5.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "mp4-High Quality - 480x360" Then
            path = Label6.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "flv-Low Quality-kalam" Then
            path = Label7.Text
            format = "flv"
        End If
        If cmb_quality.Text = "flv-High Quality-kalam" Then
            path = Label8.Text
            format = "flv"
        End If

        ' The two Facebook names come only from WebBrowser1_DocumentCompleted, which fills Label9
        ' and Label10.
        If cmb_quality.Text = "mp4-Low Quality-facebook" Then
            path = Label9.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "mp4-High Quality-facebook" Then
            path = Label10.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "flv-High Quality-Adult Video Site" Then
            path = Label11.Text
            format = "flv"
        End If

        If cmb_quality.Text = "Bing Video-mp4-Low Quality" Then
            path = Label1.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "Bing Video-wmv-Low Quality" Then
            path = Label1.Text
            format = "wmv"
        End If

        If cmb_quality.Text = "Bing Video-mp4-Better Quality" Then
            path = Label2.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "Bing Video-wmv-Better Quality" Then
            path = Label2.Text
            format = "wmv"
        End If

        If cmb_quality.Text = "Bing Video-mp4-Best Quality" Then
            path = Label3.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "Bing Video-wmv-Best Quality" Then
            path = Label3.Text
            format = "wmv"
        End If

        If cmb_quality.Text = "Bing Video-mp4-HQ" Then
            path = Label4.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "Bing Video-wmv-HQ" Then
            path = Label4.Text
            format = "wmv"
        End If

        If cmb_quality.Text = "Bing Video-mp4-HD1" Then
            path = Label5.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "Bing Video-wmv-HD1" Then
            path = Label5.Text
            format = "wmv"
        End If

        If cmb_quality.Text = "Bing Video-flv-HD2" Then
            path = Label6.Text
            format = "flv"
        End If

        If cmb_quality.Text = "Bing Video-wmv-HD2" Then
            path = Label6.Text
            format = "wmv"
        End If

        If cmb_quality.Text = "MSN Video-mp4-Low Quality" Then
            path = Label1.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "MSN Video-wmv-Low Quality" Then
            path = Label1.Text
            format = "wmv"
        End If

        If cmb_quality.Text = "MSN Video-mp4-Better Quality" Then
            path = Label2.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "MSN Video-wmv-Better Quality" Then
            path = Label2.Text
            format = "wmv"
        End If

        If cmb_quality.Text = "MSN Video-mp4-Best Quality" Then
            path = Label3.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "MSN Video-wmv-Best Quality" Then
            path = Label3.Text
            format = "wmv"
        End If

        If cmb_quality.Text = "MSN Video-mp4-HQ" Then
            path = Label4.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "MSN Video-wmv-HQ" Then
            path = Label4.Text
            format = "wmv"
        End If

        If cmb_quality.Text = "MSN Video-mp4-HD1" Then
            path = Label5.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "MSN Video-wmv-HD1" Then
            path = Label5.Text
            format = "wmv"
        End If

        If cmb_quality.Text = "MSN Video-flv-HD2" Then
            path = Label6.Text
            format = "flv"
        End If

        If cmb_quality.Text = "MSN Video-wmv-HD2" Then
            path = Label6.Text
            format = "wmv"
        End If

        If cmb_quality.Text = "flv-High Quality-5min.com" Then
            path = Label11.Text
            format = "flv"
        End If

        If cmb_quality.Text = "mp4-High Quality-funny or die" Then
            path = Label11.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "mp4-High Quality-metacafe" Then
            path = Label10.Text
            format = "m4p"
        End If

        If cmb_quality.Text = "mp4-HD-metacafe" Then
            path = Label11.Text
            format = "m4p"
        End If

        ' This is checked after the mapping but before any shared field other than format changes,
        ' and the button is enabled again so the user can retry.
        If cmb_format.Text = "" Then
            MessageBox.Show("Please select an output format")
            btn_download.Enabled = True
            Return
        End If

        videotitle = vidtitle.Text
        ' In the character class `\/` is just "/", so the backslash is handled by the Replace two
        ' lines down. Example: `What? A "test"\1` becomes "What  A  test \1", then "What  A  test
        ' _1", then "What__A__test__1".
        videotitle = System.Text.RegularExpressions.Regex.Replace(videotitle, "[?:\/*""<>|!]", " ")
        ' A UTF-16 encode and decode round trip. For well-formed text it returns the same string.
        videotitle = System.Text.Encoding.Unicode.GetString(System.Text.Encoding.Unicode.GetBytes(videotitle))
        videotitle = videotitle.Replace("\", "_")
        videotitle = videotitle.Replace(" ", "_")

        conversion = cmb_format.Text


        ' The downloader form is shown without blocking, so further detections and downloads can
        ' start while it runs.
        Dim d = New downloader(convertafter, path, conversion, format, videotitle)

        d.Show()
    End Sub

    Private Sub txt_filepath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_filepath.TextChanged
        ' Any edit to the path or address invalidates the detected streams, so detection must run
        ' again before a download.
        cmb_quality.Items.Clear()
        cmb_quality.Enabled = False
        btn_download.Enabled = False
    End Sub

    Private Sub btn_browsefiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browsefiles.Click
        ' The path is relative to the current working directory, and its first line is the folder
        ' opened in Explorer. Without the file, the folder opened last, if any, is opened again.
        If System.IO.File.Exists("settings/settings.txt") Then
            Dim file = New System.IO.StreamReader("settings/settings.txt")
            showfilespath = file.ReadLine
            file.Close()
        End If

        System.Diagnostics.Process.Start("explorer.exe", showfilespath)

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        about.ShowDialog()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        ' Opens the default instance of the updates form modally.
        updates.ShowDialog()
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        ' Opens a fixed page in Internet Explorer, whatever the default browser is.
        System.Diagnostics.Process.Start("iexplore.exe", "http://www.facebook.com/pages/Free-Video-Downloader/100000000000000")
    End Sub

    Private Sub btn_convert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_convert.Click

        ' Replace removes every occurrence, not just the ending. "clip.flv" becomes "clip", and
        ' "a.mp4.b.flv" becomes "a.b".
        videotitle = videotitle.Replace(".flv", "")
        videotitle = videotitle.Replace(".mp4", "")
        videotitle = videotitle.Replace(".m4p", "")
        videotitle = videotitle.Replace(".wmv", "")
        conversion = cmb_format.Text

        ' The converter gets the current text box value, together with the format and title set by
        ' the last local-file detection.
        fpath = txt_filepath.Text
        Dim c = New converter(fpath, conversion, format, videotitle)
        c.Show()
    End Sub


    Private Sub btn_convert_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_convert.VisibleChanged
        If btn_convert.Visible = True Then

            ' Only showing one button hides the other. Hiding fires the other handler with Visible
            ' False, which does nothing, so the two handlers do not loop.
            btn_download.Visible = False

        End If
    End Sub


    Private Sub btn_download_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_download.VisibleChanged
        If btn_download.Visible = True Then
            btn_convert.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' DocumentCompleted can fire more than once for one navigation, for example once per frame,
    ''' and each run adds items again. The dedupe call at the end removes the repeats.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

        If WebBrowser1.Document.Url.ToString.IndexOf("facebook.com") >= 0 Then

            Dim d As String
            d = WebBrowser1.DocumentText

            Try
            ' Only pages whose markup contains the video_id key are parsed. Other Facebook pages
            ' leave the list unchanged.
            If d.IndexOf("video_id"", """) >= 0 Then

                Dim h As String
                h = WebBrowser1.DocumentText

                Dim k As String
                k = h
                k = System.Text.RegularExpressions.Regex.Split(k, "<title>")(1)
                Dim titleLenght As Integer
                titleLenght = k.IndexOf("</title>", 1)
                k = k.Remove(titleLenght, k.Length - titleLenght)
                vidtitle.Text = k

                ' When neither quality key exists, video_src is used as the only, low-quality
                ' stream. Otherwise both keys are expected: if only one is present, the Split for
                ' the other throws after the first item may already have been added.
                If d.IndexOf("highqual_src") < 0 And d.IndexOf("lowqual_src") < 0 Then

                    Dim z As String
                    z = System.Text.RegularExpressions.Regex.Split(d, "video_src"", """)(1)
                    Dim j As Integer = z.IndexOf("""", 1)
                    z = z.Remove(j, z.Length - j)
                    z = z.Replace("\u0025", "%")
                    z = z.Replace("%252C", ",")
                    z = z.Replace("%2F", "/")
                    z = z.Replace("%3D", "=")
                    z = z.Replace("%3F", "?")
                    z = z.Replace("%3A", ":")
                    z = z.Replace("%26", "&")
                    Label9.Text = z
                    cmb_quality.Items.Add("mp4-Low Quality-facebook")

                Else


                    Dim link As String
                    link = System.Text.RegularExpressions.Regex.Split(d, "lowqual_src"", """)(1)
                    Dim index2 As Integer = link.IndexOf("""", 1)
                    link = link.Remove(index2, link.Length - index2)
                    link = link.Replace("\u0025", "%")
                    link = link.Replace("%252C", ",")
                    link = link.Replace("%2F", "/")
                    link = link.Replace("%3D", "=")
                    link = link.Replace("%3F", "?")
                    link = link.Replace("%3A", ":")
                    link = link.Replace("%26", "&")
                    Label9.Text = link
                    cmb_quality.Items.Add("mp4-Low Quality-facebook")

                    Dim link1 As String
                    link1 = System.Text.RegularExpressions.Regex.Split(d, "highqual_src"", """)(1)
                    Dim index1 As Integer = link1.IndexOf("""", 1)
                    link1 = link1.Remove(index1, link1.Length - index1)
                    link1 = link1.Replace("\u0025", "%")
                    link1 = link1.Replace("%252C", ",")
                    link1 = link1.Replace("%2F", "/")
                    link1 = link1.Replace("%3D", "=")
                    link1 = link1.Replace("%3F", "?")
                    link1 = link1.Replace("%3A", ":")
                    link1 = link1.Replace("%26", "&")
                    Label10.Text = link1
                    cmb_quality.Items.Add("mp4-High Quality-facebook")

                End If

            End If
            Catch ex As Exception
                MessageBox.Show("No video found on this page")
            End Try


            plzwait.Text = "..."
            ' Removes the duplicate names that repeated DocumentCompleted runs, or items already
            ' present, would leave.
            combo_repeate_items_remover()

        End If

    End Sub

    Private Sub WebBrowser1_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating

        ' Every navigation, including frames and redirects, shows the waiting text again until
        ' DocumentCompleted resets it.
        plzwait.Text = "plz wait"

    End Sub

    Private Sub combo_repeate_items_remover()
        ' VB evaluates the outer bound once. After removals, i can exceed the new count, but then
        ' the inner loop runs zero times and Items(i) is never read. The inner loop goes backward
        ' so that RemoveAt(k) only shifts items already checked.
        For i As Int16 = 0 To cmb_quality.Items.Count - 2
            For k As Int16 = cmb_quality.Items.Count - 1 To i + 1 Step -1
                ' The first occurrence is kept. Example: [A,B,A,B] becomes [A,B,B] when i=0, then
                ' [A,B] when i=1.
                If cmb_quality.Items(i).ToString = cmb_quality.Items(k).ToString Then
                    cmb_quality.Items.RemoveAt(k)
                End If
            Next
        Next
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim supported_sites As New supportedwebsites()
        supported_sites.ShowDialog()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Timer1 keeps starting the connectivity check until BackgroundWorker2 stops the timer,
        ' and skips a tick while a check is still running.
        If Not BackgroundWorker1.IsBusy Then
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Offline, the tick only re-checks connectivity. Online with no banner list, it loads the
        ' list. Online with both lists filled, it moves to the next banner. With only one list
        ' filled, nothing happens.
        If Not connected Then
            If Not BackgroundWorker1.IsBusy Then
                BackgroundWorker1.RunWorkerAsync()
            End If
        ElseIf connected AndAlso cmb_images.Items.Count = 0 AndAlso cmb_links.Items.Count = 0 Then
            If Not BackgroundWorker2.IsBusy Then
                BackgroundWorker2.RunWorkerAsync()
            End If
        ElseIf connected AndAlso cmb_images.Items.Count > 0 AndAlso cmb_links.Items.Count > 0 Then
            ' Reaching the end only resets the index, so that tick reloads the same image. With 3
            ' banners, ticks show indexes 0, 1, 2, then 2 again, then 0.
            If counter = cmb_images.Items.Count Then
                counter = 0
            Else
                ' cmb_images holds the image addresses that BackgroundWorker3 downloads, and
                ' cmb_links holds the click targets. They pair by index, so the feed must list as
                ' many links as banners.
                imagepath = CStr(cmb_images.Items(counter))
                imagelink = CStr(cmb_links.Items(counter))
                counter += 1
            End If
            If Not BackgroundWorker3.IsBusy Then
                BackgroundWorker3.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Before BackgroundWorker2 has first run, a finished connectivity check starts it. Later
        ' completions only update connected.
        If checker AndAlso cmb_images.Items.Count = 0 AndAlso cmb_links.Items.Count = 0 Then
            If Not BackgroundWorker2.IsBusy Then
                BackgroundWorker2.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        ' This runs whether DoWork finished or threw, so the banner rotation starts even when the
        ' list failed to load.
        Timer2.Start()
    End Sub

    Private Sub BackgroundWorker3_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker3.RunWorkerCompleted
        ' A fresh connectivity check after each banner keeps connected current for the next Timer2
        ' tick.
        If Not BackgroundWorker1.IsBusy Then
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim request As System.Net.WebRequest
        Dim response As System.Net.WebResponse
        ' Any response from this public site means online. An exception of any kind, including an
        ' error status, means offline.
        Dim url As New System.Uri("http://www.google.com/")
        request = System.Net.WebRequest.Create(url)
        Try
            response = request.GetResponse()
            response.Close()
            request = Nothing
            connected = True
        Catch ex As Exception
            request = Nothing
            connected = False
        End Try
    End Sub

    Private Sub BackgroundWorker2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' The timer and the banner belong to the UI thread, so they are changed there.
        Me.Invoke(New MethodInvoker(AddressOf Timer1.Stop))
        ' Cleared at the start so that a finishing connectivity check does not start this worker a
        ' second time.
        checker = False

        If Not connected Then
            ' Offline, the built-in image is shown and no list is loaded, so Timer2 will try to
            ' load it again once a check reports online.
            Me.Invoke(New MethodInvoker(Sub() PictureBox3.Image = My.Resources.alertpay))
        Else
            Dim request As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create("http://banners.example/p/banners.html")
            request.Method = "GET"
            Dim response As System.Net.HttpWebResponse = request.GetResponse()
            Dim sr As New System.IO.StreamReader(response.GetResponseStream())
            Dim html As String = String.Empty
            html = sr.ReadToEnd()
            response.Close()

            Dim banners As String
            banners = html
            ' The banner addresses sit between the advertiserbanners tags, separated by "*". A
            ' trailing "*" yields an empty last entry; for example, "a*b*" splits into "a", "b"
            ' and "".
            banners = System.Text.RegularExpressions.Regex.Split(banners, "<advertiserbanners>")(1)
            Dim number As Integer = banners.IndexOf("</advertiserbanners>", 1)
            banners = banners.Remove(number, banners.Length - number)
            Dim bannerlist As String() = banners.Split("*"c)
            For Each banner As String In bannerlist
                ' images marshals each add to the UI thread, so cmb_images is never touched from
                ' this worker thread.
                images(banner)
            Next

            Dim adlinks As String
            adlinks = html
            ' Link entries are split the same way and must pair by index with the banner entries.
            adlinks = System.Text.RegularExpressions.Regex.Split(adlinks, "<advertiserlinks>")(1)
            Dim number1 As Integer = adlinks.IndexOf("</advertiserlinks>", 1)
            adlinks = adlinks.Remove(number1, adlinks.Length - number1)
            Dim linklist As String() = adlinks.Split("*"c)
            For Each adlink As String In linklist
                links(adlink)
            Next
        End If
    End Sub

    Private Sub BackgroundWorker3_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork
        Dim data As Byte()
        Dim ms As System.IO.MemoryStream
        Dim client As System.Net.WebClient

        If Not connected Then
            Me.Invoke(New MethodInvoker(Sub() PictureBox3.Image = My.Resources.alertpay))
            imagelink = "https://www.alertpay.com/?ACCOUNT_ID_PLACEHOLDER"
        Else
            Try
                client = New System.Net.WebClient()
                data = client.DownloadData(imagepath)
                ms = New System.IO.MemoryStream(data)
                ' The bitmap is created on the UI thread from a MemoryStream that is never closed.
                ' GDI+ needs a bitmap's source stream to stay open for the bitmap's lifetime.
                Me.Invoke(New MethodInvoker(Sub() PictureBox3.Image = New System.Drawing.Bitmap(ms)))
            Catch ex As Exception
                ' A failed image load re-checks connectivity, so a lost connection switches later
                ' ticks to the offline path.
                If Not BackgroundWorker1.IsBusy Then
                    BackgroundWorker1.RunWorkerAsync()
                End If
                Me.Invoke(New MethodInvoker(Sub() PictureBox3.Image = My.Resources.alertpay))
                imagelink = "https://www.alertpay.com/?ACCOUNT_ID_PLACEHOLDER"
            End Try
        End If
    End Sub

    Private Sub images(ByVal text As String)
        ' Called from BackgroundWorker2, this re-runs itself on the UI thread through Invoke and
        ' adds the item there.
        If cmb_images.InvokeRequired Then
            Dim callback As New SetTextCallback(AddressOf images)
            Me.Invoke(callback, New Object() {text})
        Else
            cmb_images.Items.Add(text)
        End If
    End Sub

    Private Sub links(ByVal text As String)
        ' Same pattern as images, for the click targets in cmb_links.
        If cmb_links.InvokeRequired Then
            Dim callback As New SetTextCallback(AddressOf links)
            Me.Invoke(callback, New Object() {text})
        Else
            cmb_links.Items.Add(text)
        End If
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        Dim target As Uri = Nothing
        ' Only absolute http or https addresses are opened. Any other scheme or malformed entry
        ' from the feed is ignored, and the click does nothing.
        If Uri.TryCreate(imagelink, UriKind.Absolute, target) AndAlso (target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps) Then
            ' The address is quoted so that Internet Explorer receives it as one argument.
            System.Diagnostics.Process.Start("iexplore.exe", """" + target.AbsoluteUri + """")
        End If
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Dim report As New reporting()
        ' The reporting form is modal.
        report.ShowDialog()
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ' Opens the donate page that ships in the application folder, in Internet Explorer.
        System.Diagnostics.Process.Start("iexplore.exe", My.Application.Info.DirectoryPath + "/donate/donate.html")
    End Sub
End Class

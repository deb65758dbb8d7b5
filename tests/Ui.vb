Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program as a user does: from a folder of its own, whose settings/settings.txt names
''' the download folder, with the web stand-in serving the tests' pages as the proxy.
''' </summary>
Module Ui

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "vdc-tests-" & Process.GetCurrentProcess().Id)
    Public ReadOnly Downloads As String = Path.Combine(Root, "downloads")
    Public ReadOnly Web As String = Path.Combine(Root, "web")
    Public ReadOnly Opens As String = Path.Combine(Root, "opens.txt")
    Public Port As Integer

    Sub Setup()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' A control touched from a worker thread then throws, as it does on Windows.
        Control.CheckForIllegalCrossThreadCalls = True
        Directory.CreateDirectory(Path.Combine(Root, "settings"))
        Directory.CreateDirectory(Web)
        Environment.CurrentDirectory = Root
        File.WriteAllText("settings/settings.txt", Downloads & vbLf)
        If Port = 0 Then
            Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            free.Start()
            Port = CType(free.LocalEndpoint, Net.IPEndPoint).Port
            free.Stop()
            Dim server As New Thread(Sub() webserver.Serve(Web, Port))
            server.IsBackground = True
            server.Start()
            Until(AddressOf Listening, 10)
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & Port & "/")
            ' explorer.exe and iexplore.exe here write what they were asked to open into Opens.
            Directory.CreateDirectory(Path.Combine(Root, "bin"))
            For Each program As String In {"explorer.exe", "iexplore.exe"}
                File.WriteAllText(Path.Combine(Root, "bin", program), "#!/bin/sh" & vbLf & "echo ""$0 $*"" >> " & Opens & vbLf)
                Run("chmod", "+x " & Path.Combine(Root, "bin", program))
            Next
            Environment.SetEnvironmentVariable("PATH", Path.Combine(Root, "bin") & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If
    End Sub

    ''' <summary>
    ''' The file that the web stand-in answers the address with; its folder is made.
    ''' </summary>
    Function Served(ByVal address As String) As String
        Dim url As New Uri(address)
        Dim file As String = Path.Combine(Web, url.Host, Uri.UnescapeDataString(url.AbsolutePath).TrimStart("/"c))
        If address.EndsWith("/") Then file = Path.Combine(file, "index.html")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Return file
    End Function

    Function Page(ByVal address As String, ByVal content As String) As String
        File.WriteAllText(Served(address), content)
        Return address
    End Function

    ''' <summary>
    ''' An address on 127.0.0.1, where the web stand-in listens.
    ''' </summary>
    Function Local(ByVal path As String) As String
        Return "http://127.0.0.1:" & Port & "/" & path
    End Function

    ''' <summary>
    ''' A one-second FLV clip with a picture and a tone, made with ffmpeg.
    ''' </summary>
    Function Clip() As String
        Dim file As String = Path.Combine(Root, "clip.flv")
        If Not IO.File.Exists(file) Then
            Run("ffmpeg", "-loglevel error -y -f lavfi -i testsrc=duration=1:size=320x240:rate=10 -f lavfi -i sine=duration=1 -shortest -c:v flv1 -c:a libmp3lame " & file)
        End If
        Return file
    End Function

    ''' <summary>
    ''' The streams of a media file as ffprobe lists them: type, codec and frame size.
    ''' </summary>
    Function Streams(ByVal file As String) As String
        Return Run("ffprobe", "-v error -show_entries stream=codec_type,codec_name,width,height -of csv=p=0 " & file)
    End Function

    Private Function Listening() As Boolean
        Try
            Using client As New Net.Sockets.TcpClient("127.0.0.1", Port)
                Return True
            End Using
        Catch
            Return False
        End Try
    End Function

    Function Started() As youtube_video_downloader.main
        Setup()
        Dim form As New youtube_video_downloader.main()
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Runs the message loop until done gives True or the seconds have passed.
    ''' </summary>
    Function Until(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 60) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until done()
            If DateTime.Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Runs act, which opens a modal window, and gives what read takes from that window before it
    ''' is closed; with every, from each window that act opens, one a line.
    ''' </summary>
    Function Modal(ByVal act As Action, ByVal read As Func(Of Form, String), Optional ByVal every As Boolean = False) As String
        Dim seen As New List(Of String)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' The last modal window is the newest, above the one that opened it.
                                   Dim top As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                   If top IsNot Nothing Then
                                       timer.Enabled = every
                                       seen.Add(read(top))
                                       top.Close()
                                   End If
                               End Sub
        timer.Start()
        act()
        timer.Dispose()
        Return If(seen.Count = 0, Nothing, String.Join(vbLf, seen))
    End Function

    ''' <summary>
    ''' The texts of the message boxes that act shows, one a line.
    ''' </summary>
    Function Message(ByVal act As Action) As String
        Return Modal(act, Function(f) CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)), True)
    End Function

    ''' <summary>
    ''' The newest open window of type T, such as the downloader or converter that a click opened.
    ''' </summary>
    Function Opened(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>
    ''' Runs a program that the tests use, ffmpeg or ffprobe, and gives what it printed.
    ''' </summary>
    Function Run(ByVal program As String, ByVal arguments As String) As String
        Dim start As New ProcessStartInfo(program, arguments)
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        Using p As Process = Process.Start(start)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>
    ''' A user's click on a link or a picture.
    ''' </summary>
    Sub Click(ByVal control As Control)
        Dim args As EventArgs = EventArgs.Empty
        Dim name As String = "OnClick"
        If TypeOf control Is LinkLabel Then
            args = New LinkLabelLinkClickedEventArgs(CType(control, LinkLabel).Links(0))
            name = "OnLinkClicked"
        End If
        control.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {args})
    End Sub

End Module

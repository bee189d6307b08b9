Imports System.Net
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports QuickPlay

''' <summary>
''' The jobs of QuickPlay, through the form as main creates it and the site stand-in.
''' </summary>
Public Class JobTests
    Implements IClassFixture(Of Site)

    ''' <summary>
    ''' xUnit creates one Site for the whole class and hands it to each test, so all tests share its
    ''' server, catalogue and request log.
    ''' </summary>
    Private ReadOnly Site As Site

    Public Sub New(ByVal site As Site)
        Me.Site = site
    End Sub

    ''' <summary>
    ''' Raises a control's event through its protected On... method, as a click, a key or the pointer would.
    ''' </summary>
    Private Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        ' Invoking the protected method runs the control's handlers on the calling thread, as real
        ' input would.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub

    Private Shared Function Xdotool(ByVal arguments As String) As String
        Dim start As New ProcessStartInfo("xdotool", arguments)
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        Using tool As Process = Process.Start(start)
            Return tool.StandardOutput.ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub StartShowsTheStatusImageAndExitOrClosingEndsTheProgram()
        Dim program As Process = Site.Run("QuickPlay.exe", "", Site.Proxy)
        Try
            Dim window As String = ""
            For tries As Integer = 1 To 100
                ' Polls up to 100 times, 200 ms apart, until a window titled exactly QuickPlay
                ' exists and the site has logged status.jpg; xdotool prints one window id per
                ' line, and only the first is kept.
                window = Xdotool("search --name ^QuickPlay$").Split(ControlChars.Lf)(0)
                If window <> "" AndAlso Site.Requests().Contains("GET /status.jpg 200") Then Exit For
                Threading.Thread.Sleep(200)
            Next
            Assert.Contains("GET /status.jpg 200", Site.Requests())
            ' The program keeps running until Exit.
            Assert.False(program.WaitForExit(1000))
            ' The first number of the geometry is the window's width, which scales the click's x:
            ' a width of 400 gives 232 * 400 \ 400 + 20 = 252.
            Dim width As Integer = Integer.Parse(Regex.Match(Xdotool("getwindowgeometry " & window), "Geometry: (\d+)").Groups(1).Value)
            Xdotool("mousemove --window " & window & " " & (232 * width \ 400 + 20) & " 107 click 1")
            Assert.True(program.WaitForExit(10000))
        Finally
            ' A failed assertion must not leave the program running after the test.
            If Not program.HasExited Then program.Kill()
        End Try
        ' Main then runs inside the test process on a background thread, so a Main that never
        ' returns cannot keep the test host alive.
        Dim mainThread As New Threading.Thread(AddressOf Global.QuickPlay.main.Main)
        mainThread.IsBackground = True
        mainThread.Start()
        Dim form As QuickPlay.QuickPlay = Nothing
        For tries As Integer = 1 To 100
            form = Application.OpenForms.OfType(Of QuickPlay.QuickPlay)().FirstOrDefault()
            If form IsNot Nothing AndAlso form.COVER.Image IsNot Nothing Then Exit For
            Threading.Thread.Sleep(200)
        Next
        ' 10 by 10 is the size Site gives status.jpg, so the image shown at start is the status
        ' image.
        Assert.Equal(New Size(10, 10), form.COVER.Image.Size)
        ' The form belongs to Main's thread, so Close runs there through Invoke; Join returning
        ' true means Main ended once the form closed.
        form.Invoke(New MethodInvoker(AddressOf form.Close))
        Assert.True(mainThread.Join(10000))
    End Sub

    <Fact>
    Public Sub SearchByClickOrEnterShowsTheFoundCoverAndAddress()
        Using form As New QuickPlay.QuickPlay()
            ' "moon" matches only BlueMoon, ignoring case, whose cover Site makes 30 by 20; DATA
            ' starts with the cover address without scheme, as the site answers it.
            form.Search.Text = "moon"
            Raise(form.SearchButton, "OnClick", EventArgs.Empty)
            Assert.Equal(New Size(30, 20), form.COVER.Image.Size)
            Assert.Equal("http://media.example/BlueMoon.mp3", form.COVER.Tag)
            Assert.StartsWith("media.example/BlueMoon.jpg", form.DATA.Text)
            form.Search.Text = "sky"
            ' A carriage return passed through OnKeyPress stands for the Enter key.
            Raise(form.Search, "OnKeyPress", New KeyPressEventArgs(ControlChars.Cr))
            Assert.Equal(New Size(40, 25), form.COVER.Image.Size)
            Assert.Equal("http://media.example/RedSky.ogg", form.COVER.Tag)
        End Using
    End Sub

    <Fact>
    Public Sub AnEmptyBoxOrAnUnknownNameChangesNothing()
        Using form As New QuickPlay.QuickPlay()
            ' A tag that neither search may change; "nowhere" matches no item, so the site answers
            ' empty.
            form.COVER.Tag = "http://media.example"
            For Each text As String In {"", "nowhere"}
                form.Search.Text = text
                Raise(form.SearchButton, "OnClick", EventArgs.Empty)
                Assert.Null(form.COVER.Image)
                Assert.Equal("http://media.example", form.COVER.Tag)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub CoverClickLaunchesItsTagAndAnEmptyTagNothing()
        Dim saved As TextWriter = Console.Out
        Dim output As New StringWriter()
        Using form As New QuickPlay.QuickPlay()
            Console.SetOut(output)
            Try
                ' With no tag this click is expected to write nothing, leaving exactly one line in
                ' the captured output.
                Raise(form.COVER, "OnClick", EventArgs.Empty)
                form.COVER.Tag = "http://media.example/BlueMoon.mp3"
                Raise(form.COVER, "OnClick", EventArgs.Empty)
            Finally
                Console.SetOut(saved)
            End Try
        End Using
        Assert.Equal("http://media.example/BlueMoon.mp3" & Environment.NewLine, output.ToString())
    End Sub

    <Fact>
    Public Sub HoverShowsB2AndLeavingBringsBackB1()
        Using form As New QuickPlay.QuickPlay()
            Raise(form.SearchButton, "OnMouseEnter", EventArgs.Empty)
            Raise(form.ExitButton, "OnMouseEnter", EventArgs.Empty)
            Assert.Same(form.SearchB2.Image, form.SearchButton.Image)
            Assert.Same(form.ExitB2.Image, form.ExitButton.Image)
            Raise(form.SearchButton, "OnMouseLeave", EventArgs.Empty)
            Raise(form.ExitButton, "OnMouseLeave", EventArgs.Empty)
            Assert.Same(form.SearchB1.Image, form.SearchButton.Image)
            Assert.Same(form.ExitB1.Image, form.ExitButton.Image)
        End Using
    End Sub

    Private Shared Function HitTest(ByVal form As Form, ByVal client As Point) As Integer
        Dim screen As Point = form.PointToScreen(client)
        ' WM_NCHITTEST carries the screen point with Y in the high 16 bits and X in the low: (100,
        ' 50) packs to 50 * 65536 + 100 = 3276900.
        Dim args As Object() = {Message.Create(form.Handle, ApiHitTestHandling.WM_NCHITTEST, IntPtr.Zero, New IntPtr(screen.Y << 16 Or screen.X))}
        form.GetType().GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, args)
        ' Message is a structure passed ByRef, so reflection writes the handled copy back into
        ' args, where its result is read.
        Return CType(args(0), Message).Result.ToInt32()
    End Function

    <Fact>
    Public Sub HitTestAnswersCaptionInsideClientOutsideAndLeavesOtherMessages()
        Using form As New QuickPlay.QuickPlay()
            Assert.Equal(ApiHitTestHandling.HitTestResult.HTCAPTION, HitTest(form, New Point(10, 10)))
            Assert.Equal(ApiHitTestHandling.HitTestResult.HTCLIENT, HitTest(form, New Point(form.Width + 10, 10)))
            Dim mouseMove As Message = Message.Create(form.Handle, &H200, IntPtr.Zero, IntPtr.Zero)
            ' A mouse move (0x200) handed straight to FCW is expected to keep a zero result.
            ApiHitTestHandling.FCW(form, mouseMove, New Rectangle(0, 0, form.Width, form.Height))
            Assert.Equal(IntPtr.Zero, mouseMove.Result)
        End Using
    End Sub

    <Fact>
    Public Sub ImageDownloadAddsAMissingSchemeAndKeepsASecureOne()
        Dim expected As Byte() = File.ReadAllBytes(Path.Combine(Site.Folder, "RedSky.jpg"))
        ' Each form of the address must yield the same bytes as the file on disk.
        Assert.Equal(expected, New ImageStream.ImageToDownload("media.example/RedSky.jpg").BeginDownload().ToArray())
        Assert.Equal(expected, New ImageStream.ImageToDownload("http://media.example/RedSky.jpg").BeginDownload().ToArray())
        WebRequest.RegisterPrefix("https://media.example/", New SecureAsPlain())
        Assert.Equal(expected, New ImageStream.ImageToDownload("https://media.example/RedSky.jpg").BeginDownload().ToArray())
    End Sub

    ''' <summary>
    ''' The site stand-in speaks no TLS: a request for an https address of the site goes to its http one.
    ''' </summary>
    Private Class SecureAsPlain
        Implements IWebRequestCreate

        Public Function Create(ByVal uri As Uri) As WebRequest Implements IWebRequestCreate.Create
            ' Authority keeps the host and any port, and PathAndQuery keeps the query, so only the
            ' scheme changes.
            Return WebRequest.Create("http://" & uri.Authority & uri.PathAndQuery)
        End Function
    End Class
End Class

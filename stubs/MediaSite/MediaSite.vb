' Stand-in for the media site http://media.example, reached through the http_proxy setting.
' Usage: MediaSite CATALOGUE PORT. GET /NAME answers that file of the catalogue folder, a missing
' file 404. An item is a media file NAME.EXT with its cover NAME.jpg beside it: GET /search?q=TEXT
' answers for the first item whose NAME holds TEXT, ignoring case, the cover's address without the
' scheme and the media file's address, a line each; no such item, an empty answer.
' Each request is written to standard output.
Imports System.IO
Imports System.Net
Imports System.Text

Module MediaSite
    Sub Main(ByVal args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & args(1) & "/")
        listener.Start()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim file As String = Path.Combine(args(0), context.Request.Url.LocalPath.TrimStart("/"c))
            Dim body As Byte() = Nothing
            If context.Request.Url.LocalPath = "/search" Then
                body = Encoding.UTF8.GetBytes(Search(args(0), context.Request.QueryString("q")))
            ElseIf IO.File.Exists(file) Then
                body = IO.File.ReadAllBytes(file)
            Else
                context.Response.StatusCode = 404
            End If
            Console.WriteLine(context.Request.HttpMethod & " " & context.Request.Url.PathAndQuery & " " & context.Response.StatusCode)
            If body IsNot Nothing Then context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub

    Function Search(ByVal folder As String, ByVal text As String) As String
        Dim files As String() = Directory.GetFiles(folder)
        Array.Sort(files)
        For Each media As String In files
            Dim name As String = Path.GetFileNameWithoutExtension(media)
            If Path.GetExtension(media) <> ".jpg" AndAlso IO.File.Exists(Path.Combine(folder, name & ".jpg")) _
                AndAlso name.IndexOf(text, StringComparison.OrdinalIgnoreCase) >= 0 Then
                Return "media.example/" & name & ".jpg" & vbCrLf & "http://media.example/" & Path.GetFileName(media) & vbCrLf
            End If
        Next
        Return ""
    End Function
End Module

Imports System.Net

''' <summary>
''' The site stand-in, started as the README starts it, serving a catalogue made here: status.jpg and
''' two items. The test process reaches it through its proxy, as the program does through http_proxy.
''' </summary>
Public Class Site
    Implements IDisposable

    ''' <summary>
    ''' A fresh random folder under the temp directory, so catalogues of separate runs don't mix;
    ''' Dispose deletes it.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly Proxy As String
    ''' <summary>
    ''' The server's output lines arrive on another thread, so every append to and read of Log takes
    ''' its lock.
    ''' </summary>
    Private ReadOnly Log As New Text.StringBuilder()
    Private ReadOnly Server As Process

    Public Sub New()
        Directory.CreateDirectory(Folder)
        SaveImage("status.jpg", 10, 10)
        SaveImage("BlueMoon.jpg", 30, 20)
        SaveImage("RedSky.jpg", 40, 25)
        File.WriteAllText(Path.Combine(Folder, "BlueMoon.mp3"), "")
        File.WriteAllText(Path.Combine(Folder, "RedSky.ogg"), "")
        ' Port 0 lets the system pick a free loopback port, which is read and then released for
        ' MediaSite to listen on.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Proxy = "http://127.0.0.1:" & port
        WebRequest.DefaultWebProxy = New WebProxy(Proxy)
        ' The folder is quoted so a temp path with spaces stays one argument; the server itself
        ' gets no proxy.
        Server = Run("MediaSite.exe", """" & Folder & """ " & port, Nothing)
        AddHandler Server.OutputDataReceived, Sub(sender, e)
                                                  SyncLock Log
                                                      Log.AppendLine(e.Data)
                                                  End SyncLock
                                              End Sub
        ' Without this call OutputDataReceived is never raised and Requests stays empty.
        Server.BeginOutputReadLine()
        ' Waits up to 50 tries 200 ms apart, about ten seconds, until the site answers; RedSky.ogg
        ' is an empty file, so any download that doesn't throw means it is up.
        For tries As Integer = 1 To 50
            Try
                Call New WebClient().DownloadData("http://media.example/RedSky.ogg")
                Exit For
            Catch ex As WebException
                Threading.Thread.Sleep(200)
            End Try
        Next
    End Sub

    Private Sub SaveImage(ByVal name As String, ByVal width As Integer, ByVal height As Integer)
        Using image As New Bitmap(width, height)
            image.Save(Path.Combine(Folder, name), Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    ''' <summary>
    ''' Starts a program of the build with mono, with http_proxy set when a proxy is given.
    ''' </summary>
    Public Shared Function Run(ByVal program As String, ByVal arguments As String, ByVal proxy As String) As Process
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, program) & """ " & arguments)
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        If proxy IsNot Nothing Then start.EnvironmentVariables("http_proxy") = proxy
        Return Process.Start(start)
    End Function

    Public Function Requests() As String
        SyncLock Log
            Return Log.ToString()
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kills the server before removing the folder it serves from.
        Server.Kill()
        Directory.Delete(Folder, True)
    End Sub
End Class

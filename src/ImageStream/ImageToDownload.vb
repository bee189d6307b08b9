' Downloads the whole resource at a stored URL into a MemoryStream. The URL is kept from
' construction, and BeginDownload adds an http scheme when none is present before fetching the
' data with WebClient.
Imports System.IO
Imports System.Net


Namespace ImageStream
Public Class ImageToDownload

    Private sI2D_URL2Download As String
    Private Const PREFIX As String = "http://"
    Private Const SECURE_PREFIX As String = "https://"

    Sub New(ByVal sURL As String)
        sI2D_URL2Download = sURL
    End Sub

    Function BeginDownload() As MemoryStream

        Dim memstream As MemoryStream

        ' Make sure the URL is valid
        If Not sI2D_URL2Download.ToLower().StartsWith(PREFIX) AndAlso Not sI2D_URL2Download.ToLower().StartsWith(SECURE_PREFIX) Then
            sI2D_URL2Download = PREFIX & sI2D_URL2Download
        End If

        Using oW As New WebClient()
            memstream = New MemoryStream(oW.DownloadData(sI2D_URL2Download))
        End Using
        Return memstream
    End Function
End Class
End Namespace

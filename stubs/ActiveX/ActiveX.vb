' Stand-ins for the form's two ActiveX controls, which can't be had outside Windows: the Internet
' Transfer control (AxInetCtlsObjects.AxInet) and Windows Media Player (AxWMPLib.AxWindowsMediaPlayer).
' They derive from Control, as AxHost's control can't be created under Mono.
Imports System.ComponentModel
Imports System.Net
Imports System.Windows.Forms

Public MustInherit Class AxStandIn
    Inherits Control
    Implements ISupportInitialize

    Public Property OcxState As AxHost.State

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class

Namespace AxInetCtlsObjects
    ''' <summary>
    ''' Real HTTP through WebClient, which takes its proxy from the http_proxy setting.
    ''' </summary>
    Public Class AxInet
        Inherits AxStandIn

        ''' <summary>
        ''' Returns the whole response: as a String, or as a Byte array when dataType is 1.
        ''' </summary>
        Public Function OpenURL(ByVal url As String, Optional ByVal dataType As Integer = 0) As Object
            Using client As New WebClient()
                If dataType = 1 Then Return client.DownloadData(url)
                Return client.DownloadString(url)
            End Using
        End Function

        ''' <summary>
        ''' OpenURL has already returned the whole response, so nothing of it is left.
        ''' </summary>
        Public Function GetChunk(ByVal size As Integer) As Object
            Return ""
        End Function
    End Class
End Namespace

Namespace AxWMPLib
    ''' <summary>
    ''' No player runs here: launchURL writes the address it was handed as one line to standard output.
    ''' </summary>
    Public Class AxWindowsMediaPlayer
        Inherits AxStandIn

        Public Sub launchURL(ByVal url As String)
            Console.WriteLine(url)
        End Sub
    End Class
End Namespace

''' <summary>
''' Entry point: shows the form, fetches a status image through its INET control and sets it as the
''' cover with a link in the Tag. It then pumps messages until the form is disposed, and shows any
''' exception in a message box.
''' </summary>
Module main

#Region "Code for Command Line Access"
    <STAThread()> _
    Sub Main()
        Try
            Dim imgContent As Byte()
            Dim objForm As New QuickPlay
            objForm.Show()
            imgContent = objForm.INET.OpenURL("http://media.example/status.jpg", 1)
            objForm.COVER.Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(imgContent))
            objForm.COVER.Tag = "http://media.example"
            ' This loop stands in for Application.Run, and ends when the form is closed.
            While Not objForm.IsDisposed
                Application.DoEvents()
            End While
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region


End Module

Module main

#Region "Code for Command Line Access"
    <STAThread()> _
    Sub Main()
        Try
            Dim imgContent As Byte()
            Dim objForm As New QuickPlay
            objForm.Show()
            ' A second argument of 1 makes OpenURL return a byte array, which FromStream decodes.
            imgContent = objForm.INET.OpenURL("http://media.example/status.jpg", 1)
            objForm.COVER.Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(imgContent))
            objForm.COVER.Tag = "http://media.example"
            ' This loop stands in for Application.Run. Any exception silently ends the program.
            While True
                Application.DoEvents()
            End While
        Catch ex As Exception
            'Do nothing'
        End Try
    End Sub
#End Region


End Module

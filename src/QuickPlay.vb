' Form that searches a remote site, shows the cover image it returns and opens the item's address
' when the cover is clicked. WndProc sends hit tests to the shared handler with a rectangle
' covering the form, so the form can be dragged from anywhere inside it. GetFile reads the reply
' in chunks through the INET control. The search click splits that reply into lines, downloads the
' first line as an image and stores the second in the cover's Tag. The mouse handlers swap each
' button's picture with images taken from other controls.
Option Explicit On 

Imports System.IO

Public Class QuickPlay
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        rcCaption = New Rectangle(0, 0, Width, Height)
    End Sub

    ''' <summary>
    ''' Set once in the constructor from the starting size. It does not follow later resizes, so
    ''' points outside it get a client result.
    ''' </summary>
    Private rcCaption As Rectangle

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Returns without calling the base class, so the base cannot overwrite the result the
        ' handler wrote.
        If m.Msg = WM_NCHITTEST Then
            ApiHitTestHandling.FCW(Me, m, rcCaption)
            Exit Sub
        End If
        MyBase.WndProc(m)
    End Sub


#Region "Get Data"
    ''' <summary>
    ''' Returns Object holding the joined text. It also shows that text in DATA.
    ''' </summary>
    Private Function GetFile(ByVal URL As String)

        Dim Contents As Object
        Dim AccumulatedContents As Object

        ' Open file on URL.
        AccumulatedContents = INET.OpenURL(URL)

        Contents = INET.GetChunk(20048)
        ' An empty chunk has length 0, which ends the loop. DoEvents keeps the form responsive
        ' between chunks.
        Do While Len(Contents)
            Application.DoEvents()
            AccumulatedContents = AccumulatedContents & Contents
            Contents = INET.GetChunk(20048)
        Loop

        ' Display data.
        DATA.Text = AccumulatedContents
        Return AccumulatedContents
    End Function
#End Region


    Private Sub QuickPlay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub COVER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles COVER.Click
        ' An empty Tag means there is no address yet, so nothing is launched.
        If Me.COVER.Tag <> "" Then
            WMP.launchURL(Me.COVER.Tag)
        End If
    End Sub

    ''' <summary>
    ''' This ends the process outright.
    ''' </summary>
    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        End
    End Sub
    Private Sub SearchButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchButton.MouseEnter
        SearchButton.Image = SearchB2.Image
    End Sub

    Private Sub SearchButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchButton.MouseLeave
        SearchButton.Image = SearchB1.Image
    End Sub

    Private Sub ExitButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.MouseEnter
        ExitButton.Image = ExitB2.Image
    End Sub

    Private Sub ExitButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.MouseLeave
        ExitButton.Image = ExitB1.Image
    End Sub

    ''' <summary>
    ''' The site answers the cover's address on its first line and the item's on its second, or
    ''' nothing when nothing is found.
    ''' </summary>
    Private Sub SearchButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchButton.Click
        Dim Found() As String
        If Search.Text = "" Then Exit Sub
        ' Splitting on both CR and LF with RemoveEmptyEntries handles either line ending. For
        ' example, "a.jpg" CR LF "item" CR LF gives exactly two entries.
        Found = CType(GetFile("http://media.example/search?q=" & Uri.EscapeDataString(Search.Text)), String) _
            .Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        ' An empty reply, or one with a single line, leaves the current cover and Tag unchanged.
        If Found.Length < 2 Then Exit Sub
        COVER.Image = Image.FromStream(New ImageStream.ImageToDownload(Found(0)).BeginDownload())
        COVER.Tag = Found(1)
    End Sub

    Private Sub Search_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Search.KeyPress
        ' Enter arrives as character 13, which matches Keys.Enter. The click handler never reads
        ' its arguments, so passing Nothing is harmless.
        If Microsoft.VisualBasic.Asc(e.KeyChar) = Keys.Enter Then SearchButton_Click(sender, Nothing)
    End Sub

End Class

''' <summary>
''' Lets a chosen rectangle of a form act as its title bar, so the user can drag the form by it. FCW
''' answers only the non-client hit-test message: it converts the point in the message to the form's
''' client coordinates and writes either the caption code or the client code from the enum back into
''' the message.
''' </summary>
Module ApiHitTestHandling

#Region "Constants"
    Public Const WM_NCHITTEST As Integer = &H84
#End Region

#Region "Functions"
    Public Sub FCW(ByVal fParent As Form, ByRef m As System.Windows.Forms.Message, ByVal CaptionRectangle As Rectangle)
        Dim aPoint As Point
        If m.Msg = WM_NCHITTEST Then
            ' The Point(Int32) constructor takes x from the low 16 bits of LParam and y from the
            ' high 16 bits, which is how the message packs the screen position.
            aPoint = New Point(m.LParam.ToInt32)
            aPoint = fParent.PointToClient(aPoint)
            If CaptionRectangle.Contains(aPoint) Then
                m.Result = New IntPtr(HitTestResult.HTCAPTION)
            Else
                m.Result = New IntPtr(HitTestResult.HTCLIENT)
            End If
        End If
    End Sub
#End Region
#Region "Enums"
    Public Enum HitTestResult
        HTBORDER = 18
        HTBOTTOM = 15
        HTBOTTOMLEFT = 16
        HTBOTTOMRIGHT = 17
        HTCAPTION = 2
        HTCLIENT = 1
        HTERROR = (-2)
        HTGROWBOX = 4
        HTHSCROLL = 6
        HTLEFT = 10
        HTMAXBUTTON = 9
        HTMENU = 5
        HTMINBUTTON = 8
        HTNOWHERE = 0
        HTRIGHT = 11
        HTSYSMENU = 3
        HTTOP = 12
        HTTOPLEFT = 13
        HTTOPRIGHT = 14
        HTVSCROLL = 7
        HTTRANSPARENT = (-1)
        HTOBJECT = 19
        HTCLOSE = 20
        HTHELP = 21
    End Enum
#End Region
End Module

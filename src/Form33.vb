''' <summary>
''' Builds a printable sheet of six numbered word problems with their formulas, drawing everything
''' onto the shared 1000×800 canvas img3 through g3 and then scaling it into the bitmap shown in
''' PictureBox1. On load, the given values and formula strings are copied from Form31 into monkota
''' and monkotas. Each problem's givens go at x=50 and its formulas at x=570 behind a stretched
''' brace, with sikibun3 wrapping the formula text and setting x and y in italics. Drawn widths are
''' estimated from Shift_JIS byte counts (LenB), which treat two-byte characters as full-width. The
''' button hides itself, captures the form's client area with BitBlt and sends it to a print dialog,
''' and clicking the picture offers to copy it to the clipboard.
''' </summary>
Public Class Form33

    <DllImport("gdi32.dll")>
    Private Shared Function BitBlt(ByVal hdcDest As IntPtr,
    ByVal nXDest As Integer, ByVal nYDest As Integer,
    ByVal nWidth As Integer, ByVal nHeight As Integer,
    ByVal hdcSrc As IntPtr,
    ByVal nXSrc As Integer, ByVal nYSrc As Integer,
    ByVal dwRop As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Raster operation code for BitBlt that copies source pixels unchanged onto the destination.
    ''' </summary>
    Const SRCCOPY As Integer = &HCC0020

    ''' <summary>
    ''' Snapshot taken by PrintForm and drawn by the PrintPage handler; PrintForm disposes it once
    ''' the dialog closes, so it is only valid during one PrintForm call.
    ''' </summary>
    Dim memoryImage As Bitmap

    ''' <summary>
    ''' Final 800×800 image given to PictureBox1; Load scales the whole of img3 into its top-left
    ''' 600×600 area.
    ''' </summary>
    Dim img As New Bitmap(800, 800)
    Dim g As Graphics = Graphics.FromImage(img)
    ''' <summary>
    ''' Scratch 100×100 bitmap where kakko draws the brace before stretching it onto g3.
    ''' </summary>
    Dim img2 As New Bitmap(100, 100)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    ''' <summary>
    ''' Main canvas that every drawing routine here writes to through g3, so their coordinates are
    ''' img3 pixels before Load scales them.
    ''' </summary>
    Dim img3 As New Bitmap(1000, 800)
    Dim g3 As Graphics = Graphics.FromImage(img3)

    ''' <summary>
    ''' fntc draws the brace, fntcc sets the letters x and y and the moji text in italics, fnt is
    ''' the body font for all other text, and pen2b draws the fraction bars.
    ''' </summary>
    Dim fntc As New Font("Times New Roman", 26)
    Dim fntcc As New Font("Times New Roman", 23, FontStyle.Italic)
    Dim fnt As New Font("ＭＳ 明朝", 20)
    Dim pen2b As New Pen(Color.Black, 2)

    ''' <summary>
    ''' Given numbers and formula or label strings copied from Form31 on load; only indices 1 to 20
    ''' are used, and index 0 stays empty.
    ''' </summary>
    Dim monkota(20) As Integer
    Dim monkotas(20) As String

    ''' <summary>
    ''' Counts bytes in Shift_JIS, where ASCII and half-width characters take 1 byte and full-width
    ''' Japanese characters take 2. LenB(s) - s.Length is therefore the number of full-width
    ''' characters, and the layout code uses this to estimate drawn width.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function

    ''' <summary>
    ''' Returns the last iLength characters, or the whole string when it is shorter, so a short or
    ''' empty string does not make Substring throw.
    ''' </summary>
    Public Shared Function sRight(stTarget As String, iLength As Integer) As String
        If iLength <= stTarget.Length Then
            Return stTarget.Substring(stTarget.Length - iLength)
        Else
            Return stTarget
        End If
    End Function

    ''' <summary>
    ''' Returns the first iLength characters, or the whole string when it is shorter; sikibun3
    ''' relies on this to peek at the next character when the remainder may be empty.
    ''' </summary>
    Public Shared Function sLeft(stTarget As String, iLength As Integer) As String
        If iLength <= stTarget.Length Then
            Return stTarget.Substring(0, iLength)
        Else
            Return stTarget
        End If
    End Function

    ''' <summary>
    ''' Captures frm first, while it is still on screen, and then prints through a fresh
    ''' PrintDocument whose PrintPage handler draws memoryImage. Creating a new document on each
    ''' call keeps the handler from being attached twice.
    ''' </summary>
    Public Sub PrintForm(ByVal frm As Form)
        'コントロールのイメージを取得する
        memoryImage = CaptureControl(frm)

        '印刷する
        Dim ppd As New PrintDocument()
        '印刷ページイベントハンドラの追加
        AddHandler ppd.PrintPage, AddressOf PrintDocument1_PrintPage
        Dim dlg As New PrintDialog()
        dlg.Document = ppd
        ' memoryImage must stay alive until Print returns, because PrintPage reads it; it is
        ' disposed below whether the dialog was confirmed or cancelled.
        If dlg.ShowDialog() = DialogResult.OK Then
            '印刷する
            ppd.Print()
        End If

        memoryImage.Dispose()
    End Sub
    ''' <summary>
    ''' Copies the on-screen pixels of ctrl's client area into a new bitmap. Both Graphics objects
    ''' expose a GDI device context, and BitBlt copies from the control's DC to the bitmap's DC.
    ''' Because it reads the screen, whatever is visible over the control is what gets captured, and
    ''' the caller owns and disposes the returned bitmap.
    ''' </summary>
    Public Function CaptureControl(ByVal ctrl As Control) As Bitmap
        'コントロールの画像を取得
        Dim myGraphics As Graphics = ctrl.CreateGraphics()
        ' Passing myGraphics gives the bitmap the screen's resolution.
        Dim bmp As New Bitmap(ctrl.ClientRectangle.Width, ctrl.ClientRectangle.Height, myGraphics)
        Dim memoryGraphics As Graphics = Graphics.FromImage(bmp)
        Dim dc1 As IntPtr = myGraphics.GetHdc()
        Dim dc2 As IntPtr = memoryGraphics.GetHdc()
        ' Copies the full bitmap size from (0,0) of the client area to (0,0) of the bitmap.
        BitBlt(dc2, 0, 0, bmp.Width, bmp.Height, dc1, 0, 0, SRCCOPY)
        ' Each HDC is released before its Graphics is disposed, as GDI+ requires before the
        ' Graphics can be used again.
        myGraphics.ReleaseHdc(dc1)
        memoryGraphics.ReleaseHdc(dc2)
        memoryGraphics.Dispose()
        myGraphics.Dispose()

        Return bmp
    End Function

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Draws the snapshot 75 page units from the top-left corner of the printed page.
        e.Graphics.DrawImage(memoryImage, 75, 75)
    End Sub

    ''' <summary>
    ''' Hides the button and switches to a white background before capturing, so neither shows in
    ''' the printout. Refresh forces a repaint first because the capture copies what is on screen,
    ''' and both changes are undone after printing.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Button1.Hide()
        Me.BackColor = Color.White
        Me.Refresh()
        PrintForm(Me)
        Me.BackColor = SystemColors.Control
        Button1.Show()
    End Sub

    ''' <summary>
    ''' Draws the fraction ue over sita at (xx, yy) on g3, followed by optional italic moji and
    ''' plain ika, and returns the x just after everything drawn so that calls can be chained along
    ''' a line. Widths are estimated at 14 pixels per character. The bar spans the longer of
    ''' numerator and denominator plus 9, and the shorter one is centred. When sita is "0", only ue
    ''' is drawn, 13 pixels lower, with no bar.
    ''' </summary>
    Function bunsu3(xx As Integer, yy As Integer, ue As String, sita As String, moji As String, ika As String) As Integer

        Dim uelen As Integer, hase As Integer, moe As Integer, ike As Integer, owari As Integer
        Dim sitalen As Integer
        Dim ny As Integer, no As Integer, vam As Integer, vp As Integer
        Dim ue1 As String, ue2 As String, ue3 As String
        Dim kaz As Integer, kap As Integer, kal As Integer, kapy As Integer

        ue1 = ""
        ue2 = ""
        ue3 = ""
        uelen = ue.Length
        sitalen = sita.Length

        If sita = "0" Then
            '分子のみ
            '上描く
            g3.DrawString(ue, fnt, Brushes.Black, xx, yy + 13)
            ' Subtracting 9 makes the +9 added below land exactly at xx + uelen*14.
            owari = uelen * 14 - 9
        Else
            If uelen >= sitalen Then
                'x,yが途中にある？
                ny = -1
                ' vp adds 4 more pixels of lift when the italic letter is y.
                vp = 0   ' y/yが上のときすこし上のシフト量
                ' Picks the earlier of the first x and the first y, and ny stays -1 when neither
                ' is present; only this one letter is italicised, and any later x or y is drawn
                ' plainly.
                no = ue.IndexOf("x")
                vam = ue.IndexOf("y")
                If no >= 0 And vam >= 0 Then
                    If no < vam Then
                        ny = no
                        ue2 = "x"
                    Else
                        ny = vam
                        ue2 = "y"
                        vp = 4
                    End If
                End If
                If no >= 0 And vam < 0 Then
                    ny = no
                    ue2 = "x"
                End If
                If no < 0 And vam >= 0 Then
                    ny = vam
                    ue2 = "y"
                    vp = 4
                End If
                If ny >= 0 Then
                    'x,yが途中にある
                    kaz = ue.Length
                    ue1 = ue.Substring(0, ny)
                    kal = LenB(ue1)
                    ' kal - ny is the number of full-width characters in the prefix and 2*ny - kal
                    ' the number of half-width ones, weighted at 27.25 and 14.3 pixels. Example:
                    ' the prefix "12＋" has ny=3 and kal=4, so 1 full and 2 half: kap = 27.25 +
                    ' 28.6 = 55.85, stored as 56.
                    kap = 27.25 * (kal - ny) + 14.3 * (2 * ny - kal)
                    ' Adds one more full-width slot for the italic letter and pulls back 8 to get
                    ' where the text after it starts; for the same prefix 54.5 + 28.6 - 8 = 75.1,
                    ' stored as 75.
                    kapy = 27.25 * (kal - ny + 1) + 14.3 * (2 * ny - kal) - 8
                    g3.DrawString(ue1, fnt, Brushes.Black, xx, yy)
                    ' The italic letter is raised 6 pixels above the body text, plus vp for y.
                    g3.DrawString(ue2, fntcc, Brushes.Black, xx + kap + 1, yy - 6 - vp)
                    'x/yが途中まで描画
                    If kaz <= ny + 1 Then
                    Else
                        ' Only reached when the letter is not the last character.
                        ue3 = ue.Remove(0, ny + 1)
                        g3.DrawString(ue3, fnt, Brushes.Black, xx + kapy, yy)
                    End If

                    ' Centres the denominator: with ue "12x" and sita "5", hase = 2*14/2 = 14 and
                    ' owari = 42, so the bar runs from xx to xx+51.
                    hase = (uelen - sitalen) * 14 / 2
                    owari = uelen * 14
                    g3.DrawString(sita, fnt, Brushes.Black, xx + hase, yy + 28)
                    ' The bar sits at yy+27, between the numerator drawn at yy and the denominator
                    ' drawn at yy+28.
                    g3.DrawLine(pen2b, xx, yy + 27, xx + owari + 9, yy + 27)
                Else
                    'x,yがない
                    g3.DrawString(ue, fnt, Brushes.Black, xx + 1, yy + 0)
                    ' Same centring as above, without an italic letter.
                    hase = (uelen - sitalen) * 14 / 2
                    g3.DrawString(sita, fnt, Brushes.Black, xx + hase, yy + 28)
                    owari = uelen * 14
                    g3.DrawLine(pen2b, xx, yy + 27, xx + owari + 9, yy + 27)
                End If  'xy
            Else
                '上が下より小さいとき
                g3.DrawString(sita, fnt, Brushes.Black, xx + 1, yy + 28)
                ' Here the numerator is narrower, so it is centred over the denominator. A lone x
                ' or y is drawn italic with its own lift, while any x or y inside a longer ue
                ' stays plain.
                moe = (sitalen - uelen) * 14 / 2
                If ue = "x" Then
                    g3.DrawString("x", fntcc, Brushes.Black, xx + moe, yy - 6)
                ElseIf ue = "y" Then
                    g3.DrawString("y", fntcc, Brushes.Black, xx + moe, yy - 10)
                Else
                    g3.DrawString(ue, fnt, Brushes.Black, xx + moe, yy + 0)
                End If
                owari = sitalen * 14
                g3.DrawLine(pen2b, xx, yy + 27, xx + owari + 9, yy + 27)
            End If
        End If

        ' moji goes right after the bar's end and advances the result by a fixed 17 pixels,
        ' whatever its length.
        If moji = "" Then
            ike = 0
        Else
            g3.DrawString(moji, fntcc, Brushes.Black, xx + owari + 9, yy + 6)
            ike = 17
        End If

        If ika = "" Then
            hase = 0
        Else
            ' hase is reused here as the width of ika, at 14 pixels per character.
            hase = 14 * ika.Length
            g3.DrawString(ika, fnt, Brushes.Black, xx + owari + 9 + ike, yy + 13)
        End If

        ' Example: ue "12x", sita "5" and empty moji and ika give xx + 42 + 9 = xx + 51, the right
        ' end of the bar.
        bunsu3 = xx + owari + 9 + hase + ike

    End Function

    ''' <summary>
    ''' Draws st1 on one line at (xx, yy) with up to three occurrences of x or y set in the italic
    ''' font, and draws anything after the third plainly. Each pass finds the earliest remaining x
    ''' or y, draws the text before it, draws the letter raised 6 pixels, and carries on from an x
    ''' offset built with the same full/half-width estimate as bunsu3 (ny1, then ny1 + nw2). The
    ''' loop only runs for ub = 1, so the row offset yazu*(ub-1) is always 0, and an empty st1 draws
    ''' nothing.
    ''' </summary>
    Sub sikibun4(xx As Integer, yy As Integer, st1 As String)

        Dim bumb(15) As String
        Dim ub As Integer
        Dim ue1 As String, ue2 As String, ue3 As String, ue4 As String, ue5 As String, ue6 As String
        Dim su1p As Integer
        Dim ny1 As Integer, ny2 As Integer, ny3 As Integer, nw2 As Integer
        Dim ka1(15) As Integer, ka2(15) As Integer, hn1 As Integer, ou1 As String
        Dim yazu As Integer
        Dim nx As Integer
        Dim nom As Integer
        Dim ue As Integer, vam As Integer
        yazu = 40
        For ub = 1 To 1
            If st1.Length > 0 Then
                bumb(ub) = st1
                ou1 = ""
                If bumb(ub) Is Nothing Then
                Else
                    'x,yがある？
                    nom = -1
                    ue = bumb(ub).IndexOf("x")
                    vam = bumb(ub).IndexOf("y")
                    If ue >= 0 And vam >= 0 Then
                        If ue < vam Then
                            nom = ue
                            ou1 = "x"
                        Else
                            nom = vam
                            ou1 = "y"
                        End If
                    End If
                    If ue >= 0 And vam < 0 Then
                        nom = ue
                        ou1 = "x"
                    End If
                    If ue < 0 And vam >= 0 Then
                        nom = vam
                        ou1 = "y"
                    End If
                    su1p = bumb(ub).Length
                    If nom >= 0 Then
                        '1回目
                        ue1 = bumb(ub).Substring(0, nom)
                        ka1(ub) = LenB(ue1)

                        ' hn1 is the estimated width of the prefix, where the letter goes; ny1 is
                        ' that width plus one letter slot minus 8, where the next segment starts.
                        hn1 = 27.25 * (ka1(ub) - nom) + 14.3 * (2 * nom - ka1(ub))

                        ny1 = 27.25 * (ka1(ub) - nom + 1) + 14.3 * (2 * nom - ka1(ub)) - 8

                        g3.DrawString(ue1, fnt, Brushes.Black, xx + 0, yy + yazu * (ub - 1))
                        g3.DrawString(ou1, fntcc, Brushes.Black, xx + hn1 + 1, yy + yazu * (ub - 1) - 6)
                        'x/yが途中まで描画

                        If su1p <= nom + 1 Then
                        Else
                            ' Rest of the string after the first letter; everything drawn from it
                            ' is offset from xx + ny1.
                            ue2 = bumb(ub).Remove(0, nom + 1)

                            '2回目
                            ny2 = -1
                            ue = ue2.IndexOf("x")
                            vam = ue2.IndexOf("y")
                            If ue >= 0 And vam >= 0 Then
                                If ue < vam Then
                                    ny2 = ue
                                    ou1 = "x"
                                Else
                                    ny2 = vam
                                    ou1 = "y"
                                End If
                            End If
                            If ue >= 0 And vam < 0 Then
                                ny2 = ue
                                ou1 = "x"
                            End If
                            If ue < 0 And vam >= 0 Then
                                ny2 = vam
                                ou1 = "y"
                            End If
                            su1p = ue2.Length


                            If ny2 < 0 Then
                                g3.DrawString(ue2, fnt, Brushes.Black, xx + ny1 - 2, yy + yazu * (ub - 1))
                            Else
                                ue3 = ue2.Substring(0, ny2)
                                ka2(ub) = LenB(ue3)


                                hn1 = 27.25 * (ka2(ub) - ny2) + 14.3 * (2 * ny2 - ka2(ub))
                                ' nw2 is the width of the second prefix including its letter, so
                                ' the third segment starts at xx + ny1 + nw2.
                                nw2 = 27.25 * (ka2(ub) - ny2 + 1) + 14.3 * (2 * ny2 - ka2(ub)) - 8


                                g3.DrawString(ue3, fnt, Brushes.Black, xx + ny1, yy + yazu * (ub - 1))
                                g3.DrawString(ou1, fntcc, Brushes.Black, xx + ny1 + hn1 + 1, yy + yazu * (ub - 1) - 6)
                                'x/yが途中まで描画
                                If su1p <= ny2 + 1 Then
                                Else
                                    ue4 = ue2.Remove(0, ny2 + 1)


                                    '3回目
                                    nx = -1
                                    ue = ue4.IndexOf("x")
                                    vam = ue4.IndexOf("y")
                                    If ue >= 0 And vam >= 0 Then
                                        If ue < vam Then
                                            nx = ue
                                            ou1 = "x"
                                        Else
                                            nx = vam
                                            ou1 = "y"
                                        End If
                                    End If
                                    If ue >= 0 And vam < 0 Then
                                        nx = ue
                                        ou1 = "x"
                                    End If
                                    If ue < 0 And vam >= 0 Then
                                        nx = vam
                                        ou1 = "y"
                                    End If
                                    su1p = ue4.Length

                                    If nx >= 0 Then
                                        ue5 = ue4.Substring(0, nx)
                                        ka1(ub) = LenB(ue5)
                                        ' ny3 and hn1 measure the third prefix and the prefix plus
                                        ' its letter, reusing hn1 and ka1 from the earlier passes.
                                        ny3 = 27.25 * (ka1(ub) - nx) + 14.3 * (2 * nx - ka1(ub))

                                        hn1 = 27.25 * (ka1(ub) - nx + 1) + 14.3 * (2 * nx - ka1(ub)) - 8
                                        g3.DrawString(ue5, fnt, Brushes.Black, xx + ny1 + nw2, yy + yazu * (ub - 1))

                                        g3.DrawString(ou1, fntcc, Brushes.Black, xx + ny1 + nw2 + ny3 + 1, yy + yazu * (ub - 1) - 6)
                                        'x/yが途中まで描画
                                        If su1p <= nx + 1 Then
                                        Else
                                            ue6 = ue4.Remove(0, nx + 1)
                                            g3.DrawString(ue6, fnt, Brushes.Black, xx + ny1 + nw2 + hn1, yy + yazu * (ub - 1))
                                        End If
                                    Else
                                        g3.DrawString(ue4, fnt, Brushes.Black, xx + ny1 + nw2, yy + yazu * (ub - 1))
                                    End If
                                    st1 = ""
                                End If
                            End If
                        End If
                    Else
                        g3.DrawString(bumb(ub), fnt, Brushes.Black, xx + 0, yy + yazu * (ub - 1))
                    End If
                End If
            End If
            If st1 = "" Then
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Wraps st1 into at most 13 lines, 40 pixels apart from (xx, yy), and draws each line like
    ''' sikibun4 but italicises at most two x/y letters per line. Each line takes 21 characters,
    ''' plus extra characters when many of them are half-width, plus one trailing punctuation mark
    ''' so that the next line does not begin with it. Text left over after 13 lines is not drawn.
    ''' </summary>
    Sub sikibun3(xx As Integer, yy As Integer, st1 As String)

        Dim bumb(15) As String
        Dim ub As Integer
        Dim ue1 As String, ue2 As String, ue3 As String, ue4 As String

        Dim su1p As Integer
        Dim ny1 As Integer, ny2 As Integer, nw2 As Integer

        Dim ka1(15) As Integer, ka2(15) As Integer, hn1 As Integer, ou1 As String
        Dim yazu As Integer
        Dim ya As String
        Dim ny As Integer
        Dim ue As Integer, vam As Integer
        Dim kara As Integer
        yazu = 40

        For ub = 1 To 13
            If st1.Length > 0 Then
                ' A string of 21 characters or fewer becomes the last line as it is.
                If st1.Length > 21 Then
                    bumb(ub) = st1.Substring(0, 21)
                    ka1(ub) = LenB(bumb(ub))
                    kara = 0
                    ' 40 bytes or fewer in 21 characters means at least 2 half-width characters,
                    ' so the line grows by about half the shortfall from 42 bytes. The 0.1 makes
                    ' odd shortfalls round down: 42 - 39 = 3 gives 2.9/2 = 1.45, stored as 1 extra
                    ' character, and 42 - 37 = 5 gives 2.45, stored as 2.
                    If ka1(ub) <= 40 Then
                        kara = 42 - ka1(ub)
                        kara = (kara - 0.1) / 2
                        ' Caps the growth at the end of the string so that Substring and Remove
                        ' stay in range; ya then becomes empty and all of st1 is consumed.
                        If 21 + kara > st1.Length Then kara = st1.Length - 21
                        bumb(ub) = st1.Substring(0, 21 + kara)
                    End If
                    ya = st1.Remove(0, 21 + kara)
                    ' A comma, full-width comma or either width of the Japanese full stop is
                    ' pulled onto this line. sLeft returns "" for an empty remainder, so this
                    ' check does not throw at the end of the text.
                    If sLeft(ya, 1) = "," Or sLeft(ya, 1) = "，" Or sLeft(ya, 1) = "。" Or sLeft(ya, 1) = "｡" Then
                        bumb(ub) = st1.Substring(0, 21 + kara + 1)
                        st1 = st1.Remove(0, 21 + kara + 1)
                    Else
                        st1 = st1.Remove(0, 21 + kara)
                    End If
                Else
                    bumb(ub) = st1
                    st1 = ""
                End If
                ' ou1 only gets drawn when ny >= 0, and in that case it is always overwritten.
                ou1 = "x"
                ny = -1
                If bumb(ub) Is Nothing Then
                Else
                    'x,yがある？
                    ue = bumb(ub).IndexOf("x")
                    vam = bumb(ub).IndexOf("y")
                    If ue >= 0 And vam >= 0 Then
                        If ue < vam Then
                            ny = ue
                            ou1 = "x"
                        Else
                            ny = vam
                            ou1 = "y"
                        End If
                    End If
                    If ue >= 0 And vam < 0 Then
                        ny = ue
                        ou1 = "x"
                    End If
                    If ue < 0 And vam >= 0 Then
                        ny = vam
                        ou1 = "y"
                    End If

                    su1p = bumb(ub).Length
                    If ny >= 0 Then
                        '1回目
                        ue1 = bumb(ub).Substring(0, ny)
                        ka1(ub) = LenB(ue1)

                        ' Same width estimate as bunsu3: hn1 places the letter after the prefix,
                        ' and ny1 marks where the text after the letter starts.
                        hn1 = 27.25 * (ka1(ub) - ny) + 14.3 * (2 * ny - ka1(ub))

                        ny1 = 27.25 * (ka1(ub) - ny + 1) + 14.3 * (2 * ny - ka1(ub)) - 8

                        g3.DrawString(ue1, fnt, Brushes.Black, xx + 0, yy + yazu * (ub - 1))
                        g3.DrawString(ou1, fntcc, Brushes.Black, xx + hn1 + 1, yy + yazu * (ub - 1) - 6)
                        'x/yが途中まで描画
                        If su1p <= ny + 1 Then
                        Else
                            ue2 = bumb(ub).Remove(0, ny + 1)
                            '2回目
                            ny2 = -1
                            ue = ue2.IndexOf("x")
                            vam = ue2.IndexOf("y")
                            If ue >= 0 And vam >= 0 Then
                                If ue < vam Then
                                    ny2 = ue
                                    ou1 = "x"
                                Else
                                    ny2 = vam
                                    ou1 = "y"
                                End If
                            End If
                            If ue >= 0 And vam < 0 Then
                                ny2 = ue
                                ou1 = "x"
                            End If
                            If ue < 0 And vam >= 0 Then
                                ny2 = vam
                                ou1 = "y"
                            End If

                            su1p = ue2.Length
                            If ny2 < 0 Then
                                g3.DrawString(ue2, fnt, Brushes.Black, xx + ny1 - 2, yy + yazu * (ub - 1))
                            Else
                                ue3 = ue2.Substring(0, ny2)
                                ka2(ub) = LenB(ue3)

                                hn1 = 27.25 * (ka2(ub) - ny2) + 14.3 * (2 * ny2 - ka2(ub))
                                ' nw2 covers the second prefix plus its letter; the rest of the
                                ' line is drawn plainly from xx + ny1 + nw2, even if it contains
                                ' more x or y.
                                nw2 = 27.25 * (ka2(ub) - ny2 + 1) + 14.3 * (2 * ny2 - ka2(ub)) - 8

                                g3.DrawString(ue3, fnt, Brushes.Black, xx + ny1, yy + yazu * (ub - 1))
                                g3.DrawString(ou1, fntcc, Brushes.Black, xx + ny1 + hn1 + 1, yy + yazu * (ub - 1) - 6)
                                'x/yが途中まで描画
                                If su1p <= ny2 + 1 Then
                                Else
                                    ue4 = ue2.Remove(0, ny2 + 1)
                                    g3.DrawString(ue4, fnt, Brushes.Black, xx + ny1 + nw2, yy + yazu * (ub - 1))
                                End If
                            End If
                        End If
                    Else
                        g3.DrawString(bumb(ub), fnt, Brushes.Black, xx + 0, yy + yazu * (ub - 1))
                    End If
                End If
            End If
            ' The loop ends as soon as all the text is consumed.
            If st1 = "" Then
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Draws a brace spanning two formula rows: the "{" is drawn on the cleared scratch image,
    ''' which is then stretched to 100×200 at (xx-10, yy-10). The white background is copied too and
    ''' covers whatever already lies in that block of g3, so Load calls this before drawing that
    ''' problem's formulas.
    ''' </summary>
    Sub kakko(xx As Integer, yy As Integer)
        ' Clearing is needed because img2 is reused by every call.
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)
        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g3.DrawImage(img2, xx - 10, yy - 10, 100, 200)
    End Sub

    ''' <summary>
    ''' Copies indices 1 to 20 of Form31's arrays, so Form31 must have filled them before this form
    ''' loads. Six problems are then laid out 90 pixels apart (y = 20, 110, ..., 470): the number at
    ''' x 0, two given values at x 50 on rows 40 apart, the label 式 at x 500, a brace at 550, and
    ''' each formula string at 570.
    ''' </summary>
    Private Sub Form33_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim mko As Integer
        For i = 1 To 20
            monkota(i) = Form31.monkota(i)
            monkotas(i) = Form31.monkotas(i)
        Next

        ' A new Bitmap starts fully transparent, so the canvas is filled white before anything is
        ' drawn on it.
        g3.FillRectangle(Brushes.White, 0, 0, img3.Width, img3.Height)
        mko = 20
        g3.DrawString("１．", fnt, Brushes.Black, 0, mko)
        g3.DrawString("a=" & monkota(1), fnt, Brushes.Black, 50, mko)
        g3.DrawString("b=" & monkota(2), fnt, Brushes.Black, 50, mko + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, mko)
        kakko(550, mko)
        sikibun3(570, mko, monkotas(1))
        sikibun3(570, mko + 40, monkotas(2))
        mko = 110
        g3.DrawString("２．", fnt, Brushes.Black, 0, mko)
        g3.DrawString(monkota(3).ToString & "円切手　" & monkota(4) & "枚", fnt, Brushes.Black, 50, mko)
        g3.DrawString("20円切手　" & monkota(5) & "枚", fnt, Brushes.Black, 50, mko + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, mko)
        kakko(550, mko)
        sikibun3(570, mko, monkotas(3))
        sikibun3(570, mko + 40, monkotas(4))
        mko = 200
        g3.DrawString("３．", fnt, Brushes.Black, 0, mko)
        g3.DrawString("鉛筆　　" & monkota(6) & "円", fnt, Brushes.Black, 50, mko)
        g3.DrawString("ノート　" & monkota(7) & "円", fnt, Brushes.Black, 50, mko + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, mko)
        kakko(550, mko)
        sikibun3(570, mko, monkotas(5))
        sikibun3(570, mko + 40, monkotas(6))

        mko = 290
        g3.DrawString("４．", fnt, Brushes.Black, 0, mko)
        g3.DrawString("縦　" & monkota(8) & "cm", fnt, Brushes.Black, 50, mko)
        g3.DrawString("横　" & monkota(9) & "cm", fnt, Brushes.Black, 50, mko + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, mko)
        kakko(550, mko)
        sikibun3(570, mko, monkotas(7))
        sikibun3(570, mko + 40, monkotas(8))

        mko = 380
        g3.DrawString("５．", fnt, Brushes.Black, 0, mko)
        g3.DrawString("貨物列車の長さ　" & monkota(10) & "m", fnt, Brushes.Black, 50, mko)
        g3.DrawString("貨物列車の速さ　秒速" & monkota(11) & "m", fnt, Brushes.Black, 50, mko + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, mko)
        kakko(550, mko)
        sikibun3(570, mko, monkotas(9))
        sikibun3(570, mko + 40, monkotas(10))

        mko = 470
        g3.DrawString("６．", fnt, Brushes.Black, 0, mko)
        ' Problem 6 takes its item names from monkotas(14) and (15) and has a third formula row,
        ' prefixed with または ("or").
        g3.DrawString(monkotas(14) & "　" & monkota(12) & "円", fnt, Brushes.Black, 50, mko)
        g3.DrawString(monkotas(15) & "　" & monkota(13) & "円", fnt, Brushes.Black, 50, mko + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, mko)
        kakko(550, mko)
        sikibun3(570, mko, monkotas(11))
        sikibun3(570, mko + 40, monkotas(12))
        sikibun3(570, mko + 80, "または　" & monkotas(13))


        ' Scales the 1000×800 canvas into 600×600, so the horizontal and vertical scales differ
        ' (0.6 and 0.75); the rest of the 800×800 img is left as created.
        g.DrawImage(img3, 0, 0, 600, 600)


        PictureBox1.Image = img

    End Sub

    ''' <summary>
    ''' Draws the integer fraction ue/si at (xx, yy), with π after it when pai is True, estimating
    ''' 18 pixels per digit. The bar covers the longer number plus a few pixels, and the shorter
    ''' number is centred. Example: ue 12 and si 5 give su 36, suhon 18 and hase 9, so 5 sits 9
    ''' pixels right and the bar runs from xx+2 to xx+45. Unlike bunsu3, it returns no end position.
    ''' </summary>
    Sub pbun(ByVal xx As Integer, ByVal yy As Integer, ue As Integer, si As Integer, pai As Boolean)
        Dim uet As String = ue.ToString
        Dim site As String = si.ToString
        Dim pays As String
        Dim kazu As Integer = uet.Length
        Dim kazu2 As Integer = site.Length
        Dim su As Integer, suhon As Integer
        Dim hase As Integer
        su = kazu * 18
        suhon = kazu2 * 18
        If pai = True Then
            pays = "π"
        Else
            pays = ""
        End If
        If kazu >= kazu2 Then
            g3.DrawLine(pen2b, xx + 2, yy + 17, xx + su + 9, yy + 17)
            g3.DrawString(uet, fnt, Brushes.Black, xx + 3, yy - 17)
            ' su - suhon is a multiple of 18, so halving it is exact.
            hase = (su - suhon) / 2
            g3.DrawString(site, fnt, Brushes.Black, xx + 3 + hase, yy + 17)
            g3.DrawString(pays, fnt, Brushes.Black, xx + su + 5, yy - 3)
        Else
            g3.DrawLine(pen2b, xx + 2, yy + 17, xx + suhon + 9, yy + 17)
            hase = (suhon - su) / 2
            g3.DrawString(uet, fnt, Brushes.Black, xx + 3 + hase, yy - 17)
            g3.DrawString(site, fnt, Brushes.Black, xx + 3, yy + 17)
            g3.DrawString(pays, fnt, Brushes.Black, xx + suhon + 5, yy - 3)
        End If
    End Sub

    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        'messagebox.showの戻り値を変数へセット
        Dim answer As DialogResult = MessageBox.Show(
            "クリックボードにコピーしますか？",
            "",
            MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        '押されたボタンを調べる
        If answer = DialogResult.Yes Then
            'コピーする画像の指定
            With PictureBox1
                'クリップボードへ変換
                If Not .Image Is Nothing Then
                    ' Passing True keeps the image on the clipboard after the application exits.
                    Clipboard.SetDataObject(.Image, True)
                End If
            End With
            '終了メッセージの表記
            MessageBox.Show("クリックボードにコピーしました。")
        End If
    End Sub

End Class


''' <summary>
''' Builds a six-problem worksheet as a bitmap, shows it in a picture box, and lets the user print
''' the form or copy the image to the clipboard. On load, values and expression strings are copied
''' from Form61 and drawn onto the 1000×800 canvas img3. Helper routines draw onto img3: a brace,
''' wrapped text rows that italicise lowercase x and y, and stacked fractions. The canvas is then
''' scaled into the 800×800 img shown in PictureBox1. Printing captures the form's client area into
''' memoryImage, and the PrintPage handler reads that field, so it must be set before Print runs.
''' </summary>
Public Class Form63
    ''' <summary>
    ''' Set by PrintForm and read by PrintDocument1_PrintPage, and it is disposed once printing
    ''' returns.
    ''' </summary>
    Dim memoryImage As Bitmap
    ''' <summary>
    ''' Holds the displayed picture: Form63_Load scales img3 into its top-left 600×600 area, and
    ''' this bitmap becomes PictureBox1.Image.
    ''' </summary>
    Dim img As New Bitmap(800, 800)
    Dim g As Graphics = Graphics.FromImage(img)
    ''' <summary>
    ''' Scratch bitmap used only by kakko to render one brace, which is then stretched onto img3.
    ''' </summary>
    Dim img2 As New Bitmap(100, 100)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    ''' <summary>
    ''' Main drawing surface; every layout routine draws here through g3 using pixel coordinates in
    ''' this 1000×800 space.
    ''' </summary>
    Dim img3 As New Bitmap(1000, 800)
    Dim g3 As Graphics = Graphics.FromImage(img3)

    Dim fntc As Font = New Font("Times New Roman", 26)
    ''' <summary>
    ''' Italic font used for the letters x and y and for the unknown after a fraction, setting them
    ''' apart from surrounding text in fnt.
    ''' </summary>
    Dim fntcc As Font = New Font("Times New Roman", 23, FontStyle.Italic)
    Dim fnt As Font = New Font("ＭＳ 明朝", 20)
    Dim pen2b As Pen = New Pen(Color.Black, 2)
    ''' <summary>
    ''' Indices 0 to 25 exist, but Form63_Load fills only 1 to 20. The rest keep 0 or Nothing.
    ''' </summary>
    Dim monkota(25) As Integer, monkotas(25) As String
    ''' <summary>
    ''' Shift_JIS counts full-width characters as 2 bytes and ASCII as 1. The layout code therefore
    ''' uses LenB minus Length as the number of full-width characters in a string.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        '   バイト数を返す 
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function

    ''' <summary>
    ''' When iLength exceeds the string length, the whole string is returned through the
    ''' function-name assignment instead of throwing.
    ''' </summary>
    Public Shared Function sRight(stTarget As String, iLength As Integer) As String
        If iLength > stTarget.Length Then
            sRight = stTarget
        Else
            '   右からiLength分を返す 
            Return stTarget.Substring(stTarget.Length - iLength)
        End If
    End Function

    ''' <summary>
    ''' sikibun3 uses this to read the first character of what remains; on an empty remainder it
    ''' returns "" instead of throwing.
    ''' </summary>
    Public Shared Function sLeft(stTarget As String, iLength As Integer) As String
        If iLength > stTarget.Length Then
            sLeft = stTarget
        Else
            '   左からiLength分を返す 
            Return stTarget.Substring(0, iLength)
        End If
    End Function

    ''' <summary>
    ''' Capture happens before the dialog opens, so the printed image shows the form as it was when
    ''' this was called. The image is disposed even when the user cancels.
    ''' </summary>
    Public Sub PrintForm(frm As Form)
        'イメージを取得する
        memoryImage = CaptureControl(frm)
        'PrintDocumentオブジェクトを作成する
        Dim pd As New PrintDocument()
        'PrintPageイベントハンドラを追加
        AddHandler pd.PrintPage,
            AddressOf PrintDocument1_PrintPage
        'ダイアログの設定
        Dim dlg As New PrintDialog()
        ' Print draws through the PrintPage handler, so memoryImage must stay alive until Print
        ' returns; only then is it disposed.
        dlg.Document = pd
        '印刷ダイアログを表示する
        If dlg.ShowDialog() = DialogResult.OK Then
            '印刷開始
            pd.Print()
        End If
        'リソースを解放する
        memoryImage.Dispose()
    End Sub

    ''' <summary>
    ''' Raster operation code telling BitBlt to copy source pixels unchanged.
    ''' </summary>
    Private Const SRCCOPY As Integer = &HCC0020
    <DllImport("gdi32.dll")>
    Private Shared Function BitBlt( _
    hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, _
    ByVal nWidth As Integer, ByVal nHeight As Integer, _
    ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, _
    ByVal dwRop As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Copies what is currently on screen in the control's client area, so the caller must repaint
    ''' the control first if it was just changed. The result is owned by the caller.
    ''' </summary>
    Public Function CaptureControl(ctrl As Control) As Bitmap
        'コントロールの画像取得のためのGraphicsオブジェクトを作成する
        Dim g1 As Graphics = ctrl.CreateGraphics()
        'Graphicsオブジェクトを取得
        Dim canvas As New Bitmap(ctrl.ClientRectangle.Width, ctrl.ClientRectangle.Height, g1)
        ' The canvas was created from g1, so it shares the screen graphics' resolution.
        Dim g2 As Graphics = Graphics.FromImage(canvas)
        'Graphicsのデバイスコンテキストを取得
        Dim dc1 As IntPtr = g1.GetHdc()
        ' Both device contexts stay locked until ReleaseHdc, so neither Graphics may be drawn on
        ' or disposed before the release below.
        Dim dc2 As IntPtr = g2.GetHdc()
        'Bitbltメソッドで画像をコピーする
        BitBlt(dc2, 0, 0, canvas.Width,
            canvas.Height, dc1, 0, 0, SRCCOPY)
        'デバイスコンテキストを解放する
        g1.ReleaseHdc(dc1)
        g2.ReleaseHdc(dc2)

        ' Disposal follows ReleaseHdc, keeping the GetHdc/ReleaseHdc pairing intact.
        g2.Dispose()
        g1.Dispose()
        Return canvas
    End Function
    ''' <summary>
    ''' HasMorePages is never set, so a print job is one page. The image is placed 75 units in from
    ''' the top-left corner of the page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object,
        e As System.Drawing.Printing.PrintPageEventArgs)
        '描画する
        e.Graphics.DrawImage(memoryImage, 75, 75)
    End Sub

    ''' <summary>
    ''' The button is hidden and the background turned white, and Refresh forces an immediate
    ''' repaint, so the screen capture shows neither the button nor the grey background. Both are
    ''' restored after printing.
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
    ''' Draws the fraction ue/sita at (xx, yy) on img3, then an optional italic letter moji and
    ''' trailing text ika. It returns the x coordinate just past everything drawn, so calls can be
    ''' chained along a row. Each character is allowed 14 pixels.
    ''' </summary>
    Public Function bunsu3(xx As Integer, yy As Integer, ue As String, sita As String, moji As String, ika As String) As Integer
        Dim uelen = ue.Length
        Dim sitalen = sita.Length
        Dim xkan As Integer, moji2 As Integer, ika2 As Integer
        Dim kei As Integer, bun As Integer
        ' A denominator of "0" means no fraction: ue is drawn alone, lowered 13 pixels. bun is
        ' reduced by 9 to cancel the +9 used later, so the end position is xx plus 14 per
        ' character.
        If sita = "0" Then
            g3.DrawString(ue, fnt, Brushes.Black, xx, yy + 13)
            bun = uelen * 14 - 9
        Else
            ' The longer of numerator and denominator sets the bar width. The shorter one is
            ' centred over or under it.
            If uelen >= sitalen Then
                Dim i As Integer, ix As Integer, jx As Integer, k As Integer, l As Integer, ni As Integer, ni2 As Integer
                Dim moji0 As String, moji1 As String
                Dim mojix = ""
                Dim ixue As Integer
                ixue = -1
                ni2 = 0
                ix = ue.IndexOf("x")
                jx = ue.IndexOf("y")
                ' When both letters occur, the earlier one is italicised. A y is drawn 4 pixels
                ' higher than an x (ni2).
                If ix >= 0 And jx >= 0 Then
                    If ix < jx Then
                        ixue = ix
                        mojix = "x"
                    Else
                        ixue = jx
                        mojix = "y"
                        ni2 = 4
                    End If
                End If
                If ix >= 0 And jx < 0 Then
                    ixue = ix
                    mojix = "x"
                End If
                If ix < 0 And jx >= 0 Then
                    ixue = jx
                    mojix = "y"
                    ni2 = 4
                End If
                If ixue >= 0 Then
                    k = ue.Length
                    moji0 = ue.Substring(0, ixue)
                    i = LenB(moji0)
                    ' i minus ixue counts full-width and 2*ixue minus i counts half-width
                    ' characters in the prefix, allowed 27.25 and 14.3 pixels. For prefix "2", ni
                    ' = 14 and l = 27.25 + 14.3 - 8, which converts to 34. So in "2x+3y" the x is
                    ' drawn at xx+15 and "+3y" at xx+34.
                    ni = 27.25 * (i - ixue) + 14.3 * (2 * ixue - i)
                    l = 27.25 * (i - ixue + 1) + 14.3 * (2 * ixue - i) - 8 'アルファベットの前に挿入できる分数の場所（ピクセル）
                    g3.DrawString(moji0, fnt, Brushes.Black, xx, yy)
                    g3.DrawString(mojix, fntcc, Brushes.Black, xx + ni + 1, yy - 6 - ni2)
                    If k > ixue + 1 Then
                        ' Only the first x or y is italicised here; any later letter stays in the
                        ' regular font inside moji1.
                        moji1 = ue.Remove(0, ixue + 1)
                        g3.DrawString(moji1, fnt, Brushes.Black, xx + l, yy)
                    End If
                    ' Centres the denominator. For ue "120" over "60", xkan = (3-2)*14/2 = 7. bun
                    ' = 42, so the bar runs from xx to xx+51.
                    xkan = (uelen - sitalen) * 14 / 2
                    bun = uelen * 14
                    g3.DrawString(sita, fnt, Brushes.Black, xx + xkan, yy + 28)
                    g3.DrawLine(pen2b, xx, yy + 27, xx + bun + 9, yy + 27)
                Else
                    g3.DrawString(ue, fnt, Brushes.Black, xx + 1, yy + 0)
                    xkan = (uelen - sitalen) * 14 / 2
                    g3.DrawString(sita, fnt, Brushes.Black, xx + xkan, yy + 28)
                    bun = uelen * 14
                    g3.DrawLine(pen2b, xx, yy + 27, xx + bun + 9, yy + 27)
                End If
            Else
                ' A single x or y numerator is italicised and centred; y is raised 4 pixels more
                ' than x, matching the offsets in the other branch.
                g3.DrawString(sita, fnt, Brushes.Black, xx + 1, yy + 28)
                xkan = (sitalen - uelen) * 14 / 2
                If ue = "x" Then
                    g3.DrawString("x", fntcc, Brushes.Black, xx + xkan, yy - 6)
                ElseIf ue = "y" Then
                    g3.DrawString("y", fntcc, Brushes.Black, xx + xkan, yy - 10)
                Else
                    g3.DrawString(ue, fnt, Brushes.Black, xx + xkan, yy + 0)
                End If
                bun = sitalen * 14
                g3.DrawLine(pen2b, xx, yy + 27, xx + bun + 9, yy + 27)
            End If
        End If
        ' The letter after the bar is allowed a fixed 17 pixels, and trailing text 14 per
        ' character.
        If moji = "" Then
            moji2 = 0
        Else
            g3.DrawString(moji, fntcc, Brushes.Black, xx + bun + 9, yy + 6)
            moji2 = 17
        End If
        If ika = "" Then
            ika2 = 0
        Else
            ika2 = ika.Length * 14
            g3.DrawString(ika, fnt, Brushes.Black, xx + bun + 9 + moji2, yy + 13)
        End If
        ' With ue "120", sita "60", moji "x" and ika "+", this is xx + 42 + 9 + 1*14 + 17 = xx +
        ' 82.
        kei = xx + bun + 9 + ika2 + moji2
        Return kei
    End Function
    ''' <summary>
    ''' Draws st1 on a single row at (xx, yy). Up to three lowercase x or y letters are set in
    ''' italics, and each text segment is placed by the same pixel-width formula as bunsu3.
    ''' </summary>
    Public Sub sikibun4(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String) '文章題の式を作る
        Dim moji(15) As String
        Dim ra0 As String, ra1 As String, ra2 As String, ra3 As String, ra4 As String, ra5 As String
        Dim ran0 As Integer, ran1 As Integer, ran2 As Integer, ran3 As Integer, ran4 As Integer, ran5 As Integer
        Dim ix As Integer, jx As Integer, ixue As Integer, ksu As Integer, rabun As Integer
        Dim mojix As String
        Dim suuji As Integer = 40
        Dim nanmoji0(15) As Integer, rank0(15) As Integer
        ' The loop runs once, so st1 is never wrapped; text of any length stays on one row.
        For rank = 1 To 1
            If st1.Length > 0 Then
                moji(rank) = st1
                mojix = ""
                ' -1 until an x or y is found, so a row without them is drawn whole.
                ixue = -1
                If moji(rank) IsNot Nothing Then
                    ix = moji(rank).IndexOf("x")
                    jx = moji(rank).IndexOf("y")
                    If ix >= 0 And jx >= 0 Then
                        If ix < jx Then
                            ixue = ix
                            mojix = "x"
                        Else
                            ixue = jx
                            mojix = "y"
                        End If
                    End If

                    If ix >= 0 And jx < 0 Then
                        ixue = ix
                        mojix = "x"
                    End If
                    If ix < 0 And jx >= 0 Then
                        ixue = jx
                        mojix = "y"
                    End If
                    rabun = moji(rank).Length
                    If ixue >= 0 Then
                        ' ran0 is where the first letter goes. ran2 is where text after it starts,
                        ' and later segments are offset from ran2.
                        ra0 = moji(rank).Substring(0, ixue)
                        ksu = LenB(ra0)
                        ran0 = 27.25 * (ksu - ixue) + 14.3 * (2 * ixue - ksu)
                        ran2 = 27.25 * (ksu - ixue + 1) + 14.3 * (2 * ixue - ksu) - 8 'アルファベットの前に挿入できる分数の場所（ピクセル）
                        g3.DrawString(ra0, fnt, Brushes.Black, xx + 0, yy + suuji * (rank - 1))
                        g3.DrawString(mojix, fntcc, Brushes.Black, xx + ran0 + 1, yy + suuji * (rank - 1) - 6)
                        If rabun > ixue + 1 Then
                            ' ra1 is what follows the first letter; it is searched again so a
                            ' second letter can be italicised.
                            ra1 = moji(rank).Remove(0, ixue + 1)
                            ix = ra1.IndexOf("x")
                            jx = ra1.IndexOf("y")
                            ixue = -1
                            If ix >= 0 And jx >= 0 Then
                                If ix < jx Then
                                    ixue = ix
                                    mojix = "x"
                                Else
                                    ixue = jx
                                    mojix = "y"
                                End If
                            End If

                            If ix >= 0 And jx < 0 Then
                                ixue = ix
                                mojix = "x"
                            End If
                            If ix < 0 And jx >= 0 Then
                                ixue = jx
                                mojix = "y"
                            End If
                            rabun = ra1.Length
                            If ixue >= 0 Then
                                ra2 = ra1.Substring(0, ixue)
                                ksu = LenB(ra2)
                                ran1 = 27.25 * (ksu - ixue) + 14.3 * (2 * ixue - ksu)
                                ran3 = 27.25 * (ksu - ixue + 1) + 14.3 * (2 * ixue - ksu) - 8 'アルファベットの前に挿入できる分数の場所（ピクセル）
                                ' Offsets accumulate: the second segment starts at ran2, and its
                                ' letter is ran1 further on. Text after it starts at ran2+ran3.
                                g3.DrawString(ra2, fnt, Brushes.Black, xx + ran2, yy + suuji * (rank - 1))
                                g3.DrawString(mojix, fntcc, Brushes.Black, xx + ran2 + ran1 + 1, yy + suuji * (rank - 1) - 6)
                                If rabun > ixue + 1 Then
                                    ra3 = ra1.Remove(0, ixue + 1)
                                    ix = ra3.IndexOf("x")
                                    jx = ra3.IndexOf("y")
                                    ixue = -1
                                    If ix >= 0 And jx >= 0 Then
                                        If ix < jx Then
                                            ixue = ix
                                            mojix = "x"
                                        Else
                                            ixue = jx
                                            mojix = "y"
                                        End If
                                    End If

                                    If ix >= 0 And jx < 0 Then
                                        ixue = ix
                                        mojix = "x"
                                    End If
                                    If ix < 0 And jx >= 0 Then
                                        ixue = jx
                                        mojix = "y"
                                    End If
                                    rabun = ra3.Length
                                    If ixue >= 0 Then
                                        ra4 = ra3.Substring(0, ixue)
                                        ksu = LenB(ra4)
                                        ran4 = 27.25 * (ksu - ixue) + 14.3 * (2 * ixue - ksu)
                                        ran5 = 27.25 * (ksu - ixue + 1) + 14.3 * (2 * ixue - ksu) - 8 'アルファベットの前に挿入できる分数の場所（ピクセル）
                                        g3.DrawString(ra4, fnt, Brushes.Black, xx + ran2 + ran3, yy + suuji * (rank - 1))
                                        g3.DrawString(mojix, fntcc, Brushes.Black, xx + ran2 + ran3 + ran4 + 1, yy + suuji * (rank - 1) - 6)
                                        If rabun > ixue + 1 Then
                                            ra5 = ra3.Remove(0, ixue + 1)
                                            ' Any letter after the third is left in the regular
                                            ' font inside ra5.
                                            g3.DrawString(ra5, fnt, Brushes.Black, xx + ran2 + ran3 + ran5, yy + suuji * (rank - 1))
                                        End If
                                    Else
                                        g3.DrawString(ra3, fnt, Brushes.Black, xx + ran2 + ran3, yy + suuji * (rank - 1))
                                    End If
                                    ' st1 is cleared only on this deepest path, but the
                                    ' single-pass loop ends after one row either way.
                                    st1 = ""
                                End If
                            Else
                                ' With no second letter, the rest of the row is drawn 2 pixels
                                ' left of the computed start.
                                g3.DrawString(ra1, fnt, Brushes.Black, xx + ran2 - 2, yy + suuji * (rank - 1))
                            End If
                        End If
                    Else
                        g3.DrawString(moji(rank), fnt, Brushes.Black, xx + 0, yy + suuji * (rank - 1))
                    End If
                End If
            End If
            If st1 = "" Then
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Word-wraps st1 into at most 13 rows, 40 pixels apart, starting at (xx, yy). In each row the
    ''' first two lowercase x or y letters are set in italics, using the same width formula as
    ''' bunsu3. It returns once the text is used up.
    ''' </summary>
    Public Sub sikibun3(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String) '文章題の式を作る
        Dim moji(15) As String
        Dim ra0 As String, ra1 As String, ra2 As String, ra3 As String
        Dim ran0 As Integer, ran1 As Integer, ran2 As Integer, ran3 As Integer
        Dim ix As Integer, jx As Integer, ixue As Integer, rabun As Integer
        Dim moji1 As String
        Dim mojix As String
        Dim suuji As Integer = 40
        Dim nanmoji1 As Integer
        Dim nanmoji0(15) As Integer, rank0(15) As Integer
        For rank = 1 To 13
            If st1.Length > 0 Then
                ' A row starts as 21 characters. Shorter text fits on one row.
                If st1.Length > 21 Then
                    moji(rank) = st1.Substring(0, 21)
                    rank0(rank) = LenB(moji(rank))
                    nanmoji1 = 0
                    ' Rows containing half-width characters are lengthened by about half the byte
                    ' shortfall from 42. For 21 ASCII characters: 42 - 21 = 21, then (21 - 0.1)/2
                    ' = 10.45, which converts to 10, so the row takes 31 characters. Subtracting
                    ' 0.1 makes a 0.5 result round down, as 10.9/2 gives 5, not 6.
                    If rank0(rank) <= 40 Then
                        nanmoji1 = 42 - rank0(rank)
                        nanmoji1 = (nanmoji1 - 0.1) / 2
                        ' The extension is capped so the Substring never runs past the end of st1.
                        If 21 + nanmoji1 > st1.Length Then nanmoji1 = st1.Length - 21
                        moji(rank) = st1.Substring(0, 21 + nanmoji1)
                    End If
                    moji1 = st1.Remove(0, 21 + nanmoji1)
                    ' A comma or full stop, half- or full-width, that would open the next row is
                    ' pulled onto this one instead.
                    If sLeft(moji1, 1) = "," Or sLeft(moji1, 1) = "，" _
                     Or sLeft(moji1, 1) = "。" Or sLeft(moji1, 1) = "｡" Then
                        moji(rank) = st1.Substring(0, 21 + nanmoji1 + 1)
                        st1 = st1.Remove(0, 21 + nanmoji1 + 1)
                    Else
                        st1 = st1.Remove(0, 21 + nanmoji1)
                    End If
                Else
                    moji(rank) = st1
                    st1 = ""
                End If

                ' Only used when a letter is found, at which point it is overwritten; the initial
                ' "x" does not affect drawing.
                mojix = "x"
                ixue = -1
                If moji(rank) IsNot Nothing Then
                    ix = moji(rank).IndexOf("x")
                    jx = moji(rank).IndexOf("y")
                    If ix >= 0 And jx >= 0 Then
                        If ix < jx Then
                            ixue = ix
                            mojix = "x"
                        Else
                            ixue = jx
                            mojix = "y"
                        End If
                    End If

                    If ix >= 0 And jx < 0 Then
                        ixue = ix
                        mojix = "x"
                    End If
                    If ix < 0 And jx >= 0 Then
                        ixue = jx
                        mojix = "y"
                    End If
                    rabun = moji(rank).Length
                    If ixue >= 0 Then
                        ra0 = moji(rank).Substring(0, ixue)
                        nanmoji0(rank) = LenB(ra0)
                        ' Same placement as in bunsu3: 27.25 pixels per full-width and 14.3 per
                        ' half-width character before the letter.
                        ran0 = 27.25 * (nanmoji0(rank) - ixue) + 14.3 * (2 * ixue - nanmoji0(rank))
                        ran2 = 27.25 * (nanmoji0(rank) - ixue + 1) + 14.3 * (2 * ixue - nanmoji0(rank)) - 8 'アルファベットの前に挿入できる分数の場所（ピクセル）
                        g3.DrawString(ra0, fnt, Brushes.Black, xx + 0, yy + suuji * (rank - 1))
                        g3.DrawString(mojix, fntcc, Brushes.Black, xx + ran0 + 1, yy + suuji * (rank - 1) - 6)
                        If rabun > ixue + 1 Then
                            ra1 = moji(rank).Remove(0, ixue + 1)
                            ixue = -1
                            ix = ra1.IndexOf("x")
                            jx = ra1.IndexOf("y")
                            If ix >= 0 And jx >= 0 Then
                                If ix < jx Then
                                    ixue = ix
                                    mojix = "x"
                                Else
                                    ixue = jx
                                    mojix = "y"
                                End If
                            End If
                            If ix >= 0 And jx < 0 Then
                                ixue = ix
                                mojix = "x"
                            End If
                            If ix < 0 And jx >= 0 Then
                                ixue = jx
                                mojix = "y"
                            End If
                            rabun = ra1.Length
                            If ixue >= 0 Then
                                ra2 = ra1.Substring(0, ixue)
                                nanmoji0(rank) = LenB(ra2)
                                ran1 = 27.25 * (nanmoji0(rank) - ixue) + 14.3 * (2 * ixue - nanmoji0(rank))
                                ran3 = 27.25 * (nanmoji0(rank) - ixue + 1) + 14.3 * (2 * ixue - nanmoji0(rank)) - 8 'アルファベットの前に挿入できる分数の場所（ピクセル）
                                g3.DrawString(ra2, fnt, Brushes.Black, xx + ran2, yy + suuji * (rank - 1))
                                g3.DrawString(mojix, fntcc, Brushes.Black, xx + ran2 + ran1 + 1, yy + suuji * (rank - 1) - 6)
                                ' A third letter onward is not italicised; it stays inside ra3 in
                                ' the regular font.
                                If rabun > ixue + 1 Then
                                    ra3 = ra1.Remove(0, ixue + 1)
                                    g3.DrawString(ra3, fnt, Brushes.Black, xx + ran2 + ran3, yy + suuji * (rank - 1))
                                End If
                            Else
                                g3.DrawString(ra1, fnt, Brushes.Black, xx + ran2 - 2, yy + suuji * (rank - 1))
                            End If
                        End If
                    Else
                        g3.DrawString(moji(rank), fnt, Brushes.Black, xx + 0, yy + suuji * (rank - 1))
                    End If
                End If
            End If
            ' Rows continue until st1 is empty. Text needing more than 13 rows is cut off
            ' silently. An empty st1 draws nothing.
            If st1 = "" Then
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Stretching the 100×100 brace to 100×200 makes one brace span the two 40-pixel rows of a
    ''' problem. The white background also overwrites that 100×200 area of img3 from (xx-10, yy-10).
    ''' For that reason, callers must draw the expressions after calling this, as Form63_Load does.
    ''' </summary>
    Public Sub kakko(xx As Integer, yy As Integer)

        'img2を白く塗りつぶす 
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)
        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g3.DrawImage(img2, xx - 10, yy - 10, 100, 200)
    End Sub
    ''' <summary>
    ''' Each problem follows one pattern: number at x=0, given values at x=50, a label at 500, a
    ''' brace at 550, then two expression rows at 570. Data comes from Form61, so that form's arrays
    ''' must be filled before this form loads.
    ''' </summary>
    Private Sub Form63_Load(sender As Object, e As EventArgs) Handles Me.Load
        For i = 1 To 20
            monkota(i) = Form61.monkota(i)
            monkotas(i) = Form61.monkotas(i)
        Next
        ' img3 starts transparent, so it is painted white first; otherwise the clipboard and
        ' displayed image would lack a white background.
        g3.FillRectangle(Brushes.White, 0, 0, img3.Width, img3.Height)
        Dim yy As Integer
        yy = 20
        g3.DrawString("１．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("Ａ　" + monkota(1).ToString + "個", fnt, Brushes.Black, 50, yy)
        g3.DrawString("Ｂ　" + monkota(2).ToString + "個", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(1))
        sikibun3(570, yy + 40, monkotas(2))
        yy = 110
        g3.DrawString("２．", fnt, Brushes.Black, 0, yy)
        g3.DrawString(monkota(3).ToString + "円　" + monkota(5).ToString + "個", fnt, Brushes.Black, 50, yy)
        g3.DrawString(monkota(4).ToString + "円　" + monkota(6).ToString + "個", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(3))
        sikibun3(570, yy + 40, monkotas(4))
        yy = 200
        g3.DrawString("３．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("Ａ　" + monkota(7).ToString + "枚", fnt, Brushes.Black, 50, yy)
        g3.DrawString("Ｂ　" + monkota(8).ToString + "枚", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(5))
        sikibun3(570, yy + 40, monkotas(6))
        yy = 290
        g3.DrawString("４．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("歩いた時間　" + monkotas(7), fnt, Brushes.Black, 50, yy)
        g3.DrawString("走った時間　" + monkotas(8), fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        Dim bun As Integer
        ' The first fraction returns its right edge, and the second fraction starts 10 pixels
        ' beyond it on the same row.
        bun = bunsu3(570, yy - 5, monkotas(9), "60", "x", "+")
        bunsu3(bun + 10, yy - 5, monkotas(10), "60", "y", "=" + monkotas(11))
        ' monkota(9)/100 is a floating-point division in VB, so a value of 150 shows as 1.5.
        sikibun3(570, yy + 40 + 5, "x+y=" + (monkota(9) / 100).ToString)
        yy = 380
        g3.DrawString("５．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("Ａ　" + monkota(10).ToString + "円", fnt, Brushes.Black, 50, yy)
        g3.DrawString("Ｂ　" + monkota(11).ToString + "円", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(12))
        sikibun3(570, yy + 40, monkotas(13))
        ' A third row starts further left at x=450, with two strings joined by four spaces and
        ' only one row drawn.
        sikibun4(450, yy + 80, monkotas(14) + "    " + monkotas(15))
        yy = 510
        g3.DrawString("６．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("Ａ　" + monkota(12).ToString + "枚", fnt, Brushes.Black, 50, yy)
        g3.DrawString("Ｂ　" + monkota(13).ToString + "枚", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(16))
        sikibun3(570, yy + 40, monkotas(17))
        ' Scaling 1000×800 into 600×600 shrinks the picture by 0.6 horizontally and 0.75
        ' vertically, so the shown image is slightly compressed sideways.
        g.DrawImage(img3, 0, 0, 600, 600)
        PictureBox1.Image = img
    End Sub

    ''' <summary>
    ''' Draws the integer fraction ue/si centred on row yy, allowing 18 pixels per digit, and
    ''' optionally adds π after the bar. For 12 over 5: the bar runs from xx+2 to xx+45, the 5 sits
    ''' 9 pixels in, and π is at xx+41.
    ''' </summary>
    Public Sub pbun(ByVal xx As Integer, ByVal yy As Integer, ByVal ue As Integer, ByVal si As Integer, ByVal pai As Boolean)
        Dim u As String, s As String
        Dim uelen As Integer, silen As Integer
        Dim uew As Integer, siw As Integer
        Dim s2 As Integer
        Dim pais As String

        u = ue.ToString
        s = si.ToString
        uelen = u.Length
        silen = s.Length
        uew = uelen * 18
        siw = silen * 18
        If pai = True Then
            pais = "π"
        Else
            pais = ""
        End If
        If uelen >= silen Then
            g3.DrawLine(pen2b, xx + 2, yy + 17, xx + uew + 9, yy + 17)
            g3.DrawString(u, fnt, Brushes.Black, xx + 3, yy - 17)
            ' Half the width difference centres the shorter denominator under the numerator.
            s2 = (uew - siw) / 2
            g3.DrawString(s, fnt, Brushes.Black, xx + 3 + s2, yy + 17)
            g3.DrawString(pais, fnt, Brushes.Black, xx + uew + 5, yy - 3)
        Else
            g3.DrawLine(pen2b, xx + 2, yy + 17, xx + siw + 9, yy + 17)
            s2 = (siw - uew) / 2
            g3.DrawString(u, fnt, Brushes.Black, xx + 3 + s2, yy - 17)
            g3.DrawString(s, fnt, Brushes.Black, xx + 3, yy + 17)
            g3.DrawString(pais, fnt, Brushes.Black, xx + siw + 5, yy - 3)
        End If
    End Sub
    ''' <summary>
    ''' Copies the displayed image only after the user confirms with Yes. Passing True asks the
    ''' clipboard to keep the data after the program exits.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        Dim result As DialogResult = MessageBox.Show("クリックボードにコピーしますか？", "",
    MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If result = DialogResult.Yes Then
            With PictureBox1
                If .Image IsNot Nothing Then
                    Clipboard.SetDataObject(PictureBox1.Image, True)
                End If
            End With
            MessageBox.Show("クリックボードにコピーしました。")
        End If
    End Sub


End Class

''' <summary>
''' Builds a printable worksheet of six two-unknown word problems as an image. On load it copies
''' twenty numbers and twenty equation strings from Form11 and writes each problem's labels on the
''' 1000x800 canvas img3. Each problem also gets a stretched brace from kakko and its equations,
''' drawn by sikibun3 or bunsu3, which italicise x and y and estimate text widths from Shift_JIS
''' byte counts. Every drawing helper writes through g3, so all of them must finish before the load
''' handler scales img3 into img for PictureBox1. Button1 prints a screen capture of the client
''' area, passed through memoryImage to the PrintPage handler, and a click on the picture copies img
''' to the clipboard.
''' </summary>
Public Class Form13
    ''' <summary>
    ''' Holds the captured form image only while PrintForm runs. It is set before printing, read by
    ''' the PrintPage handler and disposed once printing finishes.
    ''' </summary>
    Dim memoryImage As Bitmap
    ''' <summary>
    ''' This is the image PictureBox1 shows and the clipboard copy takes. Only its top-left 600x600
    ''' area is painted, so the rest stays as the new bitmap left it.
    ''' </summary>
    Dim img As New Bitmap(800, 800)
    Dim g As Graphics = Graphics.FromImage(img)
    ''' <summary>
    ''' Scratch surface for kakko. It is cleared and redrawn on every call, then stretched onto
    ''' img3.
    ''' </summary>
    Dim img2 As New Bitmap(100, 100)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    ''' <summary>
    ''' Main canvas that bunsu3, sikibun3, sikibun4, kakko and pbun all draw into through g3.
    ''' </summary>
    Dim img3 As New Bitmap(1000, 800)
    Dim g3 As Graphics = Graphics.FromImage(img3)
    Dim fntc As New Font("Times New Roman", 26)
    ''' <summary>
    ''' Italic face for the raised x and y letters and for the trailing moji text in bunsu3.
    ''' </summary>
    Dim fntcc As New Font("Times New Roman", 23, FontStyle.Italic)
    ''' <summary>
    ''' Face for ordinary equation and label text. The layout code uses fixed pixel constants and
    ''' never measures strings, so changing this font does not move anything.
    ''' </summary>
    Dim fnt As New Font("ＭＳ 明朝", 20)

    Dim pen2b As Pen = New Pen(Color.Black, 2)
    ''' <summary>
    ''' Only indexes 1 to 20 are used, filled in Form13_Load. Index 0 is never read.
    ''' </summary>
    Dim monkota(20) As Integer
    Dim monkotas(20) As String
    ''' <summary>
    ''' Raster operation that copies source pixels straight to the destination, passed to BitBlt in
    ''' CaptureControl.
    ''' </summary>
    Private Const SRCCOPY As Integer = &HCC0020
    ''' <summary>
    ''' GDI call that copies a pixel rectangle between two device contexts. CaptureControl ignores
    ''' its Boolean result.
    ''' </summary>
    <DllImport("gdi32.dll")>
    Private Shared Function BitBlt( _
    ByVal hdcDest As IntPtr, _
    ByVal nXDest As Integer, _
    ByVal nYDest As Integer, _
    ByVal nWidth As Integer, _
    ByVal nHeight As Integer, _
    ByVal hdcSrc As IntPtr, _
    ByVal nXSrc As Integer, _
    ByVal nYSrc As Integer, _
    ByVal dwRop As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Returns the Shift_JIS byte count, so comparing it with the character count tells how many
    ''' characters are full-width. Every layout method uses it to estimate pixel widths.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Return sjisEnc.GetByteCount(stTarget)
    End Function
    ' *** sRight[文字列関数] 機能：指定された文字列から右側の指定バイト数を取り出す
    Public Shared Function sRight(ByVal stTarget As String, ByVal iLength As Integer) As String

        ' 指定された長さより対象文字列の長さの方が長い場合

        If iLength <= stTarget.Length Then

            ' 右側から指定バイト分の文字列を返す

            Return stTarget.Substring(stTarget.Length - iLength)
        Else

            ' 指定バイト数が対象文字列より長い場合、対象文字列をそのまま返す

            Return stTarget
        End If
    End Function

    ' *** sLeft[文字列関数] 機能：指定された文字列から左側の指定バイト数を取り出す
    Public Shared Function sLeft(ByVal stTarget As String, ByVal iLength As Integer) As String

        ' 指定された長さより対象文字列の長さの方が長い場合

        If iLength <= stTarget.Length Then

            ' 左側から指定バイト分の文字列を返す

            Return stTarget.Substring(0, iLength)
        Else

            ' 指定バイト数が対象文字列より長い場合、対象文字列をそのまま返す

            Return stTarget
        End If
    End Function

    ''' <summary>
    ''' Captures frm first, so the printout shows the form as it looked when the call began. A new
    ''' PrintDocument is made on each call, so the PrintPage handler is attached only once per
    ''' print. The capture is disposed whether or not the user confirms the dialog.
    ''' </summary>
    Public Sub PrintForm(ByVal frm As Form)
        memoryImage = CaptureControl(frm)
        Dim pd As New PrintDocument()
        AddHandler pd.PrintPage, AddressOf PrintDocument1_PrintPage
        Dim pdi As New PrintDialog()
        pdi.Document = pd

        If pdi.ShowDialog() = DialogResult.OK Then
            ' PrintPage runs during this call and reads memoryImage, so the Dispose below comes
            ' after the image is used.
            pd.Print()
        End If
        memoryImage.Dispose()
    End Sub

    ''' <summary>
    ''' Copies what the control's client area currently shows on screen into a new bitmap of the
    ''' same size, so borders and the title bar are left out. The caller owns the returned bitmap
    ''' and must dispose it.
    ''' </summary>
    Public Function CaptureControl(ByVal ctrl As Control) As Bitmap
        Dim graphSrc As Graphics = ctrl.CreateGraphics()
        '描写先のビットマップの作成
        Dim bmp As New Bitmap(ctrl.ClientRectangle.Width, _
                              ctrl.ClientRectangle.Height, _
                              graphSrc)
        ' The destination Graphics is created from the bitmap so that BitBlt can write straight
        ' into the bitmap's pixels.
        Dim graphDest As Graphics = Graphics.FromImage(bmp)

        'コントロール全体を描写するビットマップを作成
        Dim hdcSrc As IntPtr = graphSrc.GetHdc()
        ' While these device-context handles are held, neither Graphics may be used for GDI+
        ' drawing. Both handles are released before the objects are disposed.
        Dim hdcDest As IntPtr = graphDest.GetHdc()
        BitBlt(hdcDest, 0, 0, bmp.Width, bmp.Height, _
            hdcSrc, 0, 0, SRCCOPY)
        graphSrc.ReleaseHdc(hdcSrc)
        graphDest.ReleaseHdc(hdcDest)

        'リソースを解放する
        graphDest.Dispose()
        graphSrc.Dispose()

        Return bmp
    End Function

    Private Sub PrintDocument1_PrintPage( _
       ByVal sender As System.Object, _
       ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' Only one page is printed, because HasMorePages is left False. The capture is drawn at
        ' its own size, offset 75 units from the page origin.
        e.Graphics.DrawImage(memoryImage, 75, 75)
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The button is hidden and the background turned white before the capture, so neither
        ' appears in the printout. Both are restored after PrintForm returns.
        Button1.Hide()
        Me.BackColor = Color.White
        ' Refresh repaints the form at once. The BitBlt capture reads the pixels on screen, so
        ' without this the old colour or the button could still be copied.
        Me.Refresh()
        PrintForm(Me)

        Me.BackColor = SystemColors.Control
        Button1.Show()
    End Sub
    ''' <summary>
    ''' Draws ue over sita as a fraction at (xx, yy) on g3, followed by moji in italic and then ika.
    ''' It returns the x just past everything drawn, which callers use to chain terms. If sita is
    ''' "0", ue is drawn alone with no bar. Width allows 14 px per character of the longer part plus
    ''' 9. For example, ue "x", sita "60", moji "" and ika "+" return xx + 28 + 9 + 0 + 14 = xx +
    ''' 51.
    ''' </summary>
    Function bunsu3(xx As Integer, yy As Integer, ue As String, sita As String, moji As String, ika As String) As Integer
        Dim uelen, sitalen As Integer
        Dim ii2, it As Integer
        Dim mojihaba, ikahaba, kakkohaba As Integer
        Dim fy1 As Integer
        Dim uex As Integer
        Dim i, j, k As Integer
        Dim ue0 As String
        Dim ue2, sita2 As String

        uelen = ue.Length
        sitalen = sita.Length
        If (sita = "0") Then
            g3.DrawString(ue, fnt, Brushes.Black, xx, yy + 13)

            ' Subtracting 9 cancels the +9 added at the end, so a plain "5" returns xx + 14.
            mojihaba = uelen * 14 - 9
        Else
            If (uelen >= sitalen) Then
                '分子が大きいとき

                uex = -1
                ue0 = ""

                ' The earlier of the first x and first y becomes the raised letter. A y is lifted
                ' 4 px more than an x through fy1, which starts at 0 on every call because it is a
                ' local.
                j = ue.IndexOf("x")
                k = ue.IndexOf("y")
                If j >= 0 And k >= 0 Then
                    '指数がx切片とy切片を含んでいる
                    If j < k Then
                        uex = j
                        ue0 = "x"
                    Else
                        uex = k
                        ue0 = "y"
                        fy1 = 4
                    End If
                End If
                If j >= 0 And k < 0 Then
                    '指数がx切片を含んでいる
                    uex = j
                    ue0 = "x"
                End If
                If j < 0 And k >= 0 Then
                    '指数がy切片を含んでいる
                    uex = k
                    ue0 = "y"
                    fy1 = 4
                End If

                ' A letter was found, so the numerator is drawn in three pieces: the text before
                ' the letter, the letter raised in italic, and the text after it at offset i.
                If uex >= 0 Then
                    ii2 = ue.Length
                    ue2 = ue.Substring(0, uex)
                    ' Shift_JIS gives 2 bytes per full-width and 1 per half-width character. So it
                    ' minus uex counts the full-width characters before the letter, and 2*uex
                    ' minus it counts the half-width ones. j allows 27.25 px per full-width and
                    ' 14.3 px per half-width character. i adds one full-width slot for the letter,
                    ' less 8 px. For the prefix "3": j = 14 and i = 33.55, stored as 34.
                    it = LenB(ue2)

                    '指数xy文字を前半に入れる

                    j = 27.25 * (it - uex) + 14.3 * (2 * uex - it)
                    i = 27.25 * (it - uex + 1) + 14.3 * (2 * uex - it) - 8.0
                    g3.DrawString(ue2, fnt, Brushes.Black, xx + 0, yy + 0)
                    g3.DrawString(ue0, fntcc, Brushes.Black, xx + j + 1, yy - 6 - fy1)
                    '後半に行くだけ
                    If ii2 <= uex + 1 Then
                        '後文字無しの時
                    Else
                        ' The text after the letter starts at index uex + 1. This only runs when
                        ' at least one character follows the letter.
                        sita2 = ue.Remove(0, uex + 1)
                        '指数xy文字より後ろがある

                        g3.DrawString(sita2, fnt, Brushes.Black, xx + i, yy + 0)
                    End If

                    '分母
                    it = 14 * (uelen - sitalen) / 2  'xy文字の座標
                    ' it now centres the denominator. For uelen 3 and sitalen 1, the offset is
                    ' 14.
                    mojihaba = uelen * 14
                    ' The denominator sits 28 px below the numerator and is shifted right by the
                    ' centring offset it.
                    g3.DrawString(sita, fnt, Brushes.Black, xx + it, yy + 28)

                    '分数の線引く
                    g3.DrawLine(pen2b, xx + 0, yy + 27, xx + mojihaba + 9, yy + 27)
                Else
                    'xy指数を含んでいない
                    g3.DrawString(ue, fnt, Brushes.Black, xx + 1, yy + 0)
                    ' 14 * n / 2 is always a whole number (7 * n), so assigning it to the Integer
                    ' it never rounds. For a length difference of 2, the denominator moves 7 * 2 =
                    ' 14 px right.
                    it = 14 * (uelen - sitalen) / 2  'xy文字の座標
                    g3.DrawString(sita, fnt, Brushes.Black, xx + it, yy + 28)

                    mojihaba = uelen * 14
                    g3.DrawLine(pen2b, xx + 0, yy + 27, xx + mojihaba + 9, yy + 27)

                End If
            Else
                '分子より分母が大きいとき

                g3.DrawString(sita, fnt, Brushes.Black, xx + 1, yy + 28)
                ' Here the denominator is longer. It is drawn flush left, and the numerator is
                ' centred by 7 px per extra character.
                it = 14 * (sitalen - uelen) / 2  'xy文字の座標
                ' A single x or y numerator is drawn in italic and raised, with y 4 px higher than
                ' x. Any other numerator uses the normal font.
                If (ue = "x") Then
                    g3.DrawString("x", fntcc, Brushes.Black, xx + it, yy - 6)
                Else
                    If (ue = "y") Then
                        g3.DrawString("y", fntcc, Brushes.Black, xx + it, yy - 10)
                    Else
                        g3.DrawString(ue, fnt, Brushes.Black, xx + it, yy + 0)
                    End If
                End If
                ' The bar spans the denominator's width here, 14 px per character plus 9.
                mojihaba = sitalen * 14
                g3.DrawLine(pen2b, xx + 0, yy + 27, xx + mojihaba + 9, yy + 27)
            End If
        End If

        '分母と分子の後に＿＿＿＿有りの時は、線を描き座標として幅１７をとる。
        If (moji = "") Then
            ' With no moji, no space is reserved, so ika follows the bar's end directly.
            ikahaba = 0
        Else
            g3.DrawString(moji, fntcc, Brushes.Black, xx + mojihaba + 9, yy + 6)
            ' moji sits just past the bar and takes a fixed 17 px slot, whatever its length.
            ikahaba = 17
        End If

        If (ika = "") Then
            kakkohaba = 0
        Else
            ' ika is given 14 px per character and drawn at the row height of a lone numerator,
            ' level with the middle of the fraction.
            kakkohaba = 14 * ika.Length
            g3.DrawString(ika, fnt, Brushes.Black, xx + mojihaba + 9 + ikahaba, yy + 13)
        End If


        ' The returned x is the bar's right end plus the moji slot and the ika width. Form13_Load
        ' adds 10 to it for the next term.
        i = xx + mojihaba + 9 + kakkohaba + ikahaba
        bunsu3 = i
    End Function
    ''' <summary>
    ''' Draws st1 on one row, with its first three x or y letters in italic.
    ''' </summary>
    Sub sikibun4(xx As Integer, yy As Integer, st1 As String)
        Dim s(15) As String
        Dim s2, s3, s4, s5, s6, s7 As String
        Dim han(15) As Integer
        Dim h2(15) As Integer
        Dim ii As Integer
        Dim yg2 As Integer
        Dim kz As String
        Dim uex2(15) As Integer
        Dim uex0, uex3 As Integer
        Dim uex, uex01 As Integer
        Dim i, j, yk3, yk4 As Integer
        Dim yg, yk, yk2 As Integer
        Dim yk22 As Integer

        yk2 = 40
        ' On the first pass st1 is always either empty already or emptied here, so the Exit check
        ' at the end of the loop always leaves after row 1. Only s(1) is ever used.
        For ii = 1 To 13
            If st1.Length > 0 Then
                s(ii) = st1
                st1 = ""

                kz = ""
                uex = -1
                If Not s(ii) Is Nothing Then

                    ' The earlier of the first x or first y is the first letter to italicise. kz
                    ' records which letter it is, and uex stays -1 when neither appears.
                    uex2(ii) = s(ii).IndexOf("x")
                    uex01 = s(ii).IndexOf("y")
                    If uex2(ii) >= 0 And uex01 >= 0 Then
                        '指数がx切片とy切片を含んでいる
                        If uex2(ii) < uex01 Then
                            uex = uex2(ii)
                            kz = "x"
                        Else
                            uex = uex01
                            kz = "y"
                        End If
                    End If
                    If uex2(ii) >= 0 And uex01 < 0 Then
                        '指数がx切片を含んでいる
                        uex = uex2(ii)
                        kz = "x"
                    End If
                    If uex2(ii) < 0 And uex01 >= 0 Then
                        '指数がy切片を含んでいる
                        uex = uex01
                        kz = "y"
                    End If

                    yg = s(ii).Length

                    If uex >= 0 Then
                        s2 = s(ii).Substring(0, uex)
                        yg2 = LenB(s2)
                        ' yk is the estimated width of the text before the letter. i adds one
                        ' full-width slot for the letter, less 8 px, and marks where the text
                        ' after the letter begins.
                        yk = 27.25 * (yg2 - uex) + 14.3 * (2 * uex - yg2)
                        i = 27.25 * (yg2 - uex + 1) + 14.3 * (2 * uex - yg2) - 8.0
                        g3.DrawString(s2, fnt, Brushes.Black, xx + 0, yy + yk2 * (ii - 1))
                        g3.DrawString(kz, fntcc, Brushes.Black, xx + yk + 1, yy + yk2 * (ii - 1) - 6)

                        If yg <= uex + 1 Then
                            '後文字無しの時
                        Else

                            ' The remainder after the first letter is searched again, so a second
                            ' x or y in the same row is also drawn in italic.
                            s3 = s(ii).Remove(0, uex + 1)
                            uex2(ii) = s3.IndexOf("x")
                            uex01 = s3.IndexOf("y")
                            uex0 = -1

                            If uex2(ii) >= 0 And uex01 >= 0 Then
                                '指数がx切片とy切片を含んでいる
                                If uex2(ii) < uex01 Then
                                    uex0 = uex2(ii)
                                    kz = "x"
                                Else
                                    uex0 = uex01
                                    kz = "y"
                                End If
                            End If
                            If uex2(ii) >= 0 And uex01 < 0 Then
                                '指数がx切片を含んでいる
                                uex0 = uex2(ii)
                                kz = "x"
                            End If
                            If uex2(ii) < 0 And uex01 >= 0 Then
                                '指数がy切片を含んでいる
                                uex0 = uex01
                                kz = "y"
                            End If
                            yg2 = s3.Length
                            '指数があったとき
                            If uex0 >= 0 Then
                                s4 = s3.Substring(0, uex0)

                                '指数無しの局面 １つ目
                                '引数指数より前を表示する
                                yk22 = LenB(s4)
                                '符号無しの時
                                yk3 = 27.25 * (yk22 - uex0) + 14.3 * (2 * uex0 - yk22)
                                j = 27.25 * (yk22 - uex0 + 1) + 14.3 * (2 * uex0 - yk22) - 8.0

                                ' The second segment is offset by i, and its own letter by i plus
                                ' that segment's width yk3.
                                g3.DrawString(s4, fnt, Brushes.Black, xx + i, yy + yk2 * (ii - 1))
                                g3.DrawString(kz, fntcc, Brushes.Black, xx + i + yk3 + 1, yy + yk2 * (ii - 1) - 6)
                                '指数の後ろに括弧があり指数がある時
                                If yg2 <= uex0 + 1 Then
                                    '後文字無しの時
                                Else
                                    '指数があった時の引数指数より後ろがある
                                    s5 = s3.Remove(0, uex0 + 1)

                                    '指数を含んでいる時
                                    '引数の文字の後ろを見直して指数があればその文字より前を表示する
                                    uex2(ii) = s5.IndexOf("x")
                                    uex01 = s5.IndexOf("y")
                                    uex3 = -1
                                    If uex2(ii) >= 0 And uex01 >= 0 Then
                                        '指数がx切片とy切片を含んでいる
                                        If uex2(ii) < uex01 Then
                                            uex3 = uex2(ii)
                                            kz = "x"
                                        Else
                                            uex3 = uex01
                                            kz = "y"
                                        End If
                                    End If
                                    If uex2(ii) >= 0 And uex01 < 0 Then
                                        '指数がx切片を含んでいる
                                        uex3 = uex2(ii)
                                        kz = "x"
                                    End If
                                    If uex2(ii) < 0 And uex01 >= 0 Then
                                        '指数がy切片を含んでいる
                                        uex3 = uex01
                                        kz = "y"
                                    End If
                                    yg2 = s5.Length
                                    '指数があったとき
                                    If uex3 >= 0 Then
                                        s6 = s5.Substring(0, uex3)

                                        '指数無しの局面 3つ目
                                        '指数より前を表示する
                                        yk22 = LenB(s6)
                                        '符号無しの時
                                        yk4 = 27.25 * (yk22 - uex3) + 14.3 * (2 * uex3 - yk22)
                                        ' h2 holds the end of the third segment, relative to the
                                        ' start of the third piece, for placing the text that
                                        ' follows the third letter.
                                        h2(ii) = 27.25 * (yk22 - uex3 + 1) + 14.3 * (2 * uex3 - yk22) - 8.0

                                        g3.DrawString(s6, fnt, Brushes.Black, xx + i + j, yy + yk2 * (ii - 1))
                                        g3.DrawString(kz, fntcc, Brushes.Black, xx + i + j + yk4 + 1, yy + yk2 * (ii - 1) - 6)
                                        '指数の後ろに括弧があり指数がある時
                                        If yg2 <= uex3 + 1 Then
                                            '後文字無しの時
                                        Else
                                            '指数があった時の引数指数より後ろがある
                                            s7 = s5.Remove(0, uex3 + 1)
                                            ' Offsets add up along the row: i past the first
                                            ' letter, j past the second, h2 past the third. Any
                                            ' later x or y is drawn in the normal font.
                                            g3.DrawString(s7, fnt, Brushes.Black, xx + i + j + h2(ii), yy + yk2 * (ii - 1))
                                        End If
                                    Else
                                        '指数を含んでいない時
                                        g3.DrawString(s5, fnt, Brushes.Black, xx + i + j, yy + yk2 * (ii - 1))
                                    End If

                                End If
                            Else
                                '指数を含んでいない時
                                g3.DrawString(s3, fnt, Brushes.Black, xx + i - 2, yy + yk2 * (ii - 1))
                            End If
                        End If

                    Else
                        '指数を含んでいない時
                        g3.DrawString(s(ii), fnt, Brushes.Black, xx + 0, yy + yk2 * (ii - 1))
                    End If
                End If
            End If
            If st1 = "" Then
                Exit Sub
            End If
        Next ii
    End Sub

    ''' <summary>
    ''' Splits st1 into rows of roughly 42 Shift_JIS bytes, up to 13 rows spaced 40 px apart. In
    ''' each row the first x or y, and the first one after it, are drawn raised in italic. Text
    ''' still left after 13 rows is not drawn. st1 must not be Nothing, because its Length is read.
    ''' </summary>
    Sub sikibun3(xx As Integer, yy As Integer, st1 As String)
        '１３行４０文字ずつに分けて1行４０文字にする
        Dim s(15) As String
        Dim s2, s3, s4, s5, kz As String
        Dim han(15) As Integer
        Dim h2(15) As Integer
        Dim ii, ii2 As Integer
        Dim yg2 As Integer
        Dim uex2(15) As Integer
        Dim uex0 As Integer
        Dim uex01 As Integer
        Dim i, j, yk3, yk4 As Integer
        Dim yg, yk2, yk22 As Integer

        yk2 = 40
        For ii = 1 To 13
            '数文章st1が無くなるまで一行４０文字にしていく
            If st1.Length > 0 Then
                ' A string of 21 characters or fewer becomes one row as it is. Longer ones first
                ' take 21 characters and then widen the row if it is mostly half-width.
                If st1.Length > 21 Then
                    '文字だと最後の位置が０－４８だと全角だと２４となる
                    '仮定で２４文字にしておいてからバイト計算で調整する
                    s(ii) = st1.Substring(0, 21) '２４から３に数字を小さくすれば文字は大きくなる
                    han(ii) = LenB(s(ii))
                    '全角と半角と平仮名、漢字混合での文字長さ
                    '１行４２バイト、フォントが１９だと、１文字４２バイトなら１行丸々並ぶ
                    ii2 = 0
                    If han(ii) <= 40 Then
                        ' A row aims at 42 Shift_JIS bytes. With 21 half-width characters, han is
                        ' 21, ii2 becomes 21 and then 10.45, stored as 10, so the row holds 31
                        ' characters. With 21 full-width characters, han is 42, which is above 40,
                        ' so the row stays at 21. The 0.1 makes an odd gap round down, so 23 gives
                        ' 11, not 12.
                        ii2 = 42 - han(ii)
                        '奇数なら数を大きく偶数なら数を小さく
                        ii2 = (ii2 - 0.1) / 2
                        ' The clamp stops the row from reaching past the end of st1. For 25
                        ' half-width characters, ii2 falls from 10 to 4, so the row takes all 25
                        ' and nothing is left.
                        If 21 + ii2 > st1.Length Then ii2 = st1.Length - 21
                        s(ii) = st1.Substring(0, 21 + ii2)
                    End If
                    s2 = st1.Remove(0, 21 + ii2)

                    ' A comma or full stop that would start the next row is pulled onto this one
                    ' instead. sLeft of an empty remainder returns the empty string, so nothing
                    ' matches when the text is used up.
                    If sLeft(s2, 1) = "," Or sLeft(s2, 1) = "，" Or sLeft(s2, 1) = "。" Or
                        sLeft(s2, 1) = "｡" Then
                        s(ii) = st1.Substring(0, 21 + ii2 + 1)
                        st1 = st1.Remove(0, 21 + ii2 + 1)
                    Else
                        st1 = st1.Remove(0, 21 + ii2)
                    End If
                Else
                    s(ii) = st1
                    st1 = ""

                End If


                ' ii2 is reused here as the index of the first letter, with -1 meaning no x or y
                ' was found.
                kz = "x"
                ii2 = -1
                '数の時 符号つき数の時は指数で括弧を含んだとき
                If Not s(ii) Is Nothing Then
                    '符号有りの局面から数文章を求める

                    uex2(ii) = s(ii).IndexOf("x")
                    uex01 = s(ii).IndexOf("y")
                    If uex2(ii) >= 0 And uex01 >= 0 Then
                        '指数がx切片とy切片を含んでいる
                        If uex2(ii) < uex01 Then
                            ii2 = uex2(ii)
                            kz = "x"
                        Else
                            ii2 = uex01
                            kz = "y"
                        End If
                    End If
                    If uex2(ii) >= 0 And uex01 < 0 Then
                        '指数がx切片を含んでいる
                        ii2 = uex2(ii)
                        kz = "x"
                    End If
                    If uex2(ii) < 0 And uex01 >= 0 Then
                        '指数がy切片を含んでいる
                        ii2 = uex01
                        kz = "y"
                    End If

                    ' yg is the row's full length, used below to check whether any text follows
                    ' the first letter.
                    yg = s(ii).Length
                    '指数があったとき
                    If ii2 >= 0 Then
                        s2 = s(ii).Substring(0, ii2)

                        '指数無しの局面 １つ目
                        '引数指数より前を表示する

                        yg2 = LenB(s2)
                        '符号無しの時
                        yk3 = 27.25 * (yg2 - ii2) + 14.3 * (2 * ii2 - yg2)
                        ' This uses the same width rule as bunsu3. For the prefix "12", yk3 =
                        ' 28.6, stored as 29, and i = 47.85, stored as 48, which is where the text after
                        ' the letter starts.
                        i = 27.25 * (yg2 - ii2 + 1) + 14.3 * (2 * ii2 - yg2) - 8.0
                        '方程式式の指数の手前を表示 
                        g3.DrawString(s2, fnt, Brushes.Black, xx + 0, yy + yk2 * (ii - 1))
                        '肩の指数を表示
                        g3.DrawString(kz, fntcc, Brushes.Black, xx + yk3 + 1, yy + yk2 * (ii - 1) - 6)
                        '指数の後ろに括弧があり指数がある時
                        If yg <= ii2 + 1 Then
                            '後文字無しの時
                        Else
                            '指数があった時の引数指数より後ろがある
                            s3 = s(ii).Remove(0, ii2 + 1)
                            '指数を含んでいる時
                            '引数の文字の後ろを見直して指数があればその文字より前を表示する
                            uex2(ii) = s3.IndexOf("x")
                            ' The text after the first letter is searched again for the next x or
                            ' y. uex0 stays -1 if neither appears.
                            uex01 = s3.IndexOf("y")
                            uex0 = -1
                            If uex2(ii) >= 0 And uex01 >= 0 Then
                                '指数がx切片とy切片を含んでいる
                                If uex2(ii) < uex01 Then
                                    uex0 = uex2(ii)
                                    kz = "x"
                                Else
                                    uex0 = uex01
                                    kz = "y"
                                End If
                            End If
                            If uex2(ii) >= 0 And uex01 < 0 Then
                                '指数がx切片を含んでいる
                                uex0 = uex2(ii)
                                kz = "x"
                            End If
                            If uex2(ii) < 0 And uex01 >= 0 Then
                                '指数がy切片を含んでいる
                                uex0 = uex01
                                kz = "y"
                            End If
                            yg2 = s3.Length

                            '指数があったとき
                            If uex0 >= 0 Then
                                ' s4 is the text between the first and second letters. It starts
                                ' at i, and its letter is placed after the width yk4 that LenB
                                ' gives.
                                s4 = s3.Substring(0, uex0)

                                '指数無しの局面 3つ目
                                '指数より前を表示する

                                yk22 = LenB(s4)
                                '符号無しの時
                                yk4 = 27.25 * (yk22 - uex0) + 14.3 * (2 * uex0 - yk22)
                                ' j is measured from the start of s4, so the text after the second
                                ' letter goes at i + j.
                                j = 27.25 * (yk22 - uex0 + 1) + 14.3 * (2 * uex0 - yk22) - 8.0

                                g3.DrawString(s4, fnt, Brushes.Black, xx + i, yy + yk2 * (ii - 1))
                                g3.DrawString(kz, fntcc, Brushes.Black, xx + i + yk4 + 1, yy + yk2 * (ii - 1) - 6)

                                '指数の後ろに括弧があり指数がある時
                                If yg2 <= uex0 + 1 Then
                                    '後文字無しの時
                                Else
                                    '指数があった時の引数指数より後ろがある
                                    s5 = s3.Remove(0, uex0 + 1)
                                    ' A third x or y here stays in the normal font, because this
                                    ' method only checks for two letters per row.
                                    g3.DrawString(s5, fnt, Brushes.Black, xx + i + j, yy + yk2 * (ii - 1))
                                End If
                            Else
                                '指数を含んでいない時
                                g3.DrawString(s3, fnt, Brushes.Black, xx + i - 2, yy + yk2 * (ii - 1))
                            End If
                        End If

                    Else
                        '指数を含んでいない時
                        g3.DrawString(s(ii), fnt, Brushes.Black, xx + 0, yy + yk2 * (ii - 1))
                    End If

                End If
            End If
            ' The loop stops as soon as the text is used up. Otherwise the next pass starts the
            ' next row 40 px lower.
            If st1 = "" Then
                Exit Sub
            End If
        Next ii
    End Sub

    ''' <summary>
    ''' Draws a 26 pt "{" onto the cleared scratch image, then stretches the 100x100 image to
    ''' 100x200 at (xx-10, yy-10) so the brace spans two equation rows. The white background covers
    ''' that whole area of img3 too, so kakko must run before the equations to its right are drawn.
    ''' </summary>
    Sub kakko(xx As Integer, yy As Integer)
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)
        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g3.DrawImage(img2, xx - 10, yy - 10, 100, 200)
    End Sub
    ''' <summary>
    ''' Draws the integer fraction ue over si at 18 px per digit, centring the shorter number and
    ''' optionally adding π after the bar. For example, 3 over 12 gives widths 18 and 36, centres
    ''' the 3 by 9 px, ends the bar at xx + 45 and puts π at xx + 41.
    ''' </summary>
    Sub pbun(xx As Integer, yy As Integer, ue As Integer, si As Integer, pai As Boolean)
        Dim ustr, sstr As String
        Dim uue, ssi As Integer
        ustr = ue.ToString
        sstr = si.ToString
        uue = ustr.Length
        ssi = sstr.Length

        Dim st1 As String
        Dim mojihaba, mojihaba2 As Integer
        ' Digit counts come from ToString, so a minus sign counts as one more character of width.
        mojihaba = uue * 18
        mojihaba2 = ssi * 18
        Dim yg As Integer
        If pai = True Then
            st1 = "π"
        Else
            st1 = ""
        End If

        If uue >= ssi Then
            g3.DrawLine(pen2b, xx + 2, yy + 17, xx + mojihaba + 9, yy + 17)
            g3.DrawString(ustr, fnt, Brushes.Black, xx + 3, yy - 17)
            ' Both widths are multiples of 18, so the halved difference is a whole number and no
            ' rounding happens in the Integer assignment.
            yg = (mojihaba - mojihaba2) / 2
            g3.DrawString(sstr, fnt, Brushes.Black, xx + 3 + yg, yy + 17)
            g3.DrawString(st1, fnt, Brushes.Black, xx + mojihaba + 5, yy - 3)
        Else
            g3.DrawLine(pen2b, xx + 2, yy + 17, xx + mojihaba2 + 9, yy + 17)
            yg = (mojihaba2 - mojihaba) / 2
            g3.DrawString(ustr, fnt, Brushes.Black, xx + 3 + yg, yy - 17)
            g3.DrawString(sstr, fnt, Brushes.Black, xx + 3, yy + 17)
            g3.DrawString(st1, fnt, Brushes.Black, xx + mojihaba2 + 5, yy - 3)

        End If

    End Sub
    ''' <summary>
    ''' Copies Form11's values first, because every label and equation below reads them. Each
    ''' problem takes two 40 px rows, and problems start 80 to 90 px apart. Each row shows a number
    ''' label on the left, "式" at x 500, a brace at 550, and equations from x 570.
    ''' </summary>
    Private Sub Form13_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim yy, kx As Integer
        For ii = 1 To 20
            monkota(ii) = Form11.monkota(ii)
            monkotas(ii) = Form11.monkotas(ii)
        Next
        ' A new bitmap starts transparent, so img3 is filled white first. Otherwise the text would
        ' sit on an empty background when scaled and copied.
        g3.FillRectangle(Brushes.White, 0, 0, img3.Width, img3.Height)
        yy = 20
        g3.DrawString("１．", fnt, Brushes.Black, 0, yy)
        g3.DrawString(monkota(1).ToString + "人班　" & monkota(2) & "班", fnt, Brushes.Black, 50, yy)
        g3.DrawString(monkota(3).ToString + "人班　" & monkota(4) & "班", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        ' The brace is drawn before the two equations because its white fill covers x 540 to 640
        ' and would erase them.
        kakko(550, yy)
        sikibun3(570, yy, monkotas(1))
        sikibun3(570, yy + 40, monkotas(2))


        yy = 110
        g3.DrawString("２．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("亀　" & monkota(5) & "匹", fnt, Brushes.Black, 50, yy)
        g3.DrawString("フラミンゴ　" & monkota(6) & "羽", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(3))
        sikibun3(570, yy + 40, monkotas(4))

        yy = 200
        g3.DrawString("３．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("シュークリーム　" & monkota(7) & "個", fnt, Brushes.Black, 50, yy)
        g3.DrawString("ケーキ　" & monkota(8) & "個", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(5))
        sikibun3(570, yy + 40, monkotas(6))

        yy = 290
        g3.DrawString("４．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("みかん　" & monkota(9) & "個", fnt, Brushes.Black, 50, yy)
        g3.DrawString("りんご　" & monkota(10) & "個", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(7))
        sikibun3(570, yy + 40, monkotas(8))

        yy = 380
        g3.DrawString("５．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("(1)", fnt, Brushes.Black, 50, yy)
        g3.DrawString("歩いた時間　" & monkota(11) & "分", fnt, Brushes.Black, 100, yy)
        g3.DrawString("走った時間　" & monkota(12) & "分", fnt, Brushes.Black, 100, 40 + yy)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(9))
        sikibun3(570, yy + 40, monkotas(10))

        yy = 460
        g3.DrawString("(2)", fnt, Brushes.Black, 50, yy)
        g3.DrawString("歩いた距離　" & monkota(13) & "m", fnt, Brushes.Black, 100, yy)
        g3.DrawString("走った距離　" & monkota(14) & "m", fnt, Brushes.Black, 100, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(11))
        ' Here the second row is a sum of fractions. x over monkotas(12) is followed by "+", and
        ' the returned right edge, plus 10, places the y over monkotas(13) term and the "="
        ' result.
        kx = bunsu3(570, yy + 40 - 13, "x", monkotas(12), "", "+")
        bunsu3(kx + 10, yy + 40 - 13, "y", monkotas(13), "", "=" + monkotas(14))

        yy = 550
        g3.DrawString("６．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("(1)", fnt, Brushes.Black, 50, yy)
        g3.DrawString("南地区　" & monkota(15) & "人", fnt, Brushes.Black, 100, yy)
        g3.DrawString("北地区　" & monkota(16) & "人", fnt, Brushes.Black, 100, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(15))
        sikibun3(570, yy + 40, monkotas(16))

        yy = 630
        g3.DrawString("(2)", fnt, Brushes.Black, 50, yy)
        g3.DrawString("南地区　" & monkota(17) & "人", fnt, Brushes.Black, 100, yy)
        g3.DrawString("北地区　" & monkota(18) & "人", fnt, Brushes.Black, 100, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(17))
        ' The numerators are "1" with x and y drawn after each bar as moji, giving terms of the
        ' form 1/n x + 1/m y = value.
        kx = bunsu3(570, yy + 40 - 13, "1", monkotas(18), "x", "+")
        bunsu3(kx + 10, yy + 40 - 13, "1", monkotas(19), "y", "=" + monkotas(20))

        ' The 1000x800 canvas is squeezed into 600x600, scaling x by 0.6 and y by 0.75, so text is
        ' compressed unevenly.
        g.DrawImage(img3, 0, 0, 600, 600)
        PictureBox1.Image = img
    End Sub


    ''' <summary>
    ''' Asks first, then copies whatever PictureBox1 shows, which after loading is img.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick

        '確認のメッセージボックスを表示する
        Dim result As DialogResult = MessageBox.Show("クリックボードにコピーしますか？",
            "",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Information)

        If result = DialogResult.Yes Then
            'PictureBoxに表示されている画像を取得する
            Dim img2 As System.Drawing.Image
            With PictureBox1
                ' This local img2 hides the field of the same name, so the scratch bitmap kakko
                ' uses is left as it is.
                img2 = .Image
            End With

            ' True tells the clipboard to keep the image after this program exits.
            If img2 IsNot Nothing Then
                'クリップボードに画像をコピーする
                Clipboard.SetDataObject(img2, True)
            End If

            ' The confirmation appears even when there was no image to copy.
            MessageBox.Show("クリックボードにコピーしました。")
        End If
    End Sub
End Class

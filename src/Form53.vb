''' <summary>
''' Draws six numbered questions onto the 1000×800 bitmap img3, then scales it into the picture box.
''' Each question gets its given data and a braced group of answer expressions. The Load handler
''' copies the numbers and expression strings from Form51. It lays each question out with three
''' helpers: sikibun3 draws wrapped lines with italic x and y, bunsu3 draws stacked fractions and
''' returns the x where the next piece starts, and kakko draws the brace. All helpers draw through
''' the shared g3, so they must run after g3 exists and before the final copy into img. A button
''' prints a screen capture of the form, and clicking the picture offers to copy the image to the
''' clipboard.
''' </summary>
Public Class Form53
    ''' <summary>
    ''' Holds the screen capture between PrintForm and the PrintPage handler, which draws it;
    ''' PrintForm disposes it once printing returns.
    ''' </summary>
    Dim memoryImage As Bitmap
    ''' <summary>
    ''' GDI BitBlt, used by CaptureControl to copy pixels from the control's device context into the
    ''' bitmap's.
    ''' </summary>
    Private Declare Function BitBlt Lib "gdi32.dll" Alias "BitBlt" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean
    ''' <summary>
    ''' Raster operation that copies the source pixels unchanged to the destination.
    ''' </summary>
    Const SRCCOPY As Integer = &HCC0020
    ''' <summary>
    ''' 800×800 display bitmap; Load scales the finished sheet into its top-left 600×600 and hands
    ''' it to PictureBox1.
    ''' </summary>
    Dim img As New Bitmap(800, 800)
    Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(img)
    ''' <summary>
    ''' Scratch bitmap where kakko draws a single brace before stretching it onto the sheet.
    ''' </summary>
    Dim img2 As New Bitmap(100, 100)
    Dim g2 As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(img2)
    ''' <summary>
    ''' The sheet itself: every helper draws through g3 at unscaled coordinates, with answers
    ''' starting near x = 570 and questions reaching down to about y = 700.
    ''' </summary>
    Dim img3 As New Bitmap(1000, 800)
    Dim g3 As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(img3)
    ''' <summary>
    ''' fntcc is the italic font used for the variables x and y and for bunsu3's moji text, drawn 6
    ''' px higher than upright text so they line up.
    ''' </summary>
    Dim fntc As System.Drawing.Font = New System.Drawing.Font("Times New Roman", 26)
    Dim fntcc As System.Drawing.Font = New System.Drawing.Font("Times New Roman", 23, FontStyle.Italic)
    ''' <summary>
    ''' fnt is the upright font for labels and expression parts. The helpers' width constants (14
    ''' and 18 px per character in fractions, 14.3 and 27.25 per narrow and wide character in text)
    ''' are fixed numbers, so changing this font shifts all spacing.
    ''' </summary>
    Dim fnt As System.Drawing.Font = New System.Drawing.Font("ＭＳ 明朝", 20)
    ''' <summary>
    ''' fntt is a smaller font, used only for the raised "2" after "cm".
    ''' </summary>
    Dim fntt As System.Drawing.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12)
    ''' <summary>
    ''' 2-px pen for fraction bars.
    ''' </summary>
    Dim pen2b As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, 2)
    '
    Dim monkota(25) As Integer
    ''' <summary>
    ''' monkota holds numeric data and monkotas the expression strings, both filled from Form51 for
    ''' indexes 1 to 23 in Load; index 0 is not read.
    ''' </summary>
    Dim monkotas(25) As String
    '
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        ' Counts bytes in Shift_JIS, where ASCII and half-width characters take one byte and
        ' full-width ones two. So a string of n characters and b bytes has b − n wide and 2n − b
        ' narrow characters; the width formulas in bunsu3, sikibun3 and sikibun4 rely on that
        ' split.
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function
    '
    '右からiLength文字切り出し
    '
    Public Shared Function sRight(ByVal stTarget As String, ByVal iLength As Integer) As String

        ' Returns the whole string when it is shorter than iLength, e.g. sRight("ab", 5) = "ab"; a
        ' negative iLength makes Substring throw.
        If iLength <= stTarget.Length Then
            sRight = stTarget.Substring(stTarget.Length - iLength)
        Else
            sRight = stTarget

        End If

    End Function
    '
    '左からiLength文字切り出し
    '
    Public Shared Function sLeft(ByVal stTarget As String, ByVal iLength As Integer) As String
        ' Same clamping as sRight: sLeft("", 1) gives "" rather than throwing, which sikibun3
        ' relies on when a line break reaches the end of the text.
        If iLength <= stTarget.Length Then
            sLeft = stTarget.Substring(0, iLength)

        Else
            sLeft = stTarget

        End If

    End Function
    ''' <summary>
    ''' Captures the form, lets the user choose a printer, and prints the capture through
    ''' PrintDocument1_PrintPage, which reads memoryImage. The field must be set before Print runs,
    ''' and it is disposed whether or not the dialog was confirmed.
    ''' </summary>
    Public Sub PrintForm(ByVal frm As Form)
        'フォームのイメージをキャプチャする
        memoryImage = CaptureControl(frm)
        'PrintDocumentオブジェクトの作成
        Dim pd As New System.Drawing.Printing.PrintDocument
        'PrintPageイベントハンドラの追加
        AddHandler pd.PrintPage, AddressOf PrintDocument1_PrintPage
        '印刷ダイアログの作成
        Dim pdlg As New System.Windows.Forms.PrintDialog
        ' Binding the dialog to pd means the printer picked in the dialog goes into pd's settings
        ' before Print.
        pdlg.Document = pd
        If pdlg.ShowDialog() = DialogResult.OK Then
            '印刷
            pd.Print()
        End If
        'リソースを解放する
        memoryImage.Dispose()
    End Sub
    'Control(Form1.Label1とか)や、Form(Me(自身))のイメージをキャプチャする
    Public Function CaptureControl(ByVal ctrl As Control) As Bitmap
        'コントロールのデバイスコンテキストを取得
        Dim myGraphic As Graphics = ctrl.CreateGraphics
        'イメージの作成
        Dim memoryImage As New Bitmap(ctrl.ClientRectangle.Width,
                                  ctrl.ClientRectangle.Height, myGraphic)
        'Graphicsオブジェクトの作成
        Dim memoryGraphic As Graphics = Graphics.FromImage(memoryImage)
        '画面全体をコピーする
        'ハンドルの取得
        Dim dc1 As IntPtr = myGraphic.GetHdc()
        ' Both HDCs are held only for the BitBlt and released before the Graphics objects are
        ' disposed; while an HDC is out, its Graphics cannot be drawn on.
        Dim dc2 As IntPtr = memoryGraphic.GetHdc()
        'コピー
        BitBlt(dc2, 0, 0, memoryImage.Width, memoryImage.Height,
               dc1, 0, 0, SRCCOPY)
        'ハンドルの解放
        myGraphic.ReleaseHdc(dc1)
        memoryGraphic.ReleaseHdc(dc2)
        'リソースを解放する
        memoryGraphic.Dispose()
        myGraphic.Dispose()
        ' BitBlt copied whatever was on screen in the client area at that moment; the bitmap now
        ' belongs to the caller, and PrintForm disposes it.
        Return memoryImage
    End Function
    ''' <summary>
    ''' Runs once per page during pd.Print. HasMorePages is left false, so the capture prints on a
    ''' single page, offset 75 units from the page origin.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object,
            ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        'Graphicsオブジェクト "e.Graphics"に描画
        e.Graphics.DrawImage(memoryImage, 75, 75)
    End Sub
    ''' <summary>
    ''' Hides the button and whitens the background before capturing, then restores both, so the
    ''' printout shows the form's contents on white without the button.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Button1.Hide()
        Me.BackColor = Color.White
        ' Refresh repaints immediately; CaptureControl copies screen pixels, so without it the
        ' capture could still show the button and the old colour.
        Me.Refresh()
        PrintForm(Me)
        Me.BackColor = SystemColors.Control
        Button1.Show()
    End Sub
    ''' <summary>
    ''' Draws fraction ue over sita on g3 (numerator top at yy, bar at yy + 27), optionally followed
    ''' by italic moji and upright ika. It returns the x just past everything drawn, so calls can
    ''' chain. Width is 14 px per character plus a 9-px bar overhang. Example: ue "125", sita "3",
    ''' moji "x", ika "+" gives stw = 42, bar from xx to xx + 51, denominator centred by 14, x at xx
    ''' + 51, "+" at xx + 68, return xx + 82.
    ''' </summary>
    Public Function bunsu3(ByVal xx As Integer, ByVal yy As Integer, ByVal ue As String, ByVal sita As String, ByVal moji As String, ByVal ika As String) As Integer
        Dim kk, mm, stw As Integer
        Dim uelen As Integer = ue.Length
        Dim sitalen As Integer = sita.Length

        ' A denominator of "0" means a whole number: ue is drawn alone at yy + 13, the same height
        ' as text following a fraction, with no bar.
        If sita = "0" Then
            g3.DrawString(ue, fnt, Brushes.Black, xx, yy + 13)
            ' Taking off 9 here cancels the 9 px bar overhang added to the return value, so a
            ' whole number advances by uelen * 14.
            stw = uelen * 14 - 9
        Else
            ' When the numerator is at least as long as the denominator, the bar follows the
            ' numerator and the denominator is centred under it.
            If uelen >= sitalen Then
                Dim lx, lxx, nx, lyx, ly, lyy, llxx, llyy As Integer
                Dim st, stc, st2 As String
                st = ""
                lxx = -1
                lyy = 0
                ' Only the first of x and y found in the numerator is set in italics; anything
                ' after it, including another variable, is drawn upright as st2.
                llxx = ue.IndexOf("x")

                llyy = ue.IndexOf("y")
                If llxx >= 0 And llyy >= 0 Then
                    If llxx < llyy Then
                        lxx = llxx
                        st = "x"
                    Else
                        lxx = llyy
                        st = "y"
                        ' y is raised 4 px more than x.
                        lyy = 4
                    End If
                End If
                If llxx >= 0 And llyy < 0 Then
                    lxx = llxx
                    st = "x"
                End If
                If llxx < 0 And llyy >= 0 Then
                    lxx = llyy
                    st = "y"
                    lyy = 4
                End If

                If lxx >= 0 Then
                    nx = ue.Length
                    stc = ue.Substring(0, lxx)
                    ly = LenB(stc)
                    ' Estimated pixel width of the text before the variable: 27.25 per wide and
                    ' 14.3 per narrow character, rounded when assigned to Integer. For ue "10x+1":
                    ' lxx = 2, stc "10", ly = 2, lx = 28.6 → 29, so x is drawn at xx + 30.
                    lx = 27.25 * (ly - lxx) + 14.3 * (2 * lxx - ly)
                    ' Start of the text after the variable: prefix width plus 27.25 for the
                    ' variable, less 8. For "10x+1" that is 27.25 + 28.6 − 8 = 47.85 → 48, so "+1"
                    ' starts at xx + 48.
                    lyx = 27.25 * (ly - lxx + 1) + 14.3 * (2 * lxx - ly) - 8

                    g3.DrawString(stc, fnt, Brushes.Black, xx, yy)
                    g3.DrawString(st, fntcc, Brushes.Black, xx + lx + 1, yy - 6 - lyy)
                    If nx > lxx + 1 Then
                        st2 = ue.Remove(0, lxx + 1)
                        g3.DrawString(st2, fnt, Brushes.Black, xx + lyx, yy)
                    End If
                    ' Centring offset for the shorter denominator: half of 14 px per extra
                    ' numerator character.
                    mm = 14 * (uelen - sitalen) / 2
                    stw = uelen * 14

                    g3.DrawString(sita, fnt, Brushes.Black, xx + mm, yy + 28)
                    g3.DrawLine(pen2b, xx, yy + 27, xx + stw + 9, yy + 27)
                Else
                    g3.DrawString(ue, fnt, Brushes.Black, xx + 1, yy + 0)

                    mm = 14 * (uelen - sitalen) / 2
                    g3.DrawString(sita, fnt, Brushes.Black, xx + mm, yy + 28)

                    stw = uelen * 14
                    g3.DrawLine(pen2b, xx, yy + 27, xx + stw + 9, yy + 27)

                End If
            Else
                ' When the denominator is longer, the bar follows it and the numerator is centred
                ' above. A lone x or y switches to the italic font and is raised 6 or 10 px.
                g3.DrawString(sita, fnt, Brushes.Black, xx + 1, yy + 28)

                ' e.g. ue "1", sita "250": mm = 14 and stw = 42.
                mm = 14 * (sitalen - uelen) / 2
                If ue = "x" Then
                    g3.DrawString("x", fntcc, Brushes.Black, xx + mm, yy - 6)
                Else
                    If ue = "y" Then
                        g3.DrawString("y", fntcc, Brushes.Black, xx + mm, yy - 10)

                    Else
                        g3.DrawString(ue, fnt, Brushes.Black, xx + mm, yy + 0)

                    End If
                End If

                stw = sitalen * 14
                g3.DrawLine(pen2b, xx, yy + 27, xx + stw + 9, yy + 27)
            End If

        End If
        '
        If moji = "" Then
            kk = 0
        Else
            ' moji is drawn in italics right after the bar's end and always reserves a fixed 17
            ' px.
            g3.DrawString(moji, fntcc, Brushes.Black, xx + stw + 9, yy + 6)
            kk = 17
        End If
        '
        If ika = "" Then
            mm = 0
        Else
            ' mm is reused: its centring value is no longer needed, and it now holds ika's width
            ' at 14 px per character. Both branches set it, so the return value never includes the
            ' centring offset.
            mm = 14 * ika.Length
            ' ika is drawn at yy + 13, level with a whole number. That is why callers pass a row's
            ' y minus 13 to line a fraction's trailing text up with that row.
            g3.DrawString(ika, fnt, Brushes.Black, xx + stw + 9 + kk, yy + 13)
        End If
        '
        bunsu3 = xx + stw + 9 + mm + kk
    End Function
    ''' <summary>
    ''' Draws st1 on a single line at (xx, yy) with up to three x or y variables in italics. Each is
    ''' the first x or y of what remains after the previous one, and text past the third is upright.
    ''' It does not wrap, so the loop body runs once.
    ''' </summary>
    Public Sub sikibun4(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim sts(15) As String
        Dim st, sttx, st2, st3, st4, st5, st6 As String
        Dim i As Integer
        Dim ms(15), nms(15) As Integer
        Dim lxx, llxx, llyy As Integer
        Dim chx, chx1, kawa As Integer
        Dim nx0, nx1, nx2 As Integer
        Dim lxx0, lyy0, lxx1, lyy1, lxx2, lyy2, lxx3 As Integer
        '60とか10x+1{
        kawa = 40

        For i = 1 To 1 Step 1
            If st1.Length > 0 Then

                sts(i) = st1

                st = ""
                lxx0 = -1

                If sts(i) IsNot Nothing Then

                    llxx = sts(i).IndexOf("x")
                    llyy = sts(i).IndexOf("y")
                    If llxx >= 0 And llyy >= 0 Then
                        If llxx < llyy Then
                            lxx0 = llxx
                            st = "x"
                        Else
                            lxx0 = llyy
                            st = "y"
                        End If
                    End If
                    If llxx >= 0 And llyy < 0 Then
                        lxx0 = llxx
                        st = "x"
                    End If
                    If llxx < 0 And llyy >= 0 Then
                        lxx0 = llyy
                        st = "y"
                    End If

                    lxx1 = sts(i).Length

                    If lxx0 >= 0 Then
                        st2 = sts(i).Substring(0, lxx0)
                        lyy0 = LenB(st2)
                        ' Same width estimate as bunsu3: lxx places the variable and nx0 is where
                        ' the next segment begins. nx1 and nx2 are measured within their own
                        ' segments, so each later segment starts at the sum of the earlier
                        ' offsets.
                        lxx = 27.25 * (lyy0 - lxx0) + 14.3 * (2 * lxx0 - lyy0)
                        nx0 = 27.25 * (lyy0 - lxx0 + 1) + 14.3 * (2 * lxx0 - lyy0) - 8

                        g3.DrawString(st2, fnt, Brushes.Black, xx + 0, yy + kawa * (i - 1))
                        g3.DrawString(st, fntcc, Brushes.Black, xx + lxx + 1, yy + kawa * (i - 1) - 6)

                        If lxx1 > lxx0 + 1 Then
                            st3 = sts(i).Remove(0, lxx0 + 1)


                            llxx = st3.IndexOf("x")
                            llyy = st3.IndexOf("y")
                            chx1 = -1
                            If llxx >= 0 And llyy >= 0 Then
                                If llxx < llyy Then
                                    chx1 = llxx
                                    st = "x"
                                Else

                                    chx1 = llyy
                                    st = "y"
                                End If
                            End If
                            If llxx >= 0 And llyy < 0 Then
                                chx1 = llxx
                                st = "x"
                            End If
                            If llxx < 0 And llyy >= 0 Then
                                chx1 = llyy
                                st = "y"
                            End If

                            lxx2 = st3.Length
                            If chx1 >= 0 Then

                                st4 = st3.Substring(0, chx1)
                                lyy1 = LenB(st4)
                                lxx = 27.25 * (lyy1 - chx1) + 14.3 * (2 * chx1 - lyy1)
                                nx1 = 27.25 * (lyy1 - chx1 + 1) + 14.3 * (2 * chx1 - lyy1) - 8

                                g3.DrawString(st4, fnt, Brushes.Black, xx + nx0, yy + kawa * (i - 1))
                                g3.DrawString(st, fntcc, Brushes.Black, xx + nx0 + lxx + 1, yy + kawa * (i - 1) - 6)

                                If lxx2 > chx1 + 1 Then
                                    st5 = st3.Remove(0, chx1 + 1)

                                    llxx = st5.IndexOf("x")

                                    llyy = st5.IndexOf("y")
                                    chx = -1
                                    If llxx >= 0 And llyy >= 0 Then
                                        If llxx < llyy Then
                                            chx = llxx
                                            st = "x"
                                        Else

                                            chx = llyy
                                            st = "y"
                                        End If
                                    End If
                                    If llxx >= 0 And llyy < 0 Then
                                        chx = llxx
                                        st = "x"
                                    End If
                                    If llxx < 0 And llyy >= 0 Then
                                        chx = llyy
                                        st = "y"
                                    End If
                                    '
                                    lxx3 = st5.Length
                                    If chx >= 0 Then
                                        st6 = st5.Substring(0, chx)
                                        lyy2 = LenB(st6)
                                        lxx = 27.25 * (lyy2 - chx) + 14.3 * (2 * chx - lyy2)
                                        nx2 = 27.25 * (lyy2 - chx + 1) + 14.3 * (2 * chx - lyy2) - 8

                                        g3.DrawString(st6, fnt, Brushes.Black, xx + nx0 + nx1, yy + kawa * (i - 1))
                                        g3.DrawString(st, fntcc, Brushes.Black, xx + nx0 + nx1 + lxx + 1, yy + kawa * (i - 1) - 6)
                                        If lxx3 > chx + 1 Then
                                            sttx = st5.Remove(0, chx + 1)
                                            g3.DrawString(sttx, fnt, Brushes.Black, xx + nx0 + nx1 + nx2, yy + kawa * (i - 1))
                                        End If
                                    Else
                                        g3.DrawString(st5, fnt, Brushes.Black, xx + nx0 + nx1, yy + kawa * (i - 1))
                                    End If
                                    st1 = ""
                                End If

                            Else
                                ' With no second variable, the remainder is pulled 2 px left.
                                g3.DrawString(st3, fnt, Brushes.Black, xx + nx0 - 2, yy + kawa * (i - 1))
                            End If

                        End If

                    Else
                        g3.DrawString(sts(i), fnt, Brushes.Black, xx + 0, yy + kawa * (i - 1))

                    End If


                End If


            End If

            If st1 = "" Then Exit Sub
        Next


    End Sub
    ''' <summary>
    ''' Draws st1 as up to 13 lines, 40 px apart from (xx, yy), with up to two x or y variables per
    ''' line in italics. Each loop pass cuts one line off the front of st1, and the loop exits once
    ''' st1 is empty. Callers also call it once per row with a new yy for short expressions.
    ''' </summary>
    Public Sub sikibun3(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim sts(15) As String
        Dim st, st0, st2, st3, st4, st5 As String
        Dim i As Integer
        Dim ms(15), nms(15) As Integer
        Dim lxx, llxx, llyy As Integer
        Dim kawa As Integer
        Dim lxx0, lyy0, lxx1, lyy1, lxx2 As Integer
        '60とか10x+1{
        kawa = 40

        For i = 1 To 13 Step 1
            If st1.Length > 0 Then
                ' A line holds 21 characters, extended when some are narrow so its width stays
                ' near that of 21 wide ones.
                If st1.Length > 21 Then
                    sts(i) = st1.Substring(0, 21)
                    ms(i) = LenB(sts(i))
                    nms(i) = 0

                    If ms(i) <= 40 Then
                        ' Extra characters = (42 − bytes − 0.1) / 2 rounded, since two narrow
                        ' characters count as one wide. 21 ASCII characters give 10.45 → 10, a
                        ' 31-character line; 40 bytes give 0.95 → 1; over 40 bytes no extension.
                        ' The −0.1 stops an exact .5 (39 bytes) from rounding up to 2.
                        nms(i) = 42 - ms(i)
                        nms(i) = (nms(i) - 0.1) / 2
                        ' Never extend past the end of st1, so the Substring below stays in range.
                        If 21 + nms(i) > st1.Length Then nms(i) = st1.Length - 21
                        sts(i) = st1.Substring(0, 21 + nms(i))

                    End If
                    st0 = st1.Remove(0, 21 + nms(i))
                    ' A full- or half-width comma or full stop that would open the next line stays
                    ' on this line instead, making it one character longer. When nothing is left,
                    ' sLeft returns "" and the plain branch runs.
                    If sLeft(st0, 1) = "," Or sLeft(st0, 1) = "，" Or sLeft(st0, 1) = "。" Or sLeft(st0, 1) = "｡" Then
                        sts(i) = st1.Substring(0, 21 + nms(i) + 1)
                        st1 = st1.Remove(0, 21 + nms(i) + 1)
                    Else
                        st1 = st1.Remove(0, 21 + nms(i))
                    End If
                Else
                    sts(i) = st1
                    st1 = ""
                End If
                st = "x"
                lxx0 = -1
                If sts(i) IsNot Nothing Then

                    llxx = sts(i).IndexOf("x")
                    llyy = sts(i).IndexOf("y")
                    If llxx >= 0 And llyy >= 0 Then
                        If llxx < llyy Then
                            lxx0 = llxx
                            st = "x"
                        Else
                            lxx0 = llyy
                            st = "y"
                        End If
                    End If
                    If llxx >= 0 And llyy < 0 Then
                        lxx0 = llxx
                        st = "x"
                    End If
                    If llxx < 0 And llyy >= 0 Then
                        lxx0 = llyy
                        st = "y"
                    End If


                    lxx1 = sts(i).Length
                    If lxx0 >= 0 Then

                        st2 = sts(i).Substring(0, lxx0)
                        lyy0 = LenB(st2)
                        lxx = 27.25 * (lyy0 - lxx0) + 14.3 * (2 * lxx0 - lyy0)
                        ' ms(i + 1) serves as scratch for the x where text after the first
                        ' variable starts. The next pass overwrites it with that line's byte count
                        ' before reading it, so nothing carries between lines.
                        ms(i + 1) = 27.25 * (lyy0 - lxx0 + 1) + 14.3 * (2 * lxx0 - lyy0) - 8

                        g3.DrawString(st2, fnt, Brushes.Black, xx + 0, yy + kawa * (i - 1))
                        g3.DrawString(st, fntcc, Brushes.Black, xx + lxx + 1, yy + kawa * (i - 1) - 6)

                        If lxx1 > lxx0 + 1 Then
                            st3 = sts(i).Remove(0, lxx0 + 1)

                            lxx1 = -1


                            llxx = st3.IndexOf("x")
                            llyy = st3.IndexOf("y")
                            If llxx >= 0 And llyy >= 0 Then
                                If llxx < llyy Then
                                    lxx1 = llxx
                                    st = "x"
                                Else

                                    lxx1 = llyy
                                    st = "y"
                                End If
                            End If
                            If llxx >= 0 And llyy < 0 Then
                                lxx1 = llxx
                                st = "x"
                            End If
                            If llxx < 0 And llyy >= 0 Then
                                lxx1 = llyy
                                st = "y"
                            End If
                            lxx2 = st3.Length
                            If lxx1 >= 0 Then

                                st4 = st3.Substring(0, lxx1)

                                lyy1 = LenB(st4)
                                lxx = 27.25 * (lyy1 - lxx1) + 14.3 * (2 * lxx1 - lyy1)
                                ' ms(i) now holds the width from the end of the first variable
                                ' through the second, so the rest of the line starts at ms(i + 1)
                                ' + ms(i).
                                ms(i) = 27.25 * (lyy1 - lxx1 + 1) + 14.3 * (2 * lxx1 - lyy1) - 8

                                g3.DrawString(st4, fnt, Brushes.Black, xx + ms(i + 1), yy + kawa * (i - 1))
                                g3.DrawString(st, fntcc, Brushes.Black, xx + ms(i + 1) + lxx + 1, yy + kawa * (i - 1) - 6)

                                If lxx2 > lxx1 + 1 Then
                                    st5 = st3.Remove(0, lxx1 + 1)

                                    ' Any further x or y in st5 is drawn upright.
                                    g3.DrawString(st5, fnt, Brushes.Black, xx + ms(i) + ms(i + 1), yy + kawa * (i - 1))

                                End If

                            Else
                                g3.DrawString(st3, fnt, Brushes.Black, xx + ms(i + 1) - 2, yy + kawa * (i - 1))

                            End If

                        End If

                    Else

                        g3.DrawString(sts(i), fnt, Brushes.Black, xx + 0, yy + kawa * (i - 1))
                    End If


                End If


            End If

            ' Stop after the last piece; text beyond 13 lines is not drawn.
            If st1 = "" Then Exit Sub
        Next


    End Sub

    ''' <summary>
    ''' Draws "{" into the 100×100 scratch bitmap, then stretches it to 100×200 on the sheet, 10 px
    ''' up and left of (xx, yy). One brace thus spans the 40-px rows drawn beside it at x = 570.
    ''' </summary>
    Public Sub kakko(ByVal xx As Integer, ByVal yy As Integer)

        ' Fills the scratch area white before each brace so nothing from an earlier call remains.
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)
        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g3.DrawImage(img2, xx - 10, yy - 10, 100, 200)

    End Sub

    ''' <summary>
    ''' Copies the data, clears the sheet, and draws the six questions top to bottom at fixed ypos
    ''' values. Each has its data near x 0–100, the label 式 or 面積 at x = 500 and the answer from x =
    ''' 570; the finished sheet is then scaled into the picture box.
    ''' </summary>
    Private Sub Form53_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ypos, nxx As Integer
        '   図形の問題
        For i = 1 To 23
            monkota(i) = Form51.monkota(i)
            monkotas(i) = Form51.monkotas(i)
        Next

        ' A new Bitmap starts fully transparent; filling it white gives the displayed and copied
        ' image an opaque background.
        g3.FillRectangle(Brushes.White, 0, 0, img3.Width, img3.Height)
        '1-1問
        ypos = 20
        g3.DrawString("１．", fnt, Brushes.Black, 0, ypos)
        g3.DrawString("(1)", fnt, Brushes.Black, 50, ypos)
        g3.DrawString("男子社員　" & monkota(1).ToString & "人", fnt, Brushes.Black, 100, ypos)
        g3.DrawString("女子社員　" & monkota(2).ToString & "人", fnt, Brushes.Black, 100, ypos + 40)

        g3.DrawString("式", fnt, Brushes.Black, 500, ypos)
        kakko(550, ypos)
        ' Rows step by 40 px, matching sikibun3: monkotas(1), monkotas(2) and the alternative from
        ' monkotas(7) fill three rows under one brace.
        sikibun3(570, ypos, monkotas(1))
        sikibun3(570, ypos + 40, monkotas(2))
        sikibun3(570, ypos + 80, "又は " & monkotas(7))

        '1-2問
        ypos = 140
        g3.DrawString("(2)", fnt, Brushes.Black, 50, ypos)
        g3.DrawString("男子社員　" & monkota(3).ToString & "人", fnt, Brushes.Black, 100, ypos)
        g3.DrawString("女子社員　" & monkota(4).ToString & "人", fnt, Brushes.Black, 100, ypos + 40)

        g3.DrawString("式", fnt, Brushes.Black, 500, ypos)
        kakko(550, ypos)

        sikibun3(570, ypos, monkotas(3))
        ' The second row chains two fractions: the first returns the x after "x/monkotas(4) +",
        ' and the y fraction starts 10 px further with "=" and monkotas(6) after it. Passing ypos
        ' + 30 puts the bar at ypos + 57 and the trailing text at ypos + 43.
        nxx = bunsu3(570, ypos + 30, "x", monkotas(4), "", "+")
        bunsu3(nxx + 10, ypos + 30, "y", monkotas(5), "", "=" & monkotas(6))


        '2問
        ypos = 240
        g3.DrawString("２．", fnt, Brushes.Black, 0, ypos)
        g3.DrawString("表　" & monkota(5).ToString & "回", fnt, Brushes.Black, 50, ypos)
        g3.DrawString("裏　" & monkota(6).ToString & "回", fnt, Brushes.Black, 50, ypos + 40)

        g3.DrawString("式", fnt, Brushes.Black, 500, ypos)
        kakko(550, ypos)
        sikibun3(570, ypos, monkotas(8))
        sikibun3(570, ypos + 40, monkotas(9))
        '3問
        ypos = 330
        g3.DrawString("３．", fnt, Brushes.Black, 0, ypos)
        g3.DrawString("速さ　秒速" & monkota(7).ToString & "m", fnt, Brushes.Black, 50, ypos)
        g3.DrawString("長さ　" & monkota(8).ToString & "m", fnt, Brushes.Black, 50, ypos + 40)

        g3.DrawString("式", fnt, Brushes.Black, 500, ypos)
        kakko(550, ypos)
        sikibun3(570, ypos, monkotas(10))
        sikibun3(570, ypos + 40, monkotas(11))
        '4問
        ypos = 420
        g3.DrawString("４．", fnt, Brushes.Black, 0, ypos)
        ' "/" yields a Double, so e.g. monkota(9) = 2500 shows as 2.5 km and monkota(10) = 75 as
        ' 7.5 分.
        g3.DrawString("長さ　" & (monkota(9) / 1000).ToString & "km", fnt, Brushes.Black, 50, ypos)
        g3.DrawString("時間　" & (monkota(10) / 10).ToString & "分", fnt, Brushes.Black, 50, ypos + 40)

        g3.DrawString("式", fnt, Brushes.Black, 500, ypos)
        kakko(550, ypos)
        ' Each fraction is placed 13 px above its row so its trailing text at yy + 13 lines up
        ' with the sikibun3 text drawn at ypos − 5 on the same row.
        nxx = bunsu3(570, ypos - 13 - 5, monkotas(12), monkotas(14), "x", "")
        sikibun3(nxx, ypos - 5, monkotas(15) & "×")
        ' sikibun3 returns no position, so the y/60 fraction's x is estimated at 15 px per
        ' character of monkotas(15) plus 20 for the trailing ×.
        bunsu3(nxx + monkotas(15).Length * 15 + 20, ypos - 13 - 5, "y", "60", "", "")

        nxx = bunsu3(570, ypos + 40 - 13 + 5, monkotas(13), monkotas(14), "x", "")
        sikibun3(nxx, ypos + 40 + 5, monkotas(16))
        nxx = bunsu3(nxx + monkotas(16).Length * 15, ypos + 40 - 13 + 5, "y", "60", "", "-")

        ' CDbl needs monkotas(17) to hold a number; it is divided by 10 and drawn as a numerator
        ' over 60, closed by ")".
        bunsu3(nxx + 10, ypos + 40 - 13 + 5, (CDbl(monkotas(17)) / 10).ToString, "60", "", ")")

        '面積の問題

        '5問
        ypos = 510
        g3.DrawString("５．", fnt, Brushes.Black, 0, ypos)
        g3.DrawString(monkotas(18), fnt, Brushes.Black, 50, ypos)
        g3.DrawString(monkotas(19), fnt, Brushes.Black, 50, ypos + 30)
        g3.DrawString(monkotas(20), fnt, Brushes.Black, 50, ypos + 60)
        g3.DrawString("面積", fnt, Brushes.Black, 500, ypos + 30)
        ' A denominator of 1 means a whole-number area, drawn as plain text; otherwise it is drawn
        ' as the fraction monkota(11)/monkota(12).
        If monkota(12) = 1 Then
            g3.DrawString(monkota(11).ToString, fnt, Brushes.Black, 570, ypos + 30)
        Else
            bunsu3(570, ypos + 30 - 13, monkota(11).ToString, monkota(12).ToString, "", "")
        End If
        g3.DrawString("cm", fnt, Brushes.Black, 690, ypos + 30)
        ' The smaller-font "2" beside "cm" forms the square-centimetre unit.
        g3.DrawString("2", fntt, Brushes.Black, 720, ypos + 30)

        '6問
        ypos = 610
        g3.DrawString("６．", fnt, Brushes.Black, 0, ypos)
        g3.DrawString(monkotas(21), fnt, Brushes.Black, 50, ypos)
        g3.DrawString(monkotas(22), fnt, Brushes.Black, 50, ypos + 30)
        g3.DrawString(monkotas(23), fnt, Brushes.Black, 50, ypos + 60)
        g3.DrawString("面積", fnt, Brushes.Black, 500, ypos + 30)
        If monkota(14) = 1 Then
            g3.DrawString(monkota(13).ToString, fnt, Brushes.Black, 570, ypos + 30)
        Else
            bunsu3(570, ypos + 30 - 13, monkota(13).ToString, monkota(14).ToString, "", "")
        End If
        g3.DrawString("cm", fnt, Brushes.Black, 690, ypos + 30)
        g3.DrawString("2", fntt, Brushes.Black, 720, ypos + 30)

        ' Scales the 1000×800 sheet into 600×600, i.e. 0.6 horizontally and 0.75 vertically, so
        ' the shown image is narrowed more than it is shortened; the rest of img is left as is.
        g.DrawImage(img3, 0, 0, 600, 600)
        PictureBox1.Image = img

    End Sub
    ''' <summary>
    ''' Draws integer fraction ue/si, optionally followed by π: bar at yy + 17, numerator at yy −
    ''' 17, denominator at yy + 17, 18 px per digit, shorter number centred. Example: ue 12, si 5
    ''' gives nn = 36, g = 18, lx = 9, a bar from xx + 2 to xx + 45 and π at xx + 41. The local g is
    ''' an Integer width that hides the form's Graphics field g.
    ''' </summary>
    Public Sub pbun(ByVal xx As Integer, ByVal yy As Integer, ByVal ue As Integer, ByVal si As Integer, ByVal pai As Boolean)
        Dim st As String = ue.ToString
        Dim stt As String = si.ToString
        Dim n As Integer = st.Length
        Dim nt As Integer = stt.Length
        Dim nn, lx, g As Integer
        Dim st2 As String

        nn = n * 18
        g = nt * 18
        If pai = True Then
            st2 = "π"
        Else
            st2 = ""
        End If

        If n >= nt Then
            g3.DrawLine(pen2b, xx + 2, yy + 17, xx + nn + 9, yy + 17)
            g3.DrawString(st, fnt, Brushes.Black, xx + 3, yy - 17)
            lx = (nn - g) / 2
            g3.DrawString(stt, fnt, Brushes.Black, xx + 3 + lx, yy + 17)
            g3.DrawString(st2, fnt, Brushes.Black, xx + nn + 5, yy - 3)
        Else
            g3.DrawLine(pen2b, xx + 2, yy + 17, xx + g + 9, yy + 17)
            lx = (g - nn) / 2
            g3.DrawString(st, fnt, Brushes.Black, xx + 3 + lx, yy - 17)
            g3.DrawString(stt, fnt, Brushes.Black, xx + 3, yy + 17)
            g3.DrawString(st2, fnt, Brushes.Black, xx + g + 5, yy - 3)
        End If

    End Sub
    ''' <summary>
    ''' Asks for confirmation, then puts the displayed image on the clipboard; passing True keeps
    ''' the data available after the application exits.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        Dim ret As DialogResult = MessageBox.Show("クリックボードにコピーしますか？",
        "",
        MessageBoxButtons.YesNo,
        MessageBoxIcon.Information)
        If ret = DialogResult.Yes Then
            'ClipboardはSystem.Windows.Formsです
            With PictureBox1
                'PictureBoxをコピーする
                If .Image IsNot Nothing Then _
            System.Windows.Forms.Clipboard.SetDataObject(.Image, True)
            End With
            'メッセージを表示する
            MessageBox.Show("クリックボードにコピーしました。")

        End If


    End Sub
End Class

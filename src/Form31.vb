
''' <summary>
''' Generates six randomized word problems on simultaneous linear equations and draws their Japanese
''' text, with italic x and y, on the problem bitmap shown in PictureBox1. The answers and their
''' equation pairs go on a separate answer bitmap shown in PictureBox3. Each mon routine blanks the
''' answer panel, picks random values, and stores the answers in monkota and the equations in
''' monkotas at indices no other problem uses. It records its number in monnum, which Button7 and
''' Button9 read, so a problem must be generated first. Button8 runs all six in turn, copying the
''' shared problem bitmap after each.
''' </summary>
Public Class Form31
    ''' <summary>
    ''' Printable sheet of all six problems. Button8 fills it with three rows of two 650 by 650
    ''' copies of img and hands it to Form32; gc is its drawing surface.
    ''' </summary>
    Public canvas As New Bitmap(1300, 1935)
    Public gc As Graphics = Graphics.FromImage(canvas)

    ''' <summary>
    ''' Problem bitmap, 600 by 600, shared by every mon routine. Each routine clears it to white and
    ''' redraws it, nakabun2 shows it in PictureBox1, and Button8 copies it into canvas.
    ''' </summary>
    Dim img As New Bitmap(600, 600)
    Dim g As Graphics = Graphics.FromImage(img)
    ''' <summary>
    ''' Scratch square for the brace glyph. kakko and gkakko draw into it and then stretch it to 100
    ''' by 200, so the brace spans two equation rows 40 pixels apart.
    ''' </summary>
    Dim img2 As New Bitmap(100, 100)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    ''' <summary>
    ''' Answer bitmap shown in PictureBox3. The mon routines blank it, and Button7, sikibun3,
    ''' sikibun4, bunsu3 and kakko draw into it through g3.
    ''' </summary>
    Dim img3 As New Bitmap(350, 370)
    Dim g3 As Graphics = Graphics.FromImage(img3)
    ''' <summary>
    ''' fnt is the body font for all wrapped text and numbers, fntc the brace font, and fntcc the
    ''' italic face used only for the variable letters x and y.
    ''' </summary>
    Dim fnt As New Font("ＭＳ 明朝", 20)
    Dim fntc As New Font("Times New Roman", 26)
    Dim fntcc As New Font("Times New Roman", 23, FontStyle.Italic)
    Dim pen1b As New Pen(Color.Black, 1)
    Dim pen2b As New Pen(Color.Black, 2)

    Private rnd As Random = New Random()
    ''' <summary>
    ''' Answer values by index: 1-2 for problem 1, 3-5 for 2, 6-7 for 3, 8-9 for 4, 10-11 for 5 and
    ''' 12-13 for 6. Index 0 and indices above 13 are not touched here.
    ''' </summary>
    Public monkota(20) As Integer
    ''' <summary>
    ''' Equation strings for the answer panel by index: 1-2, 3-4, 5-6, 7-8 and 9-10 for problems 1
    ''' to 5, and 11-13 for problem 6, whose bottle labels sit in 14 and 15.
    ''' </summary>
    Public monkotas(20) As String
    ''' <summary>
    ''' Number of the last problem generated, 1 to 6. It stays 0 until a mon routine runs, and in
    ''' that case Button7 and Button9 draw or open nothing.
    ''' </summary>
    Public monnum As Integer
    ''' <summary>
    ''' Width measure for layout. The Shift_JIS byte count counts a single-byte character such as an
    ''' ASCII digit as 1 and a full-width Japanese character as 2, so the wrapping code can treat
    ''' two bytes as one full-width cell.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget) ' 文字列のバイト数
    End Function
    ''' <summary>
    ''' Returns the last iLength characters; a negative iLength makes Substring throw.
    ''' </summary>
    Public Shared Function sRight(ByVal stTarget As String, ByVal iLength As Integer) As String
        If iLength > stTarget.Length Then
            Return stTarget   ' 指定された長さの方が元の文字列より大きい場合、元の文字列を返す。
        End If
        Return stTarget.Substring(stTarget.Length - iLength)

    End Function
    ''' <summary>
    ''' Returns the first iLength characters. The wrapping loops call it with 1 to peek at the next
    ''' character, and on an empty string it returns the empty string because 1 exceeds the length.
    ''' </summary>
    Public Shared Function sLeft(stTarget As String, ByVal iLength As Integer) As String
        If iLength > stTarget.Length Then
            Return stTarget   ' 指定された長さの方が元の文字列より大きい場合、元の文字列を返す。
        End If
        Return stTarget.Substring(0, iLength)

    End Function

    ''' <summary>
    ''' Draws on img3 a fraction with ue over sita and a 2-pixel bar at yy+27, then the italic moji
    ''' and the plain ika after it. It returns the x just past everything drawn, so calls can be
    ''' chained along a line, and estimates widths at 14 pixels per character. For ue "3", sita "4"
    ''' and both trailing strings empty, the bar runs from xx to xx+23 and the return value is
    ''' xx+23.
    ''' </summary>
    Function bunsu3(xx As Integer, yy As Integer, ue As String, sita As String, moji As String, ika As String) As Integer
        Dim suuue, suusita As Integer
        Dim idou2, idou3, haba As Integer
        Dim wa, bunsu, suuika, haba2 As Integer
        suuue = ue.Length ' ue入力桁数
        suusita = sita.Length ' sita入力桁数
        ' A denominator of "0" means no fraction. ue is drawn alone at mid-height, and bunsu is
        ' set 9 short so the +9 gap used after a bar cancels out.
        If sita = "0" Then
            g3.DrawString(ue, fnt, Brushes.Black, xx, yy + 13)
            bunsu = suuue * 14 - 9
            GoTo afterFraction
        End If
        ' When the numerator is at least as long as the denominator, the numerator sets the bar
        ' length and the denominator is centred under it.
        If suuue >= suusita Then
            Dim aa, bb, cc, dd, nn, kount1 As Integer
            Dim sx, x2, x3 As String

            sx = ""
            aa = -1
            kount1 = 0
            ' Finds the first variable letter in the numerator; when both occur, the earlier one
            ' wins. kount1 lifts a y 4 pixels higher than an x in the italic font.
            nn = ue.IndexOf("x")
            dd = ue.IndexOf("y")
            If nn >= 0 And dd >= 0 Then
                If nn < dd Then
                    aa = nn
                    sx = "x"

                Else
                    aa = dd
                    sx = "y"
                    kount1 = 4

                End If
            End If
            If nn >= 0 And dd < 0 Then
                aa = nn
                sx = "x"
            End If
            If nn < 0 And dd >= 0 Then
                aa = dd
                sx = "y"
                kount1 = 4
            End If
            If aa >= 0 Then
                bb = ue.Length
                x2 = ue.Substring(0, aa)
                cc = LenB(x2)
                ' Pixel width of the prefix x2: cc - aa is the number of double-byte characters
                ' and aa*2 - cc the number of single-byte ones, weighted at 27.25 and 14.3 pixels.
                ' For x2 = "2", aa 1 and cc 1, idou2 is 14.3, stored as 14. idou3 adds one more
                ' 27.25 cell for the letter, less 8, giving 33.55, stored as 34.
                idou2 = 27.25 * (cc - aa) + 14.3 * (aa * 2 - cc)
                idou3 = 27.25 * (cc - aa + 1) + 14.3 * (aa * 2 - cc) - 8
                g3.DrawString(x2, fnt, Brushes.Black, xx + 0, yy + 0)
                g3.DrawString(sx, fntcc, Brushes.Black, xx + idou2 + 1, yy - 6 - kount1)
                ' Only the text after the letter is drawn here; any further x or y in it stays in
                ' the plain font.
                If bb > aa + 1 Then
                    x3 = ue.Remove(0, (aa + 1))
                    g3.DrawString(x3, fnt, Brushes.Black, xx + idou3, yy + 0)

                End If

                ' Centring offset, half of 14 pixels per extra numerator character; a difference
                ' of 1 gives 7.
                wa = 14 * (suuue - suusita) / 2
                bunsu = suuue * 14
                g3.DrawString(sita, fnt, Brushes.Black, xx + wa, yy + 28)
                g3.DrawLine(pen2b, xx + 0, yy + 27, xx + bunsu + 9, yy + 27)

            Else
                g3.DrawString(ue, fnt, Brushes.Black, xx + 1, yy + 0)
                wa = 14 * (suuue - suusita) / 2
                g3.DrawString(sita, fnt, Brushes.Black, xx + wa, yy + 28)
                bunsu = suuue * 14
                g3.DrawLine(pen2b, xx + 0, yy + 27, xx + bunsu + 9, yy + 27)

            End If

        Else
            ' When the denominator is longer, it sets the bar length and the numerator is centred
            ' above it. A lone x or y numerator uses the italic font, with y raised 4 pixels more
            ' than x.
            g3.DrawString(sita, fnt, Brushes.Black, xx + 1, yy + 28)
            wa = 14 * (suusita - suuue) / 2
            If ue = "x" Then
                g3.DrawString("x", fntcc, Brushes.Black, xx + wa, yy - 6)
            Else
                If ue = "y" Then
                    g3.DrawString("y", fntcc, Brushes.Black, xx + wa, yy - 10)
                Else
                    g3.DrawString(ue, fnt, Brushes.Black, xx + wa, yy + 0)

                End If


            End If
            bunsu = suusita * 14
            g3.DrawLine(pen2b, xx + 0, yy + 27, xx + bunsu + 9, yy + 27)
        End If
afterFraction:
        ' Trailing parts: moji is italic and reserves a fixed 17 pixels, and ika reserves 14 per
        ' character; an empty string reserves nothing.
        If moji = "" Then
            haba2 = 0
        Else
            g3.DrawString(moji, fntcc, Brushes.Black, xx + bunsu + 9, yy + 6)
            haba2 = 17
        End If
        If ika = "" Then
            haba = 0
        Else

            suuika = ika.Length
            haba = suuika * 14
            g3.DrawString(ika, fnt, Brushes.Black, xx + bunsu + 9 + haba2, yy + 13)

        End If


        ' Assigning img3 again makes PictureBox3 show what was just drawn.
        PictureBox3.Image = img3
        Return xx + bunsu + 9 + haba + haba2

    End Function
    ''' <summary>
    ''' Wraps st1 into at most 13 lines, 40 pixels apart, drawn on img from (xx, yy), aiming at suu
    ''' full-width cells per line. Up to two x or y letters per line are rendered in italic, and a
    ''' third stays in the body font. It ends by showing img in PictureBox1, which is how siki's
    ''' output on the same bitmap becomes visible. st1 is ByVal, so consuming it leaves the caller's
    ''' string unchanged.
    ''' </summary>
    Sub nakabun2(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String, ByVal suu As Integer)
        Dim st(15) As String
        Dim st2, xs, x1, x2, x22, x3 As String
        Dim idou3, idou22 As Integer
        Dim lb(15), rb(15) As Integer
        Dim idou5, idou7, idou9, idou13, xy As Integer
        Dim idou, nn1, dd1, suuu, suuu2, lb1, rb1 As Integer
        Dim kai As Integer = 40

        st2 = ""

        ' Each pass cuts one line off the front of st1 and draws it on row i.
        For i As Integer = 1 To 13
            xy = 0
            If st1.Length > 0 Then

                ' When the text is longer than suu, a line is cut from the front; otherwise the
                ' whole rest becomes the last line and st1 is emptied.
                If st1.Length > suu Then
                    st(i) = st1.Substring(0, suu)
                    lb(i) = LenB(st(i))
                    idou22 = 0
                    nn1 = st(i).IndexOf("x")
                    dd1 = st(i).IndexOf("y")
                    ' A line holding both an x and a y is cut one character shorter (xy = 1) in
                    ' every cut length below.
                    If nn1 >= 0 And dd1 >= 0 Then
                        xy = 1
                    End If

                    ' If LenB shows at least two single-byte characters among the first suu, the
                    ' cut is widened by half the unused bytes, since a single-byte character takes
                    ' half a cell. With suu 20 and 6 single-byte characters, lb is 34 and idou22 =
                    ' (40 - 34 - 0.1) / 2 = 2.95, stored as 3, so the line takes 23 characters.
                    ' The 0.1 makes odd leftovers round down: 7 spare bytes give 3.45, stored as
                    ' 3.
                    If lb(i) <= suu * 2 - 2 Then
                        idou22 = suu * 2 - lb(i)
                        idou22 = (idou22 - 0.1) / 2
                        ' If the widened cut would pass the end of st1, the rest of st1 becomes
                        ' this line. st2 is then set empty, so the loop stops after drawing it.
                        If suu + idou22 <= st1.Length Then
                            st(i) = st1.Substring(0, suu + idou22 - xy)
                        Else
                            st(i) = st1
                        End If

                    End If

                    If suu + idou22 <= st1.Length Then
                        st2 = st1.Remove(0, suu + idou22 - xy)
                        ' A comma or full stop, half- or full-width, that would begin the next
                        ' line is pulled onto the end of this one, so no line starts with it.
                        If sLeft(st2, 1) = "," Or sLeft(st2, 1) = "，" Or sLeft(st2, 1) = "。" Or sLeft(st2, 1) = "｡" Then
                            st(i) = st1.Substring(0, suu + idou22 + 1 - xy)
                            st1 = st1.Remove(0, suu + idou22 + 1 - xy)

                        Else
                            st1 = st1.Remove(0, suu + idou22 - xy)

                        End If
                    Else
                        st2 = ""
                    End If

                Else
                    st(i) = st1
                    st1 = ""

                End If


                ' Rendering splits the line at its first x or y; when both occur, the earlier one
                ' wins.
                xs = ""
                idou = -1
                If st(i) IsNot Nothing Then
                    nn1 = st(i).IndexOf("x")
                    dd1 = st(i).IndexOf("y")
                    If nn1 >= 0 And dd1 >= 0 Then
                        If nn1 < dd1 Then
                            idou = nn1
                            xs = "x"
                        Else
                            idou = dd1
                            xs = "y"

                        End If
                    End If
                    If nn1 >= 0 And dd1 < 0 Then
                        idou = nn1
                        xs = "x"
                    End If
                    If nn1 < 0 And dd1 >= 0 Then
                        idou = dd1
                        xs = "y"
                    End If
                    suuu = st(i).Length
                    If idou >= 0 Then
                        x1 = st(i).Substring(0, idou)
                        lb1 = LenB(x1)
                        ' Prefix width estimate as in bunsu3; idou3, one cell further, is where
                        ' the text after the letter starts. Here the letter sits 8 pixels right of
                        ' the estimate and idou3 has no 8-pixel pullback, unlike siki and
                        ' sikibun3.
                        idou5 = 27.25 * (lb1 - idou) + 14.3 * (idou * 2 - lb1)
                        idou3 = 27.25 * (lb1 - idou + 1) + 14.3 * (idou * 2 - lb1)
                        g.DrawString(x1, fnt, Brushes.Black, xx + 0, yy + kai * (i - 1))
                        g.DrawString(xs, fntcc, Brushes.Black, xx + idou5 + 8, yy + kai * (i - 1) - 6)
                        ' For the second letter, the same split is applied to the remainder x2,
                        ' with offsets measured from idou3.
                        If suuu > idou + 1 Then
                            x2 = st(i).Remove(0, idou + 1)
                            idou7 = -1
                            nn1 = x2.IndexOf("x")
                            dd1 = x2.IndexOf("y")
                            If nn1 >= 0 And dd1 >= 0 Then
                                If nn1 < dd1 Then
                                    idou7 = nn1
                                    xs = "x"
                                Else
                                    idou7 = dd1
                                    xs = "y"
                                End If
                            End If
                            If nn1 >= 0 And dd1 < 0 Then
                                idou7 = nn1
                                xs = "x"
                            End If
                            If nn1 < 0 And dd1 >= 0 Then
                                idou7 = dd1
                                xs = "y"
                            End If
                            suuu2 = x2.Length
                            If idou7 >= 0 Then
                                x22 = x2.Substring(0, idou7)
                                rb1 = LenB(x22)
                                idou13 = 27.25 * (rb1 - idou7) + 14.3 * (idou7 * 2 - rb1)
                                idou9 = 27.25 * (rb1 - idou7 + 1) + 14.3 * (idou7 * 2 - rb1)
                                g.DrawString(x22, fnt, Brushes.Black, xx + idou3, yy + kai * (i - 1))
                                g.DrawString(xs, fntcc, Brushes.Black, xx + idou3 + idou13 + 8, yy + kai * (i - 1) - 6)
                                If suuu2 > idou7 + 1 Then
                                    x3 = x2.Remove(0, idou7 + 1)
                                    g.DrawString(x3, fnt, Brushes.Black, xx + idou3 + idou9, yy + kai * (i - 1))
                                End If
                            Else
                                g.DrawString(x2, fnt, Brushes.Black, xx + idou3, yy + kai * (i - 1))
                            End If
                        End If
                    Else
                        g.DrawString(st(i), fnt, Brushes.Black, xx + 0, yy + kai * (i - 1))
                    End If
                End If
            End If
            ' The loop stops when nothing is left or no remainder was produced. st2 starts empty,
            ' so text that fits on one line ends after row 1. After 13 rows the loop ends even if
            ' text remains.
            If st1 = "" Or st2 = "" Then
                GoTo afterLines
            End If

        Next


afterLines:
        PictureBox1.Image = img

    End Sub
    ''' <summary>
    ''' Draws st1 as a single line on img3 at (xx, yy) and renders up to three x or y letters in
    ''' italic. Each split is placed by the same width estimate, chaining the offsets idou3, idou9
    ''' and idou11. The loop runs once, so nothing wraps, and the method ends by showing img3 in
    ''' PictureBox3.
    ''' </summary>
    Sub sikibun4(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim st(15) As String
        Dim xs, x1, x2, x22, x3, x4, x5 As String
        Dim idou3 As Integer
        Dim lb(15), rb(15) As Integer
        Dim idou5, idou7, idou9, idou10, idou11, idou13, idou14 As Integer
        Dim idou, nn1, dd1, suuu, suuu2, suuu3, lb1, rb1, rb2 As Integer
        Dim kai As Integer = 40

        For i As Integer = 1 To 1
            If st1.Length > 0 Then

                st(i) = st1


                xs = ""
                idou = -1
                If st(i) IsNot Nothing Then
                    nn1 = st(i).IndexOf("x")
                    dd1 = st(i).IndexOf("y")
                    If nn1 >= 0 And dd1 >= 0 Then
                        If nn1 < dd1 Then
                            idou = nn1
                            xs = "x"
                        Else
                            idou = dd1
                            xs = "y"

                        End If
                    End If
                    If nn1 >= 0 And dd1 < 0 Then
                        idou = nn1
                        xs = "x"
                    End If
                    If nn1 < 0 And dd1 >= 0 Then
                        idou = dd1
                        xs = "y"
                    End If
                    suuu = st(i).Length
                    If idou >= 0 Then
                        x1 = st(i).Substring(0, idou)
                        lb1 = LenB(x1)
                        ' The letter is offset +1, and the text after it is pulled back 8 pixels,
                        ' matching sikibun3 and siki rather than nakabun2.
                        idou5 = 27.25 * (lb1 - idou) + 14.3 * (idou * 2 - lb1)
                        idou3 = 27.25 * (lb1 - idou + 1) + 14.3 * (idou * 2 - lb1) - 8
                        g3.DrawString(x1, fnt, Brushes.Black, xx + 0, yy + kai * (i - 1))
                        g3.DrawString(xs, fntcc, Brushes.Black, xx + idou5 + 1, yy + kai * (i - 1) - 6)
                        If suuu > idou + 1 Then
                            x2 = st(i).Remove(0, idou + 1)
                            nn1 = x2.IndexOf("x")
                            dd1 = x2.IndexOf("y")
                            idou7 = -1
                            If nn1 >= 0 And dd1 >= 0 Then
                                If nn1 < dd1 Then
                                    idou7 = nn1
                                    xs = "x"
                                Else
                                    idou7 = dd1
                                    xs = "y"
                                End If
                            End If
                            If nn1 >= 0 And dd1 < 0 Then
                                idou7 = nn1
                                xs = "x"
                            End If
                            If nn1 < 0 And dd1 >= 0 Then
                                idou7 = dd1
                                xs = "y"
                            End If
                            suuu2 = x2.Length
                            If idou7 >= 0 Then
                                x22 = x2.Substring(0, idou7)
                                rb1 = LenB(x22)
                                idou13 = 27.25 * (rb1 - idou7) + 14.3 * (idou7 * 2 - rb1)
                                idou9 = 27.25 * (rb1 - idou7 + 1) + 14.3 * (idou7 * 2 - rb1) - 8
                                g3.DrawString(x22, fnt, Brushes.Black, xx + idou3, yy + kai * (i - 1))
                                g3.DrawString(xs, fntcc, Brushes.Black, xx + idou3 + idou13 + 1, yy + kai * (i - 1) - 6)
                                If suuu2 > idou7 + 1 Then
                                    x3 = x2.Remove(0, idou7 + 1)
                                    nn1 = x3.IndexOf("x")
                                    dd1 = x3.IndexOf("y")
                                    idou14 = -1
                                    If nn1 >= 0 And dd1 >= 0 Then
                                        If nn1 < dd1 Then
                                            idou14 = nn1
                                            xs = "x"
                                        Else
                                            idou14 = dd1
                                            xs = "y"
                                        End If
                                    End If
                                    If nn1 >= 0 And dd1 < 0 Then
                                        idou14 = nn1
                                        xs = "x"
                                    End If
                                    If nn1 < 0 And dd1 >= 0 Then
                                        idou14 = dd1
                                        xs = "y"
                                    End If
                                    suuu3 = x3.Length
                                    If idou14 >= 0 Then
                                        x4 = x3.Substring(0, idou14)
                                        rb2 = LenB(x4)
                                        idou10 = 27.25 * (rb2 - idou14) + 14.3 * (idou14 * 2 - rb2)
                                        idou11 = 27.25 * (rb2 - idou14 + 1) + 14.3 * (idou14 * 2 - rb2) - 8
                                        g3.DrawString(x4, fnt, Brushes.Black, xx + idou3 + idou9, yy + kai * (i - 1))
                                        g3.DrawString(xs, fntcc, Brushes.Black, xx + idou3 + idou9 + idou10 + 1, yy + kai * (i - 1) - 6)
                                        If suuu3 > idou14 + 1 Then
                                            x5 = x3.Remove(0, idou14 + 1)
                                            g3.DrawString(x5, fnt, Brushes.Black, xx + idou3 + idou9 + idou11, yy + kai * (i - 1))
                                        End If
                                    Else
                                        g3.DrawString(x3, fnt, Brushes.Black, xx + idou3 + idou9, yy + kai * (i - 1))
                                    End If
                                    st1 = ""
                                End If
                            Else

                                ' Text after a single letter starts 2 pixels left of idou3.
                                g3.DrawString(x2, fnt, Brushes.Black, xx + idou3 - 2, yy + kai * (i - 1))
                            End If
                        End If
                    Else
                        g3.DrawString(st(i), fnt, Brushes.Black, xx + 0, yy + kai * (i - 1))

                    End If
                End If
            End If
            If st1 = "" Then
                GoTo afterLines
            End If

        Next


afterLines:
        PictureBox3.Image = img3

    End Sub

    ''' <summary>
    ''' Wraps st1 into lines of 21 characters, widened by half the spare bytes below 42, and draws
    ''' them 40 pixels apart on img3 with up to two italic letters per line. It then shows img3 in
    ''' PictureBox3. Button7 uses it for each answer equation, all short enough for one line. Unlike
    ''' nakabun2, it draws on img3, has no x-and-y shortening, and clamps the widened cut to the end
    ''' of st1.
    ''' </summary>
    Sub sikibun3(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim st(15) As String
        Dim st2, xs, x1, x2, x22, x3 As String
        Dim idou3, idou22 As Integer
        Dim lb(15), rb(15) As Integer
        Dim idou5, idou7, idou9, idou13 As Integer
        Dim idou, nn1, dd1, suuu, suuu2, lb1, rb1 As Integer
        Dim kai As Integer = 40

        For i As Integer = 1 To 13
            If st1.Length > 0 Then

                If st1.Length > 21 Then
                    st(i) = st1.Substring(0, 21)
                    lb(i) = LenB(st(i))
                    idou22 = 0
                    ' When 21 characters weigh 40 bytes or less, idou22 = (42 - lb - 0.1) / 2. For
                    ' example, 21 characters holding 5 single-byte ones weigh 37 bytes and give
                    ' 2.45, stored as 2. The clamp keeps the cut inside st1, so Remove then leaves
                    ' an empty st1 and the loop stops.
                    If lb(i) <= 40 Then
                        idou22 = 42 - lb(i)
                        idou22 = (idou22 - 0.1) / 2
                        If 21 + idou22 > st1.Length Then idou22 = st1.Length - 21
                        st(i) = st1.Substring(0, 21 + idou22)
                    End If

                    st2 = st1.Remove(0, 21 + idou22)
                    If sLeft(st2, 1) = "," Or sLeft(st2, 1) = "，" Or sLeft(st2, 1) = "。" Or sLeft(st2, 1) = "｡" Then
                        st(i) = st1.Substring(0, 21 + idou22 + 1)
                        st1 = st1.Remove(0, 21 + idou22 + 1)

                    Else
                        st1 = st1.Remove(0, 21 + idou22)

                    End If

                Else
                    st(i) = st1
                    st1 = ""

                End If


                ' xs is read only after a letter is found, and every such path sets it again.
                xs = "x"
                idou = -1
                If st(i) IsNot Nothing Then
                    nn1 = st(i).IndexOf("x")
                    dd1 = st(i).IndexOf("y")
                    If nn1 >= 0 And dd1 >= 0 Then
                        If nn1 < dd1 Then
                            idou = nn1
                            xs = "x"
                        Else
                            idou = dd1
                            xs = "y"

                        End If
                    End If
                    If nn1 >= 0 And dd1 < 0 Then
                        idou = nn1
                        xs = "x"
                    End If
                    If nn1 < 0 And dd1 >= 0 Then
                        idou = dd1
                        xs = "y"
                    End If
                    suuu = st(i).Length
                    If idou >= 0 Then
                        x1 = st(i).Substring(0, idou)
                        lb1 = LenB(x1)
                        idou5 = 27.25 * (lb1 - idou) + 14.3 * (idou * 2 - lb1)
                        idou3 = 27.25 * (lb1 - idou + 1) + 14.3 * (idou * 2 - lb1) - 8
                        g3.DrawString(x1, fnt, Brushes.Black, xx + 0, yy + kai * (i - 1))
                        g3.DrawString(xs, fntcc, Brushes.Black, xx + idou5 + 1, yy + kai * (i - 1) - 6)
                        If suuu > idou + 1 Then
                            x2 = st(i).Remove(0, idou + 1)
                            idou7 = -1
                            nn1 = x2.IndexOf("x")
                            dd1 = x2.IndexOf("y")
                            If nn1 >= 0 And dd1 >= 0 Then
                                If nn1 < dd1 Then
                                    idou7 = nn1
                                    xs = "x"
                                Else
                                    idou7 = dd1
                                    xs = "y"
                                End If
                            End If
                            If nn1 >= 0 And dd1 < 0 Then
                                idou7 = nn1
                                xs = "x"
                            End If
                            If nn1 < 0 And dd1 >= 0 Then
                                idou7 = dd1
                                xs = "y"
                            End If
                            suuu2 = x2.Length
                            If idou7 >= 0 Then
                                x22 = x2.Substring(0, idou7)
                                rb1 = LenB(x22)
                                idou13 = 27.25 * (rb1 - idou7) + 14.3 * (idou7 * 2 - rb1)
                                idou9 = 27.25 * (rb1 - idou7 + 1) + 14.3 * (idou7 * 2 - rb1) - 8
                                g3.DrawString(x22, fnt, Brushes.Black, xx + idou3, yy + kai * (i - 1))
                                g3.DrawString(xs, fntcc, Brushes.Black, xx + idou3 + idou13 + 1, yy + kai * (i - 1) - 6)
                                If suuu2 > idou7 + 1 Then
                                    x3 = x2.Remove(0, idou7 + 1)
                                    g3.DrawString(x3, fnt, Brushes.Black, xx + idou3 + idou9, yy + kai * (i - 1))
                                End If
                            Else
                                g3.DrawString(x2, fnt, Brushes.Black, xx + idou3 - 2, yy + kai * (i - 1))
                            End If
                        End If
                    Else
                        g3.DrawString(st(i), fnt, Brushes.Black, xx + 0, yy + kai * (i - 1))
                    End If
                End If
            End If
            ' Unlike nakabun2, this loop ends only when st1 is used up or after 13 rows.
            If st1 = "" Then
                GoTo afterLines
            End If

        Next


afterLines:
        PictureBox3.Image = img3
    End Sub
    ''' <summary>
    ''' Uses the same wrapping and letter rendering as sikibun3, but draws on the problem bitmap img
    ''' through g and updates no PictureBox. mon1 calls it before a later nakabun2, whose final
    ''' assignment shows the result.
    ''' </summary>
    Sub siki(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim st(15) As String
        Dim st2, xs, x1, x2, x22, x3 As String
        Dim idou3, idou22 As Integer
        Dim lb(15), rb(15) As Integer
        Dim idou5, idou7, idou9, idou13 As Integer
        Dim idou, nn1, dd1, suuu, suuu2, lb1, rb1 As Integer
        Dim kai As Integer = 40

        For i As Integer = 1 To 13
            If st1.Length > 0 Then

                If st1.Length > 21 Then
                    st(i) = st1.Substring(0, 21)
                    lb(i) = LenB(st(i))
                    idou22 = 0
                    If lb(i) <= 40 Then
                        idou22 = 42 - lb(i)
                        idou22 = (idou22 - 0.1) / 2
                        If 21 + idou22 > st1.Length Then idou22 = st1.Length - 21
                        st(i) = st1.Substring(0, 21 + idou22)
                    End If

                    st2 = st1.Remove(0, 21 + idou22)
                    If sLeft(st2, 1) = "," Or sLeft(st2, 1) = "，" Or sLeft(st2, 1) = "。" Or sLeft(st2, 1) = "｡" Then
                        st(i) = st1.Substring(0, 21 + idou22 + 1)
                        st1 = st1.Remove(0, 21 + idou22 + 1)

                    Else
                        st1 = st1.Remove(0, 21 + idou22)

                    End If

                Else
                    st(i) = st1
                    st1 = ""

                End If


                xs = "x"
                idou = -1
                If st(i) IsNot Nothing Then
                    nn1 = st(i).IndexOf("x")
                    dd1 = st(i).IndexOf("y")
                    If nn1 >= 0 And dd1 >= 0 Then
                        If nn1 < dd1 Then
                            idou = nn1
                            xs = "x"
                        Else
                            idou = dd1
                            xs = "y"

                        End If
                    End If
                    If nn1 >= 0 And dd1 < 0 Then
                        idou = nn1
                        xs = "x"
                    End If
                    If nn1 < 0 And dd1 >= 0 Then
                        idou = dd1
                        xs = "y"
                    End If
                    suuu = st(i).Length
                    If idou >= 0 Then
                        x1 = st(i).Substring(0, idou)
                        lb1 = LenB(x1)
                        idou5 = 27.25 * (lb1 - idou) + 14.3 * (idou * 2 - lb1)
                        idou3 = 27.25 * (lb1 - idou + 1) + 14.3 * (idou * 2 - lb1) - 8
                        g.DrawString(x1, fnt, Brushes.Black, xx + 0, yy + kai * (i - 1))
                        g.DrawString(xs, fntcc, Brushes.Black, xx + idou5 + 1, yy + kai * (i - 1) - 6)
                        If suuu > idou + 1 Then
                            x2 = st(i).Remove(0, idou + 1)
                            idou7 = -1
                            nn1 = x2.IndexOf("x")
                            dd1 = x2.IndexOf("y")
                            If nn1 >= 0 And dd1 >= 0 Then
                                If nn1 < dd1 Then
                                    idou7 = nn1
                                    xs = "x"
                                Else
                                    idou7 = dd1
                                    xs = "y"
                                End If
                            End If
                            If nn1 >= 0 And dd1 < 0 Then
                                idou7 = nn1
                                xs = "x"
                            End If
                            If nn1 < 0 And dd1 >= 0 Then
                                idou7 = dd1
                                xs = "y"
                            End If
                            suuu2 = x2.Length
                            If idou7 >= 0 Then
                                x22 = x2.Substring(0, idou7)
                                rb1 = LenB(x22)
                                idou13 = 27.25 * (rb1 - idou7) + 14.3 * (idou7 * 2 - rb1)
                                idou9 = 27.25 * (rb1 - idou7 + 1) + 14.3 * (idou7 * 2 - rb1) - 8
                                g.DrawString(x22, fnt, Brushes.Black, xx + idou3, yy + kai * (i - 1))
                                g.DrawString(xs, fntcc, Brushes.Black, xx + idou3 + idou13 + 1, yy + kai * (i - 1) - 6)
                                If suuu2 > idou7 + 1 Then
                                    x3 = x2.Remove(0, idou7 + 1)
                                    g.DrawString(x3, fnt, Brushes.Black, xx + idou3 + idou9, yy + kai * (i - 1))
                                End If
                            Else
                                g.DrawString(x2, fnt, Brushes.Black, xx + idou3 - 2, yy + kai * (i - 1))
                            End If
                        End If
                    Else
                        g.DrawString(st(i), fnt, Brushes.Black, xx + 0, yy + kai * (i - 1))
                    End If
                End If
            End If
            If st1 = "" Then
                GoTo afterLines
            End If

        Next


afterLines:
    End Sub
    ''' <summary>
    ''' Draws a brace on img3: the glyph is drawn into the white scratch square img2 and stretched
    ''' to 100 by 200 at (xx - 10, yy - 10). The white background is copied too and covers whatever
    ''' lies in that rectangle, so callers draw the brace before the equations to its right.
    ''' </summary>
    Sub kakko(ByVal xx As Integer, ByVal yy As Integer)
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)
        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g3.DrawImage(img2, xx - 10, yy - 10, 100, 200)

    End Sub
    ''' <summary>
    ''' Draws the same brace on the problem bitmap img. mon1 draws it at (200, 0), covering x 190 to
    ''' 290 and y -10 to 190, before the equations at x 220.
    ''' </summary>
    Sub gkakko(ByVal xx As Integer, ByVal yy As Integer)
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)
        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g.DrawImage(img2, xx - 10, yy - 10, 100, 200)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        mon1()


    End Sub

    ''' <summary>
    ''' Problem 1: a system ax+by=c1, 2ax-3by=c2 with a known solution x, y, in which a and b are
    ''' the unknowns. It draws the title, the braced system, the given solution and the question on
    ''' img. It stores a and b together with the same system rewritten in a and b.
    ''' </summary>
    Public Sub mon1()
        monnum = 1
        ' Blanks the answer panel so the previous problem's answer is not shown beside the new
        ' problem.
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3

        Dim tenda, tendb, tendc, monpr1, monpr2 As String
        Dim a, ansx, b, ansy As Integer
        Dim c1 As Integer
        Dim c2 As Integer

        ' x lies in -8..9 and y differs from it, and neither is 0, which would leave the system in a
        ' and b unsolvable; a and b lie in -9..10, are nonzero, and differ from each other.
        Do
            ansx = 9 - rnd.Next(0, 18)
        Loop While ansx = 0
        Do
            ansy = 9 - rnd.Next(0, 18)
        Loop While ansx = ansy Or ansy = 0
        Do
            a = 10 - rnd.Next(0, 20)
            b = 10 - rnd.Next(0, 20)
        Loop Until a <> b And a <> 0 And b <> 0

        ' These are the right-hand sides both equations need for x = ansx and y = ansy, so the
        ' chosen a and b solve the printed system. With a 2, b 3, x 1 and y -2: c1 = -4 and c2 =
        ' 2*2*1 - 3*3*(-2) = 22.
        c1 = a * ansx + b * ansy
        c2 = 2 * a * ansx - 3 * b * ansy
        monkota(1) = a
        monkota(2) = b

        Dim string11, string21, string23 As String
        ' The answer system puts ansx and ansy in front of a and b, written the usual way: a
        ' coefficient of 1 shows as nothing or +, and -1 as a bare minus sign. With x 1 and y -2
        ' as in the example above, monkotas(1) is "a-2b=-4" and monkotas(2) is "2a+6b=22".
        If ansx = 1 Then
            string11 = ""
        Else
            If ansx = -1 Then
                string11 = "-"
            Else
                string11 = ansx.ToString
            End If
        End If
        If ansy = 1 Then
            string21 = "+"
        Else
            If ansy = -1 Then
                string21 = "-"
            Else
                If ansy > 0 Then
                    string21 = "+" + ansy.ToString
                Else
                    string21 = ansy.ToString
                End If
            End If
        End If
        ' The b coefficient of the second equation is -3 times ansy, which is never 0 or ±1
        ' because ansy is a nonzero integer, so only its sign needs handling. The a coefficient
        ' 2*ansx needs no special case either.
        If -3 * ansy > 0 Then
            string23 = "+" + (-3 * ansy).ToString
        Else
            string23 = (-3 * ansy).ToString
        End If
        monkotas(1) = string11 & "a" & string21 & "b=" & c1.ToString
        monkotas(2) = (2 * ansx).ToString & "a" & string23 & "b=" & c2.ToString

        ' The problem text is built from a title, the two equations, the given solution, and the
        ' question asking for the system in a and b.
        tenda = "　連立方程式"
        tendb = "ax+by=" & c1.ToString
        tendc = "2ax-3by=" & c2.ToString
        monpr1 = "の解がx=" & ansx.ToString & ","
        monpr2 = "y=" & ansy.ToString & "であった。このときのaとbに成り立つ連立方程式をつくり，aとbの値を求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("１.", fnt, Brushes.Black, 0, 0)
        ' Layout: the title at (20, 20), the brace at x 200 with the two equations at rows 0 and
        ' 40 beside it, the solution text from x 400 on row 20, and the question wrapped at 20
        ' cells from row 80. The final nakabun2 call shows img in PictureBox1.
        nakabun2(20, 20, tenda, 25)


        gkakko(200, 0)
        siki(220, 0, tendb)
        siki(220, 40, tendc)
        nakabun2(400, 20, monpr1, 10)
        nakabun2(20, 80, monpr2, 20)


    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        mon2()
    End Sub

    ''' <summary>
    ''' Problem 2: a postage total of c yen paid with a0 stamps of a1 yen and b0 stamps of 20 yen;
    ''' the text gives c and the stamp count a0 + b0.
    ''' </summary>
    Public Sub mon2()
        monnum = 2
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3

        Dim tenda As String
        Dim a1, b1, c, a0, b0 As Integer
        Dim c2 As Integer



        ' Each case pairs c with a parity of a0 so that c - a1*a0 is a multiple of 20 and b0 is a
        ' positive integer. Case 0 gives a0 from 2 to 8, case 1 from 3 to 9, case 2 from 5 to 9,
        ' and case 3 from 5 to 13. For case 3 with a0 13, b0 = (710 - 650) / 20 = 3.
        Select Case rnd.Next(0, 4)
            Case 0
                a1 = 30
                b1 = 20
                c = 300
                a0 = rnd.Next(1, 5) * 2
                b0 = (c - a1 * a0) / b1
            Case 1
                a1 = 30
                b1 = 20
                c = 350
                a0 = rnd.Next(1, 5) * 2 + 1
                b0 = (c - a1 * a0) / b1
            Case 2
                a1 = 50
                b1 = 20
                c = 510
                a0 = rnd.Next(2, 5) * 2 + 1
                b0 = (c - a1 * a0) / b1
            Case 3
                a1 = 50
                b1 = 20
                c = 710
                a0 = rnd.Next(2, 7) * 2 + 1
                b0 = (c - a1 * a0) / b1
        End Select
        ' Because the division is exact, c2 equals c. The stored equation hard-codes 20y, which
        ' matches b1 in every case.
        c2 = a1 * a0 + b1 * b0
        monkota(3) = a1
        monkota(4) = a0
        monkota(5) = b0
        monkotas(3) = "x+y=" & (a0 + b0).ToString
        monkotas(4) = a1.ToString & "x+20y=" & c2.ToString

        tenda = "　規格外の郵便を送ろうと考え，料金を調べたところ" + c.ToString + "円だった。家にあった手持ちの切手は，" + a1.ToString + "円切手と20円切手だった。手持ちの切手から合計" + (a0 + b0).ToString + "枚使うと，丁度郵便料金になる。使う" + a1.ToString + "円切手をx枚，20円切手をy枚とし連立方程式をつくり，それぞれの枚数を求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("２.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, tenda, 20)


    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        mon3()
    End Sub
    ''' <summary>
    ''' Problem 3: pencils at a1a yen and notebooks at a1b yen, bought in two combinations whose
    ''' totals b1a and b1b are given.
    ''' </summary>
    Public Sub mon3()
        monnum = 3
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3

        Dim tenda As String
        Dim a1, a0, b0, b1 As Integer
        Dim a1a, a1b, b1a, b1b As Integer

        ' Counts: a1 from 2 to 9, and a0, b1 and b0 from 2 to 10, with a1 ≠ a0, b1 ≠ b0 and a1*b0
        ' ≠ b1*a0. The last condition keeps the two equations independent, so the prices are the
        ' only solution.
        a1 = rnd.Next(2, 10)
        Do
            a0 = rnd.Next(2, 11)
        Loop While a1 = a0
        b1 = rnd.Next(2, 11)
        Do
            b0 = rnd.Next(2, 11)
        Loop While b1 = b0 Or a1 * b0 = b1 * a0

        ' Prices run from 40 to 70 yen for a pencil and 100 to 170 yen for a notebook, in steps of
        ' 10. With counts 3 and 2, then 5 and 4, and prices 50 and 120, the totals are 390 and
        ' 730.
        a1a = rnd.Next(4, 8) * 10
        a1b = rnd.Next(10, 18) * 10
        b1a = a1a * a1 + a1b * b1
        b1b = a1a * a0 + a1b * b0
        monkota(6) = a1a
        monkota(7) = a1b
        monkotas(5) = a1.ToString & "x+" & b1.ToString & "y=" & b1a.ToString
        monkotas(6) = a0.ToString & "x+" & b0.ToString & "y=" & b1b.ToString

        tenda = "　鉛筆" & a1.ToString & "本とノート" + b1.ToString + "冊の代金は" + b1a.ToString + "円，鉛筆" + a0.ToString + "本とノート" + b0.ToString + "冊の代金は" + b1b.ToString + "円である。鉛筆をx円，ノートをy円とし連立方程式をつくり，xとyの値を求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("３.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, tenda, 20)


    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        mon4()
    End Sub
    ''' <summary>
    ''' Problem 4: a rectangle with long side x and short side y, where b2 copies side by side form
    ''' a square, so x = b2*y; the perimeter 2x + 2y is given.
    ''' </summary>
    Public Sub mon4()
        monnum = 4
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3

        Dim tenda As String
        Dim a2, b2, a3 As Integer
        Dim tensyu As Integer

        ' b2 is 2, 3 or 4, and y runs from 5 to 10 when b2 is 2 and from 3 to 10 otherwise. With
        ' b2 3 and y 4, x is 12 and the perimeter 32.
        Select Case rnd.Next(0, 3)
            Case 0
                a2 = rnd.Next(5, 11)
                b2 = 2
                a3 = a2 * b2
            Case 1
                a2 = rnd.Next(3, 11)
                b2 = 3
                a3 = a2 * b2
            Case 2
                a2 = rnd.Next(3, 11)
                b2 = 4
                a3 = a2 * b2
        End Select

        tensyu = 2 * a3 + 2 * a2
        monkota(8) = a3
        monkota(9) = a2
        monkotas(7) = "2x+2y=" & tensyu.ToString
        monkotas(8) = "x=" & b2.ToString & "y"

        ' StrConv with VbStrConv.Wide writes the copy count as a full-width digit to match the
        ' Japanese text.
        tenda = "　縦の長さが横の長さより長い長方形がある。周の長さが" + tensyu.ToString + "cmで，同じ長方形を" + StrConv(b2.ToString, VbStrConv.Wide) + "つ並べると正方形になる。もとの長方形の縦をxcm，横の長さをycmとして連立方程式をつくり，縦と横の長さを求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("４.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, tenda, 20)


    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        mon5()
    End Sub
    ''' <summary>
    ''' Problem 5: a freight train of length g5 and speed h5 m/s passes a tunnel of length b5 in
    ''' chokuri seconds, and meets an express of length e5 travelling at c5 m/s over f5 seconds.
    ''' </summary>
    Public Sub mon5()
        monnum = 5
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3

        Dim tenda, ot2 As String
        Dim b5, c5, d5, e5, f5 As Integer
        Dim g5, h5 As Integer
        Dim chokuri As Integer
        Dim min1, sec1 As Integer

        g5 = 200 + rnd.Next(1, 5) * 20
        h5 = 10 + rnd.Next(0, 7)
        ' The tunnel length makes b5 + g5 equal to h5 times a multiple of 10, so chokuri is exact
        ' and runs from 50 to 150 seconds. With g5 240, h5 12 and multiplier 8, b5 is 720 and
        ' chokuri 80.
        b5 = h5 * rnd.Next(5, 16) * 10 - g5
        c5 = 25 + rnd.Next(0, 11)
        d5 = h5 + c5
        chokuri = (b5 + g5) / h5 '秒単位
        ' Times of a minute or more are written as minutes and seconds, with the minutes in
        ' full-width digits: 80 gives 1 minute 20 seconds, and 120 gives just 2 minutes.
        If chokuri >= 60 Then
            min1 = chokuri \ 60
            sec1 = chokuri - min1 * 60
            ot2 = StrConv(min1.ToString, VbStrConv.Wide) + "分" + sec1.ToString + "秒"
            If sec1 = 0 Then
                ot2 = StrConv(min1.ToString, VbStrConv.Wide) + "分"
            End If
        Else
            ot2 = chokuri.ToString + "秒"
        End If

        f5 = 4 '秒速yとすれ違うのにx秒

        ' The passing time f5 starts at 5 seconds and grows until the express length e5 = d5*f5 -
        ' g5 lies strictly between 60 and 200. At f5 5, e5 is at most 5*51 - 220 = 35, and each
        ' step adds d5, at most 51, so the loop reaches the 139-wide range. With d5 42 and g5 240,
        ' f5 runs to 8 and e5 is 96.
        Do
            f5 = f5 + 1
            e5 = d5 * f5 - g5
        Loop While e5 <= 60 Or e5 >= 200



        monkota(10) = g5
        monkota(11) = h5
        ' In the stored equations, passing the tunnel covers x + b5 at y m/s, and passing the
        ' express covers x + e5 at the combined speed y + c5.
        monkotas(9) = "x+" & b5.ToString & "=" & chokuri.ToString & "y"
        monkotas(10) = "x+" & e5.ToString & "=" & f5.ToString & "(y+" & c5.ToString + ")"

        tenda = "　一定の速さで走っている貨物列車が，長さ" + b5.ToString + "mのトンネルの入口にさしかかってから完全に抜き出るまで" + ot2 + "かかった。また，秒速" + c5.ToString + "mで長さ" + e5.ToString + "mの特急列車とすれ違うのに" + f5.ToString + "秒かかった。貨物列車の長さをxm，速さを秒速ymとし連立方程式をつくり，貨物列車の長さと速さを求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("５.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, tenda, 20)


    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        mon6()
    End Sub

    ''' <summary>
    ''' Problem 6: two bottle sizes whose prices x and y follow a fixed ratio; the text gives the
    ''' counts a6 and b6, the total z and the ratio.
    ''' </summary>
    Public Sub mon6()
        monnum = 6
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3

        Dim tenda As String
        Dim a1, a2, b1, b2, c1 As String
        Dim x, y, z As Integer
        Dim a6, b6 As Integer


        a1 = ""
        b1 = ""
        c1 = ""
        a2 = ""
        b2 = ""
        ' Each case fixes x at 300 yen and picks y so that x:y equals c1, and stores the ratio
        ' both as a linear equation and in ratio form. Case 1 with 3 and 4 bottles totals 900 +
        ' 900 = 1800 yen.
        Select Case rnd.Next(0, 3)
            Case 0
                a1 = "2ℓ"
                b1 = "1ℓ"
                x = 300
                y = 200
                c1 = "3:2"
                a2 = "2x=3y"
                b2 = "x:y=3:2"
            Case 1
                a1 = "2ℓ"
                b1 = "1.5ℓ"
                x = 300
                y = 225
                c1 = "4:3"
                a2 = "3x=4y"
                b2 = "x:y=4:3"
            Case 2
                a1 = "2ℓ"
                b1 = "500mℓ"
                x = 300
                y = 100
                c1 = "3:1"
                a2 = "x=3y"
                b2 = "x:y=3:1"
        End Select
        a6 = rnd.Next(2, 6)
        b6 = rnd.Next(4, 9)
        z = x * a6 + y * b6
        monkota(12) = x
        monkota(13) = y
        monkotas(11) = a6.ToString & "x+" & b6.ToString & "y=" & z.ToString
        monkotas(12) = a2
        monkotas(13) = b2
        ' The bottle labels are kept so the answer panel can name the two sizes.
        monkotas(14) = a1
        monkotas(15) = b1
        tenda = "　" + a1 + "のペットボトルのスポーツドリンクを" + a6.ToString + "本，" + b1 + "のペットボトルのスポーツドリンクを" + b6.ToString + "本買ったところ，代金の合計は" + z.ToString + "円でした。" + a1 + "のスポーツドリンク１本と" + b1 + "のスポーツドリンク１本の値段の比が" + c1 + "あることがわかっているとき，" & a1 & "のスポーツドリンク１本をx円，" + b1 + "のスポーツドリンク１本をy円として連立方程式をつくり，それぞれの1本の値段を求めなさい。"

        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("６.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, tenda, 20)


    End Sub

    ''' <summary>
    ''' Draws the current problem's answer on img3: the two answer values at rows 0 and 40, the
    ''' equations label at row 80, then the brace at (0, 120) and the equations at rows 120 and 160.
    ''' Problem 6 adds its ratio form at row 200. The brace goes first because its white background
    ''' would erase anything already there.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        Select Case monnum
            Case 1
                g3.DrawString("a=" & monkota(1), fnt, Brushes.Black, 0, 0)
                g3.DrawString("b=" & monkota(2), fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 120)
                sikibun3(20, 120, monkotas(1))
                sikibun3(20, 160, monkotas(2))
            Case 2
                g3.DrawString(monkota(3).ToString & "円切手　" & monkota(4) & "枚", fnt, Brushes.Black, 0, 0)
                g3.DrawString("20円切手　" & monkota(5) & "枚", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 120)
                sikibun3(20, 120, monkotas(3))
                sikibun3(20, 160, monkotas(4))
            Case 3
                g3.DrawString("鉛筆　　" & monkota(6) & "円", fnt, Brushes.Black, 0, 0)
                g3.DrawString("ノート　" & monkota(7) & "円", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 120)
                sikibun3(20, 120, monkotas(5))
                sikibun3(20, 160, monkotas(6))
            Case 4
                g3.DrawString("縦　" & monkota(8) & "cm", fnt, Brushes.Black, 0, 0)
                g3.DrawString("横　" & monkota(9) & "cm", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 120)
                sikibun3(20, 120, monkotas(7))
                sikibun3(20, 160, monkotas(8))
            Case 5
                g3.DrawString("貨物列車の長さ　" & monkota(10) & "m", fnt, Brushes.Black, 0, 0)
                g3.DrawString("貨物列車の速さ　秒速" & monkota(11) & "m", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 120)
                sikibun3(20, 120, monkotas(9))
                sikibun3(20, 160, monkotas(10))
            Case 6
                g3.DrawString(monkotas(14) & "　" & monkota(12) & "円", fnt, Brushes.Black, 0, 0)
                g3.DrawString(monkotas(15) & "　" & monkota(13) & "円", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 120)
                sikibun3(20, 120, monkotas(11))
                sikibun3(20, 160, monkotas(12))
                sikibun3(20, 200, "または　" & monkotas(13))
        End Select

    End Sub

    ''' <summary>
    ''' Builds the printable sheet. Each mon call redraws the shared img, so img is copied into
    ''' canvas, scaled from 600 to 650, right after each call. Problems 1, 2 and 3 fill the left
    ''' column at x 3 and problems 4, 5 and 6 the right at x 653, in rows at 0, 645 and 1290, with a
    ''' divider at x 652. Afterwards monnum is 6, while monkota and monkotas hold the answers of all
    ''' six problems.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Form32.Close()
        Form33.Close()

        Form32.Show()

        gc.FillRectangle(Brushes.White, 0, 0, 1300, 1935)
        Dim yy As Integer = 0
        mon1()
        gc.DrawImage(img, 3, yy, 650, 650)
        mon4()
        gc.DrawImage(img, 653, yy, 650, 650)


        yy = 645
        mon2()
        gc.DrawImage(img, 3, yy, 650, 650)
        mon5()
        gc.DrawImage(img, 653, yy, 650, 650)

        yy = 1290
        mon3()
        gc.DrawImage(img, 3, yy, 650, 650)
        mon6()
        gc.DrawImage(img, 653, yy, 650, 650)
        gc.DrawLine(pen1b, 652, 0, 652, 1935)

        Form32.PictureBox1.Image = canvas
        Form33.Show()
    End Sub

    ''' <summary>
    ''' Opens the form matching the current problem, from Form34 for problem 1 to Form39 for problem
    ''' 6; with monnum 0 nothing opens.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Select Case monnum
            Case 1
                Form34.Show()
            Case 2
                Form35.Show()
            Case 3
                Form36.Show()
            Case 4
                Form37.Show()
            Case 5
                Form38.Show()
            Case 6
                Form39.Show()
        End Select

    End Sub

    ''' <summary>
    ''' Closing this form also closes every form Button9 can open.
    ''' </summary>
    Private Sub Form31_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Form34.Close()
        Form35.Close()
        Form36.Close()
        Form37.Close()
        Form38.Close()
        Form39.Close()

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then copies the problem image to the clipboard; passing True keeps
    ''' the data on the clipboard after the application exits.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        Dim result As DialogResult = MessageBox.Show("クリックボードにコピーしますか？" _
            , "" _
            , MessageBoxButtons.YesNo _
            , MessageBoxIcon.Information)
        If result = DialogResult.Yes Then
            With PictureBox1

                ' When PictureBox1 holds no image, nothing is copied.
                If Not .Image Is Nothing Then
                    Clipboard.SetDataObject(.Image, True)
                End If
            End With
            MessageBox.Show("クリックボードにコピーしました。")
        End If
    End Sub
End Class

''' <summary>
''' Generates six kinds of randomized word problems on simultaneous linear equations, draws each
''' problem's text into an image, and on request draws its answer and equations in a separate answer
''' panel. Each mon method picks numbers so the answers come out whole or as reduced fractions,
''' clears the answer image, sets monnum, stores answers in monkota and equation text in monkotas,
''' and writes the problem into img through nakabun2 (and siki for equation lines). Button7 later
''' reads monnum and those arrays to draw the answer with sikibun3, bunsu3 and kakko, so a problem
''' must be generated before its answer can be shown. Widths of mixed full- and half-width text are
''' estimated from Shift_JIS byte counts via LenB, and the variables x and y are drawn in an italic
''' font. Button8 puts six fresh problems on one printable sheet.
''' </summary>
Public Class Form51
    ''' <summary>
    ''' Print sheet for Button8, drawn through gc: two columns of three problem images, each
    ''' stretched to 650×650.
    ''' </summary>
    Public canvas As Bitmap = New Bitmap(1300, 1935)
    Public gc As Graphics = Graphics.FromImage(canvas)
    ''' <summary>
    ''' Problem image shown in PictureBox1; the mon methods, nakabun2, siki and gkakko draw into it
    ''' through g, and every mon method first paints it white.
    ''' </summary>
    Dim img As New Bitmap(600, 600)
    Dim g As Graphics = Graphics.FromImage(img)
    ''' <summary>
    ''' Scratch square where a brace is rendered before kakko or gkakko stretches it to double
    ''' height.
    ''' </summary>
    Dim img2 As New Bitmap(100, 100)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    ''' <summary>
    ''' Answer panel image for PictureBox3, drawn through g3 by bunsu3, sikibun3, sikibun4, kakko
    ''' and Button7.
    ''' </summary>
    Dim img3 As New Bitmap(350, 370)
    Dim g3 As Graphics = Graphics.FromImage(img3)
    ''' <summary>
    ''' fnt is the body font; fntcc, larger and italic, draws x and y and the text placed after a
    ''' fraction; fntc draws braces; fntt draws the small exponent of cm².
    ''' </summary>
    Dim fnt As Font = New Font("ＭＳ 明朝", 20)
    Dim fntc As Font = New Font("Times New Roman", 26)
    Dim fntcc As Font = New Font("Times New Roman", 23, FontStyle.Italic)
    Dim fntt As Font = New Font("ＭＳ Ｐゴシック", 12)
    Dim pen1b As Pen = New Pen(Color.Black, 1)
    Dim pen2b As Pen = New Pen(Color.Black, 2)
    Private rnd As New Random()
    ''' <summary>
    ''' Answer numbers in fixed slots: 1–4 problem 1, 5–6 problem 2, 7–8 problem 3, 9–10 problem 4,
    ''' 11–12 problem 5, 13–14 problem 6.
    ''' </summary>
    Public monkota(25) As Integer
    ''' <summary>
    ''' Answer equations and fragments in fixed slots: 1–7 problem 1, 8–9 problem 2, 10–11 problem
    ''' 3, 12–17 problem 4, 18–20 problem 5, 21–23 problem 6; Button7 reads only the slots of the
    ''' current problem.
    ''' </summary>
    Public monkotas(25) As String
    ''' <summary>
    ''' Number of the problem last generated, 1 to 6; Button7 and Button9 branch on it. It is 0
    ''' until a problem is made, and then neither button draws or opens anything.
    ''' </summary>
    Public monnum As Integer
    ''' <summary>
    ''' Counts Shift_JIS bytes: half-width characters such as ASCII letters and digits take one
    ''' byte, full-width Japanese characters two. Callers subtract the character count to get the
    ''' number of full-width characters; for "3あ" the result is 3 bytes for 2 characters, so one of
    ''' each width.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function
    ''' <summary>
    ''' Last iLength characters, or the whole string when it is shorter, where Substring alone would
    ''' throw.
    ''' </summary>
    Public Shared Function sRight(ByVal stTarget As String, ByVal iLength As Integer) As String
        If iLength <= stTarget.Length Then
            Return stTarget.Substring(stTarget.Length - iLength)
        Else
            Return stTarget
        End If
    End Function
    ''' <summary>
    ''' First iLength characters, or the whole string when shorter; sLeft("", 1) gives "", which the
    ''' wrapping routines rely on when they peek at the character after a cut.
    ''' </summary>
    Public Shared Function sLeft(ByVal stTarget As String, ByVal iLength As Integer) As String
        If iLength <= stTarget.Length Then
            Return stTarget.Substring(0, iLength)
        Else
            Return stTarget
        End If
    End Function
    ''' <summary>
    ''' Draws the fraction ue over sita on img3 at (xx, yy), then moji in italic and ika in the body
    ''' font, and returns the x just past everything drawn so calls can be chained. The numerator
    ''' sits at yy, the bar at yy+27 and the denominator at yy+28, with widths estimated at 14 px
    ''' per character. Example: ue "x", sita "1.05", ika "+" at xx 50: the x is centred 21 px in,
    ''' the bar runs to 115, "+" is drawn at 115 and 129 is returned.
    ''' </summary>
    Public Function bunsu3(ByVal xx As Integer, ByVal yy As Integer, ByVal ue As String, ByVal sita As String, ByVal moji As String, ByVal ika As String) As Integer
        'ue(分子),sita(分母),moji(分数の後),ika(等号や以降)の連立式）
        Dim ueLen As Integer = ue.Length
        Dim sitaLen As Integer = sita.Length
        Dim add As Integer
        Dim add2 As Integer
        Dim add3 As Integer
        Dim p As Integer
        ' A denominator of "0" means no fraction: ue is drawn alone, 13 px lower, level with the
        ' bar's line, and its width is taken as 14 px per character less 9, because the shared
        ' code at the end adds the 9 back.
        If sita = "0" Then
            g3.DrawString(ue, fnt, Brushes.Black, xx, yy + 13)
            add2 = ueLen * 14 - 9
        ElseIf ueLen >= sitaLen Then
            Dim ue1 As String
            Dim ue2 As String
            Dim xind As Integer = -1
            Dim idx As Integer
            Dim idy As Integer
            Dim nn As Integer = 0
            Dim addx As String = ""
            ' xind becomes the index of whichever of x and y comes first in the numerator, or
            ' stays -1 when neither occurs; nn lifts a y 4 px higher than an x.
            idx = ue.IndexOf("x")
            idy = ue.IndexOf("y")
            If idx >= 0 And idy >= 0 Then
                If idx < idy Then
                    xind = idx
                    addx = "x"
                Else
                    xind = idy
                    addx = "y"
                    nn = 4
                End If
            End If
            If idx >= 0 And idy < 0 Then
                xind = idx
                addx = "x"
            End If
            If idx < 0 And idy >= 0 Then
                xind = idy
                addx = "y"
                nn = 4
            End If
            ' The numerator is split around that first letter: the text before it in the body
            ' font, the letter in italic raised 6 px (10 for y), then the rest.
            If xind >= 0 Then
                ue1 = ue.Substring(0, xind)
                Dim ue1Byte As Integer = LenB(ue1)
                ' hosei estimates the pixel width of the text before the letter at 27.25 per
                ' full-width and 14.3 per half-width character, counted through LenB. For ue1 =
                ' "12" (2 bytes, 2 characters) it is 28.6, stored as 29; hosei2 adds one
                ' full-width step for the letter and takes off 8, giving 47.85, stored as 48.
                Dim hosei As Integer = 27.25 * (ue1Byte - xind) + 14.3 * (2 * xind - ue1Byte)
                Dim hosei2 As Integer = 27.25 * (ue1Byte - xind + 1) + 14.3 * (2 * xind - ue1Byte) - 8
                g3.DrawString(ue1, fnt, Brushes.Black, xx, yy)
                g3.DrawString(addx, fntcc, Brushes.Black, xx + hosei + 1, yy - 6 - nn)
                If ueLen <= xind + 1 Then
                Else
                    ' ue2 is everything after the letter; a second x or y inside it is drawn in
                    ' the body font like the rest.
                    ue2 = ue.Remove(0, xind + 1)
                    g3.DrawString(ue2, fnt, Brushes.Black, xx + hosei2, yy)
                End If
                ' Centring offset for the denominator: half the length difference at 14 px per
                ' character, so a 3-character numerator over "7" shifts it 14×2/2 = 14 px.
                add = 14 * (ueLen - sitaLen) / 2
                add2 = ueLen * 14
                g3.DrawString(sita, fnt, Brushes.Black, xx + add, yy + 28)
                ' The bar runs from xx to 9 px beyond the estimated text width; every later
                ' position in the method adds the same 9.
                g3.DrawLine(pen2b, xx, yy + 27, xx + add2 + 9, yy + 27)
            Else
                g3.DrawString(ue, fnt, Brushes.Black, xx + 1, yy + 0)
                add = 14 * (ueLen - sitaLen) / 2
                g3.DrawString(sita, fnt, Brushes.Black, xx + add, yy + 28)
                add2 = ueLen * 14
                g3.DrawLine(pen2b, xx, yy + 27, xx + add2 + 9, yy + 27)
            End If
        Else
            ' Denominator longer: it starts at xx+1 and the numerator is centred above it. A lone
            ' x or y is drawn in italic, raised 6 px for x and 10 for y; any other numerator uses
            ' the body font at yy.
            g3.DrawString(sita, fnt, Brushes.Black, xx + 1, yy + 28)
            add = 14 * (sitaLen - ueLen) / 2
            If ue = "x" Then
                g3.DrawString("x", fntcc, Brushes.Black, xx + add, yy - 6)
            Else
                If ue = "y" Then
                    g3.DrawString("y", fntcc, Brushes.Black, xx + add, yy - 10)
                Else
                    g3.DrawString(ue, fnt, Brushes.Black, xx + add, yy + 0)
                End If
            End If

            add2 = sitaLen * 14
            g3.DrawLine(pen2b, xx, yy + 27, xx + add2 + 9, yy + 27)
        End If

        ' moji follows the bar in italic, 6 px below the numerator, and counts as a fixed 17 px;
        ' ika follows in the body font on the bar's line and counts 14 px per character.
        If moji = "" Then
            add3 = 0
        Else
            g3.DrawString(moji, fntcc, Brushes.Black, xx + add2 + 9, yy + 6)
            add3 = 17
        End If
        If ika = "" Then
            p = 0
        Else
            p = 14 * ika.Length
            g3.DrawString(ika, fnt, Brushes.Black, xx + add2 + 9 + add3, yy + 13)
        End If
        ' The returned value is the right edge of the whole group; Button7 uses it as the xx of
        ' what it draws next.
        bunsu3 = xx + add2 + 9 + p + add3
        PictureBox3.Image = img3
    End Function
    Public Sub nakabun2(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String, ByVal suu As Integer)
        ' st holds each line's text by line number 1 to 13; addsitaLen holds the byte length of
        ' each line's first cut.
        Dim st(15) As String
        Dim str As String
        Dim st1sita As String
        Dim adds1 As Integer
        Dim adds2 As Integer
        Dim addsitaLen(15) As Integer
        Dim addueLen(15) As Integer
        Dim s1len As Integer
        Dim ind2 As Integer
        Dim s1len2 As Integer
        Dim s1sita, str2 As String
        Dim stp, stp2 As String
        Dim stpLen As Integer
        Dim st1len2 As Integer
        Dim hosei, hosei2 As Integer
        ' Line pitch in pixels: line ddi is drawn at yy + 40·(ddi - 1).
        Dim yokaku As Integer = 40
        Dim xind As Integer
        str = ""
        For ddi As Integer = 1 To 13
            ' xind becomes 1 when the first suu characters hold both x and y, and the cut then
            ' moves one character earlier.
            xind = 0
            If st1.Length > 0 Then
                If st1.Length > suu Then
                    st(ddi) = st1.Substring(0, suu)
                    addsitaLen(ddi) = LenB(st(ddi))
                    adds1 = 0
                    Dim idx As Integer = st(ddi).IndexOf("x")
                    Dim idy As Integer = st(ddi).IndexOf("y")
                    If idx >= 0 And idy >= 0 Then
                        xind = 1
                    End If
                    ' A line of suu full-width characters is 2·suu bytes. When half-width
                    ' characters save at least 2 bytes, the line is lengthened by half the saving,
                    ' rounded down for odd savings because of the -0.1. With suu 20 and four
                    ' half-width characters, 36 bytes leave 4 and the line takes 22 characters; a
                    ' saving of 3 gives 1.45, stored as 1, where 1.5 would have rounded to 2.
                    If addsitaLen(ddi) <= suu * 2 - 2 Then
                        adds1 = suu * 2 - addsitaLen(ddi)
                        adds1 = (adds1 - 0.1) / 2
                        If suu + adds1 <= st1.Length Then
                            st(ddi) = st1.Substring(0, suu + adds1 - xind)
                        Else
                            st(ddi) = st1
                        End If
                    End If
                    ' str is the text after the cut. When the lengthened cut would pass the end,
                    ' str is emptied so the loop stops after this line.
                    If suu + adds1 <= st1.Length Then
                        str = st1.Remove(0, suu + adds1 - xind)
                        ' A half- or full-width comma or full stop right after the cut is moved
                        ' onto this line, so no line starts with one.
                        If sLeft(str, 1) = "," Or sLeft(str, 1) = "，" Or sLeft(str, 1) = "。" Or sLeft(str, 1) = "｡" Then
                            st(ddi) = st1.Substring(0, suu + adds1 + 1 - xind)
                            st1 = st1.Remove(0, suu + adds1 + 1 - xind)
                        Else
                            st1 = st1.Remove(0, suu + adds1 - xind)
                        End If
                    Else
                        str = ""
                    End If
                Else
                    ' Text no longer than suu characters is taken whole and st1 is emptied, which
                    ' ends the loop.
                    st(ddi) = st1
                    st1 = ""
                End If
                str2 = ""
                ind2 = -1
                If st(ddi) IsNot Nothing Then
                    ' Find the first x or y on the line: str2 records which letter, ind2 its
                    ' index, or -1 when there is none.
                    Dim idx As Integer = st(ddi).IndexOf("x")
                    Dim idy As Integer = st(ddi).IndexOf("y")
                    If idx >= 0 And idy >= 0 Then
                        If idx < idy Then
                            ind2 = idx
                            str2 = "x"
                        Else
                            ind2 = idy
                            str2 = "y"
                        End If
                    End If
                    If idx >= 0 And idy < 0 Then
                        ind2 = idx
                        str2 = "x"
                    End If
                    If idx < 0 And idy >= 0 Then
                        ind2 = idy
                        str2 = "y"
                    End If
                    s1len = st(ddi).Length
                    If ind2 >= 0 Then
                        s1sita = st(ddi).Substring(0, ind2)
                        s1len2 = LenB(s1sita)
                        ' Pixel positions come from LenB as in bunsu3: hosei is the width of the
                        ' text before the letter, and adds2 is that width plus one full-width step
                        ' for the letter, where the rest of the line starts. Unlike sikibun3, the
                        ' letter is placed 8 px right of hosei and adds2 keeps the full step with
                        ' no -8.
                        hosei = 27.25 * (s1len2 - ind2) + 14.3 * (2 * ind2 - s1len2)
                        adds2 = 27.25 * (s1len2 - ind2 + 1) + 14.3 * (2 * ind2 - s1len2)
                        g.DrawString(s1sita, fnt, Brushes.Black, xx + 0, yy + yokaku * (ddi - 1))
                        ' The italic letter is drawn 6 px above the line's top so it lines up with
                        ' the body text.
                        g.DrawString(str2, fntcc, Brushes.Black, xx + hosei + 8, yy + yokaku * (ddi - 1) - 6)
                        If s1len <= ind2 + 1 Then
                        Else
                            ' The text after the first letter is searched for a second x or y,
                            ' placed the same way relative to adds2; any later letter on the line
                            ' is drawn in the body font.
                            st1sita = st(ddi).Remove(0, ind2 + 1)
                            Dim ind3k As Integer = -1
                            idx = st1sita.IndexOf("x")
                            idy = st1sita.IndexOf("y")
                            If idx >= 0 And idy >= 0 Then
                                If idx < idy Then
                                    ind3k = idx
                                    str2 = "x"
                                Else
                                    ind3k = idy
                                    str2 = "y"
                                End If
                            End If
                            If idx >= 0 And idy < 0 Then
                                ind3k = idx
                                str2 = "x"
                            End If
                            If idx < 0 And idy >= 0 Then
                                ind3k = idy
                                str2 = "y"
                            End If
                            st1len2 = st1sita.Length
                            If ind3k >= 0 Then
                                stp = st1sita.Substring(0, ind3k)
                                stpLen = LenB(stp)
                                hosei2 = 27.25 * (stpLen - ind3k) + 14.3 * (2 * ind3k - stpLen)
                                ' adds1 is reused here as the width from the second segment's
                                ' start to past the second letter; its role in the line cut is
                                ' finished by now, and the next line resets it to 0.
                                adds1 = 27.25 * (stpLen - ind3k + 1) + 14.3 * (2 * ind3k - stpLen)
                                g.DrawString(stp, fnt, Brushes.Black, xx + adds2, yy + yokaku * (ddi - 1))
                                g.DrawString(str2, fntcc, Brushes.Black, xx + adds2 + hosei2 + 8, yy + yokaku * (ddi - 1) - 6)
                                If st1len2 <= ind3k + 1 Then
                                Else
                                    stp2 = st1sita.Remove(0, ind3k + 1)
                                    g.DrawString(stp2, fnt, Brushes.Black, xx + adds2 + adds1, yy + yokaku * (ddi - 1))
                                End If
                            Else
                                g.DrawString(st1sita, fnt, Brushes.Black, xx + adds2, yy + yokaku * (ddi - 1))
                            End If
                        End If
                    Else
                        g.DrawString(st(ddi), fnt, Brushes.Black, xx + 0, yy + yokaku * (ddi - 1))
                    End If
                End If
            End If
            ' Stop when the text is used up, or when the last cut reached the end and left str
            ' empty.
            If st1 = "" Or str = "" Then
                Exit For
            End If
        Next ddi
        PictureBox1.Image = img
    End Sub
    ''' <summary>
    ''' Draws st1 as one line on img3 at (xx, yy), with up to the first three occurrences of x or y
    ''' in italic; the loop runs once, so nothing is wrapped. Each segment starts at the sum of the
    ''' steps before it, every step being a LenB-based prefix width plus one full-width step less 8.
    ''' </summary>
    Public Sub sikibun4(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
    Dim st(15) As String
    Dim st1sita As String
    Dim adds1 As Integer
    Dim adds2 As Integer
    Dim addsitaLen(15) As Integer
    Dim addueLen(15) As Integer
    Dim s1len As Integer
    Dim ind2 As Integer
    Dim s1len2 As Integer
    Dim s1sita, str2 As String
    Dim stp, stp2 As String
    Dim stpLen As Integer
    Dim st1len2 As Integer
    Dim hosei, hosei2 As Integer
    Dim yokaku As Integer = 40

        For ddi As Integer = 1 To 1
            If st1.Length > 0 Then
                st(ddi) = st1
                Dim idx, idy, ind3k, ind4k, ind5k, ind6k As Integer
                str2 = ""
                ind2 = -1

                If st(ddi) IsNot Nothing Then
                    idx = st(ddi).IndexOf("x")

                    idy = st(ddi).IndexOf("y")

                    If idx >= 0 And idy >= 0 Then
                        If idx < idy Then
                            ind2 = idx
                            str2 = "x"
                        Else
                            ind2 = idy
                            str2 = "y"
                        End If
                    End If

                    If idx >= 0 And idy < 0 Then
                        ind2 = idx
                        str2 = "x"
                    End If

                    If idx < 0 And idy >= 0 Then
                        ind2 = idy
                        str2 = "y"
                    End If

                    s1len = st(ddi).Length

                    If ind2 >= 0 Then
                        s1sita = st(ddi).Substring(0, ind2)

                        s1len2 = LenB(s1sita)

                        hosei = 27.25 * (s1len2 - ind2) + 14.3 * (2 * ind2 - s1len2)

                        ' adds2 is where the text after the first letter starts: the prefix width
                        ' plus one full-width step, less 8, as in sikibun3.
                        adds2 = 27.25 * (s1len2 - ind2 + 1) + 14.3 * (2 * ind2 - s1len2) - 8

                        g3.DrawString(s1sita, fnt, Brushes.Black, xx + 0,
                            yy + yokaku * (ddi - 1))

                        g3.DrawString(str2, fntcc, Brushes.Black, xx + hosei + 1,
                            yy + yokaku * (ddi - 1) - 6)

                        If s1len <= ind2 + 1 Then
                        Else
                            st1sita = st(ddi).Remove(0, ind2 + 1)

                            ' ind3k and ind4k are reset to -1 so that a letter found on an earlier
                            ' search cannot be reused when none follows.
                            ind4k = -1
                            ind3k = -1
                            idx = st1sita.IndexOf("x")

                            idy = st1sita.IndexOf("y")

                            If idx >= 0 And idy >= 0 Then
                                If idx < idy Then
                                    ind3k = idx
                                    str2 = "x"
                                Else
                                    ind3k = idy
                                    str2 = "y"
                                End If
                            End If

                            If idx >= 0 And idy < 0 Then
                                ind3k = idx
                                str2 = "x"
                            End If

                            If idx < 0 And idy >= 0 Then
                                ind3k = idy
                                str2 = "y"
                            End If

                            st1len2 = st1sita.Length

                            If ind3k >= 0 Then
                                stp = st1sita.Substring(0, ind3k)

                                stpLen = LenB(stp)

                                hosei2 = 27.25 * (stpLen - ind3k) + 14.3 * (2 * ind3k - stpLen)

                                adds1 = 27.25 * (stpLen - ind3k + 1) + 14.3 * (2 * ind3k - stpLen) - 8

                                g3.DrawString(stp, fnt, Brushes.Black, xx + adds2,
                                              yy + yokaku * (ddi - 1))

                                g3.DrawString(str2, fntcc, Brushes.Black, xx + adds2 + hosei2 + 1,
                                              yy + yokaku * (ddi - 1) - 6)

                                If st1len2 <= ind3k + 1 Then
                                Else
                                    stp2 = st1sita.Remove(0, ind3k + 1)
                                    ind5k = stp2.IndexOf("x")

                                    ind6k = stp2.IndexOf("y")

                                    If ind5k >= 0 And ind6k >= 0 Then
                                        If ind5k < ind6k Then
                                            ind4k = ind5k
                                            str2 = "x"
                                        Else
                                            ind4k = ind6k
                                            str2 = "y"
                                        End If
                                    End If

                                    If ind5k >= 0 And ind6k < 0 Then
                                        ind4k = ind5k
                                        str2 = "x"
                                    End If

                                    If ind5k < 0 And ind6k >= 0 Then
                                        ind4k = ind6k
                                        str2 = "y"
                                    End If

                                    Dim st1len3 As Integer = stp2.Length

                                    If ind4k >= 0 Then
                                        Dim stp3 As String = stp2.Substring(0, ind4k)

                                        Dim stp3Len As Integer = LenB(stp3)

                                        ' The third letter uses the same rule: hosei3 is its
                                        ' prefix width, and anything after it starts at adds2 +
                                        ' adds1 + adds3.
                                        Dim hosei3 As Integer = 27.25 * (stp3Len - ind4k) + 14.3 * (2 * ind4k - stp3Len)

                                        Dim adds3 As Integer = 27.25 * (stp3Len - ind4k + 1) + 14.3 * (2 * ind4k - stp3Len) - 8

                                        g3.DrawString(stp3, fnt, Brushes.Black, xx + adds2 + adds1,
                                                      yy + yokaku * (ddi - 1))

                                        g3.DrawString(str2, fntcc, Brushes.Black, xx + adds2 + adds1 + hosei3 + 1,
                                                      yy + yokaku * (ddi - 1) - 6)

                                        If st1len3 <= ind4k + 1 Then
                                        Else
                                            Dim stp4 As String = stp2.Remove(0, ind4k + 1)

                                            g3.DrawString(stp4, fnt, Brushes.Black, xx + adds2 + adds1 + adds3,
                                                          yy + yokaku * (ddi - 1))
                                        End If
                                    Else
                                        g3.DrawString(stp2, fnt, Brushes.Black, xx + adds2 + adds1,
                                        yy + yokaku * (ddi - 1))
                                    End If

                                    st1 = ""
                                End If
                            Else
                                ' With only one letter on the line, the rest is drawn 2 px left of
                                ' adds2.
                                g3.DrawString(st1sita, fnt, Brushes.Black, xx + adds2 - 2,
                                              yy + yokaku * (ddi - 1))
                            End If
                        End If
                    Else

                        g3.DrawString(st(ddi), fnt, Brushes.Black, xx + 0,
                            yy + yokaku * (ddi - 1))
                    End If
                End If
            End If

            If st1 = "" Then
                Exit For
            End If
        Next ddi

        PictureBox3.Image = img3

End Sub

    ''' <summary>
    ''' Wraps like nakabun2 but with a fixed 21 full-width characters (42 bytes) per line and draws
    ''' on img3; Button7 draws its answer equations through it, usually one short line each.
    ''' </summary>
    Public Sub sikibun3(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim st(15) As String
        Dim str As String
        Dim st1sita As String
        Dim adds1 As Integer
        Dim adds2 As Integer
        Dim addsitaLen(15) As Integer
        Dim addueLen(15) As Integer
        Dim s1len As Integer
        Dim ind2 As Integer
        Dim s1len2 As Integer
        Dim s1sita As String
        Dim stp, stp2 As String
        Dim stpLen As Integer
        Dim st1len2 As Integer
        Dim hosei, hosei2 As Integer
        Dim yokaku As Integer = 40
        For ddi As Integer = 1 To 13
            If st1.Length > 0 Then
                If st1.Length > 21 Then
                    st(ddi) = st1.Substring(0, 21)
                    addsitaLen(ddi) = LenB(st(ddi))
                    adds1 = 0
                    ' The threshold here is 40 bytes against 42. Unlike nakabun2, a lengthened cut
                    ' that would pass the end is pulled back to the end, which leaves str empty
                    ' and st1 empty, and an x–y pair does not shorten the line.
                    If addsitaLen(ddi) <= 40 Then
                        adds1 = 42 - addsitaLen(ddi)
                        adds1 = (adds1 - 0.1) / 2
                        If 21 + adds1 > st1.Length Then adds1 = st1.Length - 21
                        st(ddi) = st1.Substring(0, 21 + adds1)
                    End If

                    str = st1.Remove(0, 21 + adds1)
                    If sLeft(str, 1) = "," Or sLeft(str, 1) = "，" Or sLeft(str, 1) = "。" Or sLeft(str, 1) = "｡" Then
                        st(ddi) = st1.Substring(0, 21 + adds1 + 1)
                        st1 = st1.Remove(0, 21 + adds1 + 1)
                    Else
                        st1 = st1.Remove(0, 21 + adds1)
                    End If
                Else
                    st(ddi) = st1

                    st1 = ""
                End If

                ' str2 starts as "x" and is overwritten whenever a letter is found.
                Dim str2 As String = "x"

                ind2 = -1
                If st(ddi) IsNot Nothing Then
                    Dim idx As Integer = st(ddi).IndexOf("x")
                    Dim idy As Integer = st(ddi).IndexOf("y")
                    If idx >= 0 And idy >= 0 Then
                        If idx < idy Then
                            ind2 = idx
                            str2 = "x"
                        Else
                            ind2 = idy
                            str2 = "y"
                        End If
                    End If

                    If idx >= 0 And idy < 0 Then
                        ind2 = idx
                        str2 = "x"
                    End If

                    If idx < 0 And idy >= 0 Then
                        ind2 = idy
                        str2 = "y"
                    End If
                    s1len = st(ddi).Length

                    If ind2 >= 0 Then
                        s1sita = st(ddi).Substring(0, ind2)
                        s1len2 = LenB(s1sita)
                        ' Example "0.04x-0.06y=-18": x is at index 4 and "0.04" is four half-width
                        ' characters, so hosei is 57.2, stored as 57, and x is drawn at xx+58;
                        ' adds2 = 27.25 + 57.2 - 8 = 76.45, stored as 76, where "-0.06" starts.
                        hosei = 27.25 * (s1len2 - ind2) + 14.3 * (2 * ind2 - s1len2)
                        adds2 = 27.25 * (s1len2 - ind2 + 1) + 14.3 * (2 * ind2 - s1len2) - 8
                        g3.DrawString(s1sita, fnt, Brushes.Black, xx + 0, yy + yokaku * (ddi - 1))
                        g3.DrawString(str2, fntcc, Brushes.Black, xx + hosei + 1, yy + yokaku * (ddi - 1) - 6)
                        If s1len <= ind2 + 1 Then
                        Else
                            st1sita = st(ddi).Remove(0, ind2 + 1)

                            Dim ind3k As Integer = -1
                            idx = st1sita.IndexOf("x")
                            idy = st1sita.IndexOf("y")
                            If idx >= 0 And idy >= 0 Then
                                If idx < idy Then
                                    ind3k = idx
                                    str2 = "x"
                                Else
                                    ind3k = idy
                                    str2 = "y"
                                End If
                            End If

                            If idx >= 0 And idy < 0 Then
                                ind3k = idx
                                str2 = "x"
                            End If

                            If idx < 0 And idy >= 0 Then
                                ind3k = idy
                                str2 = "y"
                            End If
                            st1len2 = st1sita.Length
                            If ind3k >= 0 Then
                                stp = st1sita.Substring(0, ind3k)
                                stpLen = LenB(stp)
                                ' Continuing the example: "-0.06" is five half-width characters,
                                ' so hosei2 is 71.5, stored as 72, and y goes at xx+76+72+1 =
                                ' xx+149; adds1 = 27.25 + 71.5 - 8 = 90.75, stored as 91, so
                                ' "=-18" starts at xx+167.
                                hosei2 = 27.25 * (stpLen - ind3k) + 14.3 * (2 * ind3k - stpLen)
                                adds1 = 27.25 * (stpLen - ind3k + 1) + 14.3 * (2 * ind3k - stpLen) - 8
                                g3.DrawString(stp, fnt, Brushes.Black, xx + adds2, yy + yokaku * (ddi - 1))
                                g3.DrawString(str2, fntcc, Brushes.Black, xx + adds2 + hosei2 + 1, yy + yokaku * (ddi - 1) - 6)
                                If st1len2 <= ind3k + 1 Then
                                Else
                                    stp2 = st1sita.Remove(0, ind3k + 1)
                                    g3.DrawString(stp2, fnt, Brushes.Black, xx + adds2 + adds1, yy + yokaku * (ddi - 1))
                                End If
                            Else
                                ' With only one letter on the line, the rest is drawn 2 px left of
                                ' adds2.
                                g3.DrawString(st1sita, fnt, Brushes.Black, xx + adds2 - 2, yy + yokaku * (ddi - 1))
                            End If
                        End If
                    Else

                        g3.DrawString(st(ddi), fnt, Brushes.Black, xx + 0, yy + yokaku * (ddi - 1))
                    End If
                End If
            End If

            If st1 = "" Then
                Exit For
            End If
        Next ddi

        PictureBox3.Image = img3
    End Sub
    ''' <summary>
    ''' Same wrapping and letter placement as sikibun3 but drawn on img, the problem image; mon5 and
    ''' mon6 write their three equation lines with it. It does not set PictureBox1's image; the
    ''' nakabun2 call that follows in those methods does.
    ''' </summary>
    Public Sub siki(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim st(15) As String
        Dim str As String
        Dim st1sita As String
        Dim adds1 As Integer
        Dim adds2 As Integer
        Dim addsitaLen(15) As Integer
        Dim addueLen(15) As Integer
        Dim s1len As Integer
        Dim ind2 As Integer
        Dim s1len2 As Integer
        Dim s1sita As String
        Dim stp, stp2 As String
        Dim stpLen As Integer
        Dim st1len2 As Integer
        Dim hosei, hosei2 As Integer
        Dim yokaku As Integer = 40
        For ddi As Integer = 1 To 13
            If st1.Length > 0 Then
                If st1.Length > 21 Then
                    st(ddi) = st1.Substring(0, 21)
                    addsitaLen(ddi) = LenB(st(ddi))
                    adds1 = 0
                    If addsitaLen(ddi) <= 40 Then
                        adds1 = 42 - addsitaLen(ddi)
                        adds1 = (adds1 - 0.1) / 2
                        If 21 + adds1 > st1.Length Then adds1 = st1.Length - 21
                        st(ddi) = st1.Substring(0, 21 + adds1)
                    End If

                    str = st1.Remove(0, 21 + adds1)
                    If sLeft(str, 1) = "," Or sLeft(str, 1) = "，" Or sLeft(str, 1) = "。" Or sLeft(str, 1) = "｡" Then
                        st(ddi) = st1.Substring(0, 21 + adds1 + 1)
                        st1 = st1.Remove(0, 21 + adds1 + 1)
                    Else
                        st1 = st1.Remove(0, 21 + adds1)
                    End If
                Else
                    st(ddi) = st1

                    st1 = ""
                End If

                Dim str2 As String = "x"

                ind2 = -1
                If st(ddi) IsNot Nothing Then
                    Dim idx As Integer = st(ddi).IndexOf("x")
                    Dim idy As Integer = st(ddi).IndexOf("y")
                    If idx >= 0 And idy >= 0 Then
                        If idx < idy Then
                            ind2 = idx
                            str2 = "x"
                        Else
                            ind2 = idy
                            str2 = "y"
                        End If
                    End If

                    If idx >= 0 And idy < 0 Then
                        ind2 = idx
                        str2 = "x"
                    End If

                    If idx < 0 And idy >= 0 Then
                        ind2 = idy
                        str2 = "y"
                    End If
                    s1len = st(ddi).Length

                    If ind2 >= 0 Then
                        s1sita = st(ddi).Substring(0, ind2)
                        s1len2 = LenB(s1sita)
                        hosei = 27.25 * (s1len2 - ind2) + 14.3 * (2 * ind2 - s1len2)
                        adds2 = 27.25 * (s1len2 - ind2 + 1) + 14.3 * (2 * ind2 - s1len2) - 8
                        g.DrawString(s1sita, fnt, Brushes.Black, xx + 0, yy + yokaku * (ddi - 1))
                        g.DrawString(str2, fntcc, Brushes.Black, xx + hosei + 1, yy + yokaku * (ddi - 1) - 6)
                        If s1len <= ind2 + 1 Then
                        Else
                            st1sita = st(ddi).Remove(0, ind2 + 1)

                            Dim ind3k As Integer = -1
                            idx = st1sita.IndexOf("x")
                            idy = st1sita.IndexOf("y")
                            If idx >= 0 And idy >= 0 Then
                                If idx < idy Then
                                    ind3k = idx
                                    str2 = "x"
                                Else
                                    ind3k = idy
                                    str2 = "y"
                                End If
                            End If

                            If idx >= 0 And idy < 0 Then
                                ind3k = idx
                                str2 = "x"
                            End If

                            If idx < 0 And idy >= 0 Then
                                ind3k = idy
                                str2 = "y"
                            End If
                            st1len2 = st1sita.Length
                            If ind3k >= 0 Then
                                stp = st1sita.Substring(0, ind3k)
                                stpLen = LenB(stp)
                                hosei2 = 27.25 * (stpLen - ind3k) + 14.3 * (2 * ind3k - stpLen)
                                adds1 = 27.25 * (stpLen - ind3k + 1) + 14.3 * (2 * ind3k - stpLen) - 8
                                g.DrawString(stp, fnt, Brushes.Black, xx + adds2, yy + yokaku * (ddi - 1))
                                g.DrawString(str2, fntcc, Brushes.Black, xx + adds2 + hosei2 + 1, yy + yokaku * (ddi - 1) - 6)
                                If st1len2 <= ind3k + 1 Then
                                Else
                                    stp2 = st1sita.Remove(0, ind3k + 1)
                                    g.DrawString(stp2, fnt, Brushes.Black, xx + adds2 + adds1, yy + yokaku * (ddi - 1))
                                End If
                            Else
                                g.DrawString(st1sita, fnt, Brushes.Black, xx + adds2 - 2, yy + yokaku * (ddi - 1))
                            End If
                        End If
                    Else

                        g.DrawString(st(ddi), fnt, Brushes.Black, xx + 0, yy + yokaku * (ddi - 1))
                    End If
                End If
            End If

            If st1 = "" Then
                Exit For
            End If
        Next ddi

    End Sub
    Public Sub kakko(ByVal xx As Integer, ByVal yy As Integer)
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)
        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g3.DrawImage(img2, xx - 10, yy - 10, 100, 200)
    End Sub
    ''' <summary>
    ''' Same brace as kakko, drawn onto img instead of img3.
    ''' </summary>
    Public Sub gkakko(ByVal xx As Integer, ByVal yy As Integer)
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)
        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g.DrawImage(img2, xx - 10, yy - 10, 100, 200)
    End Sub
    ''' <summary>
    ''' Coefficients of the three lines in mon5 and mon6, each stored as a·x + b·y = d after
    ''' reduction: 1 passes through A and B, 2 through A and C, 3 through B and C.
    ''' </summary>
    Public a1 As Integer
    Public b1 As Integer
    Public d1 As Integer
    Public a2 As Integer
    Public b2 As Integer
    Public d2 As Integer
    Public a3 As Integer
    Public b3 As Integer
    Public d3 As Integer
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Call mon1()
        ' Problems 1 to 4 have no graph window, so both graph buttons are hidden.
        Button10.Hide()
        Button11.Hide()
    End Sub
    Public Sub mon1()
        monnum = 1
        ' Clearing img3 removes the previous answer; this problem's answer appears only once
        ' Button7 is pressed.
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim ss1 As String
        Dim s1 As String
        Dim s2 As String
        Dim malePercent As Integer
        Dim maleLastYear As Integer
        ' Each percentage is paired with a step that makes the change a whole number of people.
        ' For 5%, the step is 20: 20k × 105/100 = 21k. For 4% or 8%, the step is 25, and for 2% or
        ' 6%, it is 50.
        Dim ri As Integer = rnd.Next(0, 10)
        ' In every case last year's male count is a multiple of its step, from 800 to 1000, or up
        ' to 1080 for 5%.
        Select Case ri
            Case 0
                malePercent = 1
                maleLastYear = 100 * rnd.Next(8, 11)
            Case 1
                malePercent = 2
                maleLastYear = 50 * rnd.Next(16, 21)
            Case 2
                malePercent = 3
                maleLastYear = 100 * rnd.Next(8, 11)
            Case 3
                malePercent = 4
                maleLastYear = 25 * rnd.Next(32, 41)
            Case 4
                malePercent = 5
                maleLastYear = 20 * rnd.Next(40, 55)
            Case 5
                malePercent = 6
                maleLastYear = 50 * rnd.Next(16, 21)
            Case 6
                malePercent = 7
                maleLastYear = 100 * rnd.Next(8, 11)
            Case 7
                malePercent = 8
                maleLastYear = 25 * rnd.Next(32, 41)
            Case 8
                malePercent = 9
                maleLastYear = 100 * rnd.Next(8, 11)
            Case 9
                malePercent = 10
                maleLastYear = 10 * rnd.Next(80, 101)
        End Select
        ' Integer assignment would round, but the paired steps keep the product exact: 900 at 4%
        ' gives 936.
        Dim maleThisYear As Integer = maleLastYear * (100 + malePercent) / 100
        Dim femalePercent As Integer
        Dim femaleLastYear As Integer
        Dim femaleThisYear As Integer
        ' The female draw repeats until its percentage differs from the male one.
        Do
        ri = rnd.Next(0, 10)
            Select Case ri
                Case 0
                    femalePercent = 1
                    femaleLastYear = 100 * rnd.Next(8, 11)
                Case 1
                    femalePercent = 2
                    femaleLastYear = 50 * rnd.Next(16, 21)
                Case 2
                    femalePercent = 3
                    femaleLastYear = 100 * rnd.Next(8, 11)
                Case 3
                    femalePercent = 4
                    femaleLastYear = 25 * rnd.Next(32, 41)
                Case 4
                    femalePercent = 5
                    femaleLastYear = 20 * rnd.Next(40, 55)
                Case 5
                    femalePercent = 6
                    femaleLastYear = 50 * rnd.Next(16, 21)
                Case 6
                    femalePercent = 7
                    femaleLastYear = 100 * rnd.Next(8, 11)
                Case 7
                    femalePercent = 8
                    femaleLastYear = 25 * rnd.Next(32, 41)
                Case 8
                    femalePercent = 9
                    femaleLastYear = 100 * rnd.Next(8, 11)
                Case 9
                    femalePercent = 10
                    femaleLastYear = 10 * rnd.Next(80, 101)
            End Select
            ' The female count falls by femalePercent: 900 at 6% gives 846.
            femaleThisYear = (100 - femalePercent) * femaleLastYear / 100
        Loop Until malePercent <> femalePercent
        Dim gokei As Integer = maleLastYear + femaleLastYear
        Dim gokei2 As Integer = maleThisYear + femaleThisYear
        Dim ss2 As String
        ' ss2 words the net change as none, an increase or a decrease, using the absolute
        ' difference.
        If gokei2 - gokei = 0 Then
            ss2 = "人数の増減はありませんでした。"
        Else
            If gokei2 - gokei > 0 Then
                ss2 = (gokei2 - gokei).ToString & "人増加しました。"
            Else
                ss2 = (gokei - gokei2).ToString & "人減少しました。"
            End If
        End If
        monkota(1) = maleLastYear
        monkota(2) = femaleLastYear
        ' With 900 men at +4% and 900 women at -6%: monkotas(1) is "x+y=1800", monkotas(2)
        ' "0.04x-0.06y=-18" and monkotas(7) "1.04x+0.94y=1782"; for part (2), monkotas(3) is
        ' "x+y=1782" and monkotas(4), (5) and (6) are "1.04", "0.94" and "1800", which Button7
        ' draws as x/1.04 + y/0.94 = 1800.
        monkotas(1) = "x+y=" & gokei.ToString
        monkotas(2) = (malePercent / 100).ToString & "x-" & (femalePercent / 100).ToString & "y=" & (gokei2 - gokei).ToString
        monkotas(7) = ((100 + malePercent) / 100).ToString & "x+" & ((100 - femalePercent) / 100).ToString & "y=" & gokei2.ToString
        ' Part (2) asks for this year's counts, so those are its answers.
        monkota(3) = maleThisYear
        monkota(4) = femaleThisYear
        monkotas(3) = "x+y=" & gokei2.ToString
        monkotas(4) = ((100 + malePercent) / 100).ToString
        monkotas(5) = ((100 - femalePercent) / 100).ToString
        monkotas(6) = gokei.ToString
        ss1 = "　ある会社の昨年の社員数は" & gokei.ToString & "人だった。今年は昨年より男子社員が" & malePercent.ToString & _
               "％増加し，女子社員が" & femalePercent.ToString & "％減少し，全部で" & ss2
        s1 = "　昨年度の男子社員の人数をx人，女子社員の人数をy人として連立方程式をつくり，それぞれの人数を求めなさい。"
        s2 = "　今年度の男子社員の人数をx人，女子社員の人数をy人として連立方程式をつくり，それぞれの人数を求めなさい。"
        ' The statement wraps at 20 characters from x 20; parts (1) and (2) are indented to x 60
        ' and wrap at 18, which keeps them inside the 600 px image.
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("１.", fnt, Brushes.Black, 0, 0)
        Call nakabun2(20, 0, ss1, 20)
        g.DrawString("(1)", fnt, Brushes.Black, 40, 160)
        Call nakabun2(60, 160, s1, 18)
        g.DrawString("(2)", fnt, Brushes.Black, 40, 360)
        Call nakabun2(60, 360, s2, 18)
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Call mon2()
        Button10.Hide()
        Button11.Hide()
    End Sub
    Public Sub mon2()
        monnum = 2
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim ss1 As String
        ' Point values 2 to 10 and throw counts 5 to 20 are drawn in distinct pairs. With 3 and 7
        ' points and 12 heads and 8 tails the equations are "x+y=20" and "3x+7y=92".
        Dim omoteTen As Integer = rnd.Next(2, 11)
        Dim uraTen As Integer
        Do
            uraTen = rnd.Next(2, 11)
        Loop Until omoteTen <> uraTen
        Dim omoteKai As Integer = rnd.Next(5, 21)
        Dim uraKai As Integer
        Do
            uraKai = rnd.Next(5, 21)
        Loop Until omoteKai <> uraKai
        ' total is the number of throws and total2 the final score.
        Dim total As Integer = omoteKai + uraKai
        Dim total2 As Integer = omoteTen * omoteKai + uraTen * uraKai
        monkota(5) = omoteKai
        monkota(6) = uraKai
        monkotas(8) = "x+y=" & total.ToString
        monkotas(9) = omoteTen.ToString & "x+" & uraTen.ToString & "y=" & total2.ToString

        ss1 = "　スタートは0点からで，コインを投げ表が出たら" & omoteTen.ToString & "点加え，裏が出たら" & uraTen.ToString & _
            "点加えるゲームがある。" & total.ToString & "回投げ" & total2.ToString & "点のとき，表と裏はそれぞれ何回" & _
              "出たか，表をx回，裏をy回として連立方程式をつくり，それぞれの回数を求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("２.", fnt, Brushes.Black, 0, 0)
        Call nakabun2(20, 0, ss1, 20)
    End Sub
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        ' Closing first means an open window is closed before Show opens it again.
        Form71.Close()
        Form71.Show()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Call mon3()
        Button10.Hide()
        Button11.Hide()
    End Sub
    Public Sub mon3()
        monnum = 3
        Dim ss1 As String
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        ' Speed is 10 to 109 m/s and length 40 to 100 m in steps of 20. The two bridge
        ' lengths are built backwards from them. For 20 m/s and 60 m: 25 s gives a 440 m bridge,
        ' since 440 + 60 = 25 × 20, and 30 s gives a 660 m second bridge, since 660 - 60 = 30 × 20.
        Dim speed As Integer = rnd.Next(10, 110)
        Dim length As Integer = rnd.Next(2, 6) * 20
        Dim time1 As Integer = rnd.Next(20, 30)
        ' bridge1 is at least 100 m: speed × time1 is at least 200 and the train is at most 100 m
        ' long.
        Dim bridge1 As Integer = speed * time1 - length
        Dim time2 As Integer
        Do
            time2 = rnd.Next(25, 40)
        Loop Until time1 <> time2
        Dim bridge2 As Integer = speed * time2 + length
        ' The answers are the speed and length the bridges were built from.
        monkota(7) = speed
        monkota(8) = length
        ' Equations in the form Button7 draws: bridge plus length equals time times speed for the
        ' first bridge, bridge minus length for the second.
        monkotas(10) = bridge1.ToString & "+y=" & time1.ToString & "x"
        monkotas(11) = bridge2.ToString & "-y=" & time2.ToString & "x"
        ss1 = "　電車が，" & bridge1.ToString & "ｍの第１鉄橋を渡り始めてから渡り終わるまで" & time1.ToString & "秒かかった。また，この電車が，" & _
               bridge2.ToString & "ｍの第２鉄橋に入り終わってから出始めるまでに" & time2.ToString & "秒かかった。速さを毎秒xm，電車の長さをymと" & _
               "して連立方程式をつくり，電車の速さと長さを求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("３.", fnt, Brushes.Black, 0, 0)
        Call nakabun2(20, 0, ss1, 20)
    End Sub
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Form72.Close()
        Form72.Show()
    End Sub
    ''' <summary>
    ''' Printing draws six fresh problems; the one on screen is replaced. Each mon call overwrites
    ''' img, and afterwards monnum, the answer panel and the graph button belong to problem 6.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' Form52 is closed and reopened to show the sheet; Form53 is closed as well and shown only
        ' after the sheet is drawn.
        Form52.Close()
        Form53.Close()
        Form52.Show()
        ' Left column holds problems 1–3 and right column 4–6, each 600 px image stretched to 650;
        ' rows start 645 px apart, so they overlap by 5 px, and a 1 px line at x 652 separates the
        ' columns.
        gc.FillRectangle(Brushes.White, 0, 0, 1300, 1935)
        Dim ys As Integer = 0
        Call mon1()
        gc.DrawImage(img, 3, ys, 650, 650)
        Call mon4()
        gc.DrawImage(img, 653, ys, 650, 650)

        ys = 645
        Call mon2()
        gc.DrawImage(img, 3, ys, 650, 650)
        Call mon5()
        gc.DrawImage(img, 653, ys, 650, 650)
        ys = 1290
        Call mon3()
        gc.DrawImage(img, 3, ys, 650, 650)
        Call mon6()
        gc.DrawImage(img, 653, ys, 650, 650)
        gc.DrawLine(pen1b, 652, 0, 652, 1935)
        Form52.PictureBox1.Image = canvas
        Form53.Show()
        ' The sheet ends on problem 6, so its graph button shows, as after 問題6.
        Button11.Show()
        Button10.Hide()
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Call mon4()
        Button10.Hide()
        Button11.Hide()
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' Opens the form that belongs to the current problem; while monnum is 0 nothing opens.
        Select Case monnum
            Case 1
                Form54.Show()
            Case 2
                Form55.Show()
            Case 3
                Form56.Show()
            Case 4
                Form57.Show()
            Case 5
                Form58.Show()
            Case 6
                Form59.Show()
        End Select
    End Sub


    ''' <summary>
    ''' Builds a tunnel problem in which an up train and a down train meet inside a tunnel at a
    ''' whole-numbered ratio of its length. Speeds are in km/h and times in tenths of a minute,
    ''' chosen so both distances are whole multiples of 100 m. The whole draw repeats until the two
    ''' distances reduce to a smaller ratio.
    ''' </summary>
    Public Sub mon4()
        monnum = 4
        Dim ss1 As String
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim upSpeed As Integer
        Dim upLength As Integer
        Dim bunshi As Integer
        Dim up2 As Integer
        Dim amari As Integer
        Dim downSpeed As Integer
        Dim downLength As Integer
        Dim bunshi3 As Integer
        Dim bunshi4 As Integer
        Dim hi1 As Integer
        Dim amari2 As Integer
        Dim hi2 As Integer
        ' The outer loop redraws everything until the ratio hi1:hi2 can be reduced; see the test
        ' at its end.
        Do
            Do
                ' Up speeds are multiples of 3 from 36 to 60 that are not multiples of 5: 36, 39,
                ' 42, 48, 51, 54 or 57.
                upSpeed = rnd.Next(12, 21) * 3
            Loop Until upSpeed Mod 5 <> 0
            ' The train lengths are fixed at 40 m and 20 m, which appear as 0.04 and 0.02 km in
            ' the equations.
            upLength = 40
            bunshi = 0
            Do
                bunshi = bunshi + 1
                ' up2 is the metres the up train covers in bunshi tenths of a minute (upSpeed km/h
                ' is upSpeed*100/60 m per tenth), plus its upLength of 40 m. The loop keeps it a
                ' whole multiple of 100 m, over 80, with more than 15 tenths. For upSpeed = 39,
                ' bunshi = 24 gives 1560 + 40 = 1600. After 150 tries a new speed is drawn.
                up2 = bunshi * upSpeed / 60 * 100 + upLength
                amari = up2 Mod 100
                If bunshi > 150 Then
                    bunshi = 0
                    Do
                        upSpeed = rnd.Next(12, 21) * 3
                    Loop Until upSpeed Mod 5 <> 0
                End If
            Loop Until amari = 0 And up2 > 80 And bunshi > 15
            downLength = 20
            Do
                ' Down speed is a multiple of 3 from 45 to 120, not a multiple of 5. It must be
                ' more than upSpeed - 10.
                downSpeed = rnd.Next(15, 41) * 3
            Loop Until upSpeed < downSpeed + 10 And downSpeed Mod 5 <> 0
            bunshi3 = 0
            Do
                bunshi3 = bunshi3 + 1
                If bunshi - bunshi3 < 0 Then
                    bunshi3 = 0
                    Do
                        ' A retry draws from 36 to 60 km/h, a narrower range than the first draw
                        ' of 45 to 120.
                        downSpeed = rnd.Next(12, 21) * 3
                    Loop Until upSpeed < downSpeed + 10 And downSpeed Mod 5 <> 0
                Else
                    ' bunshi4 is where the down train's tail is: its head runs downSpeed*(bunshi -
                    ' bunshi3) tenths' worth of metres, minus its 20 m length. It must also be a
                    ' multiple of 100. For downSpeed = 54, bunshi3 = 6 gives 90*18 - 20 = 1600. If
                    ' bunshi3 passes bunshi, a new downSpeed is drawn and the count restarts.
                    bunshi4 = downSpeed * (bunshi - bunshi3) / 60 * 100 - downLength
                End If
                amari2 = bunshi4 Mod 100
            Loop Until amari2 = 0

            ' n becomes the largest number up to 100 dividing both up2/100 and bunshi4/100
            ' (division binds tighter than Mod), so hi1:hi2 is the meeting point's ratio in lowest
            ' terms. With both at 1600 m, 16 and 16 share 16 and the ratio is 1:1.
            Dim n As Integer = 1

            For ii As Integer = 1 To 100
                If up2 / 100 Mod ii = 0 And bunshi4 / 100 Mod ii = 0 Then
                    n = ii
                End If
            Next ii
            ' hi1 and hi2 are whole because n divides both. The draw is accepted only when n is
            ' above 1: a 1700 and 1500 m split stays 17:15, whose sum equals the full 32, and is
            ' drawn again.
            hi1 = up2 / 100 / n
            hi2 = bunshi4 / 100 / n
        Loop Until hi1 + hi2 <> (up2 + bunshi4) / 100

        ' The tunnel length in metres is up2 + bunshi4, which Button7 shows in km; the time y is
        ' bunshi tenths of a minute, and bunshi3 is the down train's delay in tenths.
        monkota(9) = up2 + bunshi4
        monkota(10) = bunshi
        monkotas(12) = hi1.ToString
        monkotas(13) = hi2.ToString
        monkotas(14) = (hi1 + hi2).ToString
        ' Fragments for Button7: hi1/(hi1+hi2)·x - 0.04 = upSpeed × y/60 places the up train's
        ' head, 0.04 km inside the tunnel once it has fully entered; hi2/(hi1+hi2)·x + 0.02 =
        ' downSpeed(y/60 - delay/60) places the down train's tail, 0.02 km behind its head.
        monkotas(15) = "-0.04=" & upSpeed.ToString
        monkotas(16) = "+0.02=" & downSpeed.ToString & "("
        monkotas(17) = bunshi3.ToString

        ' bunshi3/10 gives the delay in minutes, e.g. 6 tenths become 0.6.
        ss1 = "　上り電車の長さが40mで時速" & upSpeed.ToString & "km，下り電車の長さが20mで時速" & downSpeed.ToString & "kmで走行している。上り電車が完全にトンネルに入り終わって" &
            "から" & (bunshi3 / 10).ToString & "分後に，下り電車の先頭がトンネルに入り始めた。その後，上り電車側からトンネル" & hi1.ToString & "" &
            ":" & hi2.ToString & "地点で上り電車の先頭部分と下りの電車の最後尾がすれ違った。トンネルの長さをxkm，上り電車がトン" & _
            "ネルに入り終わってから，上り電車の先頭が下り電車の最後尾とすれ違うまでの時間をy分として連立方程式をつくり，それぞ" &
            "れの値を求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("４.", fnt, Brushes.Black, 0, 0)
        Call nakabun2(20, 0, ss1, 20)
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Call mon5()
        ' Problem 5 has a graph window, opened by Button10, so that button is shown.
        Button10.Show()
        Button11.Hide()
    End Sub
    ''' <summary>
    ''' Builds a triangle on the grid, describes each side by a line equation through two vertices,
    ''' and asks for the vertices and the area. The equations are reduced and formatted into text,
    ''' and the area is kept as a reduced fraction in monkota(11) and monkota(12).
    ''' </summary>
    Public Sub mon5()
        monnum = 5
        Dim s1 As String
        Dim ss3 As String
        Dim ss5, ss6 As String
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3

        'グラフの中のA点，B点，C点の設定
        Dim nx1 As Integer = 0
        ' A lies on the y-axis at height 5 to 9, B left of it at x -2 to -9, C right at x 2 to 9,
        ' and B and C lie at heights -9 to 4 that differ, so no side is horizontal or vertical and
        ' every coefficient is non-zero.
        Dim ny1 As Integer
        ny1 = rnd.Next(5, 10)
        Dim nx2 As Integer
        nx2 = -1 * rnd.Next(2, 10)
        Dim ny2 As Integer
        ny2 = 4 - rnd.Next(0, 14)
        Dim nx3 As Integer
        nx3 = rnd.Next(2, 10)
        Dim ny3 As Integer
        Do
            ny3 = 4 - rnd.Next(0, 14)
        Loop Until ny2 <> ny3
        ' Line AB as (ny1 - ny2)x + nx2·y = ny1·nx2, which A and B both satisfy. A(0,6) and
        ' B(-2,0) give 6x - 2y = -12, reduced below to 3x - y = -6.
        a1 = ny1 - ny2
        b1 = nx2
        d1 = ny1 * nx2
        Dim ax1, bx1, ax2, bx2 As String
        Dim n As Integer = 1

        ' n becomes the largest of 1 to 10 dividing all three coefficients; Mod of a negative
        ' number by an exact divisor still gives 0.
        For ii As Integer = 1 To 10
            If a1 Mod ii = 0 And b1 Mod ii = 0 And d1 Mod ii = 0 Then
                n = ii
            End If
        Next ii
        a1 = a1 / n
        b1 = b1 / n
        d1 = d1 / n
        ' Coefficients of 1 and -1 are written without the digit; a positive b gets an explicit
        ' "+", while negative values carry their own minus sign.
        If a1 > 0 Then
            If a1 = 1 Then
                ax1 = ""
            Else
                ax1 = a1.ToString
            End If
        Else
            If a1 = -1 Then
                ax1 = "-"
            Else
                ax1 = a1.ToString
            End If
        End If
        If b1 > 0 Then
            If b1 = 1 Then
                bx1 = "+"
            Else
                bx1 = "+" & b1.ToString
            End If
        Else
            If b1 = -1 Then
                bx1 = "-"
            Else
                bx1 = b1.ToString
            End If
        End If
        ss3 = ax1 & "x" & bx1 & "y=" & d1.ToString
        ' Line AC the same way: (ny1 - ny3)x + nx3·y = ny1·nx3.
        a2 = ny1 - ny3
        b2 = nx3
        d2 = ny1 * nx3
        n = 1

        For ii As Integer = 1 To 10
            If a2 Mod ii = 0 And b2 Mod ii = 0 And d2 Mod ii = 0 Then
                n = ii
            End If
        Next ii
        a2 = a2 / n
        b2 = b2 / n
        d2 = d2 / n
        If a2 > 0 Then
            If a2 = 1 Then
                ax2 = ""
            Else
                ax2 = a2.ToString
            End If
        Else
            If a2 = -1 Then
                ax2 = "-"
            Else
                ax2 = a2.ToString
            End If
        End If
        If b2 > 0 Then
            If b2 = 1 Then
                bx2 = "+"
            Else
                bx2 = "+" & b2.ToString
            End If
        Else
            If b2 = -1 Then
                bx2 = "-"
            Else
                bx2 = b2.ToString
            End If
        End If
        ss5 = ax2 & "x" & bx2 & "y=" & d2.ToString
        ' Line BC through B and C: (ny2 - ny3)x + (nx3 - nx2)y = d3; ax2 and bx2 are reused for
        ' its text.
        a3 = ny2 - ny3
        b3 = nx3 - nx2
        d3 = nx2 * (ny2 - ny3) + ny2 * (nx3 - nx2)
        n = 1

        For ii As Integer = 1 To 10
            If a3 Mod ii = 0 And b3 Mod ii = 0 And d3 Mod ii = 0 Then
                n = ii
            End If
        Next ii
        a3 = a3 / n
        b3 = b3 / n
        d3 = d3 / n
        If a3 > 0 Then
            If a3 = 1 Then
                ax2 = ""
            Else
                ax2 = a3.ToString
            End If
        Else
            If a3 = -1 Then
                ax2 = "-"
            Else
                ax2 = a3.ToString
            End If
        End If
        If b3 > 0 Then
            If b3 = 1 Then
                bx2 = "+"
            Else
                bx2 = "+" & b3.ToString
            End If
        Else
            If b3 = -1 Then
                bx2 = "-"
            Else
                bx2 = b3.ToString
            End If
        End If
        ss6 = ax2 & "x" & bx2 & "y=" & d3.ToString
        ' bnx1/bnx2 is where BC crosses the y-axis, d3 over the y coefficient, reduced by divisors
        ' up to 30.
        Dim bnx1 As Integer = ny2 * (nx3 - nx2) + nx2 * (ny2 - ny3)
        Dim bnx2 As Integer = nx3 - nx2
        Dim n2 As Integer = 1
        For ii As Integer = 1 To 30
            If bnx1 Mod ii = 0 And bnx2 Mod ii = 0 Then
                n2 = ii
            End If
        Next ii
        bnx1 = bnx1 / n2
        bnx2 = bnx2 / n2
        Dim anx1, anx2 As Integer
        ' The y-axis splits the triangle into two parts sharing the base from that crossing up to
        ' A, so the area is (ny1 - bnx1/bnx2)(|nx2| + nx3)/2, kept as anx1/anx2. For A(0,6),
        ' B(-2,0), C(2,-2) BC crosses at -1, giving 7 × 4 / 2 = 14, stored as 14/1.
        anx1 = (ny1 * bnx2 - bnx1) * (Math.Abs(nx2) + nx3)
        Dim n3 As Integer = 1
        For ii As Integer = 1 To 100
            If anx1 Mod ii = 0 And bnx2 * 2 Mod ii = 0 Then
                n3 = ii
            End If
        Next
        anx1 = anx1 / n3
        anx2 = bnx2 * 2 / n3
        ' Area numerator and denominator; Button7 shows a plain number when the denominator is 1.
        monkota(11) = anx1
        monkota(12) = anx2

        s1 = "　(1)と(2)の連立方程式の解x,yを座標とする点を点Ａ，同様に(1)と(3)の" & _
             "解を点Ｂ，(2)と(3)の解を" & _
             "点Ｃとするとき，それぞれの座標を求め，三つの点でつくられる三角形の面積を求めなさい。" & _
             "ただし，座標の1目盛を1cmとしなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        Call siki(100, 0, ss3 & "････(1)，")
        Call siki(100, 40, ss5 & "････(2)，")
        Call siki(100, 80, ss6 & "････(3)，")
        ' Vertex labels for Button7's answer.
        monkotas(18) = "Ａ(" & nx1.ToString & "," & ny1.ToString & ")"
        monkotas(19) = "Ｂ(" & nx2.ToString & "," & ny2.ToString & ")"
        monkotas(20) = "Ｃ(" & nx3.ToString & "," & ny3.ToString & ")"
        g.DrawString("５.", fnt, Brushes.Black, 0, 0)
        Call nakabun2(20, 120, s1, 20)

    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Call mon6()
        ' Problem 6's graph window is opened by Button11.
        Button11.Show()
        Button10.Hide()
    End Sub
    Public Sub mon6()
        monnum = 6
        Dim s1 As String
        Dim ss3 As String
        Dim ss5, ss6 As String
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3

        'グラフの中のA点，B点，C点の設定
        Dim nx1 As Integer
        ' A can sit anywhere from x -5 to 5; the loops below put B left of and below A, C right of
        ' and below A, and give C a height different from B's.
        nx1 = 5 - rnd.Next(0, 11)
        Dim nx2 As Integer
        Dim nx3 As Integer
        Dim ny1 As Integer
        ny1 = rnd.Next(5, 10)
        Do
            nx2 = 5 - rnd.Next(0, 16)
        Loop Until nx1 > nx2
        Dim ny2 As Integer
        Do
            ny2 = 5 - rnd.Next(0, 16)
        Loop Until ny1 > ny2
        Do
            nx3 = -4 + rnd.Next(0, 16)
        Loop Until nx1 < nx3
        Dim ny3 As Integer
        Do
            ny3 = 5 - rnd.Next(0, 16)
        Loop Until ny2 <> ny3 And ny3 < ny1
        ' Line AB through A(nx1, ny1) and B: (ny1 - ny2)x + (nx2 - nx1)y = d1; here a1 is always
        ' positive and b1 negative.
        a1 = ny1 - ny2
        b1 = nx2 - nx1
        d1 = nx1 * (ny1 - ny2) + ny1 * (nx2 - nx1)
        Dim ax1, bx1, ax2, bx2 As String
        Dim n As Integer = 1

        For ii As Integer = 1 To 10
            If a1 Mod ii = 0 And b1 Mod ii = 0 And d1 Mod ii = 0 Then
                n = ii
            End If
        Next ii
        a1 = a1 / n
        b1 = b1 / n
        d1 = d1 / n
        If a1 > 0 Then
            If a1 = 1 Then
                ax1 = ""
            Else
                ax1 = a1.ToString
            End If
        Else
            If a1 = -1 Then
                ax1 = "-"
            Else
                ax1 = a1.ToString
            End If
        End If
        If b1 > 0 Then
            If b1 = 1 Then
                bx1 = "+"
            Else
                bx1 = "+" & b1.ToString
            End If
        Else
            If b1 = -1 Then
                bx1 = "-"
            Else
                bx1 = b1.ToString
            End If
        End If
        ss3 = ax1 & "x" & bx1 & "y=" & d1.ToString
        a2 = ny1 - ny3
        b2 = nx3 - nx1
        d2 = nx1 * (ny1 - ny3) + ny1 * (nx3 - nx1)
        n = 1

        For ii As Integer = 1 To 10
            If a2 Mod ii = 0 And b2 Mod ii = 0 And d2 Mod ii = 0 Then
                n = ii
            End If
        Next ii
        a2 = a2 / n
        b2 = b2 / n
        d2 = d2 / n
        If a2 > 0 Then
            If a2 = 1 Then
                ax2 = ""
            Else
                ax2 = a2.ToString
            End If
        Else
            If a2 = -1 Then
                ax2 = "-"
            Else
                ax2 = a2.ToString
            End If
        End If
        If b2 > 0 Then
            If b2 = 1 Then
                bx2 = "+"
            Else
                bx2 = "+" & b2.ToString
            End If
        Else
            If b2 = -1 Then
                bx2 = "-"
            Else
                bx2 = b2.ToString
            End If
        End If
        ss5 = ax2 & "x" & bx2 & "y=" & d2.ToString
        a3 = ny2 - ny3
        b3 = nx3 - nx2
        d3 = nx2 * (ny2 - ny3) + ny2 * (nx3 - nx2)
        n = 1

        For ii As Integer = 1 To 10
            If a3 Mod ii = 0 And b3 Mod ii = 0 And d3 Mod ii = 0 Then
                n = ii
            End If
        Next ii
        a3 = a3 / n
        b3 = b3 / n
        d3 = d3 / n
        If a3 > 0 Then
            If a3 = 1 Then
                ax2 = ""
            Else
                ax2 = a3.ToString
            End If
        Else
            If a3 = -1 Then
                ax2 = "-"
            Else
                ax2 = a3.ToString
            End If
        End If
        If b3 > 0 Then
            If b3 = 1 Then
                bx2 = "+"
            Else
                bx2 = "+" & b3.ToString
            End If
        Else
            If b3 = -1 Then
                bx2 = "-"
            Else
                bx2 = b3.ToString
            End If
        End If
        ss6 = ax2 & "x" & bx2 & "y=" & d3.ToString
        ' bnx1/bnx2 is the height of BC at x = nx1, directly below A, reduced by divisors up to
        ' 100.
        Dim bnx1 As Integer = ny2 * (nx3 - nx2) + (nx1 - nx2) * (ny3 - ny2)
        Dim bnx2 As Integer = nx3 - nx2
        Dim n2 As Integer = 1
        For ii As Integer = 1 To 100
            If bnx1 Mod ii = 0 And bnx2 Mod ii = 0 Then
                n2 = ii
            End If
        Next ii
        bnx1 = bnx1 / n2
        bnx2 = bnx2 / n2

        Dim anx1, anx2 As Integer
        ' The vertical line through A splits the triangle, so the area is (ny1 - that height)(nx3
        ' - nx2)/2. For A(1,7), B(-1,1), C(3,3) the height is 2/1, anx1 = 5 × 4 = 20 and anx2 = 2,
        ' reduced to 10/1.
        anx1 = (ny1 * bnx2 - bnx1) * (nx3 - nx2)
        Dim n3 As Integer = 1
        For ii As Integer = 1 To 100
            If anx1 Mod ii = 0 And bnx2 * 2 Mod ii = 0 Then
                n3 = ii
            End If
        Next
        anx1 = anx1 / n3
        anx2 = bnx2 * 2 / n3
        monkota(13) = anx1
        monkota(14) = anx2

        s1 = "　(1)と(2)の連立方程式の解x,yを座標とする点を点Ａ，同様に(1)と(3)の" & _
             "解を点Ｂ，(2)と(3)の解を" & _
             "点Ｃとするとき，それぞれの座標を求め，三つの点でつくられる三角形の面積を求めなさい。" & _
             "ただし，座標の1目盛を1cmとしなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        Call siki(100, 0, ss3 & "････(1)，")
        Call siki(100, 40, ss5 & "････(2)，")
        Call siki(100, 80, ss6 & "････(3)，")
        monkotas(21) = "Ａ(" & nx1.ToString & "," & ny1.ToString & ")"
        monkotas(22) = "Ｂ(" & nx2.ToString & "," & ny2.ToString & ")"
        monkotas(23) = "Ｃ(" & nx3.ToString & "," & ny3.ToString & ")"
        g.DrawString("６.", fnt, Brushes.Black, 0, 0)
        Call nakabun2(20, 120, s1, 20)
    End Sub
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim add As Integer
        Select Case monnum
            Case 1
                g3.DrawString("(1)", fnt, Brushes.Black, 0, 0)
                g3.DrawString("男子社員" & "　" & monkota(1).ToString & "人", fnt, Brushes.Black, 50, 0)
                g3.DrawString("女子社員" & "　" & monkota(2).ToString & "人", fnt, Brushes.Black, 50, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                ' Brace first, then the equations, because kakko's stretched white square would
                ' cover anything already drawn in its area.
                Call kakko(40, 80)
                Call sikibun3(50, 80, monkotas(1))
                Call sikibun3(50, 120, monkotas(2))
                ' The alternative form of the second equation goes on the line below, starting at
                ' x 0 after "又は ".
                Call sikibun3(0, 160, "又は " & monkotas(7))
                g3.DrawString("(2)", fnt, Brushes.Black, 0, 200)
                g3.DrawString("男子社員" & "　" & monkota(3).ToString & "人", fnt, Brushes.Black, 50, 200)
                g3.DrawString("女子社員" & "　" & monkota(4).ToString & "人", fnt, Brushes.Black, 50, 240)
                g3.DrawString("式", fnt, Brushes.Black, 0, 280)
                Call kakko(40, 280)
                Call sikibun3(50, 280, monkotas(3))
                ' bunsu3 returns the x just after the "+", and the second fraction starts 10 px
                ' beyond it.
                add = bunsu3(50, 305, "x", monkotas(4), "", "+")
                Call bunsu3(add + 10, 305, "y", monkotas(5), "", "=" & monkotas(6))

            Case 2
                g3.DrawString("表" & "　" & monkota(5).ToString & "回", fnt, Brushes.Black, 0, 0)
                g3.DrawString("裏" & "　" & monkota(6).ToString & "回", fnt, Brushes.Black, 0, 40)

                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                ' The brace starts at 120 so it spans the two equation lines at 120 and 160 below
                ' "式" at 80.
                Call kakko(40, 120)
                Call sikibun3(50, 120, monkotas(8))
                Call sikibun3(50, 160, monkotas(9))
            Case 3
                g3.DrawString("速さ" & "　秒速" & monkota(7).ToString & "m", fnt, Brushes.Black, 0, 0)
                g3.DrawString("長さ" & "　" & monkota(8).ToString & "m", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                Call kakko(40, 120)
                Call sikibun3(50, 120, monkotas(10))
                Call sikibun3(50, 160, monkotas(11))
            Case 4
                ' Length in km from metres and time in minutes from tenths: 3200 becomes 3.2 km
                ' and 24 becomes 2.4 minutes.
                g3.DrawString("長さ" & "　" & (monkota(9) / 1000).ToString & "km", fnt, Brushes.Black, 0, 0)
                g3.DrawString("時間" & "　" & (monkota(10) / 10).ToString & "分", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                ' Fractions are placed at yy 107 and 167, so their bars at 134 and 194 sit beside
                ' the text lines drawn at 120 and 180.
                Call kakko(0, 130)
                ' Each line chains a fraction followed by an italic x, the fragment text and y/60
                ' fractions; the next x is bunsu3's return value or a width estimated at 15 px per
                ' fragment character.
                add = bunsu3(20, 107, monkotas(12), monkotas(14), "x", "")
                Call sikibun3(add, 120, monkotas(15) & "×")
                Call bunsu3(add + monkotas(15).Length * 15 + 20, 107, "y", "60", "", "")
                add = bunsu3(20, 167, monkotas(13), monkotas(14), "x", "")
                Call sikibun3(add, 180, monkotas(16))
                add = bunsu3(add + monkotas(16).Length * 15, 167, "y", "60", "", "-")
                ' monkotas(17) holds the delay in tenths, so dividing by 10 gives the numerator in
                ' minutes, e.g. 6 becomes 0.6 over 60.
                Call bunsu3(add + 10, 167, (CDbl(monkotas(17)) / 10).ToString, "60", "", ")")
            Case 5
                g3.DrawString(monkotas(18), fnt, Brushes.Black, 0, 0)
                g3.DrawString(monkotas(19), fnt, Brushes.Black, 0, 40)
                g3.DrawString(monkotas(20), fnt, Brushes.Black, 0, 80)
                g3.DrawString("面積", fnt, Brushes.Black, 0, 120)
                ' A denominator of 1 means a whole area, drawn as plain text; otherwise the area
                ' is drawn as a fraction whose bar lands at y 134. "cm" and a small "2" follow at
                ' fixed x positions.
                If monkota(12) = 1 Then
                    g3.DrawString(monkota(11).ToString, fnt, Brushes.Black, 70, 120)
                Else
                    Call bunsu3(70, 107, monkota(11).ToString, monkota(12).ToString, "", "")
                End If
                g3.DrawString("cm", fnt, Brushes.Black, 120, 120)
                g3.DrawString("2", fntt, Brushes.Black, 150, 120)
            Case 6
                g3.DrawString(monkotas(21), fnt, Brushes.Black, 0, 0)
                g3.DrawString(monkotas(22), fnt, Brushes.Black, 0, 40)
                g3.DrawString(monkotas(23), fnt, Brushes.Black, 0, 80)
                g3.DrawString("面積", fnt, Brushes.Black, 0, 120)
                If monkota(14) = 1 Then
                    g3.DrawString(monkota(13).ToString, fnt, Brushes.Black, 70, 120)
                Else
                    Call bunsu3(70, 107, monkota(13).ToString, monkota(14).ToString, "", "")
                End If
                g3.DrawString("cm", fnt, Brushes.Black, 120, 120)
                g3.DrawString("2", fntt, Brushes.Black, 150, 120)
        End Select
        PictureBox3.Image = img3
    End Sub

    Private Sub Form51_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both graph buttons start hidden; Button5, Button6 and Button8 each show one of them.
        Button10.Hide()
        Button11.Hide()
    End Sub

    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        '確認メッセージを表示する
        Dim result As DialogResult = _
            MessageBox.Show("クリックボードにコピーしますか？", _
                            "", _
                            MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Information)

        'YesNoメッセージボックスに対してユーザーがNoと答えた場合は、処理を中止する
        If result = DialogResult.Yes Then
            With PictureBox1
                'コピー元クライアントオブジェクトを示すイメージオブジェクト
                Dim sourceObject As Image = Nothing
                'コピー対象オブジェクトの登録
                If .Image IsNot Nothing Then
                    sourceObject = .Image       'ピクチャボックス上の全体イメージをコピー対象とする場合
                End If
                'コピー対象オブジェクトをクリップボードに登録
                If sourceObject IsNot Nothing Then
                    ' The True argument keeps the image on the clipboard after the program exits.
                    Clipboard.SetDataObject(sourceObject, True)
                End If
                'イメージオブジェクトの破棄
                sourceObject = Nothing
            End With
            MessageBox.Show("クリックボードにコピーしました。")

        End If
    End Sub

    Private Sub Form51_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        ' Closing this form also closes its answer windows and both graph windows.
        Form54.Close()
        Form55.Close()
        Form56.Close()
        Form57.Close()
        Form58.Close()
        Form59.Close()
        Form71.Close()
        Form72.Close()
    End Sub
End Class

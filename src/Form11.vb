' Generates random word problems on systems of two linear equations, lays out their Japanese text
' in bitmaps by hand-measured positions, and draws the matching answers and equations on request.
' Each generator, mon1 to mon6, draws random parameters, stores the answers in monkota and the
' equation strings in monkotas at fixed slots, sets monnum, and wraps the problem text into img
' through nakabun2. Button7 reads monnum and those slots back and draws the answer into img3 with
' kakko, sikibun3 and bunsu3, so it always reflects the problem generated last. Button8 runs all
' six generators in turn and copies the shared img onto a larger sheet after each one, because
' every generator overwrites img. Pixel positions come from Shift_JIS byte counts, where two bytes
' mean one full-width glyph and one byte means one half-width glyph.
Imports System.Text

Public Class Form11
    ''' <summary>
    ''' Sheet holding all six problems in two columns, at x 3 and 653, and three rows, at y 0, 645
    ''' and 1290. Each cell is the 600-pixel problem image scaled to 650 square. Button8 fills the
    ''' sheet and hands it to Form12.
    ''' </summary>
    Public canvas As New Bitmap(1300, 1935)
    Public gc As Graphics = Graphics.FromImage(canvas)   '問題模範解答画像
    ''' <summary>
    ''' Problem-text bitmap shared by every generator. Each mon routine clears its 600 by 600 area
    ''' to white before drawing, so only the latest problem survives in it.
    ''' </summary>
    Dim img As New Bitmap(600, 600)
    Dim g As Graphics = Graphics.FromImage(img)              '問題
    ''' <summary>
    ''' Scratch bitmap holding one brace glyph, which kakko stretches onto img3.
    ''' </summary>
    Dim img2 As New Bitmap(100, 100)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    ''' <summary>
    ''' Shown in PictureBox3. Button7, sikibun3, sikibun4, bunsu3 and kakko draw answers, equations
    ''' and fractions here, and each generator wipes it.
    ''' </summary>
    Dim img3 As New Bitmap(330, 320)                 '式用
    Dim g3 As Graphics = Graphics.FromImage(img3)            '式用

    ''' <summary>
    ''' Body font for Japanese text and digits. The per-character pixel constants used below (14,
    ''' 14.3 and 27.25) go with this face and size, so a different font would misplace the italic
    ''' letters and the fraction bars.
    ''' </summary>
    Dim fnt As New Font("ＭＳ 明朝", 20)  '分数の分子分母用
    ''' <summary>
    ''' Larger face used only for the brace glyph in kakko.
    ''' </summary>
    Dim fntc As New Font("Times New Roman", 26)
    ''' <summary>
    ''' Italic face for the variable letters x and y, drawn a few pixels above the body text
    ''' wherever it is used.
    ''' </summary>
    Dim fntcc As New Font("Times New Roman", 23, FontStyle.Italic)

    Private pen1b As New Pen(Color.Black, 1)
    Private pen2b As New Pen(Color.Black, 2)


    Dim rnd As New Random
    ''' <summary>
    ''' Answer values at fixed slots; index 0 is unused. Slots 1 to 4 belong to problem 1, 5 and 6
    ''' to problem 2, 7 and 8 to problem 3, 9 and 10 to problem 4, 11 to 14 to problem 5, and 15 to
    ''' 18 to problem 6.
    ''' </summary>
    Public monkota(20) As Integer
    ''' <summary>
    ''' Equation strings and fraction parts at fixed slots from 1: 1 and 2, 3 and 4, 5 and 6, 7 and
    ''' 8, then 9 to 14 for problem 5 and 15 to 20 for problem 6. Button7 reads them back by the
    ''' same indices.
    ''' </summary>
    Public monkotas(20) As String
    ''' <summary>
    ''' Number of the problem generated last, from 1 to 6. It stays 0 until a generator runs; while
    ''' it is 0, Button7 only clears img3 and Button9 opens nothing.
    ''' </summary>
    Public monnum As Integer
    ''' <summary>
    ''' Counts the bytes of the text in Shift_JIS, where full-width Japanese characters take two
    ''' bytes and ASCII letters, digits and signs take one. For a prefix of n characters and b
    ''' bytes, b - n characters are full-width and 2n - b are half-width, which the width formulas
    ''' below rely on.
    ''' </summary>
    Public Shared Function LenB(stTarget As String) As Integer
        Dim sjisEnc As Encoding =
            Encoding.GetEncoding("Shift_JIS")
        LenB = sjisEnc.GetByteCount(stTarget)
    End Function
    ''' <summary>
    ''' Returns the last iLength characters, or the whole string when it is shorter than iLength.
    ''' </summary>
    Public Shared Function sRight( stTarget As String, iLength As Integer ) As String
        '文字数を超えている場合は全体を表示
        If iLength > stTarget.Length Then
            Return stTarget
        Else
            Return stTarget.Substring( stTarget.Length - iLength )
        End If
    End Function
    ''' <summary>
    ''' Returns the first iLength characters. On an empty string any positive length yields the
    ''' empty string, so the punctuation checks below can test an exhausted remainder without
    ''' throwing.
    ''' </summary>
    Public Shared Function sLeft( stTarget As String, iLength As Integer ) As String
        If iLength > stTarget.Length Then
            Return stTarget
        Else
            Return stTarget.Substring( 0, iLength )
        End If
    End Function
    ''' <summary>
    ''' Draws a fraction into img3 with ue over sita, then optional italic moji and plain ika to its
    ''' right, and returns the x where the next item may start. When sita is "0", only ue is drawn,
    ''' 13 pixels lower and without a bar. Example from Button7, problem 5, with monkotas(12) =
    ''' "60": bunsu3(70, 267, "x", "60", "", "+") draws 60 under a bar from x 70 to 107 with an
    ''' italic x above, places + at 107, and returns 70 + 28 + 9 + 14 = 121.
    ''' </summary>
    Public Function bunsu3(xx As Integer, yy As Integer, ue As String, sita As String, moji As String, ika As String) As Integer
        Dim uelen As Integer = ue.Length
        Dim sitalen As Integer = sita.Length
        Dim numw3 As Integer
        Dim numw4 As Integer
        Dim numw5 As Integer
        If sita = "0" Then
            g3.DrawString(ue, fnt, Brushes.Black, xx, yy + 13)
            ' Width of a bare integer is 14 pixels per character minus the 9-pixel gap that the
            ' return value adds back.
            numw3 = (uelen * 14) - 9
        Else

            ' Denominator longer than numerator: the bar follows the denominator, and the
            ' numerator moves right by half the length difference at 14 pixels per character. An x
            ' or y numerator uses the italic font, with y lifted 4 pixels more than x.
            If uelen < sitalen Then
                g3.DrawString(sita, fnt, Brushes.Black, xx + 1, yy + 28)
                numw4 = 14 * (sitalen - uelen) / 2
                If ue = "x" Then
                    g3.DrawString("x", fntcc, Brushes.Black, xx + numw4, yy - 6)
                Else
                    If ue = "y" Then
                        g3.DrawString("y", fntcc, Brushes.Black, xx + numw4, yy - 10)
                    Else
                        g3.DrawString(ue, fnt, Brushes.Black, xx + numw4, yy + 0)
                    End If
                End If

                ' Bar length is 14 pixels per denominator character plus 9 pixels of overhang.
                numw3 = sitalen * 14
                g3.DrawLine(pen2b, xx, yy + 27, xx + numw3 + 9, yy + 27)
            Else
                Dim sit As String
                Dim chara As String = ""
                Dim noy As Integer
                Dim num1 As Integer
                Dim num2 As Integer
                Dim numx As Integer
                Dim numx2 As Integer
                Dim numcc As Integer

                ' Finds the first x or y in the numerator so that letter can be set in italics.
                ' numcc lifts y 4 pixels more than x.
                noy = -1
                numcc = 0
                numx = ue.IndexOf("x")
                numx2 = ue.IndexOf("y")
                If numx >= 0 And numx2 >= 0 Then
                    If numx < numx2 Then
                        noy = numx
                        chara = "x"
                    Else
                        noy = numx2
                        chara = "y"
                        numcc = 4
                    End If
                End If
                If numx >= 0 And numx2 < 0 Then
                    noy = numx
                    chara = "x"
                End If
                If numx < 0 And numx2 >= 0 Then
                    noy = numx2
                    chara = "y"
                    numcc = 4
                End If
                If noy >= 0 Then
                    Dim suuji As Integer
                    Dim num3 As Integer
                    Dim num4 As Integer
                    suuji = ue.Length
                    sit = ue.Substring(0, noy)
                    num1 = LenB(sit)
                    ' Offset of the letter is the prefix width at 27.25 pixels per full-width and
                    ' 14.3 per half-width character. For the prefix "3" (1 character, 1 byte) this
                    ' is 14.3, stored as 14.
                    num3 = (27.25 * (num1 - noy)) + (14.3 * ((2 * noy) - num1))
                    ' Offset of the text after the letter adds one more full-width slot for the
                    ' letter and subtracts 8 pixels. For the prefix "3" that is 27.25 + 14.3 - 8 =
                    ' 33.55, stored as 34.
                    num4 = (27.25 * (num1 - noy + 1)) + (14.3 * ((2 * noy) - num1) - 8)
                    g3.DrawString(sit, fnt, Brushes.Black, xx, yy)
                    g3.DrawString(chara, fntcc, Brushes.Black, xx + num3 + 1, yy - 6 - numcc)
                    If suuji > noy + 1 Then
                        Dim asr As String
                        asr = ue.Remove(0, noy + 1)
                        g3.DrawString(asr, fnt, Brushes.Black, xx + num4, yy)
                    End If

                    ' Centres the denominator under the numerator, which is at least as long, by
                    ' half the length difference at 14 pixels per character.
                    num2 = 14 * (uelen - sitalen) / 2
                    numw3 = uelen * 14
                    g3.DrawString(sita, fnt, Brushes.Black, xx + num2, yy + 28)
                    g3.DrawLine(pen2b, xx, yy + 27, xx + numw3 + 9, yy + 27)
                Else
                    g3.DrawString(ue, fnt, Brushes.Black, xx + 1, yy + 0)
                    num2 = 14 * (uelen - sitalen) / 2
                    g3.DrawString(sita, fnt, Brushes.Black, xx + num2, yy + 28)
                    numw3 = uelen * 14
                    g3.DrawLine(pen2b, xx, yy + 27, xx + numw3 + 9, yy + 27)
                End If
            End If
        End If
        ' An empty moji adds no width; otherwise it is drawn in italics right after the bar and
        ' reserves 17 pixels.
        If moji = "" Then
            numw5 = 0
        Else
            g3.DrawString(moji, fntcc, Brushes.Black, xx + numw3 + 9, yy + 6)
            numw5 = 17
        End If
        ' numw4 is reused here for the width of ika, at 14 pixels per character, and replaces any
        ' numerator shift it held above.
        If ika = "" Then
            numw4 = 0
        Else
            numw4 = 14 * ika.Length
            g3.DrawString(ika, fnt, Brushes.Black, xx + numw3 + 9 + numw5, yy + 13)
        End If
        Dim nextpoint As Integer
        ' Sum of the fraction width, the 9-pixel gap and the two trailing items. Callers chain
        ' fractions by feeding this value back, as Button7 does with Z + 10.
        nextpoint = xx + numw3 + 9 + numw4 + numw5
        PictureBox3.Image = img3

        Return nextpoint
    End Function

    ''' <summary>
    ''' Wraps st1 into at most 13 lines of about suu characters and draws them into img from (xx,
    ''' yy), 40 pixels apart. In each line the first two x or y letters are set in italics. Each
    ''' pass cuts the next line off the front of st1, and the loop stops when st1 runs out, when a
    ''' widened line takes the whole remainder, or after 13 lines.
    ''' </summary>
    Public Sub nakabun2(xx As Integer, yy As Integer, st1 As String, suu As Integer)
        Dim gy As Integer = 40
        Dim s(15) As String
        Dim nokori As String
        Dim r2len(15) As Integer
        Dim r1len(15) As Integer

        Dim space As Integer
        nokori = ""
        For j = 1 To 13
            Dim kakkko As Integer = 0
            If st1.Length > 0 Then
                If st1.Length > suu Then
                    s(j) = st1.Substring(0, suu)
                    r2len(j) = LenB(s(j))
                    '(now - s(j)、newstr - st1)
                    space = 0
                    Dim num6 As Integer
                    Dim num7 As Integer
                    num6 = s(j).IndexOf("x")
                    num7 = s(j).IndexOf("y")
                    ' When the chunk holds both x and y, kakkko moves every cut below one
                    ' character earlier.
                    If num6 >= 0 And num7 >= 0 Then
                        kakkko = 1
                    End If

                    ' Half-width digits and signs take half the room of full-width text. When a
                    ' suu-character chunk has at most 2*suu - 2 bytes, the line gets half the
                    ' unused bytes as extra characters. With suu 20: 34 bytes leave 6, giving 3
                    ' more characters; 35 bytes leave 5, and (5 - 0.1) / 2 = 2.45 is stored as 2,
                    ' so the 0.1 makes halves round down.
                    If r2len(j) <= (suu * 2) - 2 Then
                        space = (suu * 2) - (r2len(j))
                        space = (space - 0.1) / 2
                        ' If the widened line would run past the text, the whole remainder goes on
                        ' this line. st1 is then left unchanged, but nokori is cleared below,
                        ' which ends the loop.
                        If suu + space <= st1.Length Then
                            s(j) = st1.Substring(0, suu + space - kakkko)
                        Else
                            s(j) = st1
                        End If
                    End If
                    ' A comma or full stop at the start of the next line is pulled onto the end of
                    ' this one, so the next line does not open with it.
                    If suu + space <= st1.Length Then
                        nokori = st1.Remove(0, suu + space - kakkko)            '次の行と使わない文字数
                        If sLeft(nokori, 1) = "," Or sLeft(nokori, 1) = "，" Or sLeft(nokori, 1) = "。" Or sLeft(nokori, 1) = "｡" Then
                            s(j) = st1.Substring(0, suu + space + 1 - kakkko)
                            st1 = st1.Remove(0, suu + space + 1 - kakkko)
                        Else
                            st1 = st1.Remove(0, suu + space - kakkko)
                        End If
                    Else
                        nokori = ""
                    End If
                Else
                    ' Text no longer than suu fits whole, and emptying st1 ends the loop after
                    ' this line is drawn.
                    s(j) = st1
                    st1 = ""
                End If

                Dim maru2 As String = ""
                Dim nonx As Integer = -1
                If s(j) IsNot Nothing Then


                    ' Finds the first variable letter in the line. nonx stays -1 when there is
                    ' none, and the line is drawn in the body font.
                    Dim numx As Integer = s(j).IndexOf("x")
                    Dim numx2 As Integer = s(j).IndexOf("y")
                    If numx >= 0 And numx2 >= 0 Then
                        If numx < numx2 Then
                            nonx = numx
                            maru2 = "x"
                        Else
                            nonx = numx2
                            maru2 = "y"
                        End If
                    End If
                    If numx >= 0 And numx2 < 0 Then
                        nonx = numx
                        maru2 = "x"
                    End If
                    If numx < 0 And numx2 >= 0 Then
                        nonx = numx2
                        maru2 = "y"
                    End If

                    Dim dsuuji As Integer = s(j).Length
                    Dim num5 As Integer
                    Dim num6 As Integer
                    Dim num7 As Integer
                    Dim num8 As Integer
                    If nonx >= 0 Then
                        Dim hon2 As String = s(j).Substring(0, nonx)
                        num5 = LenB(hon2)
                        ' num6 is the prefix width, and r1len(j) is that width plus one full-width
                        ' slot, where the text after the letter resumes. The letter itself sits 8
                        ' pixels past the prefix and 6 pixels higher.
                        num6 = (27.25 * (num5 - nonx)) + (14.3 * ((2 * nonx) - num5))
                        r1len(j) = (27.25 * (num5 - nonx + 1)) + (14.3 * ((2 * nonx) - num5))

                        g.DrawString(hon2, fnt, Brushes.Black, xx + 0, yy + (gy * (j - 1)))
                        g.DrawString(maru2, fntcc, Brushes.Black, xx + num6 + 8, yy + (gy * (j - 1)) - 6)
                        ' The rest of the line gets the same search once, so a second letter is
                        ' italic too. Any later letters stay in the body font as part of the tail.
                        If dsuuji > nonx + 1 Then
                            Dim asn2 As String = s(j).Remove(0, nonx + 1)
                            Dim nohon As Integer = -1
                            numx = asn2.IndexOf("x")
                            numx2 = asn2.IndexOf("y")
                            If numx >= 0 And numx2 >= 0 Then
                                If numx < numx2 Then
                                    nohon = numx
                                    maru2 = "x"
                                Else
                                    nohon = numx2
                                    maru2 = "y"
                                End If
                            End If
                            If numx >= 0 And numx2 < 0 Then
                                nohon = numx
                                maru2 = "x"
                            End If
                            If numx < 0 And numx2 >= 0 Then
                                nohon = numx2
                                maru2 = "y"
                            End If
                            Dim asuuji As Integer = asn2.Length
                            If nohon >= 0 Then
                                Dim ha2 As String = asn2.Substring(0, nohon)
                                num7 = LenB(ha2)
                                num8 = (27.25 * (num7 - nohon)) + (14.3 * ((2 * nohon) - num7))
                                Dim warilen As Integer = (27.25 * (num7 - nohon + 1)) + (14.3 * ((2 * nohon) - num7))

                                g.DrawString(ha2, fnt, Brushes.Black, xx + r1len(j), yy + (gy * (j - 1)))
                                g.DrawString(maru2, fntcc, Brushes.Black, xx + r1len(j) + num8 + 8, yy + (gy * (j - 1)) - 6)
                                If asuuji > nohon + 1 Then
                                    Dim asr2 As String = asn2.Remove(0, nohon + 1)

                                    g.DrawString(asr2, fnt, Brushes.Black, xx + r1len(j) + warilen, yy + (gy * (j - 1)))
                                End If
                            Else
                                g.DrawString(asn2, fnt, Brushes.Black, xx + r1len(j), yy + (gy * (j - 1)))
                            End If
                        End If
                    Else
                        g.DrawString(s(j), fnt, Brushes.Black, xx + 0, yy + (gy * (j - 1)))
                    End If
                End If
            End If

            ' Ends after the final line. nokori is empty when the remainder went onto the current
            ' line in one piece.
            If st1 = "" Or nokori = "" Then
                Exit For
            End If
        Next
        PictureBox1.Image = img
    End Sub

    ''' <summary>
    ''' Draws st1 as a single row into img3 at (xx, yy), with up to three x or y letters in italics.
    ''' Each letter is searched for in the text left after the previous one. Its resume offsets
    ''' subtract 8 pixels, and its letters sit 1 pixel past their prefix.
    ''' </summary>
    Public Sub sikibun4(xx As Integer, yy As Integer, st1 As String)
        Dim gy As Integer = 40

        Dim s(15) As String
        Dim r2len(15) As Integer
        Dim r1len(15) As Integer
        Dim maru As String
        For j = 1 To 13
            If st1.Length > 0 Then
                ' All of st1 goes into the first row and st1 is emptied, so the loop always exits
                ' after one pass.
                s(j) = st1
                st1 = ""
                maru = ""
                Dim noy As Integer = -1
                If s(j) IsNot Nothing Then


                    Dim numx As Integer = s(j).IndexOf("x")
                    Dim numx2 As Integer = s(j).IndexOf("y")
                    If numx >= 0 And numx2 >= 0 Then
                        If numx < numx2 Then
                            noy = numx
                            maru = "x"
                        Else
                            noy = numx2
                            maru = "y"
                        End If
                    End If
                    If numx >= 0 And numx2 < 0 Then
                        noy = numx
                        maru = "x"
                    End If
                    If numx < 0 And numx2 >= 0 Then
                        noy = numx2
                        maru = "y"
                    End If
                    Dim suuji As Integer = s(j).Length

                    Dim num1 As Integer
                    Dim num2 As Integer
                    Dim num3 As Integer
                    Dim num4 As Integer
                    Dim num5 As Integer
                    If noy >= 0 Then
                        Dim ha As String = s(j).Substring(0, noy)
                        num1 = LenB(ha)
                        num2 = (27.25 * (num1 - noy)) + (14.3 * ((2 * noy) - num1))
                        r1len(j) = (27.25 * (num1 - noy + 1)) + (14.3 * ((2 * noy) - num1)) - 8

                        g3.DrawString(ha, fnt, Brushes.Black, xx + 0, yy + (gy * (j - 1)))
                        g3.DrawString(maru, fntcc, Brushes.Black, xx + num2 + 1, yy + (gy * (j - 1)) - 6)
                        If suuji > noy + 1 Then
                            Dim asn As String = s(j).Remove(0, noy + 1)
                            Dim nokem As Integer = -1
                            numx = asn.IndexOf("x")
                            numx2 = asn.IndexOf("y")
                            If numx >= 0 And numx2 >= 0 Then
                                If numx < numx2 Then
                                    nokem = numx
                                    maru = "x"
                                Else
                                    nokem = numx2
                                    maru = "y"
                                End If
                            End If
                            If numx >= 0 And numx2 < 0 Then
                                nokem = numx
                                maru = "x"
                            End If
                            If numx < 0 And numx2 >= 0 Then
                                nokem = numx2
                                maru = "y"
                            End If
                            Dim asuuji As Integer = asn.Length
                            If nokem >= 0 Then
                                Dim ha2 As String = asn.Substring(0, nokem)
                                num4 = LenB(ha2)
                                num5 = (27.25 * (num4 - nokem)) + (14.3 * ((2 * nokem) - num4))
                                Dim warilen As Integer = (27.25 * (num4 - nokem + 1)) + (14.3 * ((2 * nokem) - num4)) - 8

                                g3.DrawString(ha2, fnt, Brushes.Black, xx + r1len(j), yy + (gy * (j - 1)))
                                g3.DrawString(maru, fntcc, Brushes.Black, xx + r1len(j) + num5 + 1, yy + (gy * (j - 1)) - 6)
                                If asuuji > nokem + 1 Then
                                    Dim asr2 As String = asn.Remove(0, nokem + 1)
                                    numx = asr2.IndexOf("x")
                                    numx2 = asr2.IndexOf("y")
                                    Dim nokem2 As Integer = -1
                                    If numx >= 0 And numx2 >= 0 Then
                                        If numx < numx2 Then
                                            nokem2 = numx
                                            maru = "x"
                                        Else
                                            nokem2 = numx2
                                            maru = "y"
                                        End If
                                    End If
                                    If numx >= 0 And numx2 < 0 Then
                                        nokem2 = numx
                                        maru = "x"
                                    End If
                                    If numx < 0 And numx2 >= 0 Then
                                        nokem2 = numx2
                                        maru = "y"
                                    End If
                                    Dim asuuji2 As Integer = asr2.Length
                                    If nokem2 >= 0 Then
                                        Dim ha3 As String = asr2.Substring(0, nokem2)
                                        num3 = LenB(ha3)
                                        Dim num6 As Integer = (27.25 * (num3 - nokem2)) + (14.3 * ((2 * nokem2) - num3))
                                        Dim warilen2 As Integer = (27.25 * (num3 - nokem2 + 1)) + (14.3 * ((2 * nokem2) - num3)) - 8

                                        ' The third segment starts after both earlier resume
                                        ' offsets, r1len(j) plus warilen, and its letter sits num6
                                        ' further right.
                                        g3.DrawString(ha3, fnt, Brushes.Black, xx + r1len(j) + warilen, yy + (gy * (j - 1)))
                                        g3.DrawString(maru, fntcc, Brushes.Black, xx + r1len(j) + warilen + num6 + 1, yy + (gy * (j - 1)) - 6)
                                        If asuuji2 > nokem2 + 1 Then
                                            Dim asr3 As String = asr2.Remove(0, nokem2 + 1)

                                            g3.DrawString(asr3, fnt, Brushes.Black, xx + r1len(j) + warilen + warilen2, yy + (gy * (j - 1)))
                                        End If
                                    Else
                                        g3.DrawString(asr2, fnt, Brushes.Black, xx + r1len(j) + warilen, yy + (gy * (j - 1)))
                                    End If
                                End If
                            Else
                                g3.DrawString(asn, fnt, Brushes.Black, xx + r1len(j) - 2, yy + (gy * (j - 1)))
                            End If
                        End If
                    Else
                        g3.DrawString(s(j), fnt, Brushes.Black, xx + 0, yy + (gy * (j - 1)))
                    End If
                End If
            End If

            If st1 = "" Then
                Exit For
            End If
        Next
        PictureBox3.Image = img3
    End Sub

    ''' <summary>
    ''' Draws an equation string into img3, wrapping at 21 characters with the same widening and
    ''' punctuation rules as nakabun2. The first two x or y letters of each line are set in italics,
    ''' using the same tight offsets as sikibun4.
    ''' </summary>
    Public Sub sikibun3(xx As Integer, yy As Integer, st1 As String)
        Dim gy As Integer = 40

        Dim s(15) As String
        Dim nokori As String
        Dim r2len(15) As Integer
        Dim r1len(15) As Integer
        Dim suu As Integer = 21
        Dim maru As String
        For j = 1 To 13
            If st1.Length > 0 Then
                If st1.Length > suu Then
                    s(j) = st1.Substring(0, suu)
                    r2len(j) = LenB(s(j))

                    Dim space As Integer = 0
                    ' Widens the chunk as nakabun2 does by half the unused Shift_JIS bytes,
                    ' rounding halves down.
                    If r2len(j) <= (suu * 2) - 2 Then
                        space = (suu * 2) - (r2len(j))
                        space = (space - 0.1) / 2
                        ' If widening would pass the end of st1, space is cut back so the chunk
                        ' ends exactly at the end of the text. The removal below then leaves st1
                        ' empty, which ends the loop.
                        If suu + space > st1.Length Then space = st1.Length - suu
                        s(j) = st1.Substring(0, suu + space)
                    End If
                    nokori = st1.Remove(0, suu + space)            '次の行と使わない文字数

                    If sLeft(nokori, 1) = "," Or sLeft(nokori, 1) = "，" Or sLeft(nokori, 1) = "。" Or sLeft(nokori, 1) = "｡" Then
                        s(j) = st1.Substring(0, suu + space + 1)
                        st1 = st1.Remove(0, suu + space + 1)
                    Else
                        st1 = st1.Remove(0, suu + space)
                    End If

                Else
                    s(j) = st1
                    st1 = ""
                End If
                ' maru and noy are reset for each line. A line without a letter keeps noy at -1
                ' and is drawn plainly.
                maru = "x"
                Dim noy As Integer = -1
                If s(j) IsNot Nothing Then


                    Dim numx As Integer = s(j).IndexOf("x")
                    Dim numx2 As Integer = s(j).IndexOf("y")
                    If numx >= 0 And numx2 >= 0 Then
                        If numx < numx2 Then
                            noy = numx
                            maru = "x"
                        Else
                            noy = numx2
                            maru = "y"
                        End If
                    End If
                    If numx >= 0 And numx2 < 0 Then
                        noy = numx
                        maru = "x"
                    End If
                    If numx < 0 And numx2 >= 0 Then
                        noy = numx2
                        maru = "y"
                    End If
                    Dim suuji As Integer = s(j).Length

                    Dim num1 As Integer
                    Dim num2 As Integer
                    Dim num4 As Integer
                    Dim num5 As Integer
                    If noy >= 0 Then
                        Dim ha As String = s(j).Substring(0, noy)
                        num1 = LenB(ha)
                        num2 = (27.25 * (num1 - noy)) + (14.3 * ((2 * noy) - num1))
                        r1len(j) = (27.25 * (num1 - noy + 1)) + (14.3 * ((2 * noy) - num1)) - 8

                        g3.DrawString(ha, fnt, Brushes.Black, xx + 0, yy + (gy * (j - 1)))
                        g3.DrawString(maru, fntcc, Brushes.Black, xx + num2 + 1, yy + (gy * (j - 1)) - 6)
                        If suuji > noy + 1 Then
                            Dim asn As String = s(j).Remove(0, noy + 1)
                            Dim nokem As Integer = -1
                            numx = asn.IndexOf("x")
                            numx2 = asn.IndexOf("y")
                            If numx >= 0 And numx2 >= 0 Then
                                If numx < numx2 Then
                                    nokem = numx
                                    maru = "x"
                                Else
                                    nokem = numx2
                                    maru = "y"
                                End If
                            End If
                            If numx >= 0 And numx2 < 0 Then
                                nokem = numx
                                maru = "x"
                            End If
                            If numx < 0 And numx2 >= 0 Then
                                nokem = numx2
                                maru = "y"
                            End If
                            Dim asuuji As Integer = asn.Length
                            If nokem >= 0 Then
                                Dim ha2 As String = asn.Substring(0, nokem)
                                num4 = LenB(ha2)
                                num5 = (27.25 * (num4 - nokem)) + (14.3 * ((2 * nokem) - num4))
                                Dim warilen As Integer = (27.25 * (num4 - nokem + 1)) + (14.3 * ((2 * nokem) - num4)) - 8

                                g3.DrawString(ha2, fnt, Brushes.Black, xx + r1len(j), yy + (gy * (j - 1)))
                                g3.DrawString(maru, fntcc, Brushes.Black, xx + r1len(j) + num5 + 1, yy + (gy * (j - 1)) - 6)
                                If asuuji > nokem + 1 Then
                                    Dim asr2 As String = asn.Remove(0, nokem + 1)

                                    g3.DrawString(asr2, fnt, Brushes.Black, xx + r1len(j) + warilen, yy + (gy * (j - 1)))
                                End If
                            Else
                                ' A tail with no second letter is drawn 2 pixels left of the
                                ' resume offset.
                                g3.DrawString(asn, fnt, Brushes.Black, xx + r1len(j) - 2, yy + (gy * (j - 1)))
                            End If
                        End If
                    Else
                        g3.DrawString(s(j), fnt, Brushes.Black, xx + 0, yy + (gy * (j - 1)))
                    End If
                End If
            End If

            If st1 = "" Then
                Exit For
            End If
        Next
        PictureBox3.Image = img3
    End Sub

    ''' <summary>
    ''' Draws a tall opening brace for a pair of equations. The glyph goes into the 100 by 100 img2,
    ''' which is then stretched to 100 by 200 on img3, with its top left 10 pixels up and left of
    ''' (xx, yy). Because img2 is filled white first, this also paints a white 100 by 200 block on
    ''' img3, so the brace must be drawn before the equations beside it, as Button7 does.
    ''' </summary>
    Public Sub kakko(xx As Integer, yy As Integer)
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)

        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g3.DrawImage(img2, xx - 10, yy - 10, 100, 200)
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        mon1()
    End Sub
    ''' <summary>
    ''' Group problem: A groups of m students and B groups of n students, with the group total and
    ''' the student total given. Example: A 12, B 15, m 4, n 6 give 27 groups and 4*12 + 6*15 = 138
    ''' students, so the system is x+y=27 and 4x+6y=138, with x = 12 and y = 15.
    ''' </summary>
    Sub mon1()
        monnum = 1
        ' Clears the previous answer so no solution from an earlier problem stays next to the new
        ' one.
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim mondai As String
        Dim Anum As Integer
        Dim Bnum As Integer
        Dim mnum As Integer
        Dim nnum As Integer
        Dim knum As Integer
        Dim jnum As Integer
        ' Random.Next excludes its upper bound, so A and B lie in 10 to 20, and the loop redraws B
        ' until it differs from A.
        Anum = rnd.Next(10, 21)
        Do
            Bnum = rnd.Next(10, 21)
        Loop While Anum = Bnum
        mnum = rnd.Next(3, 7)
        ' n is 1 to 4 larger than m, which lies in 3 to 6, so the two group sizes always differ.
        nnum = mnum + rnd.Next(1, 5)
        jnum = Anum + Bnum
        knum = Anum * mnum + Bnum * nnum
        ' Stores each group size followed by its count; Button7 case 1 prints them in that order.
        monkota(1) = mnum
        monkota(2) = Anum
        monkota(3) = nnum
        monkota(4) = Bnum
        monkotas(1) = "x+y=" + jnum.ToString
        monkotas(2) = mnum.ToString + "x+" + nnum.ToString + "y=" + knum.ToString

        mondai = "　ある中学校の２年生" + knum.ToString + "人が，班に分かれ老人ホームでボランティアをすることになった。" + mnum.ToString + "人の班と" + nnum.ToString + "人の班で合計" + jnum.ToString + "の班をつくるとき，" + mnum.ToString + "人の班をx班，" + nnum.ToString + "人の班をy班として連立方程式をつくり，それぞれの班の人数を求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("１.", fnt, Brushes.Black, 0, 0)
        ' Wraps at 20 characters, starting 20 pixels right of the problem number drawn just
        ' before.
        nakabun2(20, 0, mondai, 20)
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        mon2()
    End Sub
    ''' <summary>
    ''' Animal problem: A turtles with four legs and B flamingos with two; the text gives their
    ''' difference and the leg total. Example: A 18, B 25 give n = -7, the phrase 7少なかった, and 4*18 +
    ''' 2*25 = 122 legs, so the equations are x-y=-7 and 4x+2y=122.
    ''' </summary>
    Sub mon2()
        monnum = 2
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim mondai As String
        Dim Anum As Integer
        Dim Bnum As Integer
        Dim sagen As String
        Dim nnum As Integer
        Dim knum As Integer
        Anum = rnd.Next(15, 31)
        Do
            Bnum = rnd.Next(20, 41)
        Loop While Anum = Bnum
        ' Since A differs from B, n is never 0. A negative n is printed in the text as its
        ' absolute value with the "fewer" wording, while the equation keeps the sign.
        nnum = Anum - Bnum
        If nnum > 0 Then
            sagen = nnum.ToString + "多かった。"
        Else
            sagen = (nnum * -1).ToString + "少なかった。"
        End If

        knum = Anum * 4 + Bnum * 2
        monkota(5) = Anum
        monkota(6) = Bnum
        monkotas(3) = "x-y=" + nnum.ToString
        monkotas(4) = "4x+2y=" + knum.ToString

        mondai = "　ある動物園にいる亀の数はフラミンゴの数より" + sagen + "また，亀とフラミンゴの足の数を数えたら" + knum.ToString + "本であった。亀をx匹，フラミンゴをy羽として連立方程式をつくり亀とフラミンゴの数を求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("２.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, mondai, 20)
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        mon3()
    End Sub
    ''' <summary>
    ''' Shopping problem: m cream puffs at A yen and n cakes at B yen. A runs from 100 to 140 and B
    ''' from 300 to 390 in steps of 10; m is 2 to 4 and n is 3 to 5, redrawn until they differ.
    ''' </summary>
    Sub mon3()
        monnum = 3
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim mondai As String
        Dim Anum As Integer
        Dim Bnum As Integer
        Dim mnum As Integer
        Dim nnum As Integer
        Dim knum As Integer
        Dim jnum As Integer
        mnum = rnd.Next(2, 5)
        Do
            nnum = rnd.Next(3, 6)
        Loop While mnum = nnum
        Anum = rnd.Next(10, 15) * 10
        Bnum = rnd.Next(30, 40) * 10
        jnum = mnum + nnum
        knum = Anum * mnum + Bnum * nnum
        monkota(7) = mnum
        monkota(8) = nnum
        monkotas(5) = "x+y=" + jnum.ToString
        monkotas(6) = Anum.ToString + "x+" + Bnum.ToString + "y=" + knum.ToString
        mondai = "　１個" + Anum.ToString + "円のシュークリームと１個" + Bnum.ToString + "円のケーキを合わせて" + jnum.ToString + "個買ったところ，代金の合計は" + knum.ToString + "円になった。シュークリームをx個，ケーキをy個として連立方程式をつくりシュークリームとケーキの個数を求めなさい。" + vbNewLine + vbNewLine
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("３.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, mondai, 20)
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        mon4()
    End Sub
    ''' <summary>
    ''' Swapped-quantity problem: m mandarins at A yen and n apples at B yen cost k, and buying the
    ''' counts the other way round costs j. Example: A 50, B 120, m 5, n 3 give k = 250 + 360 = 610
    ''' and j = 600 + 150 = 750.
    ''' </summary>
    Sub mon4()
        monnum = 4
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim mondai As String
        ' A spans 30 to 100 and B spans 100 to 170, so they can only meet at 100, which the loop
        ' rejects.
        Dim Anum As Integer = rnd.Next(3, 11) * 10
        Dim Bnum As Integer
        Do
            Bnum = rnd.Next(10, 18) * 10
        Loop While Anum = Bnum
        Dim mnum As Integer = rnd.Next(4, 7)
        Dim nnum As Integer
        Do
            nnum = rnd.Next(2, 6)
        Loop While mnum = nnum
        Dim knum As Integer
        Dim jnum As Integer

        knum = Anum * mnum + Bnum * nnum
        jnum = Bnum * mnum + Anum * nnum
        monkota(9) = mnum
        monkota(10) = nnum
        monkotas(7) = Anum.ToString + "x+" + Bnum.ToString + "y=" + knum.ToString
        monkotas(8) = Bnum.ToString + "x+" + Anum.ToString + "y=" + jnum.ToString

        mondai = "　" + Anum.ToString + "円のみかんと" + Bnum.ToString + "円りんごをそれぞれ何個か買って" + knum.ToString + "円払った。またみかんとりんごを買う個数を逆にすると" + jnum.ToString + "円になったという。最初に買ったみかんの個数をx個，りんごをy個とし連立方程式をつくり，それぞれの個数を求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("４.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, mondai, 20)
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        mon5()
    End Sub
    ''' <summary>
    ''' Walk-then-run problem: walking speed A from 50 to 80 and running speed B from 110 to 180
    ''' metres per minute, total time mnum2 minutes, total distance ansz. Part (1) takes the times
    ''' as unknowns and part (2) the distances. Button7 shows part (2) as x+y=ansz and x/A + y/B =
    ''' mnum2.
    ''' </summary>
    Sub mon5()
        monnum = 5

        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim mondai As String
        Dim mondai2 As String
        Dim mondai3 As String
        Dim Anum As Integer = rnd.Next(5, 9) * 10
        Dim Bnum As Integer = rnd.Next(11, 19) * 10
        Dim mnum2 As Integer = 2                     '仮
        Dim amari3 As Integer
        Dim amari4 As Integer
        Dim ansx As Integer
        Dim ansy As Integer
        Dim ansz As Integer

        ' Tries total times from 3 upward until A*mnum2 and B*mnum2 both divide by B - A and the
        ' time exceeds 5 minutes. Past 60 minutes, new speeds are drawn and the count restarts.
        ' Example: A 60 and B 120 differ by 60, which divides every multiple of 60, so the search
        ' stops at 6.
        Do
            mnum2 += 1
            amari3 = (Anum * mnum2) Mod (Bnum - Anum)          '答えが整数にならないため余り０が必要
            amari4 = (Bnum * mnum2) Mod (Bnum - Anum)
            If mnum2 > 60 Then
                Anum = rnd.Next(5, 9) * 10
                Bnum = rnd.Next(11, 19) * 10
                mnum2 = 2
            End If
        Loop While amari3 <> 0 Or amari4 <> 0 Or mnum2 <= 5
        ' The exclusive upper bound keeps x between 3 and mnum2 - 2, so y is at least 2. With
        ' mnum2 6 and x 4, y is 2 and ansz = 240 + 240 = 480 m.
        ansx = rnd.Next(3, mnum2 - 1)
        ansy = mnum2 - ansx
        ansz = (Anum * ansx + Bnum * ansy)
        monkota(11) = ansx
        monkota(12) = ansy
        monkotas(9) = "x+y=" + mnum2.ToString
        monkotas(10) = Anum.ToString + "x+" + Bnum.ToString + "y=" + ansz.ToString
        ' Part (2) answers are the distances. Slots 12 to 14 hold the two speeds and the total
        ' time for the fraction equation.
        monkota(13) = ansx * Anum
        monkota(14) = ansy * Bnum
        monkotas(11) = "x+y=" + ansz.ToString
        monkotas(12) = Anum.ToString
        monkotas(13) = Bnum.ToString
        monkotas(14) = mnum2.ToString
        mondai = "　Ａさんは，家から" + ansz.ToString + "m離れた駅まで行くのに，はじめは分速" + Anum.ToString + "mで歩き，途中から分速" + Bnum.ToString + "mで走ったところ" + mnum2.ToString + "分かかった。それぞれの連立方程式をつくり，xとyの値を求めなさい。"
        mondai2 = "　歩いた道のりの時間をx分，走った道のりの時間をy分としたとき"
        mondai3 = "　歩いた道のりをxm，走った道のりをymとしたとき。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("５.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, mondai, 20)
        ' Sub-questions start at y 200 and 400 and wrap at 18 characters, indented under their
        ' labels. A sixth line of the main text would land at y 200, the row of (1).
        g.DrawString("(1)", fnt, Brushes.Black, 40, 200)
        nakabun2(60, 200, mondai2, 18)
        g.DrawString("(2)", fnt, Brushes.Black, 40, 400)
        nakabun2(60, 400, mondai3, 18)
    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        mon6()
    End Sub
    ''' <summary>
    ''' Population problem: five years ago C people lived in the south (x) and north (y). The south
    ''' grew by A percent, the north shrank by B percent, and the total rose by D. Part (1) asks for
    ''' the old populations and part (2) for this year's.
    ''' </summary>
    Sub mon6()
        monnum = 6
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)

        PictureBox3.Image = img3
        Dim mondai As String
        Dim mondai2 As String
        Dim mondai3 As String
        Dim Anum As Integer
        Dim Bnum As Integer
        Dim Cnum As Integer
        Dim Dnum As Integer
        Dim ansx As Integer
        Dim ansy As Integer
        ' Drawn again until the 北地区 population y is positive.
        Do
            Anum = rnd.Next(2, 16)                                'a%
            Do
                Bnum = rnd.Next(2, 11)                              'b%
            Loop While Anum = Bnum
            ' C and D are multiples of A + B, so the solutions of x + y = C and (A/100)x -
            ' (B/100)y = D below divide exactly. Example: A 5, B 3, C 1600, D 24 give x = (4800 +
            ' 2400) / 8 = 900 and y = (8000 - 2400) / 8 = 700.
            Cnum = (Anum + Bnum) * rnd.Next(1, 10) * 100      'c
            Dnum = (Anum + Bnum) * rnd.Next(1, 11)            'd
            ansx = (Bnum * Cnum + Dnum * 100) / (Anum + Bnum)
            ansy = (Anum * Cnum - Dnum * 100) / (Anum + Bnum)
        Loop While ansy <= 0
        monkota(15) = ansx
        monkota(16) = ansy
        monkotas(15) = "x+y=" + Cnum.ToString
        ' Coefficients are shown as decimals, for example 0.05x-0.03y=24 for the values above.
        monkotas(16) = (Anum / 100).ToString + "x-" + (Bnum / 100).ToString + "y=" + Dnum.ToString
        ' This year's populations are rounded to Integer on assignment: 1.05 * 900 = 945 and 0.97
        ' * 700 = 679, which sum to C + D = 1624.
        monkota(17) = (100 + Anum) / 100 * ansx
        monkota(18) = (100 - Bnum) / 100 * ansy
        monkotas(17) = "x+y=" + (Cnum + Dnum).ToString
        ' The growth factors and C feed part (2). Button7 draws it as 1 over each factor followed
        ' by x or y, equal to C.
        monkotas(18) = ((100 + Anum) / 100).ToString
        monkotas(19) = ((100 - Bnum) / 100).ToString
        monkotas(20) = Cnum.ToString
        mondai = "　ある地区の人口を南地区と北地区にわけて調べたところ，５年前の両地区合わせた人口は" + Cnum.ToString + "人でした。今年は５年前と比べて，南地区の人口が" + Anum.ToString + "％増え，北地区の人口が" + Bnum.ToString + "％減り，合計で" + Dnum.ToString + "人増えました。"
        mondai2 = "　5年前の南地区の人口をx人，北地区の人口をy人として連立方程式をつくり，それぞれの人数を求めなさい。"
        mondai3 = "　今年度の南地区の人口をx人，北地区の人口をy人として連立方程式をつくり，それぞれの人数を求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("６.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, mondai, 20)
        g.DrawString("(1)", fnt, Brushes.Black, 40, 200)
        nakabun2(60, 200, mondai2, 18)
        g.DrawString("(2)", fnt, Brushes.Black, 40, 400)
        nakabun2(60, 400, mondai3, 18)
    End Sub
    ''' <summary>
    ''' Draws the answer for the current problem into img3: the solution lines, the label 式, a
    ''' brace, and the two equations beside it. Problems 5 and 6 repeat this for part (2), whose
    ''' second equation is built from two chained bunsu3 fractions.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim Z As Integer
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        Select Case monnum
            Case 1
                g3.DrawString(monkota(1).ToString + "人班　" & monkota(2) & "班", fnt, Brushes.Black, 0, 0)
                g3.DrawString(monkota(3).ToString + "人班　" & monkota(4) & "班", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 120)
                sikibun3(20, 120, monkotas(1))
                sikibun3(20, 160, monkotas(2))

            Case 2
                g3.DrawString("亀　" + monkota(5).ToString + "匹", fnt, Brushes.Black, 0, 0)
                g3.DrawString("フラミンゴ　" + monkota(6).ToString + "羽", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 120)
                sikibun3(20, 120, monkotas(3))
                sikibun3(20, 160, monkotas(4))


            Case 3
                g3.DrawString("シュークリーム　" + monkota(7).ToString + "個", fnt, Brushes.Black, 0, 0)
                g3.DrawString("ケーキ　" + monkota(8).ToString + "個", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 120)
                sikibun3(20, 120, monkotas(5))
                sikibun3(20, 160, monkotas(6))
            Case 4
                g3.DrawString("みかん　" + monkota(9).ToString + "個", fnt, Brushes.Black, 0, 0)
                g3.DrawString("りんご　" + monkota(10).ToString + "個", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 120)
                sikibun3(20, 120, monkotas(7))
                sikibun3(20, 160, monkotas(8))

            Case 5
                g3.DrawString("(1)", fnt, Brushes.Black, 0, 0)
                g3.DrawString("歩いた時間　" + monkota(11).ToString + "分", fnt, Brushes.Black, 50, 0)
                g3.DrawString("走った時間　" + monkota(12).ToString + "分", fnt, Brushes.Black, 50, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(50, 80)
                sikibun3(70, 80, monkotas(9))
                sikibun3(70, 120, monkotas(10))
                g3.DrawString("(2)", fnt, Brushes.Black, 0, 160)
                g3.DrawString("歩いた距離　" + monkota(13).ToString + "m", fnt, Brushes.Black, 50, 160)
                g3.DrawString("走った距離　" + monkota(14).ToString + "m", fnt, Brushes.Black, 50, 200)
                g3.DrawString("式", fnt, Brushes.Black, 0, 240)
                kakko(50, 240)
                sikibun3(70, 240, monkotas(11))
                ' The second fraction starts 10 pixels after the x returned by the first. The
                ' equals sign and total follow it as its trailing text.
                Z = bunsu3(70, 267, "x", monkotas(12), "", "+")
                bunsu3(Z + 10, 267, "y", monkotas(13), "", "=" + monkotas(14))

            Case 6
                g3.DrawString("(1)", fnt, Brushes.Black, 0, 0)
                g3.DrawString("南地区　" + monkota(15).ToString + "人", fnt, Brushes.Black, 50, 0)
                g3.DrawString("北地区　" + monkota(16).ToString + "人", fnt, Brushes.Black, 50, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(40, 80)
                sikibun3(50, 80, monkotas(15))
                sikibun3(50, 120, monkotas(16))
                g3.DrawString("(2)", fnt, Brushes.Black, 0, 160)
                g3.DrawString("南地区　" + monkota(17).ToString + "人", fnt, Brushes.Black, 50, 160)
                g3.DrawString("北地区　" + monkota(18).ToString + "人", fnt, Brushes.Black, 50, 200)
                g3.DrawString("式", fnt, Brushes.Black, 0, 240)
                kakko(40, 240)
                sikibun3(50, 240, monkotas(17))
                Z = bunsu3(50, 267, "1", monkotas(18), "x", "+")
                bunsu3(Z + 10, 267, "1", monkotas(19), "y", "=" + monkotas(20))
        End Select
    End Sub
    ''' <summary>
    ''' Builds a sheet of all six problems. Each generator redraws the shared img, which is copied
    ''' onto canvas before the next call overwrites it. Afterwards monnum is 6, and every answer
    ''' slot holds the values of this run, so Button7 and Button9 then refer to problem 6 and to the
    ''' problems on this sheet.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Form12.Close()
        Form13.Close()
        Form12.Show()
        gc.FillRectangle(Brushes.White, 0, 0, 1300, 1935)
        Dim Y As Integer = 0
        mon1()
        gc.DrawImage(img, 3, Y, 650, 650)
        mon4()
        gc.DrawImage(img, 653, Y, 650, 650)
        Y = 645
        mon2()
        gc.DrawImage(img, 3, Y, 650, 650)
        mon5()
        gc.DrawImage(img, 653, Y, 650, 650)
        Y = 1290
        mon3()
        gc.DrawImage(img, 3, Y, 650, 650)
        mon6()
        gc.DrawImage(img, 653, Y, 650, 650)
        ' Vertical divider between the two columns.
        gc.DrawLine(pen1b, 652, 0, 652, 1935)
        Form12.PictureBox1.Image = canvas
        Form13.Show()
    End Sub
    ''' <summary>
    ''' Opens the form tied to the current problem number; problem 6 opens two.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click

        Select Case monnum
            Case 1
                Form14.Show()
            Case 2
                Form15.Show()
            Case 3
                Form16.Show()
            Case 4
                Form17.Show()
            Case 5
                Form18.Show()
            Case 6
                Form19.Show()
                Form20.Show()
        End Select
    End Sub
    ''' <summary>
    ''' Closing this form also closes the per-problem forms that Button9 may have opened.
    ''' </summary>
    Private Sub Form11_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        Form14.Close()
        Form15.Close()
        Form16.Close()
        Form17.Close()
        Form18.Close()
        Form19.Close()
        Form20.Close()
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then copies the problem image to the clipboard. Passing True keeps
    ''' the data on the clipboard after the program exits.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        Dim result As DialogResult = MessageBox.Show("クリックボードにコピーしますか？", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

        If result = DialogResult.Yes Then
            With PictureBox1
                If .Image IsNot Nothing Then
                    Clipboard.SetDataObject(.Image, True)
                End If
            End With
            MessageBox.Show("クリックボードにコピーしました。")

        End If
    End Sub
End Class

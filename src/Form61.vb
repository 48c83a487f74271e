' Builds random word problems about simultaneous linear equations in x and y. Each problem is
' drawn as wrapped text on a 600×600 bitmap shown in PictureBox1, and its answers and equation
' system go on a 350×370 bitmap shown in PictureBox3. Each mon routine picks numbers that give
' whole-number answers, stores answers and equation strings in the shared monkota and monkotas
' arrays, records its number in monnum and renders the text through nakabun2. Button7 later reads
' monnum and those arrays to draw the answer panel with kakko, sikibun3 and bunsu3, so a problem
' must be generated before its answers can appear. Placing x and y in italics depends on LenB,
' which tells how many characters in a slice are single-byte under Shift_JIS.
Imports System.Text
Public Class Form61
    ''' <summary>
    ''' Counts Shift_JIS bytes, so full-width Japanese characters count 2 and ASCII letters and
    ''' digits count 1. Callers compare this with the character count to learn how many characters
    ''' are single-byte; for example "ＡとB" gives 5 bytes for 3 characters.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        Return Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function
    ''' <summary>
    ''' Returns the last iLength characters, or the whole string when iLength exceeds its length. A
    ''' negative iLength pushes the start index past the end and makes Substring throw.
    ''' </summary>
    Public Shared Function sRight(ByVal stTarget As String, ByVal iLength As Integer) As String

        If iLength > stTarget.Length Then
            Return stTarget

        Else
            Return stTarget.Substring(stTarget.Length - iLength)
        End If
    End Function
    ''' <summary>
    ''' Returns the first iLength characters, or the whole string when it is shorter. An empty
    ''' string with iLength 1 gives an empty string, which the wrapping code meets when a cut leaves
    ''' no text behind.
    ''' </summary>
    Public Shared Function sLeft(ByVal stTarget As String, ByVal iLength As Integer) As String

        If iLength > stTarget.Length Then
            Return stTarget
        Else
            Return stTarget.Substring(0, iLength)
        End If
    End Function
    ''' <summary>
    ''' Sheet bitmap that Button8 fills with all six problems in two columns and three rows; gc
    ''' draws on it.
    ''' </summary>
    Public canvas As New Bitmap(1300, 1935)
    Public gc As Graphics = Graphics.FromImage(canvas)
    ''' <summary>
    ''' Problem-text bitmap. Every mon routine clears and redraws it, and nakabun2 assigns it to
    ''' PictureBox1, so it only ever holds the latest problem.
    ''' </summary>
    Dim img As New Bitmap(600, 600)
    Dim g As Graphics = Graphics.FromImage(img)
    ''' <summary>
    ''' Scratch bitmap for the brace glyph; kakko and gkakko repaint it white, draw "{" on it, then
    ''' stretch it onto their target.
    ''' </summary>
    Dim img2 As New Bitmap(100, 100)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    ''' <summary>
    ''' Answer-panel bitmap, drawn by Button7 through bunsu3, sikibun3 and kakko and shown in
    ''' PictureBox3; the mon routines clear it to PictureBox3's size.
    ''' </summary>
    Dim img3 As New Bitmap(350, 370)
    Dim g3 As Graphics = Graphics.FromImage(img3)
    Dim fnt As New Font("ＭＳ 明朝", 20)
    Dim fntc As New Font("Times New Roman", 26)
    ''' <summary>
    ''' Italic font used only for the letters x and y; fnt is the upright font for all other text.
    ''' </summary>
    Dim fntcc As New Font("Times New Roman", 23, FontStyle.Italic)
    Dim pen1b As New Pen(Color.Black, 1)
    Dim pen2b As New Pen(Color.Black, 2)
    Dim rnd As New Random
    ''' <summary>
    ''' Answer values kept by problem: 1 uses slots 1–2, 2 uses 3–6, 3 uses 7–8, 4 uses 9, 5 uses
    ''' 10–11 and 6 uses 12–13.
    ''' </summary>
    Public monkota(25) As Integer
    ''' <summary>
    ''' Equation and answer strings kept by problem: 1 uses 1–2, 2 uses 3–4, 3 uses 5–6, 4 uses
    ''' 7–11, 5 uses 12–15 and 6 uses 16–17; Button7 reads them at these fixed indexes.
    ''' </summary>
    Public monkotas(25) As String
    ''' <summary>
    ''' Number of the last generated problem, 1 to 6. Button7 and Button9 branch on it, and while it
    ''' is still 0 neither of them does anything.
    ''' </summary>
    Public monnum As Integer
    Public a1 As Integer
    Public a2 As Integer
    Public a3 As Integer
    Public b1 As Integer
    Public b2 As Integer
    Public b3 As Integer
    Public d1 As Integer
    Public d2 As Integer
    Public d3 As Integer
    ''' <summary>
    ''' Draws the fraction ue over sita on the answer panel, then the italic moji and the upright
    ''' ika after it. It returns the x coordinate just past the last thing drawn, so callers can
    ''' chain terms. Widths count 14 px per character. For example, "4000" over "60" with "x" and
    ''' "+" at xx 50 puts the denominator at 64 and runs the bar to 115. The "x" then sits at 115
    ''' and the "+" at 132, and 146 is returned.
    ''' </summary>
    Public Function bunsu3(ByVal xx As Integer, ByVal yy As Integer, ByVal ue As String, ByVal sita As String,
                           ByVal moji As String, ByVal ika As String) As Integer
        Dim uelen As Integer = ue.Length
        Dim sitalen As Integer = sita.Length
        Dim d As Integer
        Dim e As Integer
        Dim f As Integer
        Dim h As Integer

        ' "0" means no denominator. f = uelen*14 - 9 so later positions at xx + f + 9 start exactly 14
        ' px per character after xx.
        If sita = "0" Then
            g3.DrawString(ue, fnt, Brushes.Black, xx, yy + 13)
            f = uelen * 14 - 9
            GoTo afterFraction
        End If

        ' Longer denominator: it starts at xx + 1 and the numerator shifts right by half the
        ' length difference at 14 px per character, so "1" over "120" shifts by 14. A lone x or y
        ' numerator uses the italic font, with y drawn 4 px higher than x.
        If uelen < sitalen Then
            g3.DrawString(sita, fnt, Brushes.Black, xx + 1, yy + 28)
            e = (14 * (sitalen - uelen)) / 2
            If ue = "x" Then
                g3.DrawString("x", fntcc, Brushes.Black, xx + e, yy - 6)
            ElseIf ue = "y" Then
                g3.DrawString("y", fntcc, Brushes.Black, xx + e, yy - 10)
            Else
                g3.DrawString(ue, fnt, Brushes.Black, xx + e, yy - 0)
            End If
            ' The bar width follows the denominator here, since it is the longer part.
            f = sitalen * 14
            g3.DrawLine(pen2b, xx, yy + 27, xx + f + 9, yy + 27)
            GoTo afterFraction
        End If


        Dim z As Integer
        Dim j As Integer
        Dim j1 As Integer
        Dim j4 As Integer
        Dim k As Integer
        Dim k1 As Integer
        Dim k2 As Integer
        Dim k5 As Integer
        Dim k3 As String
        Dim k4 As String
        Dim k7 As String = ""

        z = -1
        k5 = 0
        ' Picks the earlier of x and y in the numerator; only that letter is italicised, and k5
        ' lifts a y 4 px more than an x.
        j = ue.IndexOf("x") 'xは-1以上の数が入る
        j1 = ue.IndexOf("y")

        If j >= 0 And j1 >= 0 Then
            If j < j1 Then
                z = j
                k7 = "x"
            Else
                z = j1
                k7 = "y"
                k5 = 4
            End If
        End If

        If j >= 0 And j1 < 0 Then
            z = j
            k7 = "x"
        End If
        If j < 0 And j1 >= 0 Then
            z = j1
            k7 = "y"
            k5 = 4
        End If


        ' The numerator is at least as long as the denominator and contains a variable.
        If z >= 0 Then
            j4 = ue.Length
            k4 = ue.Substring(0, z)
            k = LenB(k4)
            ' With k bytes in z characters before the variable, k − z are double-byte and 2z − k
            ' single-byte. The offsets therefore advance 27.25 px per double-byte and 14.3 px per
            ' single-byte character, rounded on Integer assignment. For "2x+1" the prefix "2"
            ' gives k1 = 14 (14.3) and k2 = 34 (33.55), so x lands at xx + 15 and "+1" at xx + 34.
            k1 = 27.25 * (k - z) + 14.3 * (2 * z - k)
            k2 = 27.25 * (k - z + 1) + 14.3 * (2 * z - k) - 8
            g3.DrawString(k4, fnt, Brushes.Black, xx + 0, yy + 0)
            g3.DrawString(k7, fntcc, Brushes.Black, xx + k1 + 1, yy - 6 - k5)

            If j4 > z + 1 Then
                k3 = ue.Remove(0, z + 1)

                ' Text after the variable is drawn upright at k2; a second x or y in it gets no
                ' italic treatment.
                g3.DrawString(k3, fnt, Brushes.Black, xx + k2, yy)
            End If


            ' Here uelen is at least sitalen, so the denominator is indented by half the
            ' difference and the bar spans the numerator plus 9 px.
            e = 14 * (uelen - sitalen) / 2
            f = uelen * 14
            g3.DrawString(sita, fnt, Brushes.Black, xx + e, yy + 28)
            g3.DrawLine(pen2b, xx, yy + 27, xx + f + 9, yy + 27)
        Else
            g3.DrawString(ue, fnt, Brushes.Black, xx + 1, yy + 0)
            e = (14 * (uelen - sitalen)) / 2
            g3.DrawString(sita, fnt, Brushes.Black, xx + e, yy + 28)
            f = uelen * 14
            g3.DrawLine(pen2b, xx, yy + 27, xx + f + 9, yy + 27)

        End If
afterFraction:

        ' Trailing parts start at xx + f + 9. An italic moji takes a fixed 17 px and ika takes 14
        ' px per character, and both widths add into the returned position.
        If moji = "" Then
            d = 0
        Else
            g3.DrawString(moji, fntcc, Brushes.Black, xx + f + 9, yy + 6)
            d = 17
        End If

        If ika = "" Then
            e = 0
        Else
            e = 14 * ika.Length
            g3.DrawString(ika, fnt, Brushes.Black, xx + f + 9 + d, yy + 13)
        End If

        ' Returned end = start + body width f + 9 + ika width + moji width.
        h = xx + f + 9 + e + d

        PictureBox3.Image = img3

        Return h
    End Function
    ''' <summary>
    ''' Wraps st1 into at most 13 lines of about suu characters on the problem image, 40 px apart
    ''' from yy, and then shows the image in PictureBox1. Each line is cut, widened when it holds
    ''' single-byte characters and extended by a following comma or period. Its first two x or y
    ''' letters are then drawn in the italic font. Text left after the 13th line is not drawn.
    ''' </summary>
    Public Sub nakabun2(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String, ByVal suu As Integer)
        Dim moji(15) As String
        Dim mojia As String
        Dim mojib As String
        Dim mojic As String
        Dim mojid As String
        Dim mojie As String
        Dim mojif As String
        Dim moji1 As Integer
        Dim moji2 As Integer
        Dim moji3(15) As Integer
        Dim moji4(15) As Integer
        Dim Lb As Integer
        Dim Lb1 As Integer
        Dim xbun As Integer
        Dim ybun As Integer
        Dim xybun As Integer
        Dim xxa As Integer
        Dim xxb As Integer
        Dim yyb As Integer
        Dim xxybun As Integer

        Dim yy_a As Integer = 40

        mojib = ""


        For i As Integer = 1 To 13
            xxybun = 0

            If st1.Length > 0 Then
                ' A remainder that fits in suu characters becomes the last line and empties st1,
                ' which ends the loop below.
                If st1.Length <= suu Then
                    moji(i) = st1
                    st1 = ""
                Else
                    moji(i) = st1.Substring(0, suu) 'suuで指定された文字数を抽出
                    moji3(i) = LenB(moji(i))
                    ybun = 0

                    ' A slice holding both x and y is cut one character shorter through xxybun.
                    xbun = moji(i).IndexOf("x") 'xは-1以上の数が入る
                    xybun = moji(i).IndexOf("y")
                    'x,yがどちらもある場合
                    If xbun >= 0 And xybun >= 0 Then
                        xxybun = 1
                    End If
                    ' A slice of suu characters needs 2 × suu bytes when all of them are
                    ' double-byte. With at least two single-byte characters, half of the spare
                    ' bytes are added as extra characters. Subtracting 0.1 before halving makes .5
                    ' round down. With suu 20 and 36 bytes the spare is 4, and (4 − 0.1) / 2 =
                    ' 1.95 rounds to 2, so the line takes 22 characters; a spare of 3 gives 1.45,
                    ' which rounds to 1.
                    If moji3(i) <= suu * 2 - 2 Then
                        ybun = suu * 2 - moji3(i) 'スペースを残しておく
                        ybun = (ybun - 0.1) / 2
                        ' When the widened cut would pass the end, the whole remainder becomes
                        ' this line. The next length check then also fails and mojib becomes
                        ' empty, so the loop ends without st1 being cleared.
                        If suu + ybun <= st1.Length Then
                            moji(i) = st1.Substring(0, suu + ybun - xxybun)
                        Else
                            moji(i) = st1
                        End If
                    End If
                    If suu + ybun <= st1.Length Then
                        mojib = st1.Remove(0, suu + ybun - xxybun)
                        ' A comma or period, half- or full-width, that would open the next line is
                        ' pulled onto the end of this one instead.
                        If sLeft(mojib, 1) = "," Or sLeft(mojib, 1) = "，" Or sLeft(mojib, 1) = "。" Or sLeft(mojib, 1) = "｡" Then
                            moji(i) = st1.Substring(0, suu + ybun + 1 - xxybun)
                            st1 = st1.Remove(0, suu + ybun + 1 - xxybun)
                        Else
                            st1 = st1.Remove(0, suu + ybun - xxybun)
                        End If
                    Else
                        mojib = ""
                    End If
                End If
                mojie = ""
                xbun = -1
                If Not moji(i) Is Nothing Then
                    ' Same earliest-letter choice as in bunsu3: xbun becomes the index of the
                    ' first x or y and mojie holds that letter.
                    xbun = moji(i).IndexOf("x") 'xは-1以上の数が入る
                    xybun = moji(i).IndexOf("y")
                    'x,yがどちらもある場合
                    If xbun >= 0 And xybun >= 0 Then
                        If xbun < xybun Then
                            xbun = xbun
                            mojie = "x"
                        Else
                            xbun = xybun
                            mojie = "y"
                        End If
                    End If

                    If xbun >= 0 And xybun < 0 Then
                        xbun = xbun
                        mojie = "x"
                    End If
                    If xbun < 0 And xybun >= 0 Then
                        xbun = xybun
                        mojie = "y"
                    End If

                    moji2 = moji(i).Length

                    If xbun >= 0 Then
                        mojia = moji(i).Substring(0, xbun)
                        moji1 = LenB(mojia)
                        ' Offsets follow the byte-count rule of bunsu3 but without its −8, and the
                        ' italic letter goes 8 px further right and 6 px higher than the upright
                        ' text. For a prefix "50", xxa = 29 (28.6) and xxb = 56 (55.85), so the
                        ' letter lands at xx + 37 and the rest at xx + 56.
                        xxa = 27.25 * (moji1 - xbun) + 14.3 * (2 * xbun - moji1)
                        xxb = 27.25 * (moji1 - xbun + 1) + 14.3 * (2 * xbun - moji1)
                        g.DrawString(mojia, fnt, Brushes.Black, xx + 0, yy + yy_a * (i - 1))
                        g.DrawString(mojie, fntcc, Brushes.Black, xx + xxa + 8, yy + yy_a * (i - 1) - 6)

                        If moji2 > xbun + 1 Then 'xは全体の文字数内で条件満たす
                            mojid = moji(i).Remove(0, xbun + 1) 'y-index

                            ' Second pass over the text after the first letter; ybun now holds the
                            ' index, and any later x or y stays upright inside mojic.
                            ybun = -1
                            xbun = mojid.IndexOf("x") 'xは-1以上の数が入る
                            xybun = mojid.IndexOf("y")
                            'x,yがどちらもある場合
                            If xbun >= 0 And xybun >= 0 Then
                                If xbun < xybun Then
                                    ybun = xbun
                                    mojie = "x"
                                Else
                                    ybun = xybun
                                    mojie = "y"
                                End If
                            End If

                            If xbun >= 0 And xybun < 0 Then
                                ybun = xbun
                                mojie = "x"
                            End If
                            If xbun < 0 And xybun >= 0 Then
                                ybun = xybun
                                mojie = "y"
                            End If

                            moji4(i) = mojid.Length

                            If ybun >= 0 Then
                                mojif = mojid.Substring(0, ybun)
                                Lb = LenB(mojif)
                                ' The second letter is placed relative to xxb by the same rule,
                                ' and the tail after it starts at xx + xxb + yyb.
                                Lb1 = 27.25 * (Lb - ybun) + 14.3 * (2 * ybun - Lb)
                                yyb = 27.25 * (Lb - ybun + 1) + 14.3 * (2 * ybun - Lb)
                                g.DrawString(mojif, fnt, Brushes.Black, xx + xxb, yy + yy_a * (i - 1))
                                g.DrawString(mojie, fntcc, Brushes.Black, xx + xxb + Lb1 + 8, yy + yy_a * (i - 1) - 6)

                                If moji4(i) > ybun + 1 Then 'xは全体の文字数内で条件満たす
                                    mojic = mojid.Remove(0, ybun + 1) 'y-index

                                    g.DrawString(mojic, fnt, Brushes.Black, xx + xxb + yyb, yy + yy_a * (i - 1))
                                End If

                            Else
                                ' No second letter: the rest of the line is drawn upright,
                                ' starting where the first letter's segment ends.
                                g.DrawString(mojid, fnt, Brushes.Black, xx + xxb, yy + yy_a * (i - 1))

                            End If
                        End If
                    Else
                        ' No letter on this line: it is drawn whole from the left margin.
                        g.DrawString(moji(i), fnt, Brushes.Black, xx + 0, yy + yy_a * (i - 1))
                    End If
                End If
            End If
            ' Stops once the text is used up, or once a cut took the whole remainder and left
            ' mojib empty.
            If st1 = "" Or mojib = "" Then
                Exit For
            End If
        Next
        ' PictureBox1 receives the bitmap only after all lines are drawn.
        PictureBox1.Image = img

    End Sub
    ''' <summary>
    ''' Draws st1 as one line on the answer panel (the loop body runs once) and italicises up to
    ''' three x or y letters in order. Each offset comes from the byte-count rule of bunsu3 minus 8
    ''' px, and each segment starts where the previous offset ends. Any x or y after the third is
    ''' drawn upright with the tail.
    ''' </summary>
    Public Sub sikibun4(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim moji(15) As String
        Dim mojia As String
        Dim mojib As String
        Dim mojic As String
        Dim mojid As String
        Dim mojie As String
        Dim mojif As String
        Dim moji3(15) As Integer
        Dim moji4(15) As Integer
        Dim xbun As Integer
        Dim xxb As Integer
        Dim yyb As Integer
        Dim k1 As String
        Dim k2 As Integer
        Dim k3 As Integer
        Dim k4 As Integer

        Dim k5 As Integer
        Dim k6 As Integer
        Dim k7 As Integer
        Dim k8 As Integer
        Dim k9 As Integer
        Dim k10 As Integer

        Dim yy_a As Integer = 40


        For i As Integer = 1 To 1
            If st1.Length > 0 Then

                moji(i) = st1
                mojie = ""
                k5 = -1

                If Not moji(i) Is Nothing Then
                    k9 = moji(i).IndexOf("x") 'xは-1以上の数が入る
                    k10 = moji(i).IndexOf("y")
                    'x,yがどちらもある場合
                    If k9 >= 0 And k10 >= 0 Then
                        If k9 < k10 Then
                            k5 = k9
                            mojie = "x"
                        Else
                            k5 = k10
                            mojie = "y"
                        End If
                    End If

                    If k9 >= 0 And k10 < 0 Then
                        k5 = k9
                        mojie = "x"
                    End If
                    If k9 < 0 And k10 >= 0 Then
                        k5 = k10
                        mojie = "y"
                    End If

                    k6 = moji(i).Length

                    If k5 >= 0 Then
                        mojia = moji(i).Substring(0, k5)
                        k3 = LenB(mojia)
                        xbun = 27.25 * (k3 - k5) + 14.3 * (2 * k5 - k3)
                        xxb = 27.25 * (k3 - k5 + 1) + 14.3 * (2 * k5 - k3) - 8
                        g3.DrawString(mojia, fnt, Brushes.Black, xx + 0, yy + yy_a * (i - 1))
                        g3.DrawString(mojie, fntcc, Brushes.Black, xx + xbun + 1, yy + yy_a * (i - 1) - 6)

                        If k6 > k5 + 1 Then 'xは全体の文字数内で条件満たす
                            mojib = moji(i).Remove(0, k5 + 1) 'y-index

                            k9 = mojib.IndexOf("x") 'xは-1以上の数が入る
                            k10 = mojib.IndexOf("y")
                            k7 = -1
                            'x,yがどちらもある場合
                            If k9 >= 0 And k10 >= 0 Then
                                If k9 < k10 Then
                                    k7 = k9
                                    mojie = "x"
                                Else
                                    k7 = k10
                                    mojie = "y"
                                End If
                            End If

                            If k9 >= 0 And k10 < 0 Then
                                k7 = k9
                                mojie = "x"

                            End If
                            If k9 < 0 And k10 >= 0 Then
                                k7 = k10
                                mojie = "y"
                            End If


                            k8 = mojib.Length

                            If k7 >= 0 Then
                                mojic = mojib.Substring(0, k7)
                                k4 = LenB(mojic)
                                k2 = 27.25 * (k4 - k7) + 14.3 * (2 * k7 - k4)
                                yyb = 27.25 * (k4 - k7 + 1) + 14.3 * (2 * k7 - k4) - 8
                                g3.DrawString(mojic, fnt, Brushes.Black, xx + xxb, yy + yy_a * (i - 1))
                                g3.DrawString(mojie, fntcc, Brushes.Black, xx + xxb + k2 + 1, yy + yy_a * (i - 1) - 6)

                                If k8 > k7 + 1 Then 'xは全体の文字数内で条件満たす
                                    mojid = mojib.Remove(0, k7 + 1) 'y-index

                                    k9 = mojid.IndexOf("x") 'xは-1以上の数が入る
                                    k10 = mojid.IndexOf("y")
                                    'x,yがどちらもある場合
                                    k3 = -1
                                    If k9 >= 0 And k10 >= 0 Then
                                        If k9 < k10 Then
                                            k3 = k9
                                            mojie = "x"
                                        Else
                                            k3 = k10
                                            mojie = "y"
                                        End If
                                    End If

                                    If k9 >= 0 And k10 < 0 Then
                                        k3 = k9
                                        mojie = "x"

                                    End If
                                    If k9 < 0 And k10 >= 0 Then
                                        k3 = k10
                                        mojie = "y"
                                    End If

                                    moji4(i) = mojid.Length

                                    If k3 >= 0 Then
                                        mojif = mojid.Substring(0, k3)
                                        k9 = LenB(mojif)
                                        k10 = 27.25 * (k9 - k3) + 14.3 * (2 * k3 - k9)
                                        k5 = 27.25 * (k9 - k3 + 1) + 14.3 * (2 * k3 - k9) - 8
                                        g3.DrawString(mojif, fnt, Brushes.Black, xx + xxb + yyb, yy + yy_a * (i - 1))
                                        g3.DrawString(mojie, fntcc, Brushes.Black, xx + xxb + yyb + k10 + 1, yy + yy_a * (i - 1) - 6)

                                        If moji4(i) > k3 + 1 Then 'xは全体の文字数内で条件満たす
                                            k1 = mojid.Remove(0, k3 + 1) 'y-index

                                            g3.DrawString(k1, fnt, Brushes.Black, xx + xxb + yyb + k5, yy + yy_a * (i - 1))
                                        End If

                                    Else
                                        g3.DrawString(mojid, fnt, Brushes.Black, xx + xxb + yyb, yy + yy_a * (i - 1))
                                    End If
                                    st1 = ""

                                End If

                            Else
                                ' Only one letter: the tail starts 2 px left of xxb.
                                g3.DrawString(mojib, fnt, Brushes.Black, xx + xxb - 2, yy + yy_a * (i - 1))

                            End If
                        End If

                    Else
                        g3.DrawString(moji(i), fnt, Brushes.Black, xx + 0, yy + yy_a * (i - 1))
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
    ''' Draws st1 on the answer panel in lines of 21 characters, 40 px apart, and italicises the
    ''' first two x or y letters of each line; Button7 uses it for every equation row. Offsets use
    ''' the rule of bunsu3 with its −8. "x+y=19" thus puts x at xx + 1, "+" at xx + 19, y at xx + 34
    ''' and "=19" at xx + 53.
    ''' </summary>
    Public Sub sikibun3(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim moji(15) As String
        Dim mojia As String
        Dim mojib As String
        Dim mojic As String
        Dim mojid As String
        Dim mojie As String
        Dim mojif As String
        Dim moji1 As Integer
        Dim moji2 As Integer
        Dim moji3(15) As Integer
        Dim moji4(15) As Integer
        Dim Lb As Integer
        Dim Lb1 As Integer
        Dim xbun As Integer
        Dim ybun As Integer
        Dim xybun As Integer
        Dim xxa As Integer
        Dim xxb As Integer
        Dim yyb As Integer
        Dim yy_a As Integer = 40


        For i As Integer = 1 To 13
            If st1.Length > 0 Then
                If st1.Length <= 21 Then
                    moji(i) = st1
                    st1 = ""
                Else
                    moji(i) = st1.Substring(0, 21) '21文字を抽出
                    moji3(i) = LenB(moji(i))
                    ybun = 0
                    ' With at least two single-byte characters, the line widens by half the spare
                    ' bytes below 42, rounding .5 down as nakabun2 does. The widening is clamped
                    ' to what is left of st1, which keeps Substring and Remove in range.
                    If moji3(i) <= 40 Then
                        ybun = 42 - moji3(i) 'スペースを残しておく
                        ybun = (ybun - 0.1) / 2
                        ' Clamp example: 25 characters left and a widening of 6 give ybun 4, so
                        ' the line takes all 25 characters and mojib is empty.
                        If 21 + ybun > st1.Length Then ybun = st1.Length - 21
                        moji(i) = st1.Substring(0, 21 + ybun)
                    End If
                    mojib = st1.Remove(0, 21 + ybun)
                    ' A leading comma or period of the next part stays with this line; an empty
                    ' mojib gives an empty sLeft and so never matches.
                    If sLeft(mojib, 1) = "," Or sLeft(mojib, 1) = "，" Or sLeft(mojib, 1) = "。" Or sLeft(mojib, 1) = "｡" Then
                        moji(i) = st1.Substring(0, 21 + ybun + 1)
                        st1 = st1.Remove(0, 21 + ybun + 1)
                    Else
                        st1 = st1.Remove(0, 21 + ybun)
                    End If

                End If
                mojie = "x"
                xbun = -1
                If Not moji(i) Is Nothing Then
                    xbun = moji(i).IndexOf("x") 'xは-1以上の数が入る
                    xybun = moji(i).IndexOf("y")
                    'x,yがどちらもある場合
                    If xbun >= 0 And xybun >= 0 Then
                        If xbun < xybun Then
                            xbun = xbun
                            mojie = "x"
                        Else
                            xbun = xybun
                            mojie = "y"
                        End If
                    End If

                    If xbun >= 0 And xybun < 0 Then
                        xbun = xbun
                        mojie = "x"
                    End If
                    If xbun < 0 And xybun >= 0 Then
                        xbun = xybun
                        mojie = "y"
                    End If
                    moji2 = moji(i).Length

                    If xbun >= 0 Then
                        mojia = moji(i).Substring(0, xbun)
                        moji1 = LenB(mojia)
                        xxa = 27.25 * (moji1 - xbun) + 14.3 * (2 * xbun - moji1)
                        xxb = 27.25 * (moji1 - xbun + 1) + 14.3 * (2 * xbun - moji1) - 8
                        g3.DrawString(mojia, fnt, Brushes.Black, xx + 0, yy + yy_a * (i - 1))
                        g3.DrawString(mojie, fntcc, Brushes.Black, xx + xxa + 1, yy + yy_a * (i - 1) - 6)

                        If moji2 > xbun + 1 Then 'xは全体の文字数内で条件満たす
                            mojid = moji(i).Remove(0, xbun + 1) 'y-index

                            ybun = -1
                            xbun = mojid.IndexOf("x") 'xは-1以上の数が入る
                            xybun = mojid.IndexOf("y")
                            'x,yがどちらもある場合
                            If xbun >= 0 And xybun >= 0 Then
                                If xbun < xybun Then
                                    ybun = xbun
                                    mojie = "x"
                                Else
                                    ybun = xybun
                                    mojie = "y"
                                End If
                            End If

                            If xbun >= 0 And xybun < 0 Then
                                ybun = xbun
                                mojie = "x"
                            End If
                            If xbun < 0 And xybun >= 0 Then
                                ybun = xybun
                                mojie = "y"
                            End If

                            moji4(i) = mojid.Length

                            If ybun >= 0 Then
                                mojif = mojid.Substring(0, ybun)
                                Lb = LenB(mojif)
                                Lb1 = 27.25 * (Lb - ybun) + 14.3 * (2 * ybun - Lb)
                                yyb = 27.25 * (Lb - ybun + 1) + 14.3 * (2 * ybun - Lb) - 8
                                g3.DrawString(mojif, fnt, Brushes.Black, xx + xxb, yy + yy_a * (i - 1))
                                g3.DrawString(mojie, fntcc, Brushes.Black, xx + xxb + Lb1 + 1, yy + yy_a * (i - 1) - 6)

                                If moji4(i) > ybun + 1 Then 'xは全体の文字数内で条件満たす
                                    mojic = mojid.Remove(0, ybun + 1) 'y-index

                                    g3.DrawString(mojic, fnt, Brushes.Black, xx + xxb + yyb, yy + yy_a * (i - 1))
                                End If

                            Else
                                ' Only one letter: the tail starts 2 px left of xxb.
                                g3.DrawString(mojid, fnt, Brushes.Black, xx + xxb - 2, yy + yy_a * (i - 1))

                            End If
                        End If

                    Else
                        g3.DrawString(moji(i), fnt, Brushes.Black, xx + 0, yy + yy_a * (i - 1))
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
    ''' Uses the same wrapping and italic layout as sikibun3, but draws onto the problem image
    ''' rather than the answer panel and assigns no PictureBox.
    ''' </summary>
    Public Sub siki(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim moji(15) As String
        Dim mojia As String
        Dim mojib As String
        Dim mojic As String
        Dim mojid As String
        Dim mojie As String
        Dim mojif As String
        Dim moji1 As Integer
        Dim moji2 As Integer
        Dim moji3(15) As Integer
        Dim moji4(15) As Integer
        Dim Lb As Integer
        Dim Lb1 As Integer
        Dim xbun As Integer
        Dim ybun As Integer
        Dim xybun As Integer
        Dim xxa As Integer
        Dim xxb As Integer
        Dim yyb As Integer
        Dim yy_a As Integer = 40


        For i As Integer = 1 To 13
            If st1.Length > 0 Then
                If st1.Length <= 21 Then
                    moji(i) = st1
                    st1 = ""
                Else
                    moji(i) = st1.Substring(0, 21) '21文字を抽出
                    moji3(i) = LenB(moji(i))
                    ybun = 0
                    If moji3(i) <= 40 Then
                        ybun = 42 - moji3(i) 'スペースを残しておく
                        ybun = (ybun - 0.1) / 2
                        If 21 + ybun > st1.Length Then ybun = st1.Length - 21
                        moji(i) = st1.Substring(0, 21 + ybun)
                    End If
                    mojib = st1.Remove(0, 21 + ybun)
                    If sLeft(mojib, 1) = "," Or sLeft(mojib, 1) = "，" Or sLeft(mojib, 1) = "。" Or sLeft(mojib, 1) = "｡" Then
                        moji(i) = st1.Substring(0, 21 + ybun + 1)
                        st1 = st1.Remove(0, 21 + ybun + 1)
                    Else
                        st1 = st1.Remove(0, 21 + ybun)
                    End If

                End If
                mojie = "x"
                xbun = -1
                If Not moji(i) Is Nothing Then
                    xbun = moji(i).IndexOf("x") 'xは-1以上の数が入る
                    xybun = moji(i).IndexOf("y")
                    'x,yがどちらもある場合
                    If xbun >= 0 And xybun >= 0 Then
                        If xbun < xybun Then
                            xbun = xbun
                            mojie = "x"
                        Else
                            xbun = xybun
                            mojie = "y"
                        End If
                    End If

                    If xbun >= 0 And xybun < 0 Then
                        xbun = xbun
                        mojie = "x"
                    End If
                    If xbun < 0 And xybun >= 0 Then
                        xbun = xybun
                        mojie = "y"
                    End If
                    moji2 = moji(i).Length

                    If xbun >= 0 Then
                        mojia = moji(i).Substring(0, xbun)
                        moji1 = LenB(mojia)
                        xxa = 27.25 * (moji1 - xbun) + 14.3 * (2 * xbun - moji1)
                        xxb = 27.25 * (moji1 - xbun + 1) + 14.3 * (2 * xbun - moji1) - 8
                        g.DrawString(mojia, fnt, Brushes.Black, xx + 0, yy + yy_a * (i - 1))
                        g.DrawString(mojie, fntcc, Brushes.Black, xx + xxa + 1, yy + yy_a * (i - 1) - 6)

                        If moji2 > xbun + 1 Then 'xは全体の文字数内で条件満たす
                            mojid = moji(i).Remove(0, xbun + 1) 'y-index

                            ybun = -1
                            xbun = mojid.IndexOf("x") 'xは-1以上の数が入る
                            xybun = mojid.IndexOf("y")
                            'x,yがどちらもある場合
                            If xbun >= 0 And xybun >= 0 Then
                                If xbun < xybun Then
                                    ybun = xbun
                                    mojie = "x"
                                Else
                                    ybun = xybun
                                    mojie = "y"
                                End If
                            End If

                            If xbun >= 0 And xybun < 0 Then
                                ybun = xbun
                                mojie = "x"
                            End If
                            If xbun < 0 And xybun >= 0 Then
                                ybun = xybun
                                mojie = "y"
                            End If

                            moji4(i) = mojid.Length
                            If ybun >= 0 Then
                                mojif = mojid.Substring(0, ybun)
                                Lb = LenB(mojif)
                                Lb1 = 27.25 * (Lb - ybun) + 14.3 * (2 * ybun - Lb)
                                yyb = 27.25 * (Lb - ybun + 1) + 14.3 * (2 * ybun - Lb) - 8
                                g.DrawString(mojif, fnt, Brushes.Black, xx + xxb, yy + yy_a * (i - 1))
                                g.DrawString(mojie, fntcc, Brushes.Black, xx + xxb + Lb1 + 1, yy + yy_a * (i - 1) - 6)

                                If moji4(i) > ybun + 1 Then 'xは全体の文字数内で条件満たす
                                    mojic = mojid.Remove(0, ybun + 1) 'y-index

                                    g.DrawString(mojic, fnt, Brushes.Black, xx + xxb + yyb, yy + yy_a * (i - 1))
                                End If

                            Else
                                g.DrawString(mojid, fnt, Brushes.Black, xx + xxb - 2, yy + yy_a * (i - 1))

                            End If
                        End If

                    Else
                        g.DrawString(moji(i), fnt, Brushes.Black, xx + 0, yy + yy_a * (i - 1))
                    End If

                End If

            End If
            If st1 = "" Then
                Exit For
            End If

        Next


    End Sub
    ''' <summary>
    ''' Draws a tall opening brace on the answer panel by painting "{" into the 100×100 scratch
    ''' image and stretching it to 100×200 at (xx − 10, yy − 10). The scratch image is opaque white,
    ''' so that whole area is overwritten. The brace must therefore be drawn before the equations it
    ''' encloses.
    ''' </summary>
    Public Sub kakko(ByVal xx As Integer, ByVal yy As Integer)
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)
        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g3.DrawImage(img2, xx - 10, yy - 10, 100, 200)

    End Sub
    ''' <summary>
    ''' Same brace as kakko, stretched onto the problem image instead of the answer panel.
    ''' </summary>
    Public Sub gkakko(ByVal xx As Integer, ByVal yy As Integer)
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)
        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g.DrawImage(img2, xx - 10, yy - 10, 100, 200)
    End Sub

    ''' <summary>
    ''' Besides making problem 1, this hides Button10 and Button11 again.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        mon1()
        Button10.Hide()
        Button11.Hide()
    End Sub
    ''' <summary>
    ''' Problem 1: items of two masses, You g and En g, are counted Suu1 and Suu2. The total count
    ''' and the total mass are given, and the answer is x = Suu1, y = Suu2.
    ''' </summary>
    Public Sub mon1()
        monnum = 1
        ' Clearing the answer panel first keeps the previous problem's answers from staying next
        ' to the new text.
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim mon As String

        ' You is 20–60 g and En 20–90 g, both in steps of 10 and never equal; Suu1 and Suu2 are
        ' 5–19 and differ. For example, 30 g and 50 g with 7 and 12 items give "x+y=19" and
        ' "30x+50y=810".
        Dim You As Integer = (rnd.Next(2, 7) * 10)
        Dim En As Integer
        Do
            En = rnd.Next(2, 10) * 10
        Loop While You = En
        Dim Suu1 As Integer = rnd.Next(5, 20)
        Dim Suu2 As Integer
        Do
            Suu2 = rnd.Next(5, 20)
        Loop While Suu1 = Suu2
        Dim Suumon As Integer = Suu1 + Suu2 '個数の合計
        Dim monko As Integer = Suu1 * You + Suu2 * En '質量の合計
        monkota(1) = Suu1
        monkota(2) = Suu2
        monkotas(1) = "x+y=" + Suumon.ToString
        monkotas(2) = You.ToString + "x+" + En.ToString + "y=" + monko.ToString

        mon = "　形，色，大きさが同じで質量が違う" + You.ToString + "gのＡと" + En.ToString + "gのＢ" _
            + "の物質が合計で" + Suumon.ToString + "個あった。また，全体の質量を" _
            + "量ったところ" + monko.ToString + "gであった。Ａの個数をx個，Ｂの個数を" _
            + "y個として連立方程式をつくり，それぞれの個数を求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)

        g.DrawString("１.", fnt, Brushes.Black, 0, 0)
        ' The problem text starts at x = 20, right of the number, and wraps at 20 characters per
        ' line.
        nakabun2(20, 0, mon, 20)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        mon2()
    End Sub
    ''' <summary>
    ''' Problem 2: You1 and En1 are distinct prices from 100 to 200 in steps of 10, kosu2 is 1–9 and
    ''' kosu1 exceeds it by 2–9. Their difference and the total price form the two equations.
    ''' </summary>
    Public Sub mon2()
        monnum = 2
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim mon As String

        Dim You1 As Integer = (rnd.Next(10, 21) * 10)
        Dim En1 As Integer
        Do
            En1 = rnd.Next(10, 21) * 10
        Loop While You1 = En1
        Dim kosu2 As Integer = rnd.Next(1, 10)
        Dim kosu1 As Integer = kosu2 + rnd.Next(2, 10)
        ' Suu is always at least 2. The answer is x = kosu1 pieces of You1 yen and y = kosu2 pieces
        ' of En1 yen, and Button7 pairs monkota(3) with (5) and (4) with (6). For
        ' example, 120 and 150 yen with 8 and 3 pieces gives a total of 1410.
        Dim Suu As Integer = kosu1 - kosu2
        Dim monko As Integer = kosu1 * You1 + kosu2 * En1 '代金の合計
        monkota(3) = You1
        monkota(4) = En1
        monkota(5) = kosu1
        monkota(6) = kosu2
        monkotas(3) = "x-y=" + Suu.ToString
        monkotas(4) = You1.ToString + "x+" + En1.ToString + "y=" + monko.ToString

        mon = "　厚子さんは，" + You1.ToString + "円と" + En1.ToString + "円のキーホルダーを何" _
            + "個か持っており，" + En1.ToString + "円より" + You1.ToString + "円の方を" + Suu.ToString + "個" _
            + "多く持っていました。また，キーホルダーの金額は，全部で" + monko.ToString + "円でし" _
            + "た。持っているキーホルダーの個数を" + You1.ToString + "円x個，" + En1.ToString + "円y個として" _
            + "連立方程式をつくり，それぞれの個数を求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)

        g.DrawString("２.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, mon, 20)
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        mon3()

    End Sub

    ''' <summary>
    ''' Regenerates all six problems in order and copies the problem image after each one into a 2 ×
    ''' 3 grid on canvas, scaling 600 px to 650 px. Columns start at x 3 and 653 and rows at 0, 645
    ''' and 1290. Each copy must follow its own mon call, because every call redraws the same
    ''' bitmap. Afterwards monnum is 6 and the arrays hold answers for all six problems.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Form62.Close()
        Form63.Close()
        Form62.Show()
        gc.FillRectangle(Brushes.White, 0, 0, 1300, 1935)
        Dim yyy As Integer
        yyy = 0
        mon1()
        gc.DrawImage(img, 3, yyy, 650, 650)
        mon4()
        gc.DrawImage(img, 653, yyy, 650, 650)
        yyy = 645
        mon2()
        gc.DrawImage(img, 3, yyy, 650, 650)
        mon5()

        gc.DrawImage(img, 653, yyy, 650, 650)
        yyy = 1290
        mon3()
        gc.DrawImage(img, 3, yyy, 650, 650)
        mon6()
        gc.DrawImage(img, 653, yyy, 650, 650)
        ' Vertical rule between the two columns.
        gc.DrawLine(pen1b, 652, 0, 652, 1935)

        Form62.PictureBox1.Image = canvas
        Form63.Show()
    End Sub
    ''' <summary>
    ''' Problem 3: x = B·y at first, and x + Saba = A(y + Saba) after each receives Saba more.
    ''' Solving gives y = Saba(A − 1)/(B − A), and B exceeds A by 2 to 6.
    ''' </summary>
    Public Sub mon3()
        monnum = 3
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim mon As String
        Dim A As Integer
        Dim B As Integer
        A = rnd.Next(2, 5)
        B = A + rnd.Next(2, 7) '必ずＡより多い
        Dim AB As Integer = B - A
        Dim Saba As Integer = AB * rnd.Next(2, 11) '必ず約分できる
        Dim Suu1 As Integer
        Dim Suu2 As Integer
        ' Saba is B − A times a factor of 2–10, so this division is exact. For example, A 3, B 5
        ' and a factor of 4 give Saba 8, y = 8 × 2 / 2 = 8 and x = 40; check: 40 + 8 = 3 × (8 +
        ' 8).
        Suu2 = Saba * (A - 1) / AB
        Suu1 = B * Suu2
        monkota(7) = Suu1
        monkota(8) = Suu2
        monkotas(5) = "x=" + B.ToString + "y"
        monkotas(6) = "x+" + Saba.ToString + "=" + A.ToString + "(y+" + Saba.ToString + ")"

        mon = "　Ａ君はＢ君の" + B.ToString + "倍の色紙を持っていました。Ａ君とＢ君に同" _
            + "じ" + Saba.ToString + "枚の色紙を配ったところ，Ａ君の色紙の枚数は，Ｂ君の" + A.ToString + "倍の" _
            + "枚数になりました。最初に持っていた色紙の枚数をＡ君x枚，Ｂ君y枚として" _
            + "連立方程式をつくり，それぞれの枚数を求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)

        g.DrawString("３.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, mon, 20)

    End Sub

    ''' <summary>
    ''' Opens the form for the last generated problem, Form64 for problem 1 through Form69 for
    ''' problem 6.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Select Case monnum
            Case 1
                Form64.Show()
            Case 2
                Form65.Show()
            Case 3
                Form66.Show()
            Case 4
                Form67.Show()
            Case 5
                Form68.Show()
            Case 6
                Form69.Show()
        End Select

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        mon4()

    End Sub
    ''' <summary>
    ''' Problem 4: walk at saisyo km/h, then run zikan2 minutes at saigo km/h, covering taka km in
    ''' all. The loop redraws zikan2 until the walking share of the distance is positive and the
    ''' walking time is a whole number of hundredths of a minute.
    ''' </summary>
    Public Sub mon4()
        monnum = 4
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim mon As String
        Dim zikanmoji As String = ""
        Dim saisyo As Integer = rnd.Next(4, 7)
        Dim saigo As Integer = rnd.Next(9, 16)
        Dim taka As Integer = rnd.Next(6, 11)
        Dim zikantot As Integer
        Dim zikankiti As Integer
        Dim zikanhu As Integer
        Dim zikanhu1 As Integer
        Dim zikanbyou As Integer
        Dim zikan2 As Integer
        Do
            zikan2 = rnd.Next(15, 21)
            ' zikantot and zikankiti are distances times 60, so zikankiti / saisyo is walking
            ' minutes and zikanhu keeps that in hundredths of a minute.
            zikantot = saigo * zikan2
            zikankiti = taka * 60 - zikantot
        Loop Until zikankiti * 100 Mod saisyo = 0 And zikankiti > 0
        ' Example: 4 km/h, 13 km/h, 6 km and 19 minutes of running give zikankiti 113 and zikanhu
        ' 2825, i.e. 28 minutes 15 seconds of walking. The total is 47 minutes 15 seconds,
        ' monkotas(7) is "28.25分" and monkota(9) is 4725.
        zikanhu = zikankiti * 100 / saisyo
        zikanhu1 = zikanhu \ 100
        ' The leftover hundredths become seconds: 25 hundredths × 60 / 100 = 15.
        zikanbyou = (zikanhu - zikanhu1 * 100) * 60 / 100
        Dim zikan As Integer
        Dim sifun As Integer
        Dim sibyou As Integer
        zikan = zikanhu1 + zikan2
        ' The total minutes split into hours and minutes; a zero part is left out of the sentence,
        ' and seconds are added only when non-zero.
        sifun = zikan \ 60
        sibyou = zikan - sifun * 60
        If sifun = 0 Then zikanmoji = "" Else zikanmoji = sifun.ToString + "時間"
        If sibyou = 0 Then zikanmoji = zikanmoji Else zikanmoji = zikanmoji + sibyou.ToString + "分"
        If zikanbyou <> 0 Then zikanmoji = zikanmoji + zikanbyou.ToString + "秒"
        monkotas(7) = (zikanhu / 100).ToString + "分"
        monkotas(8) = zikan2.ToString + "分"
        ' Speeds and distance in metres, for the equation saisyo·1000/60 x + saigo·1000/60 y =
        ' taka·1000 that Button7 draws with fractions.
        monkotas(9) = (saisyo * 1000).ToString
        monkotas(10) = (saigo * 1000).ToString
        monkotas(11) = (taka * 1000).ToString
        ' Total time in hundredths of a minute; Button7 divides it by 100 for the "x+y=" equation.
        monkota(9) = zikanhu + zikan2 * 100
        mon = "　厚子さんは，家から" + taka.ToString + "km離れた森林公園へ行くのに，最初は時速" + saisyo.ToString _
            + "kmで歩き，その後時速" + saigo.ToString + "kmで走り，" + zikanmoji + "で森林公園に着きました。" _
            + "歩いた時間をx分，走った時間をy分として連立方程式をつくり，それぞれの時間を" _
            + "求めなさい。"


        g.FillRectangle(Brushes.White, 0, 0, 600, 600)

        g.DrawString("４.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, mon, 20)


    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        mon5()

    End Sub
    ''' <summary>
    ''' Problem 5: list prices Aka and Ake, 1000–15000 in steps of 1000, are cut by Wari1 and Wari2
    ''' tenths (1–3, different), then further by Wari3 and Wari4 percent (1–9). Because the prices
    ''' are multiples of 1000, both totals come out in whole yen.
    ''' </summary>
    Public Sub mon5()
        monnum = 5
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim mon As String
        Dim Aka As Integer = rnd.Next(1, 16) * 1000
        Dim Ake As Integer
        Do
            Ake = rnd.Next(1, 16) * 1000
        Loop Until Aka <> Ake '必ずちがう。
        Dim Wari1 As Integer = rnd.Next(1, 4)
        Dim Wari2 As Integer
        Do
            Wari2 = rnd.Next(1, 4)
        Loop Until Wari1 <> Wari2
        Dim Kin1 As Integer = Aka * (10 - Wari1) / 10 + Ake * (10 - Wari2) / 10
        Dim Wari3 As Integer = rnd.Next(1, 10)
        Dim Wari4 As Integer
        Do
            Wari4 = rnd.Next(1, 10)
        Loop Until Wari3 <> Wari4 And Wari1 * Wari3 <> Wari2 * Wari4
        Dim Kin2 As Integer = Aka * (10 - Wari1) / 10 * (100 - Wari3) / 100 + Ake * (10 - Wari2) / 10 * (100 - Wari4) / 100
        monkota(10) = Aka
        monkota(11) = Ake
        ' Example: 5000 and 8000 yen, 2 and 3 tenths, 5% and 4% give "0.8x+0.7y=9600" and
        ' "0.76x+0.672y=9176". monkotas(14) is then "0.76=0.8×0.95", which shows how 0.76 is
        ' formed.
        monkotas(12) = ((10 - Wari1) / 10).ToString + "x+" + ((10 - Wari2) / 10).ToString + "y=" + Kin1.ToString
        monkotas(13) = (((10 - Wari1) * (100 - Wari3)) / 1000).ToString + "x+" + ((10 - Wari2) * (100 - Wari4) / 1000).ToString + "y=" + Kin2.ToString
        monkotas(14) = (((10 - Wari1) * (100 - Wari3)) / 1000).ToString + "=" + ((10 - Wari1) / 10).ToString + "×" + CStr((100 - Wari3) / 100)
        monkotas(15) = (((10 - Wari2) * (100 - Wari4)) / 1000).ToString + "=" + ((10 - Wari2) / 10).ToString + "×" + CStr((100 - Wari4) / 100)
        mon = "　ＡとＢの品物があり，１ヶ月前は，Ａは定価の" + Wari1.ToString + "割引き，Ｂは" + Wari2.ToString _
            + "割引きで売っており，両方購入すると" + Kin1.ToString + "円であった。今月は，さらにＡは" + Wari1.ToString _
            + "割引きの値段の" + Wari3.ToString + "％引き，Ｂは" + Wari2.ToString + "割引きの値段の" + Wari4.ToString _
            + "％引きで売っており，両方購入すると" + Kin2.ToString + "円であった。１ヶ月前の定価をＡx円，" _
            + "Ｂy円として連立方程式をつくり，それぞれの値を求めなさい。"


        g.FillRectangle(Brushes.White, 0, 0, 600, 600)

        g.DrawString("５.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, mon, 20)

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        mon6()

    End Sub
    ''' <summary>
    ''' Problem 6: A gives Sai cards to B and then holds Bai times B's count. Sai is built as (1 +
    ''' Bai)·SuuA, and SuuA is later reused to hold the total x + y.
    ''' </summary>
    Public Sub mon6()
        monnum = 6
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        Dim mon As String
        Dim Bai As Integer = rnd.Next(2, 6)
        Dim Sai As Integer
        Dim Suuk As Integer
        Dim SuuA As Integer
        Dim SuuB As Integer
        SuuA = rnd.Next(1, 5)
        Sai = (1 + Bai) * SuuA
        Suuk = Sai * Bai
        Dim Goukei As Integer
        Dim SuuB1 As Integer
        Dim SuuB2 As Integer
        ' SuuB1 starts above Bai·SuuA, so (1 + Bai)·SuuB1 already exceeds Suuk = Bai(1 + Bai)·SuuA
        ' on the first draw. SuuB2 then equals SuuB1 − Bai·SuuA, from 1 to 19.
        Do
            SuuB1 = rnd.Next(Bai * SuuA + 1, Bai * SuuA + 20)
            SuuB = (1 + Bai) * SuuB1
        Loop Until SuuB > Suuk
        SuuB2 = (SuuB - Suuk) / (1 + Bai)
        ' Goukei is A's starting count from x − Sai = Bai(y + Sai). Example: Bai 2 and SuuA 1 give
        ' Sai 3; SuuB1 5 then gives y = 3, x = 2 × 6 + 3 = 15 and a total of 18.
        Goukei = Bai * (SuuB2 + Sai) + Sai
        SuuA = Goukei + SuuB2
        monkota(12) = Goukei
        monkota(13) = SuuB2
        monkotas(16) = "x+y=" + SuuA.ToString
        monkotas(17) = "x-" + Sai.ToString + "=" + Bai.ToString + "(y+" + Sai.ToString + ")"
        mon = "　Ａ君とＢ君はベースボールカードを二人であわせて" + SuuA.ToString + "枚持っている。" _
            + "Ａ君からＢ君へ" + Sai.ToString + "枚あげるとＡ君の持っているカードの枚数はＢ君の" _
            + Bai.ToString + "倍になる。最初に持っていた枚数をＡ君x枚，Ｂ君y枚として連立方" _
            + "程式をつくり，それぞれの枚数を求めなさい。"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)

        g.DrawString("６.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, mon, 20)

    End Sub

    ''' <summary>
    ''' Draws the answers and the equation system of the last problem onto the answer panel that the
    ''' mon routines cleared. Answers go on rows 0 and 40, "式" on row 80, and equations from 120 in
    ''' 40 px steps. The brace is drawn first so its white background does not cover them.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Select Case monnum

            Case 1
                g3.DrawString("Ａ　" + monkota(1).ToString + "個", fnt, Brushes.Black, 0, 0)
                g3.DrawString("Ｂ　" + monkota(2).ToString + "個", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(40, 120)
                sikibun3(50, 120, monkotas(1))
                sikibun3(50, 160, monkotas(2))
            Case 2
                g3.DrawString(monkota(3).ToString + "円　" + monkota(5).ToString + "個", fnt, Brushes.Black, 0, 0)
                g3.DrawString(monkota(4).ToString + "円　" + monkota(6).ToString + "個", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(40, 120)
                sikibun3(50, 120, monkotas(3))
                sikibun3(50, 160, monkotas(4))
            Case 3
                g3.DrawString("Ａ　" + monkota(7).ToString + "枚", fnt, Brushes.Black, 0, 0)
                g3.DrawString("Ｂ　" + monkota(8).ToString + "枚", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(40, 120)
                sikibun3(50, 120, monkotas(5))
                sikibun3(50, 160, monkotas(6))
            Case 4
                g3.DrawString("歩いた時間　" + monkotas(7), fnt, Brushes.Black, 0, 0)
                g3.DrawString("走った時間　" + monkotas(8), fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                ' Problem 4 has fraction coefficients, so the brace sits 10 px lower. The first
                ' fraction's returned end plus 10 places the second fraction, and the sum equation
                ' goes at 180 instead of 160.
                kakko(40, 130)
                Dim a As Integer
                a = bunsu3(50, 120, monkotas(9), "60", "x", "+")

                bunsu3(a + 10, 120, monkotas(10), "60", "y", "=" + monkotas(11))
                sikibun3(50, 180, "x+y=" + (monkota(9) / 100).ToString)
            Case 5
                g3.DrawString("Ａ　" + monkota(10).ToString + "円", fnt, Brushes.Black, 0, 0)
                g3.DrawString("Ｂ　" + monkota(11).ToString + "円", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(40, 120)
                sikibun3(50, 120, monkotas(12))
                sikibun3(50, 160, monkotas(13))
                sikibun3(50, 200, monkotas(14))
                sikibun3(50, 240, monkotas(15))

            Case 6
                g3.DrawString("Ａ　" + monkota(12).ToString + "枚", fnt, Brushes.Black, 0, 0)
                g3.DrawString("Ｂ　" + monkota(13).ToString + "枚", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(40, 120)
                sikibun3(50, 120, monkotas(16))
                sikibun3(50, 160, monkotas(17))

        End Select
    End Sub

    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        ' Asks before copying the problem image to the clipboard; passing True to SetDataObject
        ' keeps the data there after the application exits.
        Dim result As DialogResult = MessageBox.Show("クリックボードにコピーしますか？", "", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)

        If result = DialogResult.Yes Then
            With PictureBox1
                If Not (.Image Is Nothing) Then
                    'クリップボードにコピーする
                    Clipboard.SetDataObject(.Image, True)
                End If
            End With
            MessageBox.Show("クリックボードにコピーしました。")
        End If
    End Sub

    ''' <summary>
    ''' This chapter draws no graphs, so the グラフ図 buttons stay hidden, as on Form51 until 問題5.
    ''' </summary>
    Private Sub Form61_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Button10.Hide()
        Button11.Hide()
    End Sub

    ''' <summary>
    ''' Closing this form also closes the six answer forms that Button9 opens.
    ''' </summary>
    Private Sub Form61_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        Form64.Close()
        Form65.Close()
        Form66.Close()
        Form67.Close()
        Form68.Close()
        Form69.Close()

    End Sub
End Class

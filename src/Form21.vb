''' <summary>
''' Builds random word problems on two-unknown simultaneous equations, draws them as bitmaps, and
''' draws their answers and equation systems. Each of six generators picks numbers under constraints
''' that keep the totals whole. It stores the answer values in monkota and the equation text in
''' monkotas at its own slots, sets monnum, and passes the problem text to nakabun2, which wraps it
''' onto img. The answer button uses monnum and those arrays to draw a brace, equations with italic
''' variables, and fractions onto img3 through kakko, sikibun3, sikibun4 and bunsu3. The worksheet
''' button runs all six generators in turn and copies img after each one into canvas, which another
''' form displays.
''' </summary>
Public Class Form21
    ''' <summary>
    ''' Shared by every generator, so one instance gives a fresh sequence of values across repeated
    ''' button presses.
    ''' </summary>
    Dim rnd As New Random
    ''' <summary>
    ''' Answer values and equation strings, indexed by problem. monkota uses slots 1-2, 3-4, 5-8,
    ''' 9-10, 11-14 and 15-16 for problems 1 to 6, and monkotas uses 1-2, 3-4, 5-11, 12-13, 14-15
    ''' and 16-17. Because these ranges do not overlap, all six answer sets stay stored together
    ''' after the worksheet button runs.
    ''' </summary>
    Public monkota(20) As Integer, monkotas(20) As String
    ''' <summary>
    ''' Set by each generator to its problem number (1 to 6). Button7 and Button9 branch on it, so
    ''' it always refers to the most recently generated problem.
    ''' </summary>
    Public monnum As Integer
    ''' <summary>
    ''' The full worksheet sheet, a two-column by three-row grid of 650-pixel cells filled by
    ''' Button8 and handed to Form22 as its image.
    ''' </summary>
    Public canvas As New Bitmap(1300, 1935)
    Public gc As Graphics = Graphics.FromImage(canvas)
    ''' <summary>
    ''' Question bitmap. Each generator clears it to white and nakabun2 draws into it, so it holds
    ''' only the latest problem.
    ''' </summary>
    Dim img As New Bitmap(600, 600)
    Dim g As Graphics = Graphics.FromImage(img)
    ''' <summary>
    ''' Scratch bitmap for kakko, cleared on every call and then stretched onto img3.
    ''' </summary>
    Dim img2 As New Bitmap(100, 100)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    ''' <summary>
    ''' Answer bitmap shown in PictureBox3. Each generator clears it, and Button7, bunsu3 and the
    ''' sikibun routines draw into it.
    ''' </summary>
    Dim img3 As New Bitmap(350, 370)
    Dim g3 As Graphics = Graphics.FromImage(img3)

    ''' <summary>
    ''' fnt is the body text font, fntc is used only for the brace, and fntcc is the italic face for
    ''' the variables x and y and for bunsu3's trailing symbol.
    ''' </summary>
    Dim fnt As New Font("ＭＳ 明朝", 20)
    Dim fntc As New Font("Times New Roman", 26)
    Dim fntcc As New Font("Times New Roman", 23, FontStyle.Italic)

    Dim pen1b As New Pen(Color.Black, 1)
    Dim pen2b As New Pen(Color.Black, 2)

    ''' <summary>
    ''' Counts Shift_JIS bytes, where full-width characters take 2 bytes and half-width characters
    ''' 1. The layout code derives its width estimates from this count. For example, "大人3" gives 5.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        LenB = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function
    ''' <summary>
    ''' Returns the last iLength characters, or the whole string when it is shorter, so it never
    ''' throws on short input.
    ''' </summary>
    Public Shared Function sRight(ByVal stTarget As String, ByVal iLength As Integer) As String
        If (iLength <= stTarget.Length) Then
            sRight = stTarget.Substring(stTarget.Length - iLength)
        Else
            sRight = stTarget
        End If
    End Function
    ''' <summary>
    ''' Returns the first iLength characters, or the whole string when it is shorter. The
    ''' punctuation checks rely on this: sLeft("", 1) returns "" without an exception.
    ''' </summary>
    Public Shared Function sLeft(ByVal stTarget As String, ByVal iLength As Integer) As String
        If (iLength <= stTarget.Length) Then
            sLeft = stTarget.Substring(0, iLength)
        Else
            sLeft = stTarget
        End If
    End Function

    ''' <summary>
    ''' Draws a stacked fraction on img3, ue over sita, with its bar at yy+27, followed by an
    ''' optional italic moji and a regular ika. It returns the x where the next item may start, so
    ''' callers can chain fractions along one line. Width is estimated at 14 px per character of the
    ''' longer part plus 9 px of bar overhang.
    ''' </summary>
    Public Function bunsu3(xx As Integer, yy As Integer, ue As String, sita As String, moji As String, ika As String) As Integer
        Dim uelen As Integer = ue.Length
        Dim sitalen As Integer = sita.Length
        Dim aa As Integer, bb As Integer, suu As Integer, ss As Integer, xendx As Integer

        ' A denominator of "0" means no fraction: ue is drawn alone, 13 px lower so it sits level
        ' with the bar, and the width is uelen*14-9.
        If sita = "0" Then
            g3.DrawString(ue, fnt, Brushes.Black, xx, yy + 13)
            suu = uelen * 14 - 9
        Else
            ' Numerator at least as long as the denominator: the numerator sets the width and the
            ' denominator is centred under it.
            If uelen >= sitalen Then
                Dim xxv As String = ""
                Dim nn As Integer = -1
                Dim xxy As Integer = -1, yyy As Integer = -1
                Dim yplus As Integer = 0
                xxy = ue.IndexOf("x")
                yyy = ue.IndexOf("y")
                ' Finds the first x or y in the numerator. When both are present, the earlier one
                ' is chosen, and a y is raised 4 px more than an x.
                If xxy >= 0 And yyy >= 0 Then
                    If xxy < yyy Then
                        nn = xxy : xxv = "x"
                    Else
                        nn = yyy : xxv = "y" : yplus = 4
                    End If
                End If
                If xxy >= 0 And yyy < 0 Then nn = xxy : xxv = "x"
                If xxy < 0 And yyy >= 0 Then nn = yyy : xxv = "y" : yplus = 4
                If nn >= 0 Then
                    Dim kks As Integer = ue.Length
                    Dim kksta As String = ue.Substring(0, nn)
                    Dim kksByte As Integer = LenB(kksta)
                    ' Offset of the variable from the prefix's byte count: bytes minus characters
                    ' gives the full-width count, weighted 27.25, and twice the characters minus
                    ' bytes gives the half-width count, weighted 14.3. For ue="2x", the prefix "2"
                    ' gives 0 and 1, so 14.3 rounds to 14.
                    Dim kksx As Integer = (27.25 * (kksByte - nn)) + (14.3 * ((nn * 2) - kksByte))
                    ' Same as the line above, but counts the variable as one more full-width slot
                    ' and takes off 8, giving where the text after the variable starts. For "2x"
                    ' this is 27.25+14.3-8=33.55, which rounds to 34.
                    Dim kksx2 As Integer = (27.25 * (kksByte - nn + 1)) + (14.3 * ((nn * 2) - kksByte)) - 8

                    g3.DrawString(kksta, fnt, Brushes.Black, xx, yy)
                    g3.DrawString(xxv, fntcc, Brushes.Black, xx + kksx + 1, yy - 6 - yplus)
                    ' Text after the variable is drawn only when some remains, so a numerator
                    ' ending in x or y draws nothing more.
                    If kks > nn + 1 Then
                        Dim ue2 As String = ue.Remove(0, nn + 1)
                        g3.DrawString(ue2, fnt, Brushes.Black, xx + kksx2, yy)
                    End If

                    ' Centring shift of half the length difference at 14 px per character. For
                    ' ue="150" over sita="60", this is 14*1/2=7 px.
                    ss = 14 * (uelen - sitalen) / 2
                    suu = uelen * 14
                    g3.DrawString(sita, fnt, Brushes.Black, xx + ss, yy + 28)
                    g3.DrawLine(pen2b, xx, yy + 27, xx + suu + 9, yy + 27)
                Else
                    g3.DrawString(ue, fnt, Brushes.Black, xx + 1, yy + 0)
                    ss = 14 * (uelen - sitalen) / 2
                    g3.DrawString(sita, fnt, Brushes.Black, xx + ss, yy + 28)
                    suu = uelen * 14
                    g3.DrawLine(pen2b, xx, yy + 27, xx + suu + 9, yy + 27)
                End If
            Else
                ' Longer denominator: the denominator sets the width and the numerator is shifted
                ' right by half the difference.
                g3.DrawString(sita, fnt, Brushes.Black, xx + 1, yy + 28)
                ss = 14 * (sitalen - uelen) / 2
                ' A lone x or y is drawn in italic and raised (6 px for x, 10 px for y) so it sits
                ' above the bar like the other numerators.
                If ue = "x" Then
                    g3.DrawString("x", fntcc, Brushes.Black, xx + ss, yy - 6)
                ElseIf ue = "y" Then
                    g3.DrawString("y", fntcc, Brushes.Black, xx + ss, yy - 10)
                Else
                    g3.DrawString(ue, fnt, Brushes.Black, xx + ss, yy + 0)
                End If
                suu = sitalen * 14
                g3.DrawLine(pen2b, xx, yy + 27, xx + suu + 9, yy + 27)
            End If
        End If

        ' The trailing moji takes a fixed 17 px and the trailing ika takes 14 px per character.
        ' Both start right after the bar, and ika follows moji.
        If moji = "" Then
            aa = 0
        Else
            g3.DrawString(moji, fntcc, Brushes.Black, xx + suu + 9, yy + 6)
            aa = 17
        End If
        If ika = "" Then
            bb = 0
        Else
            bb = 14 * ika.Length
            g3.DrawString(ika, fnt, Brushes.Black, xx + suu + 9 + aa, yy + 13)
        End If
        ' Right edge for chaining. bunsu3(70,307,"x","40","","+") has suu=28 and bb=14, so it
        ' returns 70+28+9+14=121.
        xendx = xx + suu + 9 + bb + aa
        PictureBox3.Image = img3
        Return xendx
    End Function

    Public Sub nakabun2(xx As Integer, yy As Integer, st1 As String, suu As Integer)


        Dim sta(15) As String, st2 As String, st3 As String, st4 As String, st5 As String
        Dim kks(15) As Integer, kks2(15) As Integer
        Dim kkx As Integer, kkx2 As Integer, kkx4 As Integer
        Dim suum As Integer
        Dim xend2x As Integer, xend3x As Integer, xend2b As Integer, xend3b As Integer, xend4x As Integer, xend4x2 As Integer, xend4b As Integer
        Dim nnota As Integer, st8 As String
        Dim notxstr As String
        Dim xxy As Integer, yyy As Integer
        Dim yplus As Integer = 40

        notxstr = ""
        For z = 1 To 13
            kkx4 = 0
            If st1.Length > 0 Then
                If st1.Length > suu Then
                    sta(z) = st1.Substring(0, suu)
                    kks(z) = LenB(sta(z))
                    suum = 0
                    xxy = sta(z).IndexOf("x")
                    yyy = sta(z).IndexOf("y")
                    ' If the chunk holds both x and y, the cut is taken one character earlier,
                    ' because two italic letters take extra room.
                    If xxy >= 0 And yyy >= 0 Then kkx4 = 1
                    ' Half-width characters are narrower, so each line may take extra characters.
                    ' With suu=20 and four half-width characters among the first 20, the count is
                    ' 36 bytes, suum is 4 and then 2, so the line takes 22 characters.
                    If kks(z) <= (suu * 2) - 2 Then
                        suum = (suu * 2) - kks(z)
                        ' Subtracting 0.1 before the rounding Integer assignment makes this
                        ' floor(suum/2): 2 and 3 give 1, and 4 and 5 give 2.
                        suum = (suum - 0.1) / 2
                        If suu + suum <= st1.Length Then
                            sta(z) = st1.Substring(0, suu + suum - (kkx4))
                        Else
                            sta(z) = st1
                        End If
                    End If

                    ' The extended cut is taken only if it fits inside the text. Otherwise the
                    ' whole text became this line and notxstr is set to "", which ends the loop.
                    If suu + suum <= st1.Length Then


                        notxstr = st1.Remove(0, suu + suum - kkx4)
                        ' If the next line would begin with a comma or full stop (half- or
                        ' full-width), that mark is pulled onto the current line instead.
                        If sLeft(notxstr, 1) = "," Or sLeft(notxstr, 1) = "，" Or sLeft(notxstr, 1) = "。" Or sLeft(notxstr, 1) = "｡" Then
                            sta(z) = st1.Substring(0, suu + suum + 1 - kkx4)
                            st1 = st1.Remove(0, suu + suum + 1 - kkx4)
                        Else
                            st1 = st1.Remove(0, suu + suum - (kkx4))

                        End If

                    Else
                        notxstr = ""
                    End If

                Else
                    ' The rest fits on one line. Emptying st1 ends the loop after this line is
                    ' drawn.
                    sta(z) = st1
                    st1 = ""
                End If
                st8 = ""
                nnota = -1
                If sta(z) IsNot vbNullString Then
                    xxy = sta(z).IndexOf("x")

                    yyy = sta(z).IndexOf("y")
                    ' Picks the earlier of the first x and first y as the split point. st8 records
                    ' which letter it is.
                    If xxy >= 0 And yyy >= 0 Then
                        If xxy < yyy Then
                            nnota = xxy : st8 = "x"
                        Else
                            nnota = yyy : st8 = "y"
                        End If
                    End If
                    If xxy >= 0 And yyy < 0 Then nnota = xxy : st8 = "x"
                    If xxy < 0 And yyy >= 0 Then nnota = yyy : st8 = "y"


                    xend2b = sta(z).Length
                    If nnota >= 0 Then
                        st2 = sta(z).Substring(0, nnota)
                        xend2x = LenB(st2)
                        ' Pixel offsets of the letter and of the text after it, from the same
                        ' byte-count estimate as bunsu3 but without the -8 correction. For the
                        ' prefix "大人3", kkx=54.5+14.3, rounded to 69, and kkx2=96.
                        kkx = (27.25 * (xend2x - nnota)) + (14.3 * ((nnota * 2) - xend2x))

                        kkx2 = (27.25 * (xend2x - nnota + 1)) + (14.3 * ((nnota * 2) - xend2x))

                        g.DrawString(st2, fnt, Brushes.Black, xx + 0, yy + (yplus * (z - 1)))    'はじめの部分
                        ' The letter is italic, 6 px higher and 8 px further right than the
                        ' computed offset.
                        g.DrawString(st8, fntcc, Brushes.Black, xx + kkx + 8, yy + (yplus * (z - 1)) - 6)

                        If xend2b > nnota + 1 Then
                            st3 = sta(z).Remove(0, nnota + 1)

                            xend3b = st3.Length
                            xend3x = -1
                            xxy = st3.IndexOf("x")
                            yyy = st3.IndexOf("y")
                            If xxy >= 0 And yyy >= 0 Then
                                If xxy < yyy Then
                                    xend3x = xxy : st8 = "x"
                                Else
                                    xend3x = yyy : st8 = "y"
                                End If
                            End If
                            If xxy >= 0 And yyy < 0 Then xend3x = xxy : st8 = "x"
                            If xxy < 0 And yyy >= 0 Then xend3x = yyy : st8 = "y"

                            ' A second letter in the rest of the line is split out the same way.
                            ' Any text after it, including a third letter, is drawn in the body
                            ' font.
                            If xend3x >= 0 Then
                                st4 = st3.Substring(0, xend3x)
                                xend4b = LenB(st4)
                                xend4x = (27.25 * (xend4b - xend3x)) + (14.3 * ((xend3x * 2) - (xend4b)))
                                xend4x2 = (27.25 * (xend4b - xend3x + 1)) + (14.3 * ((xend3x * 2) - (xend4b)))

                                g.DrawString(st4, fnt, Brushes.Black, xx + kkx2, yy + (yplus * (z - 1)))
                                g.DrawString(st8, fntcc, Brushes.Black, xx + kkx2 + xend4x + 8, yy + (yplus * (z - 1)) - 6)
                                If xend3b > xend3x + 1 Then
                                    st5 = st3.Remove(0, xend3x + 1)
                                    g.DrawString(st5, fnt, Brushes.Black, xx + kkx2 + xend4x2, yy + (yplus * (z - 1)))
                                End If
                            Else
                                g.DrawString(st3, fnt, Brushes.Black, xx + kkx2, yy + (yplus * (z - 1)))
                            End If
                        End If
                    Else
                        g.DrawString(sta(z), fnt, Brushes.Black, xx + 0, yy + (yplus * (z - 1)))
                    End If

                End If
            End If
            ' The loop stops when the text is used up or when the last cut reached the end of the
            ' text.
            If st1 = "" Or notxstr = "" Then
                Exit For
            End If
        Next
        ' Reassigning the image updates PictureBox1 with the newly drawn bitmap.
        PictureBox1.Image = img
    End Sub
    ''' <summary>
    ''' Draws one equation on img3 without wrapping and splits out up to three x/y letters, where
    ''' sikibun3 splits out only two. Each split uses the byte-count width estimate, with a +1
    ''' letter nudge and a -8 correction on the following text.
    ''' </summary>
    Public Sub sikibun4(xx As Integer, yy As Integer, st1 As String)


        Dim sta(15) As String, st2 As String, st3 As String, st4 As String, st5 As String, st6 As String, st7 As String
        Dim kks(15) As Integer, kks2(15) As Integer
        Dim kkx As Integer, kkx2 As Integer
        Dim xend2x As Integer, xend2b As Integer, xend4x As Integer, xend4x2 As Integer, xend4b As Integer
        Dim xend5x2 As Integer, xend5b2 As Integer, xend6b As Integer, xend6x As Integer, xend6x2 As Integer
        Dim st8 As String
        Dim xend3x1 As Integer, xend3b1 As Integer
        Dim nn As Integer = -1

        Dim yplus As Integer = 40
        ' Runs a single pass, so st1 is always drawn as one line no matter how long it is.
        For z = 1 To 1
            If st1.Length > 0 Then
                sta(z) = st1
                st8 = ""
                If sta(z) IsNot vbNullString Then
                    Dim xxy As Integer = sta(z).IndexOf("x")
                    Dim yyy As Integer = sta(z).IndexOf("y")
                    If xxy >= 0 And yyy >= 0 Then
                        If xxy < yyy Then
                            nn = xxy : st8 = "x"
                        Else
                            nn = yyy : st8 = "y"
                        End If
                    End If
                    If xxy >= 0 And yyy < 0 Then nn = xxy : st8 = "x"
                    If xxy < 0 And yyy >= 0 Then nn = yyy : st8 = "y"

                    xend2b = sta(z).Length
                    If nn >= 0 Then

                        st2 = sta(z).Substring(0, nn)

                        xend2x = LenB(st2)
                        kkx = (27.25 * (xend2x - nn)) + (14.3 * ((nn * 2) - xend2x))

                        kkx2 = (27.25 * (xend2x - nn + 1)) + (14.3 * ((nn * 2) - xend2x)) - 8

                        g3.DrawString(st2, fnt, Brushes.Black, xx + 0, yy + (yplus * (z - 1)))
                        g3.DrawString(st8, fntcc, Brushes.Black, xx + kkx + 1, yy + (yplus * (z - 1)) - 6)

                        If xend2b > nn + 1 Then
                            st3 = sta(z).Remove(0, nn + 1)
                            xxy = st3.IndexOf("x")
                            yyy = st3.IndexOf("y")
                            xend3x1 = -1
                            If xxy >= 0 And yyy >= 0 Then
                                If xxy < yyy Then
                                    xend3x1 = xxy : st8 = "x"
                                Else
                                    xend3x1 = yyy : st8 = "y"
                                End If
                            End If
                            If xxy >= 0 And yyy < 0 Then xend3x1 = xxy : st8 = "x"
                            If xxy < 0 And yyy >= 0 Then xend3x1 = yyy : st8 = "y"
                            xend3b1 = st3.Length
                            If xend3x1 >= 0 Then
                                st4 = st3.Substring(0, xend3x1)
                                xend4b = LenB(st4)
                                xend4x = (27.25 * (xend4b - xend3x1)) + (14.3 * ((xend3x1 * 2) - (xend4b)))
                                xend4x2 = (27.25 * (xend4b - xend3x1 + 1)) + (14.3 * ((xend3x1 * 2) - (xend4b))) - 8

                                g3.DrawString(st4, fnt, Brushes.Black, xx + kkx2, yy + (yplus * (z - 1)))
                                g3.DrawString(st8, fntcc, Brushes.Black, xx + kkx2 + xend4x + 1, yy + (yplus * (z - 1)) - 6)
                                If xend3b1 > xend3x1 + 1 Then
                                    st5 = st3.Remove(0, xend3x1 + 1)

                                    ' Third level: the text after the second letter is searched
                                    ' again, so strings such as "a(x+b)+c(y+d)=e", with letters in
                                    ' several places, keep each one in italic.
                                    xxy = st5.IndexOf("x")
                                    yyy = st5.IndexOf("y")
                                    xend5x2 = -1
                                    If xxy >= 0 And yyy >= 0 Then
                                        If xxy < yyy Then
                                            xend5x2 = xxy : st8 = "x"
                                        Else
                                            xend5x2 = yyy : st8 = "y"
                                        End If
                                    End If
                                    If xxy >= 0 And yyy < 0 Then xend5x2 = xxy : st8 = "x"
                                    If xxy < 0 And yyy >= 0 Then xend5x2 = yyy : st8 = "y"

                                    xend5b2 = st5.Length
                                    If xend5x2 >= 0 Then
                                        st6 = st5.Substring(0, xend5x2)
                                        xend6b = LenB(st6)
                                        xend6x = (27.25 * (xend6b - xend5x2)) + (14.3 * ((xend5x2 * 2) - (xend6b)))
                                        xend6x2 = (27.25 * (xend6b - xend5x2 + 1)) + (14.3 * ((xend5x2 * 2) - (xend6b))) - 8
                                        g3.DrawString(st6, fnt, Brushes.Black, xx + kkx2 + xend4x2, yy + (yplus * (z - 1)))
                                        g3.DrawString(st8, fntcc, Brushes.Black, xx + kkx2 + xend4x2 + xend6x + 1, yy + (yplus * (z - 1)) - 6)
                                        If xend5b2 > xend5x2 + 1 Then
                                            st7 = st5.Remove(0, xend5x2 + 1)
                                            g3.DrawString(st7, fnt, Brushes.Black, xx + kkx2 + xend4x2 + xend6x2, yy + (yplus * (z - 1)))
                                        End If
                                    Else
                                        g3.DrawString(st5, fnt, Brushes.Black, xx + kkx2 + xend4x2, yy + (yplus * (z - 1)))
                                    End If
                                    st1 = ""
                                End If
                            Else
                                ' With only one letter, the rest of the string is drawn 2 px
                                ' further left.
                                g3.DrawString(st3, fnt, Brushes.Black, xx + kkx2 - 2, yy + (yplus * (z - 1)))
                            End If
                        End If

                    Else
                        g3.DrawString(sta(z), fnt, Brushes.Black, xx + 0, yy + (yplus * (z - 1)))
                    End If
                End If

            End If

            If st1 = "" Then
                Exit For
            End If


        Next
        PictureBox3.Image = img3
    End Sub
    Public Sub sikibun3(xx As Integer, yy As Integer, st1 As String)


        Dim sta(15) As String, st2 As String, st3 As String, st4 As String, st5 As String
        Dim kks(15) As Integer, kks2(15) As Integer
        Dim kkx As Integer, kkx2 As Integer
        Dim suum As Integer
        Dim xend2x As Integer, xend3x As Integer, xend2b As Integer, xend3b As Integer, xend4x As Integer, xend4x2 As Integer, xend4b As Integer
        Dim nnota As Integer, st8 As String
        Dim yplus As Integer = 40
        For z = 1 To 13
            If st1.Length > 0 Then
                If st1.Length > 21 Then
                    sta(z) = st1.Substring(0, 21)
                    kks(z) = LenB(sta(z))
                    suum = 0
                    ' Fixed-size form of nakabun2's widening: 21 characters with 36 bytes leave a
                    ' shortfall of 6, so 42-36=6, the extra is 2, and the line takes 23
                    ' characters.
                    If kks(z) <= 40 Then
                        suum = 42 - kks(z)
                        suum = (suum - 0.1) / 2
                        ' Keeps the widened cut inside the string, so Substring and Remove cannot
                        ' run past its end.
                        If 21 + suum > st1.Length Then suum = st1.Length - 21
                        sta(z) = st1.Substring(0, 21 + suum)

                    End If

                    st2 = st1.Remove(0, 21 + suum)
                    ' A leading comma or full stop on the next line is pulled back onto this one.
                    If sLeft(st2, 1) = "," Or sLeft(st2, 1) = "，" Or sLeft(st2, 1) = "。" Or sLeft(st2, 1) = "｡" Then
                        sta(z) = st1.Substring(0, 21 + suum + 1)
                        st1 = st1.Remove(0, 21 + suum + 1)
                    Else
                        st1 = st1.Remove(0, 21 + suum)
                    End If
                Else
                    sta(z) = st1
                    st1 = ""
                End If
                ' The default letter is never drawn, because nnota stays -1 when there is no x or
                ' y.
                st8 = "x"
                nnota = -1
                If sta(z) IsNot vbNullString Then
                    Dim xxy As Integer = -1, yyy As Integer = -1

                    xxy = sta(z).IndexOf("x")
                    yyy = sta(z).IndexOf("y")
                    If xxy >= 0 And yyy >= 0 Then
                        If xxy < yyy Then
                            nnota = xxy : st8 = "x"
                        Else
                            nnota = yyy : st8 = "y"
                        End If
                    End If
                    If xxy >= 0 And yyy < 0 Then nnota = xxy : st8 = "x"
                    If xxy < 0 And yyy >= 0 Then nnota = yyy : st8 = "y"

                    xend2b = sta(z).Length
                    If nnota >= 0 Then
                        st2 = sta(z).Substring(0, nnota)
                        xend2x = LenB(st2)
                        kkx = (27.25 * (xend2x - nnota)) + (14.3 * ((nnota * 2) - xend2x))

                        kkx2 = (27.25 * (xend2x - nnota + 1)) + (14.3 * ((nnota * 2) - xend2x)) - 8

                        g3.DrawString(st2, fnt, Brushes.Black, xx + 0, yy + (yplus * (z - 1)))
                        g3.DrawString(st8, fntcc, Brushes.Black, xx + kkx + 1, yy + (yplus * (z - 1)) - 6)

                        If xend2b > nnota + 1 Then
                            st3 = sta(z).Remove(0, nnota + 1)
                            xend3x = -1
                            xxy = st3.IndexOf("x")
                            yyy = st3.IndexOf("y")
                            If xxy >= 0 And yyy >= 0 Then
                                If xxy < yyy Then
                                    xend3x = xxy : st8 = "x"
                                Else
                                    xend3x = yyy : st8 = "y"
                                End If
                            End If
                            If xxy >= 0 And yyy < 0 Then xend3x = xxy : st8 = "x"
                            If xxy < 0 And yyy >= 0 Then xend3x = yyy : st8 = "y"
                            xend3b = st3.Length
                            If xend3x >= 0 Then
                                st4 = st3.Substring(0, xend3x)
                                xend4b = LenB(st4)
                                xend4x = (27.25 * (xend4b - xend3x)) + (14.3 * ((xend3x * 2) - xend4b))

                                xend4x2 = (27.25 * (xend4b - xend3x + 1)) + (14.3 * ((xend3x * 2) - xend4b)) - 8

                                g3.DrawString(st4, fnt, Brushes.Black, xx + kkx2, yy + (yplus * (z - 1)))
                                g3.DrawString(st8, fntcc, Brushes.Black, xx + kkx2 + xend4x + 1, yy + (yplus * (z - 1)) - 6)
                                If xend3b > xend3x + 1 Then
                                    st5 = st3.Remove(0, xend3x + 1)
                                    g3.DrawString(st5, fnt, Brushes.Black, xx + kkx2 + xend4x2, yy + (yplus * (z - 1)))
                                End If
                            Else
                                g3.DrawString(st3, fnt, Brushes.Black, xx + kkx2 - 2, yy + (yplus * (z - 1)))
                            End If
                        End If
                    Else
                        g3.DrawString(sta(z), fnt, Brushes.Black, xx + 0, yy + (yplus * (z - 1)))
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
    ''' Draws a brace on img3 whose top-left corner is at (xx-10, yy-10). It first draws the brace
    ''' into the cleared 100x100 scratch bitmap.
    ''' </summary>
    Public Sub kakko(xx As Integer, yy As Integer)
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)

        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        ' Stretching the 100x100 scratch to 100x200 doubles its height, so the brace spans two
        ' equation rows 40 px apart.
        g3.DrawImage(img2, xx - 10, yy - 10, 100, 200)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Call mon1()
    End Sub
    ''' <summary>
    ''' Admission-fee problem: adult price x and student price y, with two group totals.
    ''' </summary>
    Public Sub mon1()
        Dim stm As String
        Dim kotaa As Integer, kotab As Integer, kotac As Integer, kotad As Integer, kotae As Integer, kotaf As Integer, kotag As Integer, kotah As Integer
        monnum = 1
        ' Clears the answer panel, so answers for an earlier problem are not left showing.
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        ' The student price is 200-500 in steps of 100, and the adult price is 200-600 higher than
        ' that.
        kotaf = rnd.Next(2, 6) * 100 : kotag = kotaf + (rnd.Next(2, 7) * 100)
        kotaa = rnd.Next(2, 6) '大人
        Do
            kotac = rnd.Next(2, 10) : Loop Until kotaa <> kotac
        kotab = rnd.Next(2, 6) '子ども
        ' The second inequality keeps the coefficient determinant non-zero, so the two equations
        ' have a single solution. With a=2 and b=3, c=4 and d=5 are accepted because 10≠12.
        Do
            kotad = rnd.Next(2, 10)
        Loop Until kotab <> kotad And kotaa * kotad <> kotab * kotac
        ' Totals come from the hidden prices. With adult 700 and student 300: 700*2+300*3=2300,
        ' and 700*4+300*5=4300.
        kotae = kotag * kotaa + kotaf * kotab
        kotah = kotag * kotac + kotaf * kotad

        stm = "　あるイベントの入場料は，大人" & kotaa.ToString & "人と中学生" & kotab.ToString & "人では" & kotae.ToString & "円，大人" & kotac.ToString & "人と中学生" & kotad.ToString & "人では" & kotah.ToString & "円である。大人１人，中学生１人のそれぞれの入場料を大人" & "x円" & "，中学生" & "y円" & "として連立方程式をつくりそれぞれの入場料を求めなさい。"

        ' The answers (adult, student) go in monkota(1..2), and the equations, such as
        ' "2x+3y=2300", go in monkotas(1..2).
        monkota(1) = kotag : monkota(2) = kotaf
        monkotas(1) = kotaa.ToString & "x+" & kotab.ToString & "y=" & kotae.ToString
        monkotas(2) = kotac.ToString & "x+" & kotad.ToString & "y=" & kotah.ToString
        ' Clears the question bitmap and draws the problem number before nakabun2 indents the text
        ' by 20 px.
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("１.", fnt, Brushes.Black, 0, 0)

        nakabun2(20, 0, stm, 20)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Call mon2()
    End Sub
    ''' <summary>
    ''' Paper-sharing problem: a sheets each leaves c sheets over, and adding i sheets allows b
    ''' sheets each.
    ''' </summary>
    Public Sub mon2()
        Dim stm As String
        Dim kotaa As Integer, kotab As Integer, kotac As Integer, kotad As Integer, kotae As Integer, kotaf As Integer, kotai As Integer
        monnum = 2
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        ' The second rate exceeds the first by 2-6, so the difference b-a is at least 2 and the
        ' modulus below is never zero.
        kotaa = rnd.Next(3, 7) : kotab = kotaa + (rnd.Next(2, 7)) : kotac = rnd.Next(10, 20)
        kotai = 1
        ' Tries extra-sheet counts from 2 upward until (c+i) divides evenly by b-a and gives more
        ' than 4 members. After 31, it draws a new remainder c. With a=4, b=7, c=12: i=3 gives
        ' 15/3=5 members.
        Do
            kotai = kotai + 1
            kotad = (kotac + kotai) Mod (kotab - kotaa)
            If kotai > 31 Then
                kotac = rnd.Next(10, 20)
                kotai = 1
            End If
            kotae = (kotac + kotai) / (kotab - kotaa)

        Loop Until kotad = 0 And kotae > 4
        ' Total sheets = a*members + c. Continuing the example, 4*5+12=32, and 32+3=35=7*5.
        kotaf = kotaa * kotae + kotac
        stm = "　２年生の美術部員に画用紙を配るのに，部員１人に" & kotaa.ToString & "枚ずつ配ると" & kotac.ToString & "枚余り，画用紙を" & kotai.ToString & "枚増やすと，部員１人に" & kotab.ToString & "枚ずつ配ることができる。部員の人数をx人，最初の画用紙の枚数をy枚とし連立方程式をつくり，２年生の部員数と最初の画用紙の枚数を求めなさい。"
        monkota(3) = kotae : monkota(4) = kotaf
        ' The two equations are stored in the forms y=ax+c and y+i=bx.
        monkotas(3) = "y=" & kotaa.ToString & "x+" & kotac.ToString
        monkotas(4) = "y+" & kotai.ToString & "=" & kotab.ToString & "x"
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("２.", fnt, Brushes.Black, 0, 0)

        nakabun2(20, 0, stm, 20)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Call mon3()
    End Sub
    ''' <summary>
    ''' Travel problem at two speeds, asked in two parts. Part (1) takes times as the unknowns and
    ''' part (2) takes distances. The total time is given in hours and minutes.
    ''' </summary>
    Public Sub mon3()
        Dim stm As String, stm1 As String, stm2 As String, stm3 As String
        Dim kotaa As Integer, kotaf As Integer, kotag As Integer, kotah As Integer, kotai As Integer, kotaj As Integer, kotak As Integer, kotal As Integer, kotam As Integer, kotar As Integer
        monnum = 3
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        ' Picks one of three speed pairs, with the first speed always the slower.
        Select Case rnd.Next(0, 3)
            Case 0
                kotaa = 40 : kotaf = 50
            Case 1
                kotaa = 40 : kotaf = 60
            Case 2
                kotaa = 50 : kotaf = 60
        End Select
        ' Each leg's time is 6-60 minutes in steps of 6. This makes speed*minutes/60 a whole
        ' number of kilometres for these speeds.
        kotag = rnd.Next(1, 11) * 6 : kotah = rnd.Next(1, 11) * 6
        ' Distances via minutes/6 * speed/10. At 40 km/h for 18 minutes, this is 3*40/10=12 km. At
        ' 60 km/h for 30 minutes, it is 5*60/10=30 km.
        kotai = kotag / 6 * kotaa / 10 : kotaj = kotah / 6 * kotaf / 10
        kotak = kotai + kotaj : kotal = kotag + kotah
        If kotal - 60 >= 0 Then
            kotam = kotal \ 60
        Else
            kotam = 0
        End If
        ' Formats the total time. 48 gives "48分", 60 gives "1時間", and 90 gives "1時間30分".
        If kotam = 0 Then
            stm3 = kotal.ToString & "分"
        Else
            kotar = kotal - 60 * kotam
            If kotar = 0 Then
                stm3 = kotam.ToString & "時間"
            Else
                stm3 = kotam.ToString & "時間" & kotar.ToString & "分"
            End If
        End If

        stm = "　Ａさんは家から" & kotak.ToString & "km離れた実家まで自動車で行くのに，はじめは時速" & kotaa.ToString & "kmで走り，のちに時速" & kotaf.ToString & "kmで走ったところ" & stm3 & "かかった。それぞれの連立方程式をつくり，xとyの値を求めなさい。"
        stm1 = "　時速" & kotaa.ToString & "kmの時間をx時間，時速" & kotaf.ToString & "kmの時間をy時間としたとき"
        stm2 = "　時速" & kotaa.ToString & "kmの距離をxkm，時速" & kotaf.ToString & "kmの距離をykmとしたとき"
        ' monkota(5..6) hold the minutes per leg and monkota(7..8) the kilometres per leg.
        ' monkotas(9..10) hold the speeds, used as fraction denominators in the answer.
        monkota(5) = kotag : monkota(6) = kotah
        monkotas(5) = "x+y="
        ' The time total is stored as "1" for exactly one hour. Otherwise it is stored as a minute
        ' count, which Button7 draws over 60 as a fraction.
        If kotal = 60 Then
            monkotas(6) = "1"
        Else
            monkotas(6) = kotal.ToString
        End If
        monkotas(7) = kotaa.ToString & "x+" & kotaf & "y=" & kotak.ToString
        monkota(7) = kotai : monkota(8) = kotaj
        monkotas(8) = "x+y=" & kotak.ToString
        monkotas(9) = kotaa.ToString
        monkotas(10) = kotaf.ToString
        If kotal = 60 Then
            monkotas(11) = "1"
        Else
            monkotas(11) = kotal.ToString
        End If


        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("３.", fnt, Brushes.Black, 0, 0)
        ' Draws the main text and then the two sub-questions, 200 px apart. The sub-questions are
        ' indented to 60 px and wrap at 18 characters.
        nakabun2(20, 0, stm, 20)
        g.DrawString("(1)", fnt, Brushes.Black, 40, 200)
        nakabun2(60, 200, stm1, 18)
        g.DrawString("(2)", fnt, Brushes.Black, 40, 400)
        nakabun2(60, 400, stm2, 18)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Call mon4()
    End Sub

    ''' <summary>
    ''' Bread problem: two kinds with a known total count, and given sales percentages for each
    ''' kind.
    ''' </summary>
    Public Sub mon4()
        Dim stm As String
        Dim kotaa As Integer, kotab As Integer, kotac As Integer, kotad As Integer, kotae As Integer, kotaf As Integer, kotag As Integer, kotah As Integer
        monnum = 4
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        ' Counts are 50-150 in steps of 10 and the two differ.
        kotaa = rnd.Next(5, 16) * 10
        Do
            kotab = rnd.Next(5, 16) * 10
        Loop Until kotaa <> kotab
        kotac = 70
        ' Searches percentages 71-96 for one that makes count*percent/100 whole, drawing a new
        ' count when the search passes 96. For a count of 50, 71 fails (3550) and 72 succeeds
        ' (3600).
        Do
            kotac = kotac + 1
            kotad = (kotaa * kotac) Mod 100
            If kotac > 96 Then
                kotaa = rnd.Next(5, 16) * 10
                kotac = 70
            End If
        Loop Until kotad = 0
        kotae = 70
        ' Same search for the second kind, which also needs a percentage different from the first.
        ' For a count of 120, the first fit is 75 (9000).
        Do
            kotae = kotae + 1
            kotaf = (kotab * kotae) Mod 100
            If kotae > 96 Then
                kotab = rnd.Next(5, 16) * 10
                kotae = 70
            End If
        Loop Until kotaf = 0 And kotac <> kotae

        kotag = kotaa + kotab
        ' Units sold. With 50 at 72% and 120 at 75%, this is 36+90=126.
        kotah = kotaa * kotac / 100 + kotab * kotae / 100

        stm = "　あるパン屋では，あんパンとクリームパンを合わせて" & kotag.ToString & "個つくった。午前中にそのうち，あんパンは" & kotac.ToString & "％，クリームパンは" & kotae.ToString & "％，合わせて" & kotah.ToString & "個売れた。あんパンをx個，クリームパンをy個つくったとし連立方程式をつくり，それぞれのつくった個数を求めなさい。"

        monkota(9) = kotaa
        monkota(10) = kotab
        monkotas(12) = "x+y=" & kotag.ToString
        ' The coefficients are written as decimals, for example "0.72x+0.75y=126".
        monkotas(13) = (kotac / 100).ToString & "x+" & (kotae / 100).ToString & "y=" & kotah.ToString
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("４.", fnt, Brushes.Black, 0, 0)

        nakabun2(20, 0, stm, 20)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Call mon5()
    End Sub
    ''' <summary>
    ''' Salt-solution problem: mix two concentrations to get a target mass and concentration.
    ''' </summary>
    Public Sub mon5()
        Dim stm As String
        Dim kotaa As Integer, kotab As Integer, kotac As Integer, kotad As Integer, kotaf As Integer, kotag As Integer, kotah As Integer
        monnum = 5
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        kotaa = rnd.Next(1, 11) * 50
        ' Masses are 50-500 in steps of 50 and concentrations are even values 2-12. The loop
        ' repeats until total salt*100 divides by total mass, so the mixed percentage is whole.
        ' With 100 g at 4% and 200 g at 10%: 2400 mod 300=0.
        Do
            kotab = rnd.Next(1, 11) * 50
            kotac = rnd.Next(1, 7) * 2
            Do
                kotad = rnd.Next(1, 7) * 2
            Loop Until kotac <> kotad
            kotag = kotaa + kotab
            kotah = kotaa * kotac + kotab * kotad


        Loop Until kotah Mod kotag = 0 And kotaa <> kotab
        ' Target concentration. In the example, 2400/300=8%.
        kotaf = kotah / kotag

        stm = "　花子さんは，" & kotaf.ToString & "％の食塩水を" & kotag.ToString & "gつくりたいと考え，" & kotac.ToString & "％の食塩水xｇと，" & kotad.ToString & "％の食塩水yｇを混ぜつくった。このとき成り立つ連立方程式をつくり，それぞれの食塩水の質量を求めなさい。"

        monkota(11) = kotaa : monkota(12) = kotab
        monkota(13) = kotac : monkota(14) = kotad
        monkotas(14) = "x+y=" & kotag.ToString
        ' The salt equation uses decimal fractions, for example "0.04x+0.1y=24".
        monkotas(15) = (kotac / 100).ToString & "x+" & (kotad / 100).ToString & "y=" & (kotah / 100).ToString
        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("５.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, stm, 20)

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Call mon6()
    End Sub
    ''' <summary>
    ''' Fruit-sale problem: the first purchase is at full price. The second is at discounts given in
    ''' tenths (1-3), buying extra fruit.
    ''' </summary>
    Public Sub mon6()
        Dim stm As String
        Dim kotaa As Integer, kotab As Integer, kotac As Integer, kotad As Integer, kotae As Integer, kotaf As Integer, kotag As Integer, kotah As Integer, kotai As Integer, kotaj As Integer
        monnum = 6
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        ' The persimmon price is 100-150 and the apple price is 20-50 higher. Both are multiples
        ' of 10, so the discounted prices stay whole.
        kotaa = rnd.Next(10, 16) * 10 : kotab = kotaa + rnd.Next(2, 6) * 10
        kotac = rnd.Next(1, 4)
        Do
            kotad = rnd.Next(1, 4)
        Loop Until kotac <> kotad
        ' The fruit with the larger discount gets 2 extra items and the other gets 1.
        If kotac > kotad Then
            kotae = 2 : kotaf = 1
        Else
            kotae = 1 : kotaf = 2
        End If
        kotag = rnd.Next(3, 8)
        Do
            kotah = rnd.Next(4, 9)
        Loop Until kotag <> kotah
        kotai = kotag * kotab + kotah * kotaa
        ' The second total is the discounted price times the increased count. For 150 at 2 tenths
        ' off with 5+2 apples, 150*8*7/10=840.
        kotaj = kotab * (10 - kotac) * (kotag + kotae) / 10 + kotaa * (10 - kotad) * (kotah + kotaf) / 10


        stm = "　Ａ店で2週間前に" & kotab.ToString & "円のりんごと" & kotaa.ToString & "円の柿をそれぞれ数個買ったら" & kotai.ToString & "円だった。次に特売日にりんごと柿を買"
        stm = stm & "いに行ったら，2週間前の値段のりんごが" & kotac.ToString & "割引き，柿が" & kotad.ToString & "割引きだったので，2週間前より，りんごは" & kotae.ToString & "個，柿は" & kotaf.ToString & "個多く買ったら" & kotaj.ToString & "円だった。2週間前に買った個数"
        stm = stm & "をりんごx個，柿y個として連立方程式をつくり，その個数を求めなさい。"

        monkota(15) = kotag : monkota(16) = kotah
        monkotas(16) = kotab.ToString & "x+" & kotaa.ToString & "y=" & kotai.ToString
        ' Produces strings such as "120(x+2)+108(y+1)=1596". At 22 characters this is over
        ' sikibun3's 21-character wrap limit, so Button7 draws it with sikibun4.
        monkotas(17) = (kotab * (10 - kotac) / 10).ToString & "(x+" & kotae.ToString & ")+" & (kotaa * (10 - kotad) / 10).ToString & "(y+" & kotaf.ToString & ")=" & kotaj.ToString

        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("６.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, stm, 20)
    End Sub

    ''' <summary>
    ''' Draws the answer for the current monnum onto img3: the values first, then "式", a brace, and
    ''' the two equations 40 px apart starting at y=120.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        Select Case monnum
            Case 1
                g3.DrawString("大人　　" & monkota(1) & "円", fnt, Brushes.Black, 0, 0)
                g3.DrawString("中学生　" & monkota(2) & "円", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                Call kakko(0, 120)

                Call sikibun3(20, 120, monkotas(1))
                Call sikibun3(20, 160, monkotas(2))
            Case 2
                g3.DrawString("部員　　" & monkota(3) & "人", fnt, Brushes.Black, 0, 0)
                g3.DrawString("画用紙　" & monkota(4) & "枚", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                Call kakko(0, 120)
                Call sikibun3(20, 120, monkotas(3))
                Call sikibun3(20, 160, monkotas(4))
            Case 3
                ' Part (1) shows minutes per leg. Its first equation is "x+y=" followed by the
                ' total hours: 1 or a fraction over 60.
                g3.DrawString("(1)", fnt, Brushes.Black, 0, 0)
                g3.DrawString("時速　" & monkotas(9) & "km　" & monkota(5) & "分", fnt, Brushes.Black, 50, 0)
                g3.DrawString("時速　" & monkotas(10) & "km　" & monkota(6) & "分", fnt, Brushes.Black, 50, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                Call kakko(50, 90)
                If monkotas(6) = "1" Then
                    Call sikibun3(70, 90, monkotas(5) & "1")
                Else
                    Call sikibun3(70, 90, monkotas(5))
                    ' The fraction over 60 is placed at x=150, to the right of the "x+y=" text
                    ' drawn at x=70.
                    bunsu3(150, 75, monkotas(6), "60", "", "")
                End If
                Call sikibun3(70, 130, monkotas(7))
                g3.DrawString("(2)", fnt, Brushes.Black, 0, 200)
                g3.DrawString("時速" & monkotas(9) & "km　" & monkota(7) & "km", fnt, Brushes.Black, 50, 200)
                g3.DrawString("時速" & monkotas(10) & "km　" & monkota(8) & "km", fnt, Brushes.Black, 50, 240)
                g3.DrawString("式", fnt, Brushes.Black, 0, 280)
                kakko(50, 280)
                Call sikibun3(70, 280, monkotas(8))
                Dim kk As Integer
                ' Part (2) builds x/speed1 + y/speed2 = time by chaining bunsu3 calls, each
                ' starting 10 px after the previous returned edge.
                kk = bunsu3(70, 307, "x", monkotas(9), "", "+")
                If monkotas(11) = "1" Then
                    kk = bunsu3(kk + 10, 307, "y", monkotas(10), "", "=1")
                Else
                    kk = bunsu3(kk + 10, 307, "y", monkotas(10), "", "=")
                    bunsu3(kk + 10, 307, monkotas(11), "60", "", "")
                End If


            Case 4
                g3.DrawString("あんパン　　　" & monkota(9) & "個", fnt, Brushes.Black, 0, 0)
                g3.DrawString("クリームパン　" & monkota(10) & "個", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                Call kakko(0, 120)
                Call sikibun3(20, 120, monkotas(12))
                Call sikibun3(20, 160, monkotas(13))

            Case 5
                g3.DrawString(monkota(13) & "％食塩水" & "　" & monkota(11) & "g", fnt, Brushes.Black, 0, 0)
                g3.DrawString(monkota(14) & "％食塩水　" & monkota(12) & "g", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                Call kakko(0, 120)
                Call sikibun3(20, 120, monkotas(14))
                Call sikibun3(20, 160, monkotas(15))
            Case 6
                g3.DrawString("りんご　" & monkota(15) & "個", fnt, Brushes.Black, 0, 0)
                g3.DrawString("柿　　　" & monkota(16) & "個", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                Call kakko(0, 120)
                Call sikibun3(20, 120, monkotas(16))
                ' Uses sikibun4 because this equation can be over 21 characters and must stay on
                ' one line.
                Call sikibun4(20, 160, monkotas(17))

        End Select
    End Sub

    ''' <summary>
    ''' Builds the printable sheet. Each generator call overwrites img, so img is copied into canvas
    ''' immediately after each one. Problems 1-3 fill the left column and 4-6 the right, at y=0, 645
    ''' and 1290, scaled from 600 to 650 px.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim yy As Integer = 0
        Form22.Close()
        Form23.Close()
        Form22.Show()
        gc.FillRectangle(Brushes.White, 0, 0, 1300, 1935)
        Call mon1()
        gc.DrawImage(img, 3, yy, 650, 650)
        Call mon4()
        gc.DrawImage(img, 653, yy, 650, 650)
        yy = 645
        Call mon2()
        gc.DrawImage(img, 3, yy, 650, 650)
        Call mon5()
        gc.DrawImage(img, 653, yy, 650, 650)
        yy = 1290
        Call mon3()
        gc.DrawImage(img, 3, yy, 650, 650)
        Call mon6()
        gc.DrawImage(img, 653, yy, 650, 650)
        ' Vertical divider between the two columns.
        gc.DrawLine(pen1b, 652, 0, 652, 1935)
        Form22.PictureBox1.Image = canvas

        Form23.Show()

    End Sub

    ''' <summary>
    ''' Opens the form or forms tied to the current problem. Problem 3 opens two.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Select Case monnum
            Case 1
                Form24.Show()
            Case 2
                Form25.Show()
            Case 3
                Form18.Show()
                Form26.Show()
            Case 4
                Form27.Show()
            Case 5
                Form28.Show()
            Case 6
                Form29.Show()
        End Select
    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, copies the question image to the clipboard. The second argument
    ''' of SetDataObject keeps the data on the clipboard after the program exits.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        Dim result As DialogResult = MessageBox.Show("クリックボードにコピーしますか？", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

        If result = DialogResult.Yes Then
            With PictureBox1
                If Not .Image Is Nothing Then
                    Clipboard.SetDataObject(.Image, True)
                End If
            End With
            MessageBox.Show("クリックボードにコピーしました。")
        End If

    End Sub

    ''' <summary>
    ''' Closing this form also closes the forms opened by Button9.
    ''' </summary>
    Private Sub Form21_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Form24.Close()
        Form25.Close()
        Form26.Close()
        Form27.Close()
        Form28.Close()
        Form29.Close()
        Form18.Close()
    End Sub
End Class

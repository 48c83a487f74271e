
''' <summary>
''' Generates six randomized simultaneous-equation word problems in Japanese, draws each one as
''' wrapped text with italic x and y, and separately draws its answer and equation system. Each monN
''' routine picks numbers that give whole-number answers and stores the answers in monkota and
''' monkotas under its own slots. It also sets monnum, blanks the answer image, and passes the
''' question text to nakabun2, which wraps it onto img for PictureBox1. Button7 later reads monnum
''' and those slots and draws the matching answer onto img3 through kakko, sikibun3 and bunsu3.
''' Button8 runs all six generators in turn and tiles their images onto canvas for Form42.
''' </summary>
Public Class Form41
    ''' <summary>
    ''' Full sheet of 1300 by 1935 pixels that Button8 fills with all six problem images in two
    ''' columns through gc, then hands to Form42 to display.
    ''' </summary>
    Public canvas As New Bitmap(1300, 1935)
    Public gc As Graphics = Graphics.FromImage(canvas)
    ''' <summary>
    ''' Problem image: each monN clears its 600 by 600 area, and nakabun2 writes the wrapped
    ''' question into it through g before showing it in PictureBox1.
    ''' </summary>
    Dim img As New Bitmap(600, 600)
    Dim g As Graphics = Graphics.FromImage(img)
    ''' <summary>
    ''' Scratch bitmap that kakko and gkakko repaint with a single brace before stretching it onto
    ''' another image.
    ''' </summary>
    Dim img2 As New Bitmap(100, 100)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    ''' <summary>
    ''' Answer image shown in PictureBox3; each monN blanks it, and Button7, sikibun3, sikibun4 and
    ''' bunsu3 draw onto it through g3 at fixed pixel positions laid out for this 350 by 370 area.
    ''' </summary>
    Dim img3 As New Bitmap(350, 370)
    Dim g3 As Graphics = Graphics.FromImage(img3)

    ''' <summary>
    ''' fnt is the body font for all text, fntc draws the brace in kakko and gkakko, and fntcc is
    ''' the italic used for x, y and bunsu3's trailing letter; the fixed per-character pixel widths
    ''' in the layout routines are used together with these fonts.
    ''' </summary>
    Dim fnt As New Font("ＭＳ 明朝", 20)
    Dim fntc As New Font("Times New Roman", 26)
    Dim fntcc As New Font("Times New Roman", 23, FontStyle.Italic)
    Dim pen1b As New Pen(Color.Black, 1)
    Dim pen2b As New Pen(Color.Black, 2)

    Private rnd As New Random

    ''' <summary>
    ''' Answer numbers by slot: 1-2 for problem 1, 3-4 for 2, 5-6 for 3, 7-8 for 4, 9-12 for 5 and
    ''' 13-14 for 6. No two generators share a slot, so running all six, as Button8 does, leaves
    ''' every answer in place.
    ''' </summary>
    Public monkota(25) As Integer
    ''' <summary>
    ''' Equation strings and fraction parts for Button7, also in separate ranges per problem: 1-2,
    ''' 3-4, 5-6, 7-8, 9-14 and 15-22.
    ''' </summary>
    Public monkotas(25) As String
    ''' <summary>
    ''' Number of the problem generated last; it selects what Button7 draws and which form Button9
    ''' opens, and it stays 0 until a generator runs, in which case neither button does anything.
    ''' </summary>
    Public monnum As Integer

    Public Shared Function LenB(ByVal stTarget As String) As Integer
        ' Counts Shift_JIS bytes: 1 for an ASCII character and 2 for a full-width Japanese
        ' character. The layout code subtracts the character count from this to split a string
        ' into wide and narrow characters. For example, "40人" has 3 characters and 4 bytes, so it
        ' holds 1 wide and 2 narrow characters.
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function

    'Right関数（半角）
    '第1引数：対象文字列、第2引数：取り出す長さ
    Public Shared Function sRight(ByVal stTarget As String, ByVal iLength As Integer) As String
        ' When iLength exceeds the string's length, the whole string is returned instead of an
        ' exception being thrown; an empty string gives an empty result.
        Return If(iLength > stTarget.Length, stTarget, stTarget.Substring(stTarget.Length - iLength))
    End Function

    'Left関数（半角）
    '第1引数：対象文字列、第2引数：取り出す長さ
    Public Shared Function sLeft(ByVal stTarget As String, ByVal iLength As Integer) As String
        ' Same length guard as sRight, so sLeft("", 1) returns ""; the wrapping routines call it
        ' on a remainder that can be empty.
        Return If(iLength > stTarget.Length, stTarget, stTarget.Substring(0, iLength))
    End Function
    ''' <summary>
    ''' Draws a stacked fraction, ue over sita, at (xx, yy) on the answer image, optionally followed
    ''' by an italic moji and a plain ika. It returns the x coordinate just past everything drawn,
    ''' so calls can be chained along a row. Width is estimated at 14 px per character of the longer
    ''' part, and the bar lies at yy + 27 with the denominator at yy + 28.
    ''' </summary>
    Function bunsu3(xx As Integer, yy As Integer, ue As String, sita As String, moji As String, ika As String) As Integer
        Dim uelen, sitalen, xxx, xxxx, ix, waru As Integer
        uelen = ue.Length
        sitalen = sita.Length
        ' On this branch only the numerator is drawn, with no bar. The width uelen*14-9 cancels the
        ' +9 added to the result below.
        If sita = "0" Then
            g3.DrawString(ue, fnt, Brushes.Black, xx, yy + 13)
            xxxx = uelen * 14 - 9
        Else
            ' Numerator at least as long as denominator: the numerator sets the width, and the
            ' denominator is shifted right to centre it.
            If uelen >= sitalen Then
                Dim px As Integer
                Dim ue1, ue2 As String
                Dim huugou As String = ""
                Dim n, n1 As Integer
                Dim hindex As Integer
                n = -1
                n1 = 0
                ' Finds the first x or y in the numerator; when both occur the earlier wins, n
                ' stays -1 when neither does, and n1 lifts a y 4 px higher than an x.
                hindex = ue.IndexOf("x")
                px = ue.IndexOf("y")
                If hindex >= 0 And px >= 0 Then
                    If hindex < px Then
                        n = hindex
                        huugou = "x"
                    Else
                        n = px
                        huugou = "y"
                        n1 = 4
                    End If
                End If
                If hindex >= 0 And px < 0 Then
                    n = hindex
                    huugou = "x"
                End If
                If hindex < 0 And px >= 0 Then
                    n = px
                    huugou = "y"
                    n1 = 4
                End If
                If n >= 0 Then
                    Dim zz, xx1, xx2, xx3 As Integer
                    zz = ue.Length

                    ue1 = ue.Substring(0, n)
                    xx1 = LenB(ue1)
                    ' xx2 estimates the pixel width of the text before the variable at 27.25 px
                    ' per wide and 14.3 px per narrow character, with xx1 - n counting wide and 2n
                    ' - xx1 counting narrow characters. xx3 adds one wide slot less 8 px, the
                    ' point where text after the variable resumes. For ue = "3x", ue1 = "3" gives
                    ' xx2 = 14.3, stored as 14, and xx3 = 14.3 + 27.25 - 8 = 33.55, stored as 34.
                    xx2 = 27.25 * (xx1 - n) + 14.3 * (2 * n - xx1)
                    xx3 = 27.25 * (xx1 - n + 1) + 14.3 * (2 * n - xx1) - 8

                    g3.DrawString(ue1, fnt, Brushes.Black, xx, yy)
                    g3.DrawString(huugou, fntcc, Brushes.Black, xx + xx2 + 1, yy - 6 - n1)
                    If zz > (n + 1) Then
                        ue2 = ue.Remove(0, n + 1)
                        g3.DrawString(ue2, fnt, Brushes.Black, xx + xx3, yy)
                    End If
                    ' waru centres the shorter denominator at half of 14 px per character of
                    ' difference; a 3-character numerator over a 1-character denominator shifts it
                    ' 14 px.
                    waru = 14 * (uelen - sitalen) / 2
                    xxxx = uelen * 14
                    g3.DrawString(sita, fnt, Brushes.Black, xx + waru, yy + 28)
                    ' The bar runs 9 px past the estimated width, and the same 9 px is added to
                    ' the result below, so a chained call starts after the bar.
                    g3.DrawLine(pen2b, xx, yy + 27, xx + xxxx + 9, yy + 27)
                Else
                    g3.DrawString(ue, fnt, Brushes.Black, xx + 1, yy + 0)
                    waru = 14 * (uelen - sitalen) / 2
                    g3.DrawString(sita, fnt, Brushes.Black, xx + waru, yy + 28)
                    xxxx = uelen * 14
                    g3.DrawLine(pen2b, xx, yy + 27, xx + xxxx + 9, yy + 27)
                End If
            Else
                ' Denominator longer: it sets the width and the numerator is centred over it. A
                ' lone x or y is drawn in italic and raised, y 4 px more than x, matching the lift
                ' in the branch above.
                g3.DrawString(sita, fnt, Brushes.Black, xx + 1, yy + 28)
                waru = 14 * (sitalen - uelen) / 2
                If ue = "x" Then
                    g3.DrawString("x", fntcc, Brushes.Black, xx + waru, yy - 6)
                Else
                    If ue = "y" Then
                        g3.DrawString("y", fntcc, Brushes.Black, xx + waru, yy - 10)
                    Else
                        g3.DrawString(ue, fnt, Brushes.Black, xx + waru, yy + 0)
                    End If
                End If
                xxxx = sitalen * 14
                g3.DrawLine(pen2b, xx, yy + 27, xx + xxxx + 9, yy + 27)
            End If
        End If
        ' moji is drawn in italic right after the bar, 6 px below the fraction top, and takes 17
        ' px; ix stays 0 when moji is empty.
        If moji = "" Then
            ix = 0
        Else
            g3.DrawString(moji, fntcc, Brushes.Black, xx + xxxx + 9, yy + 6)
            ix = 17
        End If
        ' ika is drawn in the body font after moji, 13 px below the fraction top. It takes 14 px
        ' per character whatever the characters are, so Button7 can pass spaces here to leave room
        ' for text drawn later.
        If ika = "" Then
            xxx = 0
        Else
            xxx = 14 * ika.Length
            g3.DrawString(ika, fnt, Brushes.Black, xx + xxxx + 9 + ix, yy + 13)
        End If
        ' The result is the x just past the last thing drawn. For ue "x", sita "60", an empty moji
        ' and ika "+" at xx = 70, the denominator branch gives xxxx = 28, ix = 0 and xxx = 14, so
        ' 70 + 28 + 9 + 14 + 0 = 121.
        bunsu3 = xx + xxxx + 9 + xxx + ix
        PictureBox3.Image = img3
    End Function
    ''' <summary>
    ''' Wraps question text onto the problem image starting at (xx, yy), with suu as the nominal
    ''' characters per line and 40 px between lines, drawing x and y in the italic font. Each pass
    ''' cuts one line from the front of st1 and draws it in up to five pieces: text, variable, text,
    ''' variable, rest. Only the first two variables on a line are set in italic; any later ones
    ''' fall in the plain rest.
    ''' </summary>
    Public Sub nakabun2(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String, ByVal suu As Integer)
        Dim stx(15), stb, stc, std, ste, stf As String
        Dim leng(15), leng2(15) As Integer
        Dim lenc, len2, lenb4 As Integer
        Dim i, m, n, n1, n2, n3, n4, n5, ss, hindex, px As Integer
        Dim gg As Integer = 40
        stb = ""
        ' At most 13 lines are produced, the last at yy + 480 on the 600 px image; text left after
        ' the thirteenth line is not drawn.
        For i = 1 To 13
            ss = 0
            If st1.Length > 0 Then
                If st1.Length > suu Then
                    stx(i) = st1.Substring(0, suu)
                    leng(i) = LenB(stx(i))
                    m = 0
                    hindex = stx(i).IndexOf("x")
                    px = stx(i).IndexOf("y")
                    ' ss is 1 when the raw chunk holds both an x and a y, and the cut point then
                    ' moves back one character.
                    If hindex >= 0 And px >= 0 Then ss = 1
                    ' When the chunk has at least two narrow characters (bytes at most 2*suu - 2),
                    ' the line is widened by half the spare bytes, rounded down. Subtracting 0.1
                    ' before the rounding Integer assignment turns 3 into 1 and 4 into 2. For suu
                    ' = 20 with 16 wide and 4 narrow characters, bytes = 36 and m = (4 - 0.1) / 2
                    ' = 1.95, stored as 2, so 22 characters are taken. The added characters are
                    ' not measured.
                    If leng(i) <= (suu * 2 - 2) Then
                        m = suu * 2 - leng(i)
                        m = (m - 0.1) / 2
                        ' If the widened cut would pass the end, the whole remainder becomes this
                        ' line; the next test then leaves stb empty, which ends the loop.
                        If (suu + m) <= st1.Length Then
                            stx(i) = st1.Substring(0, suu + m - ss)
                        Else
                            stx(i) = st1
                        End If
                    End If
                    ' stb is the text after the cut. If it starts with a comma or full stop, in
                    ' full- or half-width form, that mark joins this line so that no line begins
                    ' with it.
                    If (suu + m) <= st1.Length Then
                        stb = st1.Remove(0, suu + m - ss)
                        If sLeft(stb, 1) = "," Or sLeft(stb, 1) = "，" Or sLeft(stb, 1) = "。" Or sLeft(stb, 1) = "｡" Then
                            stx(i) = st1.Substring(0, suu + m + 1 - ss)
                            st1 = st1.Remove(0, suu + m + 1 - ss)
                        Else
                            st1 = st1.Remove(0, suu + m - ss)
                        End If
                    Else
                        stb = ""
                    End If

                Else
                    ' Short enough to fit: the rest becomes the last line, and emptying st1 ends
                    ' the loop.
                    stx(i) = st1
                    st1 = ""
                End If
                Dim huugou As String
                huugou = ""
                n = -1
                ' n is the index of the first x or y in the line and huugou is that letter; when
                ' both occur the earlier wins, and n stays -1 when neither does.
                If stx(i) IsNot Nothing Then
                    hindex = stx(i).IndexOf("x")
                    px = stx(i).IndexOf("y")
                    If hindex >= 0 And px >= 0 Then
                        If hindex < px Then
                            n = hindex
                            huugou = "x"
                        Else
                            n = px
                            huugou = "y"
                        End If
                    End If
                    If hindex >= 0 And px < 0 Then
                        n = hindex
                        huugou = "x"
                    End If
                    If hindex < 0 And px >= 0 Then
                        n = px
                        huugou = "y"
                    End If
                    Dim zz As Integer
                    zz = stx(i).Length
                    If n >= 0 Then
                        stc = stx(i).Substring(0, n)
                        n2 = LenB(stc)
                        ' n3 is the estimated width of the text before the variable (27.25 px per
                        ' wide and 14.3 px per narrow character), and lenc is that width plus one
                        ' wide slot, where the text after the variable starts. For a line
                        ' "45x+y=...", stc = "45" gives n3 = 28.6, stored as 29, and lenc = 55.85,
                        ' stored as 56.
                        n3 = 27.25 * (n2 - n) + 14.3 * (2 * n - n2)
                        lenc = 27.25 * (n2 - n + 1) + 14.3 * (2 * n - n2)
                        g.DrawString(stc, fnt, Brushes.Black, xx + 0, yy + (gg * (i - 1)))
                        ' The variable is drawn 8 px right of the width estimate and 6 px above
                        ' the line's baseline position.
                        g.DrawString(huugou, fntcc, Brushes.Black, xx + n3 + 8, yy + (gg * (i - 1)) - 6)
                        ' Only when text follows the first variable is a second one searched for,
                        ' in the remainder ste, by the same first-of-x-or-y rule; positions inside
                        ' ste are offset by lenc.
                        If zz > (n + 1) Then
                            ste = stx(i).Remove(0, n + 1)
                            hindex = ste.IndexOf("x")
                            px = ste.IndexOf("y")
                            n1 = -1
                            If hindex >= 0 And px >= 0 Then
                                If hindex < px Then
                                    n1 = hindex
                                    huugou = "x"
                                Else
                                    n1 = px
                                    huugou = "y"
                                End If
                            End If
                            If hindex >= 0 And px < 0 Then
                                n1 = hindex
                                huugou = "x"
                            End If
                            If hindex < 0 And px >= 0 Then
                                n1 = px
                                huugou = "y"
                            End If
                            n4 = ste.Length
                            If n1 >= 0 Then
                                std = ste.Substring(0, n1)
                                lenb4 = LenB(std)
                                n5 = 27.25 * (lenb4 - n1) + 14.3 * (2 * n1 - lenb4)
                                len2 = 27.25 * (lenb4 - n1 + 1) + 14.3 * (2 * n1 - lenb4)
                                g.DrawString(std, fnt, Brushes.Black, xx + lenc, yy + (gg * (i - 1)))
                                g.DrawString(huugou, fntcc, Brushes.Black, xx + lenc + n5 + 8, yy + (gg * (i - 1)) - 6)
                                If n4 > (n1 + 1) Then
                                    stf = ste.Remove(0, n1 + 1)
                                    g.DrawString(stf, fnt, Brushes.Black, xx + lenc + len2, yy + (gg * (i - 1)))
                                End If
                            Else
                                g.DrawString(ste, fnt, Brushes.Black, xx + lenc, yy + (gg * (i - 1)))
                            End If
                        End If
                    Else
                        g.DrawString(stx(i), fnt, Brushes.Black, xx + 0, yy + (gg * (i - 1)))
                    End If
                End If
            End If
            ' Stops when the input is used up or when the last cut took the whole remainder (stb
            ' empty). When st1 was short enough, stb keeps its earlier value, but st1 is then
            ' empty, so the test still stops.
            If st1 = "" Or stb = "" Then Exit For
        Next
        PictureBox1.Image = img
    End Sub
    ''' <summary>
    ''' Draws one equation line on the answer image with up to three italic variables, using the
    ''' same width estimate as sikibun3. There is no wrapping: the loop runs once, so st1 is drawn
    ''' whole whatever its length.
    ''' </summary>
    Public Sub sikibun4(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim stx(15), stc, std, ste, stf, stx4 As String
        Dim leng(15), leng2(15) As Integer
        Dim lenc, len2, len3, lenb4 As Integer
        Dim i, n, n1, n2, n3, n4, n5, hindex, px As Integer
        Dim gg As Integer = 40
        For i = 1 To 1
            If st1.Length > 0 Then
                stx(i) = st1
                Dim huugou As String
                huugou = ""
                n = -1
                If stx(i) IsNot Nothing Then
                    hindex = stx(i).IndexOf("x")
                    px = stx(i).IndexOf("y")
                    If hindex >= 0 And px >= 0 Then
                        If hindex < px Then
                            n = hindex
                            huugou = "x"
                        Else
                            n = px
                            huugou = "y"
                        End If
                    End If
                    If hindex >= 0 And px < 0 Then
                        n = hindex
                        huugou = "x"
                    End If
                    If hindex < 0 And px >= 0 Then
                        n = px
                        huugou = "y"
                    End If
                    Dim zz As Integer
                    zz = stx(i).Length
                    If n >= 0 Then
                        stc = stx(i).Substring(0, n)
                        n2 = LenB(stc)
                        n3 = 27.25 * (n2 - n) + 14.3 * (2 * n - n2)
                        ' Unlike nakabun2, the resume point is pulled back 8 px and the variable
                        ' sits only 1 px past the estimate, which spaces equations such as "45x+y"
                        ' more tightly.
                        lenc = 27.25 * (n2 - n + 1) + 14.3 * (2 * n - n2) - 8
                        g3.DrawString(stc, fnt, Brushes.Black, xx + 0, yy + (gg * (i - 1)))
                        g3.DrawString(huugou, fntcc, Brushes.Black, xx + n3 + 1, yy + (gg * (i - 1)) - 6)
                        If zz > (n + 1) Then
                            ste = stx(i).Remove(0, n + 1)
                            hindex = ste.IndexOf("x")
                            px = ste.IndexOf("y")
                            n1 = -1
                            If hindex >= 0 And px >= 0 Then
                                If hindex < px Then
                                    n1 = hindex
                                    huugou = "x"
                                Else
                                    n1 = px
                                    huugou = "y"
                                End If
                            End If
                            If hindex >= 0 And px < 0 Then
                                n1 = hindex
                                huugou = "x"
                            End If
                            If hindex < 0 And px >= 0 Then
                                n1 = px
                                huugou = "y"
                            End If
                            n4 = ste.Length
                            If n1 >= 0 Then
                                std = ste.Substring(0, n1)
                                lenb4 = LenB(std)
                                n5 = 27.25 * (lenb4 - n1) + 14.3 * (2 * n1 - lenb4)
                                len2 = 27.25 * (lenb4 - n1 + 1) + 14.3 * (2 * n1 - lenb4) - 8
                                g3.DrawString(std, fnt, Brushes.Black, xx + lenc, yy + (gg * (i - 1)))
                                g3.DrawString(huugou, fntcc, Brushes.Black, xx + lenc + n5 + 1, yy + (gg * (i - 1)) - 6)
                                If n4 > (n1 + 1) Then
                                    stf = ste.Remove(0, n1 + 1)
                                    hindex = stf.IndexOf("x")
                                    px = stf.IndexOf("y")
                                    n2 = -1
                                    If hindex >= 0 And px >= 0 Then
                                        If hindex < px Then
                                            n2 = hindex
                                            huugou = "x"
                                        Else
                                            n2 = px
                                            huugou = "y"
                                        End If
                                    End If
                                    If hindex >= 0 And px < 0 Then
                                        n2 = hindex
                                        huugou = "x"
                                    End If
                                    If hindex < 0 And px >= 0 Then
                                        n2 = px
                                        huugou = "y"
                                    End If
                                    ' Third level: the text after the second variable is searched
                                    ' once more, and anything after a third variable is drawn
                                    ' plain at lenc + len2 + len4.
                                    len3 = stf.Length
                                    If n2 >= 0 Then
                                        stx4 = stf.Substring(0, n2)
                                        n4 = LenB(stx4)
                                        Dim n6 As Integer
                                        n6 = 27.25 * (n4 - n2) + 14.3 * (2 * n2 - n4)
                                        Dim len4 As Integer
                                        len4 = 27.25 * (n4 - n2 + 1) + 14.3 * (2 * n2 - n4) - 8
                                        g3.DrawString(stx4, fnt, Brushes.Black, xx + lenc + len2, yy + (gg * (i - 1)))
                                        g3.DrawString(huugou, fntcc, Brushes.Black, xx + lenc + len2 + n6 + 1, yy + (gg * (i - 1)) - 6)
                                        If len3 > (n2 + 1) Then
                                            stc = stf.Remove(0, n2 + 1)
                                            g3.DrawString(stc, fnt, Brushes.Black, xx + lenc + len2 + len4, yy + (gg * (i - 1)))
                                        End If
                                    Else
                                        g3.DrawString(stf, fnt, Brushes.Black, xx + lenc + len2, yy + (gg * (i - 1)))
                                    End If
                                    st1 = ""
                                End If
                            Else
                                ' With no second variable, the remainder is drawn 2 px left of
                                ' lenc.
                                g3.DrawString(ste, fnt, Brushes.Black, xx + lenc - 2, yy + (gg * (i - 1)))
                            End If

                        End If
                    Else
                        g3.DrawString(stx(i), fnt, Brushes.Black, xx + 0, yy + (gg * (i - 1)))
                    End If
                End If
            End If
            If st1 = "" Then Exit For
        Next
        PictureBox3.Image = img3
    End Sub
    ''' <summary>
    ''' Same wrapping as siki, but on the answer image with a fixed 21-character line, and
    ''' it shows the result in PictureBox3.
    ''' </summary>
    Public Sub sikibun3(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim stx(15), stb, stc, std, ste, stf As String
        Dim leng(15), leng2(15) As Integer
        Dim lenc, len2, lenb4 As Integer
        Dim i, m, n, n1, n2, n3, n4, n5, hindex, px As Integer
        Dim gg As Integer = 40
        ' Splits lines at 21 characters, widened as in nakabun2 but without the x-and-y
        ' adjustment; each equation string Button7 passes is shorter than 21 characters, so it is
        ' drawn as one line.
        For i = 1 To 13
            If st1.Length > 0 Then
                If st1.Length > 21 Then
                    stx(i) = st1.Substring(0, 21)
                    leng(i) = LenB(stx(i))
                    m = 0
                    If leng(i) <= (21 * 2 - 2) Then
                        m = 21 * 2 - leng(i)
                        ' Same rounding as nakabun2: half the spare bytes, rounded down.
                        m = (m - 0.1) / 2
                        ' Clamps the widened cut to the end of st1 so that Substring never runs
                        ' past it; st1 then becomes empty and the loop stops.
                        If 21 + m > st1.Length Then m = st1.Length - 21
                        stx(i) = st1.Substring(0, 21 + m)
                    End If
                    stb = st1.Remove(0, 21 + m)
                    If sLeft(stb, 1) = "," Or sLeft(stb, 1) = "，" Or sLeft(stb, 1) = "。" Or sLeft(stb, 1) = "｡" Then
                        stx(i) = st1.Substring(0, 21 + m + 1)
                        st1 = st1.Remove(0, 21 + m + 1)
                    Else
                        st1 = st1.Remove(0, 21 + m)
                    End If


                Else
                    stx(i) = st1
                    st1 = ""
                End If
                Dim huugou As String
                huugou = "x"
                n = -1
                If stx(i) IsNot Nothing Then
                    hindex = stx(i).IndexOf("x")
                    px = stx(i).IndexOf("y")
                    If hindex >= 0 And px >= 0 Then
                        If hindex < px Then
                            n = hindex
                            huugou = "x"
                        Else
                            n = px
                            huugou = "y"
                        End If
                    End If
                    If hindex >= 0 And px < 0 Then
                        n = hindex
                        huugou = "x"
                    End If
                    If hindex < 0 And px >= 0 Then
                        n = px
                        huugou = "y"
                    End If
                    Dim zz As Integer
                    zz = stx(i).Length
                    If n >= 0 Then
                        stc = stx(i).Substring(0, n)
                        n2 = LenB(stc)
                        n3 = 27.25 * (n2 - n) + 14.3 * (2 * n - n2)
                        ' The -8 on lenc and the +1 on the variable give the same equation spacing
                        ' as sikibun4.
                        lenc = 27.25 * (n2 - n + 1) + 14.3 * (2 * n - n2) - 8
                        g3.DrawString(stc, fnt, Brushes.Black, xx + 0, yy + (gg * (i - 1)))
                        g3.DrawString(huugou, fntcc, Brushes.Black, xx + n3 + 1, yy + (gg * (i - 1)) - 6)
                        If zz > (n + 1) Then
                            ste = stx(i).Remove(0, n + 1)
                            hindex = ste.IndexOf("x")
                            px = ste.IndexOf("y")
                            n1 = -1
                            If hindex >= 0 And px >= 0 Then
                                If hindex < px Then
                                    n1 = hindex
                                    huugou = "x"
                                Else
                                    n1 = px
                                    huugou = "y"
                                End If
                            End If
                            If hindex >= 0 And px < 0 Then
                                n1 = hindex
                                huugou = "x"
                            End If
                            If hindex < 0 And px >= 0 Then
                                n1 = px
                                huugou = "y"
                            End If
                            n4 = ste.Length
                            If n1 >= 0 Then
                                std = ste.Substring(0, n1)
                                lenb4 = LenB(std)
                                n5 = 27.25 * (lenb4 - n1) + 14.3 * (2 * n1 - lenb4)
                                len2 = 27.25 * (lenb4 - n1 + 1) + 14.3 * (2 * n1 - lenb4) - 8
                                g3.DrawString(std, fnt, Brushes.Black, xx + lenc, yy + (gg * (i - 1)))
                                g3.DrawString(huugou, fntcc, Brushes.Black, xx + lenc + n5 + 1, yy + (gg * (i - 1)) - 6)
                                If n4 > (n1 + 1) Then
                                    stf = ste.Remove(0, n1 + 1)
                                    g3.DrawString(stf, fnt, Brushes.Black, xx + lenc + len2, yy + (gg * (i - 1)))
                                End If
                            Else
                                g3.DrawString(ste, fnt, Brushes.Black, xx + lenc - 2, yy + (gg * (i - 1)))
                            End If
                        End If
                    Else
                        g3.DrawString(stx(i), fnt, Brushes.Black, xx + 0, yy + (gg * (i - 1)))
                    End If
                End If
            End If
            If st1 = "" Then Exit For
        Next
        PictureBox3.Image = img3
    End Sub
    ''' <summary>
    ''' Same wrapping and drawing as sikibun3 at 21 characters per line, but onto the problem image
    ''' through g; PictureBox1 is not reassigned here.
    ''' </summary>
    Public Sub siki(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim stx(15), stb, stc, std, ste, stf As String
        Dim leng(15), leng2(15) As Integer
        Dim lenc, len2, lenb4 As Integer
        Dim i, m, n, n1, n2, n3, n4, n5, hindex, px As Integer
        Dim gg As Integer = 40
        For i = 1 To 13
            If st1.Length > 0 Then
                If st1.Length > 21 Then
                    stx(i) = st1.Substring(0, 21)
                    leng(i) = LenB(stx(i))
                    m = 0
                    If leng(i) <= (21 * 2 - 2) Then
                        m = 21 * 2 - leng(i)
                        m = (m - 0.1) / 2
                        If 21 + m > st1.Length Then m = st1.Length - 21
                        stx(i) = st1.Substring(0, 21 + m)
                    End If
                    stb = st1.Remove(0, 21 + m)
                    If sLeft(stb, 1) = "," Or sLeft(stb, 1) = "，" Or sLeft(stb, 1) = "。" Or sLeft(stb, 1) = "｡" Then
                        stx(i) = st1.Substring(0, 21 + m + 1)
                        st1 = st1.Remove(0, 21 + m + 1)
                    Else
                        st1 = st1.Remove(0, 21 + m)
                    End If


                Else
                    stx(i) = st1
                    st1 = ""
                End If
                Dim huugou As String
                huugou = "x"
                n = -1
                If stx(i) IsNot Nothing Then
                    hindex = stx(i).IndexOf("x")
                    px = stx(i).IndexOf("y")
                    If hindex >= 0 And px >= 0 Then
                        If hindex < px Then
                            n = hindex
                            huugou = "x"
                        Else
                            n = px
                            huugou = "y"
                        End If
                    End If
                    If hindex >= 0 And px < 0 Then
                        n = hindex
                        huugou = "x"
                    End If
                    If hindex < 0 And px >= 0 Then
                        n = px
                        huugou = "y"
                    End If
                    Dim zz As Integer
                    zz = stx(i).Length
                    If n >= 0 Then
                        stc = stx(i).Substring(0, n)
                        n2 = LenB(stc)
                        n3 = 27.25 * (n2 - n) + 14.3 * (2 * n - n2)
                        lenc = 27.25 * (n2 - n + 1) + 14.3 * (2 * n - n2) - 8
                        g.DrawString(stc, fnt, Brushes.Black, xx + 0, yy + (gg * (i - 1)))
                        g.DrawString(huugou, fntcc, Brushes.Black, xx + n3 + 1, yy + (gg * (i - 1)) - 6)
                        If zz > (n + 1) Then
                            ste = stx(i).Remove(0, n + 1)
                            hindex = ste.IndexOf("x")
                            px = ste.IndexOf("y")
                            n1 = -1
                            If hindex >= 0 And px >= 0 Then
                                If hindex < px Then
                                    n1 = hindex
                                    huugou = "x"
                                Else
                                    n1 = px
                                    huugou = "y"
                                End If
                            End If
                            If hindex >= 0 And px < 0 Then
                                n1 = hindex
                                huugou = "x"
                            End If
                            If hindex < 0 And px >= 0 Then
                                n1 = px
                                huugou = "y"
                            End If
                            n4 = ste.Length
                            If n1 >= 0 Then
                                std = ste.Substring(0, n1)
                                lenb4 = LenB(std)
                                n5 = 27.25 * (lenb4 - n1) + 14.3 * (2 * n1 - lenb4)
                                len2 = 27.25 * (lenb4 - n1 + 1) + 14.3 * (2 * n1 - lenb4) - 8
                                g.DrawString(std, fnt, Brushes.Black, xx + lenc, yy + (gg * (i - 1)))
                                g.DrawString(huugou, fntcc, Brushes.Black, xx + lenc + n5 + 1, yy + (gg * (i - 1)) - 6)
                                If n4 > (n1 + 1) Then
                                    stf = ste.Remove(0, n1 + 1)
                                    g.DrawString(stf, fnt, Brushes.Black, xx + lenc + len2, yy + (gg * (i - 1)))
                                End If
                            Else
                                g.DrawString(ste, fnt, Brushes.Black, xx + lenc - 2, yy + (gg * (i - 1)))
                            End If
                        End If
                    Else
                        g.DrawString(stx(i), fnt, Brushes.Black, xx + 0, yy + (gg * (i - 1)))
                    End If
                End If
            End If
            If st1 = "" Then Exit For
        Next
    End Sub
    ''' <summary>
    ''' Draws a brace spanning two equation rows on the answer image. The brace is drawn on the
    ''' white 100 by 100 scratch image, which is then stretched to 100 by 200 at 10 px up and left
    ''' of (xx, yy). The stretched copy is opaque and whites out that whole area of img3, so Button7
    ''' calls kakko before drawing the equations beside it.
    ''' </summary>
    Public Sub kakko(ByVal xx As Integer, ByVal yy As Integer)
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)
        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g3.DrawImage(img2, xx - 10, yy - 10, 100, 200)

    End Sub
    ''' <summary>
    ''' Same brace onto the problem image through g, with the same whiting-out of a 100 by 200 area.
    ''' </summary>
    Public Sub gkakko(ByVal xx As Integer, ByVal yy As Integer)
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)
        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g.DrawImage(img2, xx - 10, yy - 10, 100, 200)

    End Sub
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        mon1()
    End Sub

    ''' <summary>
    ''' Concert-and-bus problem: x is the ticket price and y the bus fare, across two trips with
    ''' different bus counts. The answers go to monkota(1) and (2) and the two equations to
    ''' monkotas(1) and (2).
    ''' </summary>
    Sub mon1()
        monnum = 1

        Dim bunsyou As String
        Dim ticket, busFare, people1, people2, total1, total2, buses1, buses2 As Integer

        ' Blanks the answer image over PictureBox3's size so that a later Button7 draws onto an
        ' empty image; every generator starts the same way.
        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3

        ' Random.Next excludes its upper bound, so ticket is 4500 to 6500 in steps of 500 and
        ' busFare is 72000 to 79000 in thousands.
        ticket = 4000 + rnd.Next(1, 6) * 500
        busFare = rnd.Next(72, 80) * 1000
        Dim stx3, sty3 As String
        stx3 = ""
        sty3 = ""
        ' Each case pairs bus counts of 1 and 2, 1 and 3, or 2 and 3, with passenger ranges scaled
        ' to the bus count.
        Select Case rnd.Next(0, 3)
            Case 0
                people1 = rnd.Next(40, 51)
                buses1 = 1
                total1 = ticket * people1 + busFare * buses1
                stx3 = people1.ToString + "x+y=" + total1.ToString
                buses2 = 2
                ' people2 is redrawn until the equations are not proportional (people1*buses2
                ' differs from buses1*people2), so the system has exactly one solution; with
                ' people1 = 45 in case 0, people2 = 90 is rejected.
                Do
                    people2 = rnd.Next(80, 96)
                Loop Until people1 * buses2 <> buses1 * people2
                total2 = ticket * people2 + busFare * buses2
                sty3 = people2.ToString + "x+2y=" + total2.ToString

            Case 1
                people1 = rnd.Next(40, 51)
                buses1 = 1
                total1 = ticket * people1 + busFare * buses1
                stx3 = people1.ToString + "x+y=" + total1.ToString

                buses2 = 3
                Do
                    people2 = rnd.Next(140, 160)
                Loop Until people1 * buses2 <> buses1 * people2
                total2 = ticket * people2 + busFare * buses2
                sty3 = people2.ToString + "x+3y=" + total2.ToString

            Case 2
                people1 = rnd.Next(80, 96)
                buses1 = 2
                total1 = ticket * people1 + busFare * buses1
                stx3 = people1.ToString + "x+2y=" + total1.ToString

                buses2 = 3
                Do
                    people2 = rnd.Next(140, 160)
                Loop Until people1 * buses2 <> buses1 * people2
                total2 = ticket * people2 + busFare * buses2
                sty3 = people2.ToString + "x+3y=" + total2.ToString

        End Select

        monkota(1) = ticket
        monkota(2) = busFare
        monkotas(1) = stx3
        monkotas(2) = sty3
        ' Bus counts are converted to full-width digits while people and totals stay half-width,
        ' which changes how nakabun2 measures and wraps each line.
        bunsyou = "　ある地区でコンサートツアーを企画しました。１回目は参加者" + people1.ToString + "人であったので，バスを" +
            StrConv(buses1.ToString, VbStrConv.Wide, 0) + "台借りたところ，コンサートチケット代とバス代の合計は全部" +
            "で" + total1.ToString + "円でした。２回目の参加者は" + people2.ToString + "人だったので，バスを" +
            StrConv(buses2.ToString, VbStrConv.Wide, 0) + "台借りたところ，チケット代とバス代の合計が" +
            total2.ToString + "円でした。１人分のチケット代をx円，１台のバス代をy円として方程式をつくり，" +
            "１人分のチケット代と１台のバス代を求めなさい。"

        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("１.", fnt, Brushes.Black, 0, 0)
        ' The text starts 20 px right of the problem number and wraps at a nominal 20 characters
        ' per line.
        nakabun2(20, 0, bunsyou, 20)

    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        mon2()
    End Sub

    ''' <summary>
    ''' Cycling problem: x boys and y girls with different cycling percentages, where the stated
    ''' total and the difference in cyclists fix the answer, stored in monkota(3) and (4).
    ''' </summary>
    Sub mon2()
        monnum = 2

        Dim bunsyou As String = ""
        Dim remainder, boysCycling, girls, girlsCycling, difference, boysPercent, girlsPercent, boys As Integer

        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3

        ' Each case pairs the boys' percentage with a step of boys that makes that percentage
        ' whole: 10% of multiples of 10, 12% of 25, 14% of 50, 16% of 25, 18% of 50, 20% of 5, 15% of
        ' 20. boysCycling is an Integer, so the Double product is rounded back to that whole number.
        Select Case rnd.Next(0, 7)
            Case 0
                boysPercent = 10
                boys = rnd.Next(10, 25) * 10
                boysCycling = boys * 0.1
                ' girlsPercent is an even number from 10 to 20, redrawn until it differs from
                ' boysPercent.
                Do
                    girlsPercent = rnd.Next(5, 11) * 2
                Loop Until boysPercent <> girlsPercent

                ' Searches girl counts upward from boys-21 for one whose girlsPercent% is whole
                ' (girls*girlsPercent divisible by 100). Past boys+31 a new girlsPercent is drawn
                ' and the search restarts. Example: boys=150, girlsPercent=12 stops at 150, giving
                ' 18 girl cyclists.
                girls = boys - 22
                ' Every even girlsPercent from 10 to 20 accepts any multiple of 50, and boys-21 to
                ' boys+28 always contains one, so the search stops before the boys+31 reset
                ' triggers. Every boys value here is at least 100, so girls stays positive.
                Do
                    girls = girls + 1
                    remainder = (girls * girlsPercent) Mod 100
                    If girls > (boys + 31) Then
                        Do
                            girlsPercent = rnd.Next(5, 11) * 2
                        Loop Until boysPercent <> girlsPercent
                        girls = boys - 22
                    End If
                Loop Until remainder = 0
                girlsCycling = girls * girlsPercent / 100

            ' Cases 1 to 6 repeat the case 0 steps with their own boysPercent and step of boys;
            ' every boys value drawn lies between 100 and 250.
            Case 1
                boysPercent = 12
                boys = rnd.Next(4, 11) * 25
                boysCycling = boys * 0.12
                Do
                    girlsPercent = rnd.Next(5, 11) * 2
                Loop Until boysPercent <> girlsPercent

                girls = boys - 22
                Do
                    girls = girls + 1
                    remainder = (girls * girlsPercent) Mod 100
                    If girls > (boys + 31) Then
                        Do
                            girlsPercent = rnd.Next(5, 11) * 2
                        Loop Until boysPercent <> girlsPercent
                        girls = boys - 22
                    End If
                Loop Until remainder = 0
                girlsCycling = girls * girlsPercent / 100

            Case 2
                boysPercent = 14
                boys = rnd.Next(2, 6) * 50
                boysCycling = boys * 0.14
                Do
                    girlsPercent = rnd.Next(5, 11) * 2
                Loop Until boysPercent <> girlsPercent

                girls = boys - 22
                Do
                    girls = girls + 1
                    remainder = (girls * girlsPercent) Mod 100
                    If girls > (boys + 31) Then
                        Do
                            girlsPercent = rnd.Next(5, 11) * 2
                        Loop Until boysPercent <> girlsPercent
                        girls = boys - 22
                    End If
                Loop Until remainder = 0
                girlsCycling = girls * girlsPercent / 100

            Case 3
                boysPercent = 16
                boys = rnd.Next(4, 11) * 25
                boysCycling = boys * 0.16
                Do
                    girlsPercent = rnd.Next(5, 11) * 2
                Loop Until boysPercent <> girlsPercent

                girls = boys - 22
                Do
                    girls = girls + 1
                    remainder = (girls * girlsPercent) Mod 100
                    If girls > (boys + 31) Then
                        Do
                            girlsPercent = rnd.Next(5, 11) * 2
                        Loop Until boysPercent <> girlsPercent
                        girls = boys - 22
                    End If
                Loop Until remainder = 0
                girlsCycling = girls * girlsPercent / 100

            Case 4
                boysPercent = 18
                boys = rnd.Next(2, 6) * 50
                boysCycling = boys * 0.18
                Do
                    girlsPercent = rnd.Next(5, 11) * 2
                Loop Until boysPercent <> girlsPercent

                girls = boys - 22
                Do
                    girls = girls + 1
                    remainder = (girls * girlsPercent) Mod 100
                    If girls > (boys + 31) Then
                        Do
                            girlsPercent = rnd.Next(5, 11) * 2
                        Loop Until boysPercent <> girlsPercent
                        girls = boys - 22
                    End If
                Loop Until remainder = 0
                girlsCycling = girls * girlsPercent / 100

            Case 5
                boysPercent = 20
                boys = rnd.Next(20, 51) * 5
                boysCycling = boys * 0.2
                Do
                    girlsPercent = rnd.Next(5, 11) * 2
                Loop Until boysPercent <> girlsPercent

                girls = boys - 22
                Do
                    girls = girls + 1
                    remainder = (girls * girlsPercent) Mod 100
                    If girls > (boys + 31) Then
                        Do
                            girlsPercent = rnd.Next(5, 11) * 2
                        Loop Until boysPercent <> girlsPercent
                        girls = boys - 22
                    End If
                Loop Until remainder = 0
                girlsCycling = girls * girlsPercent / 100

            Case 6
                boysPercent = 15
                boys = rnd.Next(5, 13) * 20
                boysCycling = boys * 0.15
                Do
                    girlsPercent = rnd.Next(5, 11) * 2
                Loop Until boysPercent <> girlsPercent

                girls = boys - 22
                Do
                    girls = girls + 1
                    remainder = (girls * girlsPercent) Mod 100
                    If girls > (boys + 31) Then
                        Do
                            girlsPercent = rnd.Next(5, 11) * 2
                        Loop Until boysPercent <> girlsPercent
                        girls = boys - 22
                    End If
                Loop Until remainder = 0
                girlsCycling = girls * girlsPercent / 100

        End Select
        ' The sign of boysCycling - girlsCycling picks the sentence ending. With 150 boys at 10%
        ' and 150 girls at 12%, 15 - 18 = -3, and the text says the boys are 3 fewer.
        difference = boysCycling - girlsCycling
        If difference = 0 Then
            bunsyou = "同じだった。"
        Else
            If difference > 0 Then
                bunsyou = "，男子が女子より" + difference.ToString + "人多かった。"
            Else
                bunsyou = "，男子が女子より" + (-1 * difference).ToString + "人少なかった。"
            End If
        End If

        monkota(3) = boys
        monkota(4) = girls
        ' The first equation uses the total, for example "x+y=300" for 150 boys and 150 girls.
        monkotas(3) = "x+y=" + (boys + girls).ToString
        ' boysPercent / 100 is Double division, so 10 prints as 0.1.
        monkotas(4) = (boysPercent / 100).ToString + "x-" + (girlsPercent / 100).ToString + "y=" + difference.ToString

        ' bunsyou still holds the difference phrase built above; it is spliced into the sentence
        ' here before being replaced.
        bunsyou = "　ある中学校の生徒数は" + (boys + girls).ToString + "人である。このうち男子生徒の" + boysPercent.ToString + "％と女子の" + girlsPercent.ToString + "％が自転車通学をしており，自転車通学の男子生徒と自転車通学の女子生徒の人数の差は" + bunsyou + "この中学校の男子をx人，女子をy人として連立方程式をつくり，男女の人数を求めなさい。"

        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("２.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, bunsyou, 20)

    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        mon3()
    End Sub

    ''' <summary>
    ''' Two-item purchase problem: x and y are the prices of cans A and B, stored in monkota(5) and
    ''' (6), and two purchases with different counts give the two totals.
    ''' </summary>
    Sub mon3()
        monnum = 3

        Dim bunsyou As String
        Dim priceA, priceB, countA1, countB1, countA2, countB2 As Integer

        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        ' priceA is 210 to 300 and priceB is 310 to 440, both multiples of 10; counts are 2 to 6
        ' in the first purchase and 2 to 7 in the second.
        priceA = rnd.Next(21, 31) * 10
        priceB = rnd.Next(31, 45) * 10
        countA1 = rnd.Next(2, 7)
        Do
            countB1 = rnd.Next(2, 7)
        Loop Until countA1 <> countB1
        countA2 = rnd.Next(2, 8)
        ' countB2 is redrawn until it differs from countA2 and countB1 and the determinant
        ' countA1*countB2 - countB1*countA2 is nonzero, giving a single solution; with 2 and 3
        ' bought first, 4 and 6 is rejected.
        Do
            countB2 = rnd.Next(2, 8)
        Loop Until countA2 <> countB2 And countB1 <> countB2 And countA1 * countB2 <> countB1 * countA2

        monkota(5) = priceA
        monkota(6) = priceB
        Dim total1, total2 As Integer
        total1 = priceA * countA1 + priceB * countB1
        total2 = priceA * countA2 + priceB * countB2
        monkotas(5) = countA1.ToString + "x+" + countB1.ToString + "y=" + total1.ToString
        monkotas(6) = countA2.ToString + "x+" + countB2.ToString + "y=" + total2.ToString

        bunsyou = "　２種類のくだものの缶詰Ａ，Ｂがあります。Ａを" + StrConv(countA1.ToString, VbStrConv.Wide,
            0) + "個，Ｂを" + StrConv(countB1.ToString, VbStrConv.Wide, 0) + "個買うときの代金の合計は" + total1.ToString + "円，Ａを" +
            StrConv(countA2.ToString, VbStrConv.Wide, 0) + "個，Ｂを" + StrConv(countB2.ToString, VbStrConv.Wide, 0) + "個買うときの代金の合計は" + total2.ToString + "円でした。缶詰Ａ１個をx円，Ｂ１個をy円として連立方程式をつくり，それぞれの代金を求めなさい。"

        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("３.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, bunsyou, 20)

    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        mon4()
    End Sub

    ''' <summary>
    ''' Circular-course problem: x is the lap length and y is A's speed, found from a same-direction
    ''' catch-up and an opposite-direction meeting.
    ''' </summary>
    Sub mon4()
        monnum = 4

        Dim bunsyou As String
        Dim minutes1, minutes2, remainder, speedA, speedB As Integer

        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3
        ' A's speed y meets minutes1*y - minutes1*speedB = x (A laps B going the same way) and
        ' minutes2*speedB + minutes2*y = x (they meet going opposite ways). So
        ' y = speedB*(minutes1+minutes2)/(minutes1-minutes2), repeated until the division is exact
        ' and 150 < y < 400. Example: minutes2=3, minutes1=7, speedB=100 give
        ' y=250.
        Do
            ' minutes2 is 3 or 4 and minutes1 exceeds it by 1 to 4, so minutes1 - minutes2 is
            ' never 0 in the Mod and the division below.
            minutes2 = rnd.Next(3, 5)
            minutes1 = minutes2 + rnd.Next(1, 5)
            Select Case rnd.Next(0, 3)
                Case 0
                    speedB = 100
                Case 1
                    speedB = 120
                Case 2
                    speedB = 150
            End Select

            ' remainder checks that the division is exact; speedA comes from Double division
            ' rounded to Integer and is accepted only when remainder is 0.
            remainder = ((minutes1 + minutes2) * speedB) Mod (minutes1 - minutes2)
            speedA = (speedB * (minutes1 + minutes2)) / (minutes1 - minutes2)
        Loop Until remainder = 0 And speedA > 150 And speedA < 400

        Dim kyori As Integer
        ' Lap length from the opposite-direction meeting: (speedB + speedA) * minutes2, for
        ' example (100 + 250) * 3 = 1050.
        kyori = speedB * minutes2 + speedA * minutes2

        monkota(7) = kyori
        monkota(8) = speedA
        ' For that example, the stored equations are "7y-x=700" and "x=300+3y".
        monkotas(7) = minutes1.ToString + "y-x=" + (speedB * minutes1).ToString
        monkotas(8) = "x=" + (speedB * minutes2).ToString + "+" + minutes2.ToString + "y"

        bunsyou = "　ある公園の右回りも左回りも可能なランニングと散歩ができる周回コース" +
            "で，午前中同じ地点からＡ君は右回りに進み，Ｂ君も右回りに分速" + speedB.ToString +
            "mで進んだ。Ａ君が1周した後" +
            "走り始めてから" + minutes1.ToString + "分後Ｂ君に追いついた。午後はＡ君は同じ速さで左回り進み，Ｂ君はそのまま右回り" +
            "に分速" + speedB.ToString + "mで進み，同じ地点から進み始めてから" + minutes2.ToString + "分後に二人は出会った。このとき，" +
            "周回コースの1周の距離をxm，Ａ君の速さを分速ymとして方程式をつくり，コースの１周の距離とＡ君の速さをそれぞ" +
            "れ求めなさい。"

        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("４.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, bunsyou, 20)

    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click
        mon5()
    End Sub

    ''' <summary>
    ''' Walk-then-run problem asked two ways: (1) with x and y in minutes and (2) with x and y in
    ''' metres. monkota(9) and (10) hold the minutes, and (11) and (12) hold the distances.
    ''' </summary>
    Sub mon5()
        monnum = 5

        Dim bunsyou, bun1, bun2, kyori As String
        Dim hayaru, hashiru As Integer

        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3

        Dim jikan As Integer
        Dim jikan1, jikan2, michinori As Integer
        ' Walking speed is 60 to 90 and running speed 110 to 190 metres per minute, both in tens.
        hayaru = rnd.Next(6, 10) * 10
        hashiru = rnd.Next(11, 20) * 10

        kyori = ""

        ' Searches total minutes upward from 13 for a value where each speed times the total
        ' divides by the speed difference; past 60, the speeds are redrawn and the search
        ' restarts. With 80 and 130 the difference is 50, and 15 is the first fit (1200 and 1950).
        ' With 60 and 120 every total fits, so 13 is taken.
        jikan = 12
        Dim ynasi, ynasi2 As Integer
        Do
            jikan = jikan + 1
            ynasi = (hayaru * jikan) Mod (hashiru - hayaru)
            ynasi2 = (hashiru * jikan) Mod (hashiru - hayaru)
            If jikan > 60 Then
                hayaru = rnd.Next(6, 10) * 10
                hashiru = rnd.Next(11, 20) * 10
                jikan = 12
            End If
        Loop Until ynasi = 0 And ynasi2 = 0 And jikan > 5

        ' jikan1 runs from 3 to jikan - 2, leaving at least 2 minutes of running. With speeds 80
        ' and 130, a total of 15 and jikan1 = 5, the distance is 400 + 1300 = 1700.
        jikan1 = rnd.Next(3, jikan - 1)
        jikan2 = jikan - jikan1
        michinori = hayaru * jikan1 + hashiru * jikan2
        ' Over 1000 m, the distance is stated in km through Double division, so 1700 reads
        ' "1.7km"; exactly 1000 stays "1000m".
        If michinori > 1000 Then
            kyori = (michinori / 1000).ToString + "km"
        Else
            kyori = michinori.ToString + "m"
        End If
        monkota(9) = jikan1
        monkota(10) = jikan2
        monkotas(9) = "x+y=" + jikan.ToString
        monkotas(10) = hayaru.ToString + "x+" + hashiru.ToString + "y=" + michinori.ToString

        monkota(11) = jikan1 * hayaru
        monkota(12) = jikan2 * hashiru
        monkotas(11) = "x+y=" + michinori.ToString
        ' Speeds and total time are kept as strings for the equation x/walking + y/running =
        ' total, which Button7 draws with bunsu3.
        monkotas(12) = hayaru.ToString
        monkotas(13) = hashiru.ToString
        monkotas(14) = jikan.ToString

        bunsyou = "　Ａさんは，家から" + kyori + "離れた友達の家まで行くのに，はじめは分速" + hayaru.ToString + "mで歩き，途中から分速" + hashiru.ToString + "mで走ったところ" + jikan.ToString + "分かかった。それぞれの連立方程式をつくり，xとyの値を求めなさい。"
        bun1 = "　歩いた道のりの時間をx分，走った道のりの時間をy分としたとき"
        bun2 = "　歩いた道のりをxm，走った道のりをymとしたとき。"

        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("５.", fnt, Brushes.Black, 0, 0)
        ' The question and the two sub-question prompts go at y = 0, 200 and 400; the prompts
        ' start further right and wrap at 18 characters.
        nakabun2(20, 0, bunsyou, 20)
        g.DrawString("(1)", fnt, Brushes.Black, 40, 200)
        nakabun2(60, 200, bun1, 18)
        g.DrawString("(2)", fnt, Brushes.Black, 40, 400)
        nakabun2(60, 400, bun2, 18)

    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        mon6()
    End Sub

    ''' <summary>
    ''' Newspaper-survey problem: x and y are last year's boys and girls, stored in monkota(13) and
    ''' (14), with reading fractions and growth rates giving two totals.
    ''' </summary>
    Sub mon6()
        monnum = 6

        Dim bunsyou, danBunsu0, zyoBunsu0 As String
        Dim hdan, zyodan, ahdan, danBunbo As Integer

        g3.FillRectangle(Brushes.White, 0, 0, PictureBox3.Width, PictureBox3.Height)
        PictureBox3.Image = img3

        danBunsu0 = ""
        zyoBunsu0 = ""
        Dim danBunsu1, zyoBunsu1 As String
        danBunsu1 = ""
        zyoBunsu1 = ""
        ' Each boys' row pairs last year's fraction 1/danBunbo with this year's 2/danBunbo in lowest
        ' terms (８分の１ becomes ４分の１). hdan is picked so 1.1*hdan/danBunbo*2 is whole: 150 gives
        ' 165/5*2 = 66.
        Select Case rnd.Next(0, 6)
            Case 0
                hdan = 150
                danBunbo = 5
                danBunsu0 = "５分の１"
                danBunsu1 = "５分の２"
            Case 1
                hdan = 160
                danBunbo = 8
                danBunsu0 = "８分の１"
                danBunsu1 = "４分の１"
            Case 2
                hdan = 180
                danBunbo = 6
                danBunsu0 = "６分の１"
                danBunsu1 = "３分の１"
            Case 3
                hdan = 200
                danBunbo = 5
                danBunsu0 = "５分の１"
                danBunsu1 = "５分の２"
            Case 4
                hdan = 210
                danBunbo = 7
                danBunsu0 = "７分の１"
                danBunsu1 = "７分の２"
            Case 5
                hdan = 240
                danBunbo = 8
                danBunsu0 = "８分の１"
                danBunsu1 = "４分の１"

        End Select
        ' 1.1 * hdan is a Double rounded on assignment, so 160 gives 176; every hdan listed makes
        ' this a whole number divisible by danBunbo.
        ahdan = 1.1 * hdan

        Dim azzyodan, zyoBunbo As Integer
        ' Girls come from cases whose count and 1.05 times that count both divide by zyoBunbo (240
        ' gives 252 = 6 * 42), redrawn until the denominator differs from the boys'.
        Do
            Select Case rnd.Next(0, 5)
                Case 0
                    zyodan = 140
                    zyoBunbo = 7
                    zyoBunsu0 = "７分の１"
                    zyoBunsu1 = "７分の２"
                Case 1
                    zyodan = 160
                    zyoBunbo = 8
                    zyoBunsu0 = "８分の１"
                    zyoBunsu1 = "４分の１"
                Case 2
                    zyodan = 180
                    zyoBunbo = 3
                    zyoBunsu0 = "３分の１"
                    zyoBunsu1 = "３分の２"
                Case 3
                    zyodan = 200
                    zyoBunbo = 5
                    zyoBunsu0 = "５分の１"
                    zyoBunsu1 = "５分の２"
                Case 4
                    zyodan = 240
                    zyoBunbo = 6
                    zyoBunsu0 = "６分の１"
                    zyoBunsu1 = "３分の１"

            End Select
        Loop Until danBunbo <> zyoBunbo
        azzyodan = 1.05 * zyodan

        Dim nen0, nen1 As Integer
        ' Readers last year and this year. For hdan = 150 over 5 and zyodan = 140 over 7: nen0 =
        ' 30 + 20 = 50, and nen1 = 165/5*2 + 147/7*2 = 66 + 42 = 108.
        nen0 = hdan / danBunbo + zyodan / zyoBunbo
        nen1 = ahdan / danBunbo * 2 + azzyodan / zyoBunbo * 2

        monkota(13) = hdan
        monkota(14) = zyodan
        ' Denominators and last year's total for the first row of fractions in the answer.
        monkotas(15) = danBunbo.ToString
        monkotas(16) = zyoBunbo.ToString
        monkotas(17) = nen0.ToString
        ' Reduces 2/danBunbo for the answer. Even 8 gives numerator "1" over "4"; odd 5 gives "2"
        ' over "5". Slots 19/18 and 21/20 hold numerator/denominator.
        If danBunbo Mod 2 = 0 Then
            monkotas(18) = (danBunbo / 2).ToString
            monkotas(19) = "1"
        Else
            monkotas(18) = danBunbo.ToString
            monkotas(19) = "2"
        End If
        If zyoBunbo Mod 2 = 0 Then
            monkotas(20) = (zyoBunbo / 2).ToString
            monkotas(21) = "1"
        Else
            monkotas(20) = zyoBunbo.ToString
            monkotas(21) = "2"
        End If
        monkotas(22) = nen1.ToString

        bunsyou = "　ある中学校の全校生徒に新聞を読んでいるかアンケートをとったところ，昨年は男子の" + danBunsu0 + "，女子の" + zyoBunsu0 + "が読んでおり，新聞を読んでいる人数の合計は" + nen0.ToString + "人だった。今年は男子の人数が昨年より10％増え新聞を読んでいる割合も" + danBunsu1 + "となった。女子は昨年より人数が5％増え新聞を読んでいる割合も" + zyoBunsu1 + "となり，新聞を読んでいる人数の合計は" + nen1.ToString + "人となった。昨年度の男子をx人，女子をy人として連立方程式をつくり，それぞれの人数を求めなさい。"

        g.FillRectangle(Brushes.White, 0, 0, 600, 600)
        g.DrawString("６.", fnt, Brushes.Black, 0, 0)
        nakabun2(20, 0, bunsyou, 20)

    End Sub

    ''' <summary>
    ''' Draws the answers and equation system for problem monnum onto the answer image, which the
    ''' generator left blank. Values go at y = 0 and 40, the label at 80, and the braced equations
    ''' from 120, one row per 40 px. Nothing here clears img3, so the drawing depends on a generator
    ''' having run first.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button7.Click
        Select Case monnum
            Case 1
                g3.DrawString("コンサート代金　" + monkota(1).ToString + "円", fnt, Brushes.Black, 0, 0)
                g3.DrawString("バス代金　　　　" + monkota(2).ToString + "円", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                ' kakko comes before the equations because its stretched scratch image whites out
                ' a 100 by 200 area around the brace.
                kakko(0, 120)
                sikibun3(20, 120, monkotas(1))
                sikibun3(20, 160, monkotas(2))

            Case 2
                g3.DrawString("男子　" + monkota(3).ToString + "人", fnt, Brushes.Black, 0, 0)
                g3.DrawString("女子　" + monkota(4).ToString + "人", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 120)
                sikibun3(20, 120, monkotas(3))
                sikibun3(20, 160, monkotas(4))

            Case 3
                g3.DrawString("Ａ　" + monkota(5).ToString + "円", fnt, Brushes.Black, 0, 0)
                g3.DrawString("Ｂ　" + monkota(6).ToString + "円", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 120)
                sikibun3(20, 120, monkotas(5))
                sikibun3(20, 160, monkotas(6))

            Case 4
                g3.DrawString("距離　" + monkota(7).ToString + "m", fnt, Brushes.Black, 0, 0)
                g3.DrawString("速さ　分速" + monkota(8).ToString + "m", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 120)
                sikibun3(20, 120, monkotas(7))
                sikibun3(20, 160, monkotas(8))

            Case 5
                ' Problem 5 has two sub-answers, (1) braced at y = 80 and (2) at y = 240, each
                ' shifted right to x = 50 to clear the labels.
                g3.DrawString("(1)", fnt, Brushes.Black, 0, 0)
                g3.DrawString("歩いた時間　" & monkota(9) & "分", fnt, Brushes.Black, 50, 0)
                g3.DrawString("走った時間　" & monkota(10) & "分", fnt, Brushes.Black, 50, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(50, 80)
                sikibun3(70, 80, monkotas(9))
                sikibun3(70, 120, monkotas(10))

                g3.DrawString("(2)", fnt, Brushes.Black, 0, 160)
                g3.DrawString("歩いた距離　" & monkota(11) & "m", fnt, Brushes.Black, 50, 160)
                g3.DrawString("走った距離　" & monkota(12) & "m", fnt, Brushes.Black, 50, 200)
                g3.DrawString("式", fnt, Brushes.Black, 0, 240)
                kakko(50, 240)
                sikibun3(70, 240, monkotas(11))
                Dim xxk As Integer
                ' The second equation of (2), x/walking + y/running = total, is built from two
                ' chained fractions. For walking speed 80, bunsu3(70, 267, "x", "80", "", "+")
                ' returns 121 (28 + 9, plus 14 for "+"), and the y fraction starts 10 px later, at
                ' 131.
                xxk = bunsu3(70, 267, "x", monkotas(12), "", "+")
                bunsu3(xxk + 10, 267, "y", monkotas(13), "", "=" + monkotas(14))


            Case 6
                g3.DrawString("男子　" + monkota(13).ToString + "人", fnt, Brushes.Black, 0, 0)
                g3.DrawString("女子　" + monkota(14).ToString + "人", fnt, Brushes.Black, 0, 40)
                g3.DrawString("式", fnt, Brushes.Black, 0, 80)
                kakko(0, 140)
                Dim xkz As Integer
                ' Row one is 1/danBunbo x + 1/zyoBunbo y = nen0. A "1" over one digit takes 14 + 9
                ' px, moji "x" takes 17 and "+" takes 14, so the first call returns 20 + 14 + 9 +
                ' 17 + 14 = 74.
                xkz = bunsu3(20, 120, "1", monkotas(15), "x", "+")
                bunsu3(xkz + 10, 120, "1", monkotas(16), "y", "=" + monkotas(17))
                ' Row two starts with the reduced fraction for this year's boys. Six spaces in ika
                ' reserve 84 px for the "×1.1x+" text drawn next at y = 183, level with ika. The
                ' call returns 127, which puts the girls' fraction at 147; that call returns 170,
                ' so the final text goes at 165.
                xkz = bunsu3(20, 170, monkotas(19), monkotas(18), "", "      ")
                sikibun3(37, 183, "×1.1x+")
                xkz = bunsu3(xkz + 20, 170, monkotas(21), monkotas(20), "", "")
                sikibun3(xkz - 5, 183, "×1.05y=" + monkotas(22))
        End Select
    End Sub

    ''' <summary>
    ''' Offers to copy the problem image to the clipboard after a Yes/No prompt.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox1.MouseClick
        Dim ret As DialogResult
        ret = MessageBox.Show("クリックボードにコピーしますか？", "", MessageBoxButtons.YesNo,
                                MessageBoxIcon.Information)
        If ret = DialogResult.Yes Then
            With PictureBox1
                If Not (.Image Is Nothing) Then
                    ' Passing True keeps the copied image on the clipboard after the application
                    ' exits.
                    Clipboard.SetDataObject(.Image, True)
                End If
            End With
            MessageBox.Show("クリックボードにコピーしました。")
        End If
    End Sub

    ''' <summary>
    ''' Opens the form paired with the current problem number; with monnum 0, no case matches.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button9.Click
        Select Case monnum
            Case 1
                Form44.Show()
            Case 2
                Form45.Show()
            Case 3
                Form46.Show()
            Case 4
                Form47.Show()
            Case 5
                Form48.Show()
            Case 6
                Form49.Show()
        End Select
    End Sub

    ''' <summary>
    ''' Closes the six problem-specific forms that Button9 may have opened.
    ''' </summary>
    Private Sub Form41_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Form44.Close()
        Form45.Close()
        Form46.Close()
        Form47.Close()
        Form48.Close()
        Form49.Close()
    End Sub

    ''' <summary>
    ''' Builds a sheet of all six problems: each generator redraws img in turn, and the result is
    ''' copied onto canvas before the next call overwrites it. Because each generator writes its own
    ''' answer slots, all six answers remain in monkota and monkotas afterwards, while monnum and
    ''' PictureBox1 end on problem 6.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button8.Click
        Form42.Close()
        Form43.Close()
        Form42.Show()
        Dim i As Integer = 0

        ' Two columns of three: each 600 px image is scaled to 650 px, with the left column at x =
        ' 3 for problems 1, 2 and 3 and the right column at x = 653 for 4, 5 and 6, in rows
        ' starting at y = 0, 645 and 1290.
        gc.FillRectangle(Brushes.White, 0, 0, 1300, 1935)
        mon1()
        gc.DrawImage(img, 3, i, 650, 650)
        mon4()
        gc.DrawImage(img, 653, i, 650, 650)
        i = 645
        mon2()
        gc.DrawImage(img, 3, i, 650, 650)
        mon5()
        gc.DrawImage(img, 653, i, 650, 650)
        i = 1290
        mon3()
        gc.DrawImage(img, 3, i, 650, 650)
        mon6()
        gc.DrawImage(img, 653, i, 650, 650)

        ' Vertical rule between the columns over the full sheet height.
        gc.DrawLine(pen1b, 652, 0, 652, 1935)
        ' Form42 shows the canvas bitmap field itself, so a later press repaints the same object.
        Form42.PictureBox1.Image = canvas
        Form43.Show()

    End Sub


End Class

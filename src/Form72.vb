''' <summary>
''' Draws three straight lines whose coefficients come from Form51. At load, henkei writes each one
''' as a typeset equation y = (−a/b)x + d/b and prepares a blank coordinate grid. Buttons then plot
''' each line in the colour of its label. Equation text is built in layers: bun renders one integer
''' or stacked-fraction term into mgbb, stamps it onto bunvas at a given x, and returns where the
''' next term should start; henkei and tyokusuki then shrink bunvas onto canvas. henkei must run
''' first because it fills the slope and intercept fields that the plot buttons read.
''' </summary>
Public Class Form72
    Private Sub Form72_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        henkei()
    End Sub
    '----------------------------------------------------------------
    Public canvas As New Bitmap(700, 600)
    ''' <summary>
    ''' gg draws on canvas, the image shown in PictureBox1; each finished equation from bunvas is
    ''' pasted here shrunk to 300 by 200.
    ''' </summary>
    Public gg As Graphics = Graphics.FromImage(canvas)
    Private bunvas As New Bitmap(700, 400)
    ''' <summary>
    ''' bunvas holds one whole equation line; it is painted white before each equation and then
    ''' copied onto canvas.
    ''' </summary>
    Private ggb As Graphics = Graphics.FromImage(bunvas)

    Private mgaa As New Bitmap(700, 80)
    Private g As Graphics = Graphics.FromImage(mgaa)
    ''' <summary>
    ''' Scratch image for the single term bun is drawing; the whole 700-pixel-wide image is stamped
    ''' onto bunvas, so it blanks everything to the right of the term, and terms must be placed left
    ''' to right.
    ''' </summary>
    Private mgbb As New Bitmap(700, 160)
    Private gb As Graphics = Graphics.FromImage(mgbb)
    Private fntmoji As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
    Private pen As New Pen(Color.Black, 4)
    Private fnt As New Font("ＭＳ Ｐゴシック", 40)
    Private fnt2 As New Font("ＭＳ Ｐゴシック", 30)

    Private bunpen As New Pen(Color.Black, 4)
    Private mypen1 As New Pen(Color.Black, 1)
    Private mypen2 As New Pen(Color.Black, 3)
    '----------------------------------------------------------------
    Private fntz As New Font("ＭＳ Ｐ明朝", 10)
    Private s As String
    ''' <summary>
    ''' Coordinate plane at 20 pixels per unit with the origin at pixel (290, 290); plotted lines
    ''' accumulate on it until memori repaints it.
    ''' </summary>
    Private zahyou As New Bitmap(580, 580)
    Private g3 As Graphics = Graphics.FromImage(zahyou)
    ''' <summary>
    ''' Filled by henkei and read by the plot buttons; each intercept is the value of d/b.
    ''' </summary>
    Private slope1, intercept1, slope2, intercept2, slope3, intercept3 As Single
    '----------------------------------------------------------------
    Public Function bun(ByVal xx As Integer, ByVal yy As Integer, ByVal buna As Integer, ByVal bunb As Integer, ByVal fu As Integer, ByVal moji As String) As Integer
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 100)
        Dim buntop, sabun, bunx, i, non1 As Integer
        Dim a1, a2 As String

        a1 = Math.Abs(buna).ToString
        a2 = Math.Abs(bunb).ToString
        ' The sign comes from the product, so a zero value counts as negative and gets a minus
        ' whenever fu is nonzero; callers avoid this by skipping zero constants.
        If buna * bunb > 0 Then : i = 1
        Else : i = -1
        End If

        If fu = 0 Then
            buntop = 0
        Else
            If i = -1 Then
                gb.DrawString("-", fnt, Brushes.Black, 0, 23)
                ' 35 pixels are reserved for the sign glyph before the number begins.
                buntop = 35
            Else
                If fu = 1 Then
                    buntop = 0
                Else
                    gb.DrawString("+", fnt, Brushes.Black, 0, 23)
                    buntop = 35
                End If
            End If
        End If

        ' A denominator of ±1 is drawn as a plain integer, and a coefficient of 1 before a letter
        ' is dropped, so a slope of −1 shows as −x.
        If Math.Abs(bunb) = 1 Then
            If CDbl(a1) = 1 Then
                If moji = "0" Then
                    gb.DrawString(a1, fnt, Brushes.Black, buntop, 23)
                    ' Widths assume about 30 pixels per digit in the 40-point font.
                    sabun = a1.Length * 30
                    bunx = buntop + sabun
                Else
                    bunx = buntop
                End If
            Else
                gb.DrawString(a1, fnt, Brushes.Black, buntop, 23)
                sabun = a1.Length * 30
                bunx = buntop + sabun
            End If
        Else
            ' Centres the shorter of the two parts by 15 pixels per digit of difference; for 12/5,
            ' the 5 moves right by 15 and the bar is 2*30+13 = 73 wide.
            non1 = Math.Abs(a2.Length - a1.Length) * 30 / 2
            If a1.Length > a2.Length Then
                gb.DrawString(a2, fnt, Brushes.Black, 3 + buntop + non1, 45)
                gb.DrawString(a1, fnt, Brushes.Black, 3 + buntop, 0)
                sabun = a1.Length * 30 + 13
            Else
                gb.DrawString(a2, fnt, Brushes.Black, 3 + buntop, 45)
                gb.DrawString(a1, fnt, Brushes.Black, 3 + non1 + buntop, 0)
                sabun = a2.Length * 30 + 13
            End If

            gb.DrawLine(bunpen, 5 + buntop, 50, buntop + sabun, 50)
            ' The 4-pixel pullback keeps a following letter close to the fraction bar.
            bunx = buntop + sabun - 4
        End If

        If moji = "0" Then
        Else
            gb.DrawString(moji, fntmoji, Brushes.Black, bunx, 15)
            ' Advances past the letter plus a 10-pixel gap.
            bunx = bunx + moji.Length * 30 + 10
        End If

        ' The return value does not include xx.
        ggb.DrawImage(mgbb, xx, yy)
        Return bunx

    End Function
    '----------------------------------------------------------------
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        graphwrite(slope1, intercept1)
        PictureBox3.Image = zahyou
    End Sub
    '----------------------------------------------------------------
    Sub henkei()
        Dim a1 As Integer = Form51.a1
        Dim a2 As Integer = Form51.a2
        Dim a3 As Integer = Form51.a3
        Dim b1 As Integer = Form51.b1
        Dim b2 As Integer = Form51.b2
        Dim b3 As Integer = Form51.b3
        Dim bunc, bb1, bb2, bb3, low, xx, yy, i As Integer

        Dim d1 As Integer = Form51.d1
        Dim d2 As Integer = Form51.d2
        Dim d3 As Integer = Form51.d3

        gg.FillRectangle(Brushes.White, 0, 0, PictureBox1.Width, PictureBox1.Height)
        PictureBox1.Image = canvas

        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
        Dim si11, si22, si33 As Single

        ' Taken from the unreduced values, which have the same quotient as the drawn reduced
        ' fractions; a zero b yields Infinity or NaN rather than an exception, because / works in
        ' floating point.
        si11 = d1 / b1
        si22 = d2 / b2
        si33 = d3 / b3

        low = 1
        ' Keeps the largest factor from 1 to 10 that divides both numbers; d1 = 12 and b1 = 18
        ' give low = 6 and 2/3. Larger factors are not tried, so 22/33 stays as is. A zero d1
        ' passes every test, leaving the largest such divisor of b1.
        For i = 1 To 10
            If (Math.Abs(d1) Mod i = 0) And (Math.Abs(b1) Mod i = 0) Then
                low = i
            End If
        Next
        ' The division is exact because low divides both numbers, so converting back to Integer
        ' loses nothing.
        d1 = d1 / low
        ' The reduced denominator goes into bb1 because b1 itself is reduced again below, against
        ' a1.
        bb1 = b1 / low
        '------------------------------------------------
        low = 1
        For i = 1 To 10
            If Math.Abs(a1) Mod i = 0 And Math.Abs(b1) Mod i = 0 Then
                low = i
            End If
        Next
        ' Negation makes the slope −a1/b1; bun later picks its sign from the product with b1.
        a1 = (a1 * -1) / low
        b1 = b1 / low

        xx = 0
        yy = 50
        ggb.DrawString("(1)", fnt2, Brushes.Blue, xx, 15)
        ggb.DrawString("y", fntmoji, Brushes.Black, xx + yy, 15)
        ggb.DrawString("=", fnt, Brushes.Black, 35 + xx + yy, 22)
        ' bunc marks where the x-term ends, so the constant is placed directly after it.
        bunc = bun(70 + xx + yy, 0, a1, b1, 1, "x")
        ' fu 3 forces an explicit + or −; a zero constant is left out.
        If d1 <> 0 Then : bun(70 + bunc + xx + yy, 0, d1, bb1, 3, "0") : End If
        ' bunvas, 700 by 400, is squeezed to 300 by 200; equations 2 and 3 go to x = 190 and x =
        ' 380.
        gg.DrawImage(bunvas, 0, 0, 300, 200)
        '-----------------------------------------------------------------
        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
        ' Equation 2 repeats the same steps, labelled in red.
        low = 1
        For i = 1 To 10
            If (Math.Abs(d2) Mod i = 0) And (Math.Abs(b2) Mod i = 0) Then
                low = i
            End If
        Next
        d2 = d2 / low
        bb2 = b2 / low
        '------------------------------------------------
        low = 1
        For i = 1 To 10
            If Math.Abs(a2) Mod i = 0 And Math.Abs(b2) Mod i = 0 Then
                low = i
            End If
        Next
        a2 = (a2 * -1) / low
        b2 = b2 / low

        xx = 0
        yy = 50
        ggb.DrawString("(2)", fnt2, Brushes.Red, xx, 15)
        ggb.DrawString("y", fntmoji, Brushes.Black, xx + yy, 15)
        ggb.DrawString("=", fnt, Brushes.Black, 35 + xx + yy, 22)
        bunc = bun(70 + xx + yy, 0, a2, b2, 1, "x")
        If d2 <> 0 Then : bun(70 + bunc + xx + yy, 0, d2, bb2, 3, "0") : End If

        gg.DrawImage(bunvas, 190, 0, 300, 200)
        '-----------------------------------------------------------------
        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
        ' Equation 3 repeats the same steps, labelled in fuchsia.
        low = 1
        For i = 1 To 10
            If (Math.Abs(d3) Mod i = 0) And (Math.Abs(b3) Mod i = 0) Then
                low = i
            End If
        Next
        d3 = d3 / low
        bb3 = b3 / low
        '------------------------------------------------
        low = 1
        For i = 1 To 10
            If Math.Abs(a3) Mod i = 0 And Math.Abs(b3) Mod i = 0 Then
                low = i
            End If
        Next
        a3 = (a3 * -1) / low
        b3 = b3 / low

        xx = 0
        yy = 50
        ggb.DrawString("(3)", fnt2, Brushes.Fuchsia, xx, 15)
        ggb.DrawString("y", fntmoji, Brushes.Black, xx + yy, 15)
        ggb.DrawString("=", fnt, Brushes.Black, 35 + xx + yy, 22)
        bunc = bun(70 + xx + yy, 0, a3, b3, 1, "x")
        If d3 <> 0 Then : bun(70 + bunc + xx + yy, 0, d3, bb3, 3, "0") : End If
        gg.DrawImage(bunvas, 380, 0, 300, 200)

        ' Repaints the grid, so any earlier plots are erased whenever the equations are rebuilt.
        memori()

        ' After its second reduction, a1/b1 still equals −a/b of the original input.
        slope1 = a1 / b1
        intercept1 = si11
        slope2 = a2 / b2
        intercept2 = si22
        slope3 = a3 / b3
        intercept3 = si33
        PictureBox3.Image = zahyou

    End Sub
    ''' <summary>
    ''' Grid lines fall every 20 pixels starting at 10, heavy axes pass through pixel 290, and
    ''' labels mark every second unit.
    ''' </summary>
    Sub memori()
        g3.FillRectangle(Brushes.White, 0, 0, 580, 580)
        g3.DrawRectangle(mypen2, 0, 0, 578, 578)
        For i = 0 To 29
            g3.DrawLine(mypen1, i * 20 + 10, 0, i * 20 + 10, 580)
        Next
        For i = 0 To 29
            g3.DrawLine(mypen1, 0, i * 20 + 10, 580, i * 20 + 10)
        Next
        g3.DrawLine(mypen2, 290, 0, 290, 580)
        g3.DrawLine(mypen2, 0, 290, 580, 290)

        For i = 0 To 28 Step 2
            ' Value v has its vertical line at pixel 290+20v; i*20 = 280+20v puts its label 10
            ' pixels left of that line.
            s = CStr(i - 14)
            ' Two leading spaces roughly right-align one-character labels with two-character ones.
            If s.Length = 1 Then s = "  " & s
            g3.DrawString(s, fntz, Brushes.Black, i * 20, 294)
        Next

        ' Labels −2 to −14 sit 6 pixels above their lines at 290+20i; 0 is already drawn by the
        ' x-axis loop.
        For i = 2 To 14 Step 2
            s = CStr(i)
            s = "-" & s
            If s.Length = 2 Then s = "  " & s
            g3.DrawString(s, fntz, Brushes.Black, 265, 284 + i * 20)
        Next

        ' Value 14−i has its line at 10+20i, and its label starts 8 pixels above it.
        For i = 0 To 12 Step 2
            s = CStr(14 - i)
            If s.Length = 1 Then s = "  " & s
            g3.DrawString(s, fntz, Brushes.Black, 270, 2 + i * 20)
        Next

    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        graphwrite3(slope3, intercept3)
        PictureBox3.Image = zahyou
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        graphwrite2(slope2, intercept2)
        PictureBox3.Image = zahyou
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Erases all plotted lines by repainting the bare grid.
        memori()
        PictureBox3.Image = zahyou
    End Sub


    ''' <summary>
    ''' Maps x = −15, 0 and 15 to pixels using px = 290+20x and py = 290−20y; with slope 0.5 and
    ''' intercept 1, the points are (−10, 420), (290, 270) and (590, 120). Points off the 580-pixel
    ''' image are clipped.
    ''' </summary>
    Public Sub graphwrite(a1 As Single, b1 As Single)
        Dim asi As Integer = 290
        Dim aro As Integer = 290
        Dim a As New Point(-300 + asi, aro - (a1 * -15 + b1) * 20)
        Dim b As New Point(0 + asi, aro - (b1) * 20)
        Dim c As New Point(300 + asi, aro - (a1 * 15 + b1) * 20)
        Dim ptn() As Point = {a, b, c}
        Dim myPen As New Pen(Color.Blue, 2)
        ' The three points are collinear, so the cardinal spline through them is a straight
        ' segment.
        g3.DrawCurve(myPen, ptn, 0.5F)
        myPen.Dispose()
        PictureBox3.Image = zahyou
    End Sub

    Public Sub graphwrite2(a1 As Single, b1 As Single)
        Dim asi As Integer = 290
        Dim aro As Integer = 290
        Dim a As New Point(-300 + asi, aro - (a1 * -15 + b1) * 20)
        Dim b As New Point(0 + asi, aro - (b1) * 20)
        Dim c As New Point(300 + asi, aro - (a1 * 15 + b1) * 20)
        Dim ptn() As Point = {a, b, c}
        Dim myPen As New Pen(Color.Red, 2)
        g3.DrawCurve(myPen, ptn, 0.5F)
        myPen.Dispose()
        PictureBox3.Image = zahyou
    End Sub
    Public Sub graphwrite3(a1 As Single, b1 As Single)
        Dim asi As Integer = 290
        Dim aro As Integer = 290
        Dim a As New Point(-300 + asi, aro - (a1 * -15 + b1) * 20)
        Dim b As New Point(0 + asi, aro - (b1) * 20)
        Dim c As New Point(300 + asi, aro - (a1 * 15 + b1) * 20)
        Dim ptn() As Point = {a, b, c}
        Dim myPen As New Pen(Color.Fuchsia, 2)
        g3.DrawCurve(myPen, ptn, 0.5F)
        myPen.Dispose()
        PictureBox3.Image = zahyou
    End Sub

    ''' <summary>
    ''' Draws a single equation at (xx, yy) on canvas: x = da/fa when ba is 0, and otherwise y =
    ''' (−fa/ba)x + da/ba with zero parts omitted. It returns buntop, a width measured in bunvas
    ''' pixels.
    ''' </summary>
    Function tyokusuki(ByVal xx As Integer, ByVal yy As Integer, ByVal fa As Integer, ByVal ba As Integer, ByVal da As Integer) As Integer
        Dim bunx, aa, ba1, bun3, da1, da3, fa2, buntop As Integer
        Dim low, i As Integer
        buntop = 0
        bunx = 0
        '--------------------------------------------------------
        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
        low = 1
        For i = 1 To 10
            If (Math.Abs(da) Mod i = 0) And (Math.Abs(ba) Mod i = 0) Then
                low = i
            End If
        Next
        da1 = da / low
        ba1 = ba / low
        low = 1

        For i = 1 To 10
            If Math.Abs(fa) Mod i = 0 And Math.Abs(ba) Mod i = 0 Then
                low = i
            End If
        Next
        aa = (fa * -1) / low
        bun3 = ba / low

        '-------------------------------------------------------
        If ba = 0 Then
            ggb.DrawString("x", fntmoji, Brushes.Black, 0, 15)
            ggb.DrawString("=", fnt, Brushes.Black, 35, 22)
            If da = 0 Then
                ggb.DrawString("0", fnt, Brushes.Black, 70, 22)
                ' The 105 pixels are 70 for the "x =" part plus about 35 for the single digit.
                buntop = 105
            Else
                low = 1
                For i = 1 To 10
                    If Math.Abs(da) Mod i = 0 And Math.Abs(fa) Mod i = 0 Then
                        low = i
                    End If
                Next
                da3 = da / low
                fa2 = fa / low

                bunx = bun(70, 0, da3, fa2, 1, "0")
                ' bun measures from its start at 70, so adding 70 gives the full width.
                buntop = 70 + bunx
            End If
        Else
            ggb.DrawString("y", fntmoji, Brushes.Black, 0, 15)
            ggb.DrawString("=", fnt, Brushes.Black, 35, 22)

            If fa = 0 Then
                If da = 0 Then
                    ggb.DrawString("0", fnt, Brushes.Black, 70, 22)
                    buntop = 105
                Else
                    bunx = bun(70 + bunx, 0, da1, ba1, 1, "0")
                    buntop = buntop + bunx
                End If
            Else
                bunx = bun(70, 0, aa, bun3, 1, "x")
                buntop = bunx - 35

                If da = 0 Then
                Else
                    ' The constant starts where the x-term ended and always shows its sign.
                    bunx = bun(70 + bunx, 0, da1, ba1, 3, "0")
                    buntop = buntop + bunx - 35
                End If
            End If
        End If

        gg.DrawImage(bunvas, xx, yy, 300, 200)
        Return buntop
    End Function

End Class

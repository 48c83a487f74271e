Public Class Form71
    ''' <summary>
    ''' Whole drawing surface for PictureBox1; henkei places the three rendered equations side by
    ''' side on it, each one scaled down.
    ''' </summary>
    Public canvas As Bitmap = New Bitmap(700, 600)
    Public gg As Graphics = Graphics.FromImage(canvas)
    ''' <summary>
    ''' Scratch surface where one equation is assembled at full size, before it is shrunk onto
    ''' canvas.
    ''' </summary>
    Dim bunvas As Bitmap = New Bitmap(700, 400)
    Dim ggb As Graphics = Graphics.FromImage(bunvas)
    Dim mgaa As Bitmap = New Bitmap(700, 80)
    Dim g As Graphics = Graphics.FromImage(mgaa)
    ''' <summary>
    ''' Per-term scratch bitmap that bun paints one signed fraction into, before copying it onto
    ''' bunvas.
    ''' </summary>
    Dim mgbb As Bitmap = New Bitmap(700, 160)
    Dim gb As Graphics = Graphics.FromImage(mgbb)
    Dim fntmoji As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
    Dim pen As Pen = New Pen(Color.Black, 4)
    Dim fnt As New Font("ＭＳ Ｐゴシック", 40)
    Dim fnt2 As New Font("ＭＳ Ｐゴシック", 30)
    Dim bunpen As New Pen(Color.Black, 4)
    Dim mypen1 As New Pen(Color.Black, 1)
    Dim mypen2 As New Pen(Color.Black, 3)
    Dim fntz As New Font("ＭＳ Ｐ明朝", 10)
    Dim s As String
    ''' <summary>
    ''' Coordinate grid bitmap shown in PictureBox3. Its origin is at pixel (290,290), one unit is
    ''' 20 px, and y grows upward. Plotted lines pile up on it until memori clears it.
    ''' </summary>
    Dim zahyou As Bitmap = New Bitmap(580, 580)
    Dim g3 As Graphics = Graphics.FromImage(zahyou)
    ''' <summary>
    ''' Slopes and intercepts of the three lines. henkei fills them and the button handlers read
    ''' them, so no line can be plotted before the form has loaded.
    ''' </summary>
    Dim slope1 As Single

    Dim intercept1 As Single


    Dim slope2 As Single
    Dim intercept2 As Single


    Dim slope3 As Single
    Dim intercept3 As Single
    ''' <summary>
    ''' The coefficients are read from Form51 only here, so later changes there show up only when
    ''' the form loads again.
    ''' </summary>
    Private Sub Form71_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        henkei()

    End Sub

    ''' <summary>
    ''' Draws buna/bunb with an optional sign and an optional trailing variable moji into mgbb, then
    ''' copies that to bunvas at (xx,yy). It returns the width used, which callers add to the next
    ''' term's x. fu=0 draws no sign, fu=1 draws only a minus, and other values always draw + or -.
    ''' moji="0" means no variable.
    ''' </summary>
    Function bun(ByVal xx As Integer, ByVal yy As Integer, ByVal buna As Integer, ByVal bunb As Integer, ByVal fu As Integer, ByVal moji As String) As Integer
        ' Only the top 100 rows are cleared, but mgbb is copied whole. Each call therefore covers
        ' bunvas with opaque white from xx rightward, so the terms must be drawn left to right.
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 100)
        Dim bunblength As Integer
        Dim bunalength As Integer
        Dim bunkori As Integer
        Dim zenx As Integer
        Dim busu2 As String
        Dim fugou As Integer
        Dim busu1 As String

        busu1 = Math.Abs(buna).ToString()
        busu2 = Math.Abs(bunb).ToString()
        ' A zero numerator or denominator gives a product of 0, so the term counts as negative
        ' here.
        If buna * bunb > 0 Then
            fugou = 1
        Else
            fugou = -1
        End If
        ' A sign glyph takes 35 px, and zenx shifts everything after it by that much.
        If fu = 0 Then
            zenx = 0
        Else
            If fugou = -1 Then
                gb.DrawString("-", fnt, Brushes.Black, 0, 23)
                zenx = 35
            Else
                If fu = 1 Then
                    zenx = 0
                Else
                    gb.DrawString("+", fnt, Brushes.Black, 0, 23)
                    zenx = 35
                End If
            End If
        End If
        ' Denominator ±1: the value is drawn as a whole number at 30 px per digit.
        If Math.Abs(bunb) = 1 Then
            ' This compares a string with a number through implicit conversion. A coefficient of 1
            ' in front of a variable is omitted, so "x" is drawn instead of "1x".
            If busu1 = 1 Then
                If moji = "0" Then
                    gb.DrawString(busu1, fnt, Brushes.Black, zenx, 23)
                    bunalength = busu1.Length * 30
                    bunkori = zenx + bunalength
                Else
                    bunkori = zenx
                End If


            Else

                gb.DrawString(busu1, fnt, Brushes.Black, zenx, 23)
                bunalength = busu1.Length * 30
                bunkori = zenx + bunalength
            End If

        Else


            ' Centres the shorter of numerator and denominator. Example: 12/5 gives (2-1)*30/2 =
            ' 15, so the 5 sits 15 px to the right under the 12, and the bar is 2*30+13 = 73 px
            ' long.
            bunblength = Math.Abs(busu2.Length - busu1.Length) * 30 / 2
            If busu1.Length > busu2.Length Then

                gb.DrawString(busu2, fnt, Brushes.Black, 3 + zenx + bunblength, 45)
                gb.DrawString(busu1, fnt, Brushes.Black, 3 + zenx, 0)
                bunalength = busu1.Length * 30 + 13
            Else

                gb.DrawString(busu2, fnt, Brushes.Black, 3 + zenx, 45)
                gb.DrawString(busu1, fnt, Brushes.Black, 3 + bunblength + zenx, 0)
                bunalength = busu2.Length * 30 + 13
            End If
            ' Fraction bar at y=50, between the numerator at y=0 and the denominator at y=45.
            gb.DrawLine(bunpen, 5 + zenx, 50, zenx + bunalength, 50)
            ' Pulls the next glyph 4 px back toward the bar.
            bunkori = zenx + bunalength - 4

        End If


        ' The variable is drawn in the italic font after the number. It advances 30 px per
        ' character plus a 10 px gap.
        If moji = "0" Then
        Else
            gb.DrawString(moji, fntmoji, Brushes.Black, bunkori, 15)
            bunkori = bunkori + moji.Length * 30 + 10
        End If
        ' The return value is measured from mgbb's left edge, not from xx.
        ggb.DrawImage(mgbb, xx, yy)
        Return bunkori
    End Function


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        graphwrite(slope1, intercept1)

        PictureBox3.Image = zahyou
    End Sub
    ''' <summary>
    ''' For each equation a x + b y = d, shows y = (-a/b) x + d/b, then stores the slope and
    ''' intercept and redraws the grid. The same steps are repeated for equations 2 and 3, with
    ''' their own offsets and colours.
    ''' </summary>
    Public Sub henkei()

        Dim bunbo1 As Integer
        Dim bunbo2 As Integer
        Dim bunbo3 As Integer

        Dim bunsi1 As Integer
        Dim bunsi2 As Integer
        Dim bunsi3 As Integer
        Dim bunbonext As Integer
        Dim bunbox As Integer
        Dim bunsix As Integer
        Dim bunboy As Integer
        Dim bunsiy As Integer
        Dim bunsimoji1 As Integer

        Dim bun1 As Single
        Dim bun2 As Single
        Dim bun3 As Single

        Dim bunsi10 As Integer
        Dim bunsi20 As Integer

        Dim bunsi30 As Integer


        bunbo1 = Form51.a1
        bunbo2 = Form51.a2
        bunbo3 = Form51.a3


        bunsi1 = Form51.b1
        bunsi2 = Form51.b2
        bunsi3 = Form51.b3


        bunsi10 = Form51.d1
        bunsi20 = Form51.d2
        bunsi30 = Form51.d3


        ' Only the area of PictureBox1 is cleared on canvas.
        gg.FillRectangle(Brushes.White, 0, 0, PictureBox1.Width, PictureBox1.Height)
        PictureBox1.Image = canvas
        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
        ' The intercept is taken before any reduction, as a floating value. Example: d=6, b=4
        ' gives 1.5.
        bun1 = bunsi10 / bunsi1
        bun2 = bunsi20 / bunsi2
        bun3 = bunsi30 / bunsi3


        bunsimoji1 = 1

        ' This keeps the largest i from 1 to 10 that divides both numbers. That is a common
        ' divisor capped at 10, not always the greatest one. A zero d is divisible by every i.
        For i As Integer = 1 To 10
            If Math.Abs(bunsi10) Mod i = 0 And Math.Abs(bunsi1) Mod i = 0 Then
                bunsimoji1 = i

            End If

        Next
        ' The constant term d/b is reduced with the original b. b itself is reduced only
        ' afterwards, for the x term.
        bunsi10 = bunsi10 / bunsimoji1
        bunsiy = bunsi1 / bunsimoji1

        bunsimoji1 = 1
        For i As Integer = 1 To 10
            If Math.Abs(bunbo1) Mod i = 0 And Math.Abs(bunsi1) Mod i = 0 Then
                bunsimoji1 = i

            End If

        Next
        ' The minus sign moves a across the equals sign. Example: a=2, b=4 gives divisor 2, so the
        ' x term becomes -1/2. The division is exact because the divisor divides a.
        bunbo1 = bunbo1 * -1 / bunsimoji1
        bunsi1 = bunsi1 / bunsimoji1
        'バツ
        bunsix = 0
        'バツ
        bunbox = 50

        ' bunsix and bunbox are x offsets here. Below, for equations 2 and 3, bunsix instead holds
        ' the reduced denominator and bunsiy/bunboy become the offsets.
        ggb.DrawString("(1)", fnt2, System.Drawing.Brushes.Blue, bunsix, 15)
        ggb.DrawString("y", fntmoji, Brushes.Black, bunsix + bunbox, 15)

        ggb.DrawString("=", fnt, Brushes.Black, 35 + bunsix + bunbox, 22)

        ' The x term's width decides where the constant term starts. The constant is skipped when
        ' d is 0, so nothing like "+0" is shown.
        bunbonext = bun(70 + bunsix + bunbox, 0, bunbo1, bunsi1, 1, "x")
        If bunsi10 <> 0 Then


            ' With fu=3 the constant always gets an explicit + or -.
            bun(70 + bunbonext + bunsix + bunbox, 0, bunsi10, bunsiy, 3, "0")
        End If

        ' The 700x400 surface is squeezed into 300x200. Equations 2 and 3 go at x=190 and x=380 on
        ' canvas, so each one overlaps the one before it.
        gg.DrawImage(bunvas, 0, 0, 300, 200)


        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
        bunsimoji1 = 1

        For i As Integer = 1 To 10
            If Math.Abs(bunsi20) Mod i = 0 And Math.Abs(bunsi2) Mod i = 0 Then
                bunsimoji1 = i

            End If

        Next
        bunsi20 = bunsi20 / bunsimoji1
        bunsix = bunsi2 / bunsimoji1

        bunsimoji1 = 1
        For i As Integer = 1 To 10
            If Math.Abs(bunbo2) Mod i = 0 And Math.Abs(bunsi2) Mod i = 0 Then
                bunsimoji1 = i

            End If

        Next
        bunbo2 = bunbo2 * -1 / bunsimoji1
        bunsi2 = bunsi2 / bunsimoji1
        'バツ
        bunsiy = 0
        'バツ
        bunboy = 50

        ggb.DrawString("(2)", fnt2, System.Drawing.Brushes.Red, bunsiy, 15)
        ggb.DrawString("y", fntmoji, Brushes.Black, bunsiy + bunboy, 15)

        ggb.DrawString("=", fnt, Brushes.Black, 35 + bunsiy + bunboy, 22)

        bunbonext = bun(70 + bunsiy + bunboy, 0, bunbo2, bunsi2, 1, "x")
        If bunsi20 <> 0 Then
            bun(70 + bunbonext + bunsiy + bunboy, 0, bunsi20, bunsix, 3, "0")

        End If
        gg.DrawImage(bunvas, 190, 0, 300, 200)





        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
        bunsimoji1 = 1
        For i As Integer = 1 To 10
            If Math.Abs(bunsi30) Mod i = 0 And Math.Abs(bunsi3) Mod i = 0 Then
                bunsimoji1 = i

            End If

        Next
        bunsi30 = bunsi30 / bunsimoji1
        bunsix = bunsi3 / bunsimoji1

        bunsimoji1 = 1
        For i As Integer = 1 To 10
            If Math.Abs(bunbo3) Mod i = 0 And Math.Abs(bunsi3) Mod i = 0 Then
                bunsimoji1 = i

            End If

        Next
        bunbo3 = bunbo3 * -1 / bunsimoji1
        bunsi3 = bunsi3 / bunsimoji1
        'バツ
        bunsiy = 0
        'バツ
        bunboy = 50

        ggb.DrawString("(3)", fnt2, System.Drawing.Brushes.Fuchsia, bunsiy, 15)
        ggb.DrawString("y", fntmoji, Brushes.Black, bunsiy + bunboy, 15)

        ggb.DrawString("=", fnt, Brushes.Black, 35 + bunsiy + bunboy, 22)

        bunbonext = bun(70 + bunsiy + bunboy, 0, bunbo3, bunsi3, 1, "x")
        If bunsi30 <> 0 Then
            bun(70 + bunbonext + bunsiy + bunboy, 0, bunsi30, bunsix, 3, "0")

        End If
        gg.DrawImage(bunvas, 380, 0, 300, 200)
        ' Redraws the empty grid, so any lines plotted earlier are removed.
        memori()

        ' Uses the reduced values, which keep the same ratio. For a=2, b=4 this gives -0.5.
        slope1 = bunbo1 / bunsi1

        intercept1 = bun1


        slope2 = bunbo2 / bunsi2


        intercept2 = bun2

        slope3 = bunbo3 / bunsi3


        intercept3 = bun3

        PictureBox3.Image = zahyou
    End Sub
    ''' <summary>
    ''' Paints the empty grid: 20 px cells, axes through pixel 290, and labels every 2 units from
    ''' -14 to 14.
    ''' </summary>
    Public Sub memori()
        g3.FillRectangle(Brushes.White, 0, 0, 580, 580)


        g3.DrawRectangle(mypen2, 0, 0, 578, 578)
        ' Lines fall at 10+20i, so i=14 lands on the axis at 290. Each line marks one whole unit.
        ' The last line, at 590, is outside the bitmap.
        For i As Integer = 0 To 29
            g3.DrawLine(mypen1, i * 20 + 10, 0, i * 20 + 10, 580)
        Next
        For i As Integer = 0 To 29
            g3.DrawLine(mypen1, 0, i * 20 + 10, 580, i * 20 + 10)
        Next
        g3.DrawLine(mypen2, 290, 0, 290, 580)
        g3.DrawLine(mypen2, 0, 290, 580, 290)
        ' x-axis labels sit at i*20, just left of their grid line, and run from -14 to 14. Single
        ' characters are padded so that they look centred.
        For i As Integer = 0 To 28 Step 2
            s = (i - 14).ToString
            If s.Length = 1 Then
                s = "  " + s

            End If
            g3.DrawString(s, fntz, Brushes.Black, i * 20, 294)

        Next
        ' Negative y labels below the axis. "-2" has two characters and gets padded.
        For i As Integer = 2 To 14 Step 2
            s = i.ToString
            s = "-" + s
            If s.Length = 2 Then
                s = "  " + s

            End If
            g3.DrawString(s, fntz, Brushes.Black, 265.0!, 284 + i * 20)

        Next

        ' Positive y labels from 14 at the top (the grid line at y=10) down to 2.
        For i As Integer = 0 To 12 Step 2
            s = (14 - i).ToString
            If s.Length = 1 Then
                s = "  " + s

            End If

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

    ''' <summary>
    ''' Clears every plotted line by repainting the empty grid.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        memori()
        PictureBox3.Image = zahyou

    End Sub
    ''' <summary>
    ''' Maps y = a1 x + b1 to pixels with x = 290 + 20x and y = 290 - 20y. Because zero is an
    ''' Object, the arithmetic is late bound, and the coordinates are converted to whole pixels.
    ''' </summary>
    Public Sub graphwrite(a1 As Single, b1 As Single)
        Dim zero As Object = 290
        Dim zero2 As Object = 290
        Dim p1 As Point
        Dim p2 As Point
        Dim p3 As Point

        ' Samples x = -15, 0 and 15, which reaches 10 px past each edge so that the line spans the
        ' grid. Example: a1=-0.5, b1=1.5 gives y pixels 110, 260 and 410.
        p1 = New Point(-300 + zero, zero2 - (a1 * -15.0! + b1) * 20.0!)
        p2 = New Point(0 + zero, zero2 - b1 * 20.0!)
        p3 = New Point(300 + zero, zero2 - (a1 * 15.0! + b1) * 20.0!)

        Dim points() As Point = {p1, p2, p3}
        Dim pn As New Pen(Color.Blue, 2)
        ' All three points lie on one straight line, so the curve through them comes out straight.
        g3.DrawCurve(pn, points, 0.5F)
        pn.Dispose()

        PictureBox3.Image = zahyou
    End Sub
    Public Sub graphwrite2(a1 As Single, b1 As Single)
        Dim zero As Object = 290
        Dim zero2 As Object = 290
        Dim pp1 As Point
        Dim pp2 As Point
        Dim pp3 As Point

        pp1 = New Point(-300 + zero, zero2 - (a1 * -15.0! + b1) * 20.0!)
        pp2 = New Point(0 + zero, zero2 - b1 * 20.0!)
        pp3 = New Point(300 + zero, zero2 - (a1 * 15.0! + b1) * 20.0!)

        Dim points() As Point = {pp1, pp2, pp3}
        Dim pn As New Pen(Color.Red, 2)
        g3.DrawCurve(pn, points, 0.5F)
        pn.Dispose()

        PictureBox3.Image = zahyou
    End Sub
    Public Sub graphwrite3(a1 As Single, b1 As Single)
        Dim zero As Object = 290
        Dim zero2 As Object = 290
        Dim p2_1 As Point
        Dim p2_2 As Point
        Dim p2_3 As Point

        p2_1 = New Point(-300 + zero, zero2 - (a1 * -15.0! + b1) * 20.0!)
        p2_2 = New Point(0 + zero, zero2 - b1 * 20.0!)
        p2_3 = New Point(300 + zero, zero2 - (a1 * 15.0! + b1) * 20.0!)

        Dim points() As Point = {p2_1, p2_2, p2_3}
        Dim pn As New Pen(Color.Fuchsia, 2)
        g3.DrawCurve(pn, points, 0.5F)
        pn.Dispose()

        PictureBox3.Image = zahyou
    End Sub

End Class

''' <summary>
''' Checks chapter 5's Form51: stored equations against answers, and that point Ａ of problems 5 and
''' 6 lies on both lines a1x+b1y=d1 and a2x+b2y=d2. It also covers the answer pane, the hint Form59,
''' the sheet Form52 with its answer sheet Form53, and the graph windows Form71 and Form72 that
''' Button10 and Button11 open. PointA reads Ａ from the problem text. Blue looks for line (1)'s
''' colour at Ａ on the graph's grid.
''' </summary>
Public Class Chapter5Tests
    <Fact>
    Sub EachProblemStoresEquationsItsAnswersSatisfy()
        Dim f = OpenChapter(Of Form51)(5)
        f.Button1.PerformClick()
        Assert.True(Holds(f.monkotas(1), f.monkota(1), f.monkota(2)))
        Assert.True(Holds(f.monkotas(2), f.monkota(1), f.monkota(2)))
        Assert.True(Holds(f.monkotas(3), f.monkota(3), f.monkota(4)))
        Assert.True(Holds("x/" & f.monkotas(4) & "+y/" & f.monkotas(5) & "=" & f.monkotas(6), f.monkota(3), f.monkota(4)))
        f.Button2.PerformClick()
        ' Problem 2 skips monkotas(7): its equations are slots 8 and 9.
        Assert.True(Holds(f.monkotas(8), f.monkota(5), f.monkota(6)))
        Assert.True(Holds(f.monkotas(9), f.monkota(5), f.monkota(6)))
        f.Button3.PerformClick()
        Assert.True(Holds(f.monkotas(10), f.monkota(7), f.monkota(8)))
        Assert.True(Holds(f.monkotas(11), f.monkota(7), f.monkota(8)))
        ' Problems 5 and 6: point Ａ lies on lines (1) and (2).
        For Each b In {f.Button5, f.Button6}
            b.PerformClick()
            Dim a = PointA(f)
            ' Ａ must satisfy both lines exactly: a1x+b1y equals d1, and a2x+b2y equals d2.
            Assert.Equal(f.d1, f.a1 * a.X + f.b1 * a.Y)
            Assert.Equal(f.d2, f.a2 * a.X + f.b2 * a.Y)
        Next
    End Sub

    Function PointA(f As Form51) As Point
        ' Ａ is the first signed integer pair in monkotas(18) for problem 5 or monkotas(21) for
        ' problem 6. For example, (3,-2) gives Point(3,-2).
        Dim m = Text.RegularExpressions.Regex.Match(f.monkotas(If(f.monnum = 5, 18, 21)), "\((-?\d+),(-?\d+)\)")
        ' If no pair matches, the empty group value makes CInt throw, which fails the test.
        Return New Point(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value))
    End Function

    <Fact>
    Sub AnswerDrawsTheCurrentProblemsAnswer()
        Dim f = OpenChapter(Of Form51)(5)
        f.Button5.PerformClick()
        Assert.Equal(0, Ink(f.PictureBox3.Image))
        f.Button7.PerformClick()
        ' The three points and the area.
        Assert.True(Ink(f.PictureBox3.Image, 0, 150) > 100)
    End Sub

    <Fact>
    Sub HintOpensTheCurrentProblemsWindow()
        Dim f = OpenChapter(Of Form51)(5)
        f.Button6.PerformClick()
        f.Button9.PerformClick()
        Assert.NotNull(Opened(Of Form59)())
        f.Close()
        Assert.Null(Opened(Of Form59)())
    End Sub

    <Fact>
    Sub SixProblemPrintFillsTheSheetAndTheAnswerSheetAndLeavesProblem6sGraph()
        Dim f = OpenChapter(Of Form51)(5)
        f.Button5.PerformClick()
        f.Button8.PerformClick()
        Assert.Same(f.canvas, Opened(Of Form52)().PictureBox1.Image)
        Dim answers = Opened(Of Form53)().PictureBox1.Image
        Assert.True(Ink(answers, 0, answers.Height \ 2) > 200)
        Assert.True(Ink(answers, answers.Height \ 2) > 200)
        ' With problem 5 chosen before printing, the print leaves Button11, which opens problem
        ' 6's graph, visible and Button10 hidden.
        Assert.True(f.Button11.Visible)
        Assert.False(f.Button10.Visible)
    End Sub

    <Fact>
    Sub GraphsDrawLine1ThroughPointAOfTheCurrentProblem()
        Dim f = OpenChapter(Of Form51)(5)
        f.Button5.PerformClick()
        f.Button10.PerformClick()
        Dim g5 = Opened(Of Form71)()
        ' Button1 of the graph window draws line (1), so blue appears at Ａ. After Button2, no blue
        ' remains near it.
        g5.Button1.PerformClick()
        Assert.True(Blue(g5.PictureBox3.Image, PointA(f)))
        g5.Button2.PerformClick()
        Assert.False(Blue(g5.PictureBox3.Image, PointA(f)))
        f.Button6.PerformClick()
        f.Button11.PerformClick()
        Dim g6 = Opened(Of Form72)()
        g6.Button1.PerformClick()
        Assert.True(Blue(g6.PictureBox3.Image, PointA(f)))
        ' tyokusuki writes 1x+0y=1 as x=1, with its value.
        g6.tyokusuki(0, 300, 1, 0, 1)
        ' A 20 by 50 region at (28,300), where the text is written, must hold more than 5 inked
        ' pixels.
        Assert.True(Ink(g6.canvas.Clone(New Rectangle(28, 300, 20, 50), g6.canvas.PixelFormat)) > 5)
    End Sub

    ''' <summary>
    ''' True when line (1), drawn in blue, passes within 3 px of the point p of the 20 px grid.
    ''' </summary>
    Function Blue(img As Image, p As Point) As Boolean
        ' The image is copied into a Bitmap so that GetPixel can read any Image.
        Dim bmp As New Bitmap(img)
        For dx = -3 To 3
            For dy = -3 To 3
                ' The grid origin is at (290,290), with 20 px per unit and y pointing up. So
                ' Ａ=(2,-1) is checked around pixel (330,310).
                Dim c = bmp.GetPixel(290 + 20 * p.X + dx, 290 - 20 * p.Y + dy)
                ' A pixel counts as blue when its blue channel is high and its red is low; green
                ' isn't checked.
                If c.B > 200 And c.R < 100 Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Sub DrawingRoutinesOfTheWindowAndTheAnswerSheet()
        Dim f = OpenChapter(Of Form51)(5)
        ' The shared drawing checks run on Form51, then on the answer sheet Form53 that Button8
        ' opens.
        ChecksDrawingRoutines(f)
        f.Button8.PerformClick()
        ChecksDrawingRoutines(Opened(Of Form53)())
    End Sub
End Class

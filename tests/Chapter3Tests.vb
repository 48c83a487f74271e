''' <summary>
''' Checks chapter 3's Form31: stored equations against answers, with problem 1 written in a and b.
''' It also checks the extra ratio row of problem 6's answer, the hint Form38 of problem 5, and the
''' sheet Form32 with its answer sheet Form33. A repeated test confirms that problem 1 never yields
''' a zero solution, and the drawing routines are checked last.
''' </summary>
Public Class Chapter3Tests
    <Fact>
    Sub EachProblemStoresEquationsItsAnswersSatisfy()
        Dim f = OpenChapter(Of Form31)(3)
        f.Button1.PerformClick()
        ' Problem 1's unknowns are a and b.
        Assert.True(Holds(f.monkotas(1).Replace("a", "x").Replace("b", "y"), f.monkota(1), f.monkota(2)))
        Assert.True(Holds(f.monkotas(2).Replace("a", "x").Replace("b", "y"), f.monkota(1), f.monkota(2)))
        f.Button2.PerformClick()
        ' From problem 2 on, the slots are offset: equations 3 and 4 pair with answers 4 and 5,
        ' and monkota(3) is not checked.
        Assert.True(Holds(f.monkotas(3), f.monkota(4), f.monkota(5)))
        Assert.True(Holds(f.monkotas(4), f.monkota(4), f.monkota(5)))
        f.Button3.PerformClick()
        Assert.True(Holds(f.monkotas(5), f.monkota(6), f.monkota(7)))
        Assert.True(Holds(f.monkotas(6), f.monkota(6), f.monkota(7)))
        f.Button4.PerformClick()
        Assert.True(Holds(f.monkotas(7), f.monkota(8), f.monkota(9)))
        Assert.True(Holds(f.monkotas(8), f.monkota(8), f.monkota(9)))
        f.Button5.PerformClick()
        Assert.True(Holds(f.monkotas(9), f.monkota(10), f.monkota(11)))
        Assert.True(Holds(f.monkotas(10), f.monkota(10), f.monkota(11)))
        f.Button6.PerformClick()
        Assert.True(Holds(f.monkotas(11), f.monkota(12), f.monkota(13)))
        Assert.True(Holds(f.monkotas(12), f.monkota(12), f.monkota(13)))
    End Sub

    <Fact>
    Sub AnswerDrawsTheCurrentProblemsAnswer()
        Dim f = OpenChapter(Of Form31)(3)
        f.Button6.PerformClick()
        Assert.Equal(0, Ink(f.PictureBox3.Image))
        f.Button7.PerformClick()
        ' Problem 6 draws a third row: the ratio form of its second equation.
        Assert.True(Ink(f.PictureBox3.Image, 200, 240) > 50)
    End Sub

    <Fact>
    Sub HintOpensTheCurrentProblemsWindow()
        Dim f = OpenChapter(Of Form31)(3)
        f.Button5.PerformClick()
        f.Button9.PerformClick()
        Assert.NotNull(Opened(Of Form38)())
        f.Close()
        Assert.Null(Opened(Of Form38)())
    End Sub

    <Fact>
    Sub SixProblemPrintFillsTheSheetAndTheAnswerSheet()
        Dim f = OpenChapter(Of Form31)(3)
        f.Button8.PerformClick()
        Assert.Same(f.canvas, Opened(Of Form32)().PictureBox1.Image)
        Dim answers = Opened(Of Form33)().PictureBox1.Image
        ' The top half and the bottom half of the answer sheet must each hold over 200 inked
        ' pixels, so neither half is left blank.
        Assert.True(Ink(answers, 0, answers.Height \ 2) > 200)
        Assert.True(Ink(answers, answers.Height \ 2) > 200)
    End Sub

    <Fact>
    Sub Problem1NeverDrawsASolutionOfZero()
        Dim f = OpenChapter(Of Form31)(3)
        For i = 1 To 300
            ' mon1 is called 300 times so that many generated systems are checked.
            f.mon1()
            ' A 0 for x or y shows as a 0 coefficient of a or b, and the system has no single solution.
            Assert.DoesNotMatch("(^|\D)0[ab]", f.monkotas(1))
            Assert.DoesNotMatch("(^|\D)0[ab]", f.monkotas(2))
        Next
    End Sub

    <Fact>
    Sub DrawingRoutinesOfTheWindowAndTheAnswerSheet()
        Dim f = OpenChapter(Of Form31)(3)
        ChecksDrawingRoutines(f)
        f.Button8.PerformClick()
        ChecksDrawingRoutines(Opened(Of Form33)())
    End Sub
End Class

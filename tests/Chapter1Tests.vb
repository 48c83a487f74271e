''' <summary>
''' Drives the chapter 1 window Form11 through its buttons and checks the state that results. The
''' tests cover the equation strings in monkotas against the answers in monkota, the answer pane
''' PictureBox3, the hint windows, the six-problem sheet and its answer sheet, and the wrapping and
''' drawing routines. Each test opens its own window with OpenChapter. It clicks Button1 to Button6
''' to pick a problem before using Button7 for the answer, Button8 for the print or Button9 for a
''' hint. Slot numbers are fixed per problem, so renumbering slots in Form11 needs matching changes
''' here.
''' </summary>
Public Class Chapter1Tests
    <Fact>
    Sub EachProblemStoresEquationsItsAnswersSatisfy()
        Dim f = OpenChapter(Of Form11)(1)
        f.Button1.PerformClick()
        ' The slots don't line up one to one: problem 1's equations are monkotas 1 and 2, but its
        ' answers are monkota 2 and 4.
        Assert.True(Holds(f.monkotas(1), f.monkota(2), f.monkota(4)))
        Assert.True(Holds(f.monkotas(2), f.monkota(2), f.monkota(4)))
        f.Button2.PerformClick()
        Assert.True(Holds(f.monkotas(3), f.monkota(5), f.monkota(6)))
        Assert.True(Holds(f.monkotas(4), f.monkota(5), f.monkota(6)))
        f.Button3.PerformClick()
        Assert.True(Holds(f.monkotas(5), f.monkota(7), f.monkota(8)))
        Assert.True(Holds(f.monkotas(6), f.monkota(7), f.monkota(8)))
        f.Button4.PerformClick()
        Assert.True(Holds(f.monkotas(7), f.monkota(9), f.monkota(10)))
        Assert.True(Holds(f.monkotas(8), f.monkota(9), f.monkota(10)))
        f.Button5.PerformClick()
        Assert.True(Holds(f.monkotas(9), f.monkota(11), f.monkota(12)))
        Assert.True(Holds(f.monkotas(10), f.monkota(11), f.monkota(12)))
        Assert.True(Holds(f.monkotas(11), f.monkota(13), f.monkota(14)))
        ' Part (2) of problem 5 is rebuilt as x/a+y/b=c from three stored pieces, slots 12 to 14,
        ' since these slots hold numbers rather than a whole equation.
        Assert.True(Holds("x/" & f.monkotas(12) & "+y/" & f.monkotas(13) & "=" & f.monkotas(14), f.monkota(13), f.monkota(14)))
        f.Button6.PerformClick()
        Assert.True(Holds(f.monkotas(15), f.monkota(15), f.monkota(16)))
        Assert.True(Holds(f.monkotas(16), f.monkota(15), f.monkota(16)))
        Assert.True(Holds(f.monkotas(17), f.monkota(17), f.monkota(18)))
        ' The same rebuilt fraction form is used for problem 6, from slots 18 to 20.
        Assert.True(Holds("x/" & f.monkotas(18) & "+y/" & f.monkotas(19) & "=" & f.monkotas(20), f.monkota(17), f.monkota(18)))
    End Sub

    <Fact>
    Sub AnswerDrawsTheCurrentProblemsAnswer()
        Dim f = OpenChapter(Of Form11)(1)
        f.Button5.PerformClick()
        ' Choosing a problem leaves the answer pane blank; only Button7 draws into it.
        Assert.Equal(0, Ink(f.PictureBox3.Image))
        f.Button7.PerformClick()
        ' Problem 5 has two parts: both halves of the pane are drawn.
        Assert.True(Ink(f.PictureBox3.Image, 0, 150) > 50)
        Assert.True(Ink(f.PictureBox3.Image, 160, 310) > 50)
    End Sub

    <Fact>
    Sub HintOpensTheCurrentProblemsWindowsAndClosesWithTheChapter()
        Dim f = OpenChapter(Of Form11)(1)
        f.Button1.PerformClick()
        f.Button9.PerformClick()
        Assert.NotNull(Opened(Of Form14)())
        f.Button6.PerformClick()
        f.Button9.PerformClick()
        Assert.NotNull(Opened(Of Form19)())
        Assert.NotNull(Opened(Of Form20)())
        ' Problem 6's hint opens Form19 and Form20 together but not Form18.
        Assert.Null(Opened(Of Form18)())
        ' Closing the chapter window also closes every hint window it opened.
        f.Close()
        Assert.Null(Opened(Of Form14)())
        Assert.Null(Opened(Of Form19)())
    End Sub

    <Fact>
    Sub SixProblemPrintFillsTheSheetAndTheAnswerSheet()
        Dim f = OpenChapter(Of Form11)(1)
        f.Button8.PerformClick()
        Dim sheet = Opened(Of Form12)()
        ' The sheet window shows the very canvas bitmap of Form11, not a copy, so drawing on
        ' canvas changes what Form12 displays.
        Assert.Same(f.canvas, sheet.PictureBox1.Image)
        ' Every one of the six 650 px cells holds a problem.
        For Each y In {0, 645, 1290}
            ' The three bands start at rows 0, 645 and 1290. The first 200 rows of each band must
            ' carry more than 500 inked pixels.
            Assert.True(Ink(f.canvas, y, y + 200) > 500)
        Next
        Dim answers = Opened(Of Form13)()
        Assert.NotNull(answers)
        ' The answer sheet's rows for problems 1 and 6 (at 20 and 630 of 800, drawn at 3/4).
        Assert.True(Ink(answers.PictureBox1.Image, 15, 75) > 50)
        Assert.True(Ink(answers.PictureBox1.Image, 472, 530) > 50)
        ' After the six-problem print, monnum ends at 6.
        Assert.Equal(6, f.monnum)
    End Sub

    <Fact>
    Sub SouthAndNorthPopulationsArePositive()
        Dim f = OpenChapter(Of Form11)(1)
        ' Repeated calls to mon6 check many generated cases. monkota(16) and monkota(18) must both
        ' stay above zero, and monkotas(16) is shown if the check fails.
        For i = 1 To 300
            f.mon6()
            Assert.True(f.monkota(16) > 0 And f.monkota(18) > 0, f.monkotas(16))
        Next
    End Sub

    <Fact>
    Sub ProblemTextWrapsByShiftJisWidth()
        ' LenB counts Shift JIS bytes: one for the half-width 3 and two for the full-width 人,
        ' giving 3.
        Assert.Equal(3, Form11.LenB("3人"))
        Dim f = OpenChapter(Of Form11)(1)
        ' Twenty full-width characters fill one line; a full stop after them is pulled up
        ' instead of starting the next line.
        Dim g = Graphics.FromImage(f.PictureBox1.Image)
        g.Clear(Color.White)
        f.nakabun2(20, 0, New String("あ"c, 20) & "。", 20)
        Assert.True(Ink(f.PictureBox1.Image, 0, 40) > 100)
        Assert.Equal(0, Ink(f.PictureBox1.Image, 40, 80))
        g.Clear(Color.White)
        ' Thirty characters need a second line, inked in rows 40 to 80, with nothing below 80, so
        ' lines here step 40 px apart.
        f.nakabun2(20, 0, New String("あ"c, 30), 20)
        Assert.True(Ink(f.PictureBox1.Image, 40, 80) > 50)
        Assert.Equal(0, Ink(f.PictureBox1.Image, 80, 120))
    End Sub

    <Fact>
    Sub DrawingRoutinesOfTheWindowAndTheAnswerSheet()
        Dim f = OpenChapter(Of Form11)(1)
        ' The shared drawing checks run on the chapter window, then on the answer sheet Form13
        ' that Button8 opens.
        ChecksDrawingRoutines(f)
        f.Button8.PerformClick()
        ChecksDrawingRoutines(Opened(Of Form13)())
    End Sub
End Class

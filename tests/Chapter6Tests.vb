''' <summary>
''' Tests the chapter 6 window Form61, which each test opens through Form1 with OpenChapter and
''' drives with PerformClick. The problem buttons store equations in monkotas and answers in
''' monkota, and Holds checks them by substituting the answers. Button7 draws the answer on
''' PictureBox3, Button9 opens a hint window, and Button8 fills the Form62 sheet and the Form63
''' answer sheet. The tests run one at a time because Opened looks through the shared
''' Application.OpenForms.
''' </summary>
Public Class Chapter6Tests
    <Fact>
    Sub EachProblemStoresEquationsItsAnswersSatisfy()
        Dim f = OpenChapter(Of Form61)(6)
        ' Hidden until a problem of this chapter needs them, which none does.
        Assert.False(f.Button10.Visible Or f.Button11.Visible)
        f.Button1.PerformClick()
        ' The two equations of a problem share one answer pair, so both must hold for the same x
        ' and y.
        Assert.True(Holds(f.monkotas(1), f.monkota(1), f.monkota(2)))
        Assert.True(Holds(f.monkotas(2), f.monkota(1), f.monkota(2)))
        f.Button2.PerformClick()
        Assert.True(Holds(f.monkotas(3), f.monkota(5), f.monkota(6)))
        Assert.True(Holds(f.monkotas(4), f.monkota(5), f.monkota(6)))
        f.Button3.PerformClick()
        Assert.True(Holds(f.monkotas(5), f.monkota(7), f.monkota(8)))
        Assert.True(Holds(f.monkotas(6), f.monkota(7), f.monkota(8)))
        f.Button5.PerformClick()
        ' The indices don't follow the button order: Button5 stores its equations at 12 and 13 and
        ' its answers at 10 and 11.
        Assert.True(Holds(f.monkotas(12), f.monkota(10), f.monkota(11)))
        Assert.True(Holds(f.monkotas(13), f.monkota(10), f.monkota(11)))
        f.Button6.PerformClick()
        Assert.True(Holds(f.monkotas(16), f.monkota(12), f.monkota(13)))
        Assert.True(Holds(f.monkotas(17), f.monkota(12), f.monkota(13)))
    End Sub

    <Fact>
    Sub AnswerDrawsTheCurrentProblemsAnswer()
        Dim f = OpenChapter(Of Form61)(6)
        f.Button4.PerformClick()
        ' Choosing a problem leaves PictureBox3 blank until Button7 draws the answer.
        Assert.Equal(0, Ink(f.PictureBox3.Image))
        f.Button7.PerformClick()
        ' The fractions of problem 4 and its x+y row.
        Assert.True(Ink(f.PictureBox3.Image, 120, 210) > 50)
    End Sub

    <Fact>
    Sub HintOpensTheCurrentProblemsWindow()
        Dim f = OpenChapter(Of Form61)(6)
        f.Button2.PerformClick()
        f.Button9.PerformClick()
        Assert.NotNull(Opened(Of Form65)())
        f.Close()
        Assert.Null(Opened(Of Form65)())
    End Sub

    <Fact>
    Sub SixProblemPrintFillsTheSheetAndTheAnswerSheet()
        Dim f = OpenChapter(Of Form61)(6)
        f.Button8.PerformClick()
        ' Assert.Same demands the very canvas bitmap, not a copy of it.
        Assert.Same(f.canvas, Opened(Of Form62)().PictureBox1.Image)
        Dim answers = CType(Opened(Of Form63)().PictureBox1.Image, Bitmap)
        ' Ink samples every other pixel, so 200 counts mean about 800 dark pixels.
        Assert.True(Ink(answers, 0, 200) > 200)
        Assert.True(Ink(answers, 200, 450) > 200)
        ' Problem 5's row of decimals starts at x 450 of the 1000 px sheet (270 on screen), with
        ' its first two characters.
        Assert.True(Ink(answers.Clone(New Rectangle(268, 345, 16, 20), answers.PixelFormat)) > 5)
    End Sub

    <Fact>
    Sub DrawingRoutinesOfTheWindowAndTheAnswerSheet()
        Dim f = OpenChapter(Of Form61)(6)
        ChecksDrawingRoutines(f)
        f.Button8.PerformClick()
        ' The answer sheet holds its own copies of the routines, so they are checked again there.
        ChecksDrawingRoutines(Opened(Of Form63)())
    End Sub
End Class

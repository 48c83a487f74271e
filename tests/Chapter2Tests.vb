''' <summary>
''' Applies the chapter 1 checks to chapter 2's window Form21: stored equations against answers, the
''' answer pane, the two hint windows of problem 3, the sheet Form22 with its answer sheet Form23,
''' and the drawing routines. Problem 3 mixes hours and minutes, so its answers are divided by 60
''' before they are checked.
''' </summary>
Public Class Chapter2Tests
    <Fact>
    Sub EachProblemStoresEquationsItsAnswersSatisfy()
        Dim f = OpenChapter(Of Form21)(2)
        f.Button1.PerformClick()
        Assert.True(Holds(f.monkotas(1), f.monkota(1), f.monkota(2)))
        Assert.True(Holds(f.monkotas(2), f.monkota(1), f.monkota(2)))
        f.Button2.PerformClick()
        Assert.True(Holds(f.monkotas(3), f.monkota(3), f.monkota(4)))
        Assert.True(Holds(f.monkotas(4), f.monkota(3), f.monkota(4)))
        f.Button3.PerformClick()
        ' Part (1) counts hours; the total time is stored in minutes, or as "1" for one hour.
        Dim hours = If(f.monkotas(6) = "1", "1", f.monkotas(6) & "/60")
        ' Part (1) answers are stored in minutes and are divided by 60 to check them in hours. The
        ' hours text is appended to monkotas(5) to complete its equation.
        Assert.True(Holds(f.monkotas(5) & hours, f.monkota(5) / 60, f.monkota(6) / 60))
        Assert.True(Holds(f.monkotas(7), f.monkota(5) / 60, f.monkota(6) / 60))
        Assert.True(Holds(f.monkotas(8), f.monkota(7), f.monkota(8)))
        ' Part (2) rebuilds x/a+y/b from slots 9 and 10, using the same hours total.
        Assert.True(Holds("x/" & f.monkotas(9) & "+y/" & f.monkotas(10) & "=" & hours, f.monkota(7), f.monkota(8)))
        f.Button4.PerformClick()
        ' Problem 4 skips monkotas(11): its equations are in slots 12 and 13.
        Assert.True(Holds(f.monkotas(12), f.monkota(9), f.monkota(10)))
        Assert.True(Holds(f.monkotas(13), f.monkota(9), f.monkota(10)))
        f.Button5.PerformClick()
        Assert.True(Holds(f.monkotas(14), f.monkota(11), f.monkota(12)))
        Assert.True(Holds(f.monkotas(15), f.monkota(11), f.monkota(12)))
        f.Button6.PerformClick()
        ' Problem 6's answers are monkota 15 and 16; slots 13 and 14 aren't checked here.
        Assert.True(Holds(f.monkotas(16), f.monkota(15), f.monkota(16)))
        Assert.True(Holds(f.monkotas(17), f.monkota(15), f.monkota(16)))
    End Sub

    <Fact>
    Sub AnswerDrawsTheCurrentProblemsAnswer()
        Dim f = OpenChapter(Of Form21)(2)
        f.Button6.PerformClick()
        Assert.Equal(0, Ink(f.PictureBox3.Image))
        f.Button7.PerformClick()
        ' The second equation of problem 6 is drawn by sikibun4 at row 160.
        Assert.True(Ink(f.PictureBox3.Image, 160, 200) > 50)
    End Sub

    <Fact>
    Sub HintOfProblem3OpensBothTimeHints()
        Dim f = OpenChapter(Of Form21)(2)
        f.Button3.PerformClick()
        f.Button9.PerformClick()
        Assert.NotNull(Opened(Of Form18)())
        Assert.NotNull(Opened(Of Form26)())
        ' Closing the chapter also closes the Form26 hint.
        f.Close()
        Assert.Null(Opened(Of Form26)())
    End Sub

    <Fact>
    Sub SixProblemPrintFillsTheSheetAndAllSixAnswers()
        Dim f = OpenChapter(Of Form21)(2)
        f.Button8.PerformClick()
        ' As in chapter 1, the sheet shows the same canvas object that the window draws on.
        Assert.Same(f.canvas, Opened(Of Form22)().PictureBox1.Image)
        Dim answers = Opened(Of Form23)().PictureBox1.Image
        ' Rows of problems 1 to 6 on the 800 px sheet, drawn at 3/4.
        For Each y In {20, 110, 210, 310, 420, 510, 600, 640}
            Assert.True(Ink(answers, y * 3 \ 4, y * 3 \ 4 + 20) > 20, "row " & y)
        Next
    End Sub

    <Fact>
    Sub DrawingRoutinesOfTheWindowAndTheAnswerSheet()
        Dim f = OpenChapter(Of Form21)(2)
        ChecksDrawingRoutines(f)
        f.Button8.PerformClick()
        ChecksDrawingRoutines(Opened(Of Form23)())
    End Sub
End Class

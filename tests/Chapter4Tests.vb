''' <summary>
''' Checks chapter 4's Form41 and uses monnum to find each problem's slots. Problem n keeps its
''' equations in monkotas 2n-1 and 2n and its answers in monkota 2n-1 and 2n. Problems 5 and 6 are
''' also checked in fraction forms rebuilt from their stored parts. The answer pane, the hint
''' Form47, the sheet Form42, the answer sheet Form43 and the drawing routines follow the chapter 1
''' pattern.
''' </summary>
Public Class Chapter4Tests
    <Fact>
    Sub EachProblemStoresEquationsItsAnswersSatisfy()
        Dim f = OpenChapter(Of Form41)(4)
        For Each b In {f.Button1, f.Button2, f.Button3, f.Button4, f.Button5}
            b.PerformClick()
            Dim n = f.monnum
            ' For problem 3, n is 3, so both arrays are read at slots 5 and 6. The equation text
            ' serves as the failure message.
            Assert.True(Holds(f.monkotas(2 * n - 1), f.monkota(2 * n - 1), f.monkota(2 * n)), f.monkotas(2 * n - 1))
            Assert.True(Holds(f.monkotas(2 * n), f.monkota(2 * n - 1), f.monkota(2 * n)), f.monkotas(2 * n))
        Next
        ' Problem 5 (2) in distances, as fractions.
        Assert.True(Holds(f.monkotas(11), f.monkota(11), f.monkota(12)))
        Assert.True(Holds("x/" & f.monkotas(12) & "+y/" & f.monkotas(13) & "=" & f.monkotas(14), f.monkota(11), f.monkota(12)))
        f.Button6.PerformClick()
        Assert.True(Holds("x/" & f.monkotas(15) & "+y/" & f.monkotas(16) & "=" & f.monkotas(17), f.monkota(13), f.monkota(14)))
        ' The second equation is rebuilt as p/q*1.1x+r/s*1.05y=total from slots 18 to 22. Each
        ' numerator slot comes after its denominator slot: 19 over 18, then 21 over 20.
        Assert.True(Holds(f.monkotas(19) & "/" & f.monkotas(18) & "*1.1x+" & f.monkotas(21) & "/" & f.monkotas(20) & "*1.05y=" & f.monkotas(22), f.monkota(13), f.monkota(14)))
    End Sub

    <Fact>
    Sub AnswerDrawsTheCurrentProblemsAnswer()
        Dim f = OpenChapter(Of Form41)(4)
        f.Button6.PerformClick()
        Assert.Equal(0, Ink(f.PictureBox3.Image))
        f.Button7.PerformClick()
        ' The second row of fractions of problem 6.
        Assert.True(Ink(f.PictureBox3.Image, 170, 230) > 50)
    End Sub

    <Fact>
    Sub HintOpensTheCurrentProblemsWindow()
        Dim f = OpenChapter(Of Form41)(4)
        f.Button4.PerformClick()
        f.Button9.PerformClick()
        ' Problem 4's hint window is Form47.
        Assert.NotNull(Opened(Of Form47)())
        f.Close()
        Assert.Null(Opened(Of Form47)())
    End Sub

    <Fact>
    Sub SixProblemPrintFillsTheSheetAndAllSixAnswers()
        Dim f = OpenChapter(Of Form41)(4)
        f.Button8.PerformClick()
        Assert.Same(f.canvas, Opened(Of Form42)().PictureBox1.Image)
        Dim answers = Opened(Of Form43)().PictureBox1.Image
        ' Rows of problems 1 to 6 on the 800 px sheet, drawn at 3/4.
        For Each y In {20, 110, 200, 290, 380, 470, 590, 640}
            Assert.True(Ink(answers, y * 3 \ 4, y * 3 \ 4 + 20) > 20, "row " & y)
        Next
    End Sub

    <Fact>
    Sub DrawingRoutinesOfTheWindowAndTheAnswerSheet()
        Dim f = OpenChapter(Of Form41)(4)
        ChecksDrawingRoutines(f)
        f.Button8.PerformClick()
        ChecksDrawingRoutines(Opened(Of Form43)())
    End Sub
End Class

' Opens the chapters as Form1 does and reads what their windows show.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helpers
    ''' <summary>
    ''' Opens a new Form1, presses its chapter button and returns the chapter window it shows.
    ''' </summary>
    Function OpenChapter(Of T As Form)(chapter As Integer) As T
        Dim f As New Form1()
        f.Show()
        CType(f.Controls("Button" & chapter), Button).PerformClick()
        Return Opened(Of T)()
    End Function

    ''' <summary>
    ''' The open window of type T, or Nothing.
    ''' </summary>
    Function Opened(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().SingleOrDefault(Function(f) f.GetType() Is GetType(T))
    End Function

    ''' <summary>
    ''' True when eq, such as "0.05x-0.03y=32" or "108(x+2)=y/3", holds for x and y.
    ''' </summary>
    Function Holds(eq As String, x As Double, y As Double) As Boolean
        Dim sides = eq.Split("="c).Select(Function(s) CDbl(New Data.DataTable().Compute(Text.RegularExpressions.Regex.Replace(s, "(?<=[\d)])(?=[xy(])", "*").Replace("x", "(" & x & ")").Replace("y", "(" & y & ")"), ""))).ToArray()
        Return Math.Abs(sides(0) - sides(1)) < 0.001
    End Function

    ''' <summary>
    ''' Counts the dark pixels of img between rows top and bottom, every other pixel.
    ''' </summary>
    Function Ink(img As Image, Optional top As Integer = 0, Optional bottom As Integer = -1) As Integer
        Dim bmp As New Bitmap(img)
        If bottom < 0 Then bottom = bmp.Height
        For y = top To bottom - 1 Step 2
            For x = 0 To bmp.Width - 1 Step 2
                If bmp.GetPixel(x, y).GetBrightness() < 0.5 Then Ink += 1
            Next
        Next
    End Function

    ''' <summary>
    ''' Checks the drawing routines that the chapter window or answer sheet f holds its own copy
    ''' of, on its answer image img3. sikibun4, where f has it, draws one row as sikibun3 does while
    ''' the row holds two x or y at most, and sets a third letter in italics where sikibun3 leaves
    ''' the rest upright. sikibun3 takes a row of 25 half-width characters whole. bunsu3 draws a
    ''' whole number (denominator "0") on img3 and leaves img alone.
    ''' </summary>
    Sub ChecksDrawingRoutines(f As Object)
        If f.GetType().GetMethod("sikibun4") IsNot Nothing Then
            For Each s In {"12=3+4", "2x+3=5", "x+y=12"}
                Assert.True(Differ(Drawn(f, "sikibun4", s), Drawn(f, "sikibun3", s)) = 0, s)
            Next
            Assert.True(Differ(Drawn(f, "sikibun4", "x+y+x=5"), Drawn(f, "sikibun3", "x+y+x=5"), True) > 0)
        End If
        Dim longRow = "0.05x+0.03y=12.5+0.01x+1"
        Assert.True(Ink(Drawn(f, "sikibun3", longRow)) > 50)
        CType(Field(f, "g"), Graphics).Clear(Color.White)
        ' siki, where a chapter window has it, wraps problem text on img as sikibun3 does.
        If f.GetType().GetMethod("siki") IsNot Nothing Then
            CallByName(f, "siki", CallType.Method, 10, 10, longRow)
            Assert.True(Ink(Field(f, "img")) > 50)
            CType(Field(f, "g"), Graphics).Clear(Color.White)
        End If
        Assert.True(Ink(Drawn(f, "bunsu3", "12", "0", "", "")) > 10)
        Assert.Equal(0, Ink(Field(f, "img")))
    End Sub

    ''' <summary>
    ''' Clears f's answer image img3, calls f's drawing routine at (10, 10) and returns a copy of img3.
    ''' </summary>
    Function Drawn(f As Object, routine As String, ParamArray args() As Object) As Bitmap
        CType(Field(f, "g3"), Graphics).Clear(Color.White)
        CallByName(f, routine, CallType.Method, New Object() {10, 10}.Concat(args).ToArray())
        Return New Bitmap(CType(Field(f, "img3"), Image))
    End Function

    Function Field(f As Object, name As String) As Object
        Return f.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    ''' <summary>
    ''' Counts, every other pixel, where a and b differ in darkness; with onlyDarkInB, only the
    ''' pixels dark in b and light in a.
    ''' </summary>
    Function Differ(a As Bitmap, b As Bitmap, Optional onlyDarkInB As Boolean = False) As Integer
        For y = 0 To a.Height - 1 Step 2
            For x = 0 To a.Width - 1 Step 2
                Dim da = a.GetPixel(x, y).GetBrightness() < 0.5, db = b.GetPixel(x, y).GetBrightness() < 0.5
                If da <> db And (db Or Not onlyDarkInB) Then Differ += 1
            Next
        Next
    End Function
End Module

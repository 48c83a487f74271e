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
End Module

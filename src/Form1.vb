''' <summary>
''' Acts as the menu of six chapters: each button calls Show on one chapter form, Form11 to Form61.
''' Show is modeless, so several chapter windows can be open at once and the menu stays usable.
''' </summary>
Public Class Form1
    ' Each chapter opens as its default instance, which the answer sheets read.
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Form11.Show()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form21.Show()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Form31.Show()
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Form41.Show()
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Form51.Show()
    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Form61.Show()
    End Sub
End Class

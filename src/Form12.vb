''' <summary>
''' Shows a finished answer sheet in PictureBox1 and offers two outputs: Button1 prints it after a
''' print dialog, and clicking the picture copies it to the clipboard after a Yes/No prompt.
''' Printing stops after one page because PrintPage never sets HasMorePages.
''' </summary>
Public Class Form12
    ' The six-problem sheet: the chapter window hands PictureBox1 its 1300x1935 canvas.
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim pd As New PrintDocument()
        AddHandler pd.PrintPage, AddressOf PrintDocument1_PrintPage
        Dim pdi As New PrintDialog()
        pdi.Document = pd

        If pdi.ShowDialog() = DialogResult.OK Then
            pd.Print()
        End If
    End Sub

    ''' <summary>
    ''' Scales the sheet to fit inside the page margins, keeping its proportions.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs)
        Dim pic As Image = PictureBox1.Image
        Dim r As Rectangle = e.MarginBounds
        ' With a 650x900 margin area, a 1300x1935 image gives min(0.5, 0.465) = 0.465 and prints
        ' at about 605x900 from the margin's corner.
        Dim bai As Double = Math.Min(r.Width / pic.Width, r.Height / pic.Height)
        e.Graphics.DrawImage(pic, r.X, r.Y, CInt(pic.Width * bai), CInt(pic.Height * bai))
    End Sub

    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        Dim result As DialogResult = MessageBox.Show("クリックボードにコピーしますか？", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

        If result = DialogResult.Yes Then
            If PictureBox1.Image IsNot Nothing Then
                Clipboard.SetDataObject(PictureBox1.Image, True)
            End If
            MessageBox.Show("クリックボードにコピーしました。")
        End If
    End Sub
End Class

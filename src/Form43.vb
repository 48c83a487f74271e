''' <summary>
''' Paints the sheet of six two-variable word problems from values copied out of Form41, shows it
''' scaled in PictureBox1, and offers printing and a clipboard copy. Form43_Load draws in a fixed
''' order: it clears img3, then for each problem draws the labels, then kakko's brace, and only then
''' the equation rows, because kakko whites out a 100x200 box. Equations are either text rows from
''' sikibun3, which wraps lines and italicises x and y, or chains of fractions from bunsu3, where
''' each call returns the x at which the next should start. All drawing goes through g3; g and g2
''' serve only the final scaling and the brace.
''' </summary>
Public Class Form43

    <DllImport("gdi32.dll")>
    Private Shared Function BitBlt(ByVal hdcDest As IntPtr,
    ByVal nXDest As Integer, ByVal nYDest As Integer,
    ByVal nWidth As Integer, ByVal nHeight As Integer,
    ByVal hdcSrc As IntPtr,
    ByVal nXSrc As Integer, ByVal nYSrc As Integer,
    ByVal dwRop As Integer) As Boolean
    End Function
    Const SRCCOPY As Integer = &HCC0020

    ''' <summary>
    ''' Set by PrintForm just before printing and disposed just after; the PrintPage handler reads
    ''' it.
    ''' </summary>
    Dim memoryImage As Bitmap

    Dim img As New Bitmap(800, 800)
    Dim g As Graphics = Graphics.FromImage(img)
    Dim img2 As New Bitmap(100, 100)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    ''' <summary>
    ''' img3 is the 1000x800 working sheet that every drawing routine writes to through g3.
    ''' </summary>
    Dim img3 As New Bitmap(1000, 800)
    Dim g3 As Graphics = Graphics.FromImage(img3)

    Dim fntc As New Font("Times New Roman", 26)
    Dim fntcc As New Font("Times New Roman", 23, FontStyle.Italic)
    Dim fnt As New Font("ＭＳ 明朝", 20)
    Dim pen2b As New Pen(Color.Black, 2)

    ''' <summary>
    ''' These are indexed 1 to 22 as copied from Form41, and element 0 is not used.
    ''' </summary>
    Dim monkota(25) As Integer
    Dim monkotas(25) As String

    ''' <summary>
    ''' Shift_JIS byte count, 2 per full-width character and 1 per ASCII one: "x+1" gives 3 and "あい"
    ''' gives 4.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function

    ''' <summary>
    ''' Returns the first iLength characters, or the whole string when it is shorter. sikibun3 uses
    ''' it to read the one character after a wrap point, which gives "" at the end of the string.
    ''' </summary>
    Public Shared Function sLeft(stTarget As String, iLength As Integer) As String
        If iLength <= stTarget.Length Then
            Return stTarget.Substring(0, iLength)
        Else
            Return stTarget
        End If
    End Function

    Public Sub PrintForm(ByVal frm As Form)
        'コントロールのイメージを取得する
        memoryImage = CaptureControl(frm)

        '印刷する
        Dim ppd As New PrintDocument()
        '印刷ページイベントハンドラの追加
        AddHandler ppd.PrintPage, AddressOf PrintDocument1_PrintPage
        Dim dlg As New PrintDialog()
        dlg.Document = ppd
        ' If the dialog is cancelled nothing prints, but the capture is still disposed below.
        If dlg.ShowDialog() = DialogResult.OK Then
            '印刷する
            ppd.Print()
        End If

        memoryImage.Dispose()
    End Sub
    ''' <summary>
    ''' Copies the control's current on-screen pixels into a new bitmap the size of its client area,
    ''' so the control must be visible and repainted first. The caller disposes the result.
    ''' </summary>
    Public Function CaptureControl(ByVal ctrl As Control) As Bitmap
        'コントロールの画像を取得
        Dim myGraphics As Graphics = ctrl.CreateGraphics()
        ' Passing myGraphics gives the bitmap the screen's resolution.
        Dim bmp As New Bitmap(ctrl.ClientRectangle.Width, ctrl.ClientRectangle.Height, myGraphics)
        Dim memoryGraphics As Graphics = Graphics.FromImage(bmp)
        Dim dc1 As IntPtr = myGraphics.GetHdc()
        Dim dc2 As IntPtr = memoryGraphics.GetHdc()
        ' SRCCOPY copies the source pixels unchanged. Each device context is released before its
        ' Graphics is disposed.
        BitBlt(dc2, 0, 0, bmp.Width, bmp.Height, dc1, 0, 0, SRCCOPY)
        myGraphics.ReleaseHdc(dc1)
        memoryGraphics.ReleaseHdc(dc2)
        memoryGraphics.Dispose()
        myGraphics.Dispose()

        Return bmp
    End Function

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        e.Graphics.DrawImage(memoryImage, 75, 75)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Button1.Hide()
        Me.BackColor = Color.White
        ' Refresh repaints the white form without its button before the capture, since
        ' CaptureControl reads the screen; the colour and button come back after printing.
        Me.Refresh()
        PrintForm(Me)
        Me.BackColor = SystemColors.Control
        Button1.Show()
    End Sub

    ''' <summary>
    ''' Draws ue over sita at (xx, yy), then optional moji and ika, and returns the right edge.
    ''' Example: bunsu3(570, 590, "1", "4", "x", "+") draws a bar to 593, puts x at 593 and "+" at
    ''' 610, and returns 624.
    ''' </summary>
    Function bunsu3(xx As Integer, yy As Integer, ue As String, sita As String, moji As String, ika As String) As Integer
        Dim uelen, sitalen, xxx, xxxx, ix, waru As Integer
        uelen = ue.Length
        sitalen = sita.Length
        ' On this branch only the numerator is drawn, with no bar. The width uelen*14-9 cancels the
        ' +9 added to the result below.
        If sita = "0" Then
            g3.DrawString(ue, fnt, Brushes.Black, xx, yy + 13)
            xxxx = uelen * 14 - 9
        Else
            If uelen >= sitalen Then
                Dim px As Integer
                Dim ue1, ue2 As String
                Dim huugou As String = ""
                Dim n, n1 As Integer
                Dim hindex As Integer
                n = -1
                n1 = 0
                ' Looks for the first x or y in the numerator. n stays -1 when there is none, and
                ' n1 raises a y 4 px more than an x.
                hindex = ue.IndexOf("x")
                px = ue.IndexOf("y")
                If hindex >= 0 And px >= 0 Then
                    If hindex < px Then
                        n = hindex
                        huugou = "x"
                    Else
                        n = px
                        huugou = "y"
                        n1 = 4
                    End If
                End If
                If hindex >= 0 And px < 0 Then
                    n = hindex
                    huugou = "x"
                End If
                If hindex < 0 And px >= 0 Then
                    n = px
                    huugou = "y"
                    n1 = 4
                End If
                If n >= 0 Then
                    Dim zz, xx1, xx2, xx3 As Integer
                    zz = ue.Length

                    ue1 = ue.Substring(0, n)
                    xx1 = LenB(ue1)
                    ' xx2 places the letter after the prefix at 27.25 px per two-byte and 14.3 px
                    ' per one-byte character, both counted from LenB and the length. xx3 adds a
                    ' 27.25 px slot for the letter, less 8 px, for the rest. For the prefix "10",
                    ' xx2 = 28.6 → 29 and xx3 = 47.85 → 48.
                    xx2 = 27.25 * (xx1 - n) + 14.3 * (2 * n - xx1)
                    xx3 = 27.25 * (xx1 - n + 1) + 14.3 * (2 * n - xx1) - 8

                    g3.DrawString(ue1, fnt, Brushes.Black, xx, yy)
                    g3.DrawString(huugou, fntcc, Brushes.Black, xx + xx2 + 1, yy - 6 - n1)
                    If zz > (n + 1) Then
                        ue2 = ue.Remove(0, n + 1)
                        g3.DrawString(ue2, fnt, Brushes.Black, xx + xx3, yy)
                    End If
                    ' Centres the denominator at 7 px per character of length difference, rounded
                    ' to Integer; "12x" over "5" gives 14.
                    waru = 14 * (uelen - sitalen) / 2
                    xxxx = uelen * 14
                    g3.DrawString(sita, fnt, Brushes.Black, xx + waru, yy + 28)
                    g3.DrawLine(pen2b, xx, yy + 27, xx + xxxx + 9, yy + 27)
                Else
                    g3.DrawString(ue, fnt, Brushes.Black, xx + 1, yy + 0)
                    waru = 14 * (uelen - sitalen) / 2
                    g3.DrawString(sita, fnt, Brushes.Black, xx + waru, yy + 28)
                    xxxx = uelen * 14
                    g3.DrawLine(pen2b, xx, yy + 27, xx + xxxx + 9, yy + 27)
                End If
            Else
                ' When the denominator is longer, the bar takes its length and the numerator is
                ' centred; a lone x or y is italic, with y 4 px higher.
                g3.DrawString(sita, fnt, Brushes.Black, xx + 1, yy + 28)
                waru = 14 * (sitalen - uelen) / 2
                If ue = "x" Then
                    g3.DrawString("x", fntcc, Brushes.Black, xx + waru, yy - 6)
                Else
                    If ue = "y" Then
                        g3.DrawString("y", fntcc, Brushes.Black, xx + waru, yy - 10)
                    Else
                        g3.DrawString(ue, fnt, Brushes.Black, xx + waru, yy + 0)
                    End If
                End If
                xxxx = sitalen * 14
                g3.DrawLine(pen2b, xx, yy + 27, xx + xxxx + 9, yy + 27)
            End If
        End If
        ' moji takes a fixed 17 px and is set 6 px down. ika is set 13 px down, beside the bar, at
        ' 14 px per character.
        If moji = "" Then
            ix = 0
        Else
            g3.DrawString(moji, fntcc, Brushes.Black, xx + xxxx + 9, yy + 6)
            ix = 17
        End If
        If ika = "" Then
            xxx = 0
        Else
            xxx = 14 * ika.Length
            g3.DrawString(ika, fnt, Brushes.Black, xx + xxxx + 9 + ix, yy + 13)
        End If
        ' The sum matches what was drawn, so callers start the next piece at the returned x plus a
        ' gap.
        bunsu3 = xx + xxxx + 9 + xxx + ix
    End Function
    ''' <summary>
    ''' Same wrapping as siki, but on the answer image with a fixed 21-character line, and
    ''' it shows the result in PictureBox3.
    ''' </summary>
    Public Sub sikibun3(ByVal xx As Integer, ByVal yy As Integer, ByVal st1 As String)
        Dim stx(15), stb, stc, std, ste, stf As String
        Dim leng(15), leng2(15) As Integer
        Dim lenc, len2, lenb4 As Integer
        Dim i, m, n, n1, n2, n3, n4, n5, hindex, px As Integer
        Dim gg As Integer = 40
        ' Each pass cuts one row from st1 and draws it 40 px (gg) below the last, for at most 13
        ' rows; the loop ends when st1 is empty.
        For i = 1 To 13
            If st1.Length > 0 Then
                If st1.Length > 21 Then
                    stx(i) = st1.Substring(0, 21)
                    leng(i) = LenB(stx(i))
                    m = 0
                    ' A 21-character row of 40 bytes or fewer grows by half the bytes missing from
                    ' 42, rounded down. For 15 full-width and 6 one-byte characters, 36 bytes give
                    ' m = 6, then (5.9)/2 = 2.95 → 3, so the row takes 24 characters.
                    If leng(i) <= (21 * 2 - 2) Then
                        m = 21 * 2 - leng(i)
                        m = (m - 0.1) / 2
                        ' Keeps 21 + m within the string; a 23-character string caps m at 2.
                        If 21 + m > st1.Length Then m = st1.Length - 21
                        stx(i) = st1.Substring(0, 21 + m)
                    End If
                    stb = st1.Remove(0, 21 + m)
                    ' Punctuation that would start the next row is moved to the end of this one.
                    If sLeft(stb, 1) = "," Or sLeft(stb, 1) = "，" Or sLeft(stb, 1) = "。" Or sLeft(stb, 1) = "｡" Then
                        stx(i) = st1.Substring(0, 21 + m + 1)
                        st1 = st1.Remove(0, 21 + m + 1)
                    Else
                        st1 = st1.Remove(0, 21 + m)
                    End If


                Else
                    stx(i) = st1
                    st1 = ""
                End If
                Dim huugou As String
                huugou = "x"
                n = -1
                If stx(i) IsNot Nothing Then
                    hindex = stx(i).IndexOf("x")
                    px = stx(i).IndexOf("y")
                    If hindex >= 0 And px >= 0 Then
                        If hindex < px Then
                            n = hindex
                            huugou = "x"
                        Else
                            n = px
                            huugou = "y"
                        End If
                    End If
                    If hindex >= 0 And px < 0 Then
                        n = hindex
                        huugou = "x"
                    End If
                    If hindex < 0 And px >= 0 Then
                        n = px
                        huugou = "y"
                    End If
                    Dim zz As Integer
                    zz = stx(i).Length
                    ' Up to two letters per row are italic. The first split gives stc and the
                    ' offset lenc, the second gives std and len2, and the remainder stf is drawn
                    ' at lenc + len2.
                    If n >= 0 Then
                        stc = stx(i).Substring(0, n)
                        n2 = LenB(stc)
                        ' For "あx", the prefix "あ" has 1 character and 2 bytes, so n3 = 27.25 → 27
                        ' and lenc = 46.5 → 46 by round-half-to-even.
                        n3 = 27.25 * (n2 - n) + 14.3 * (2 * n - n2)
                        lenc = 27.25 * (n2 - n + 1) + 14.3 * (2 * n - n2) - 8
                        g3.DrawString(stc, fnt, Brushes.Black, xx + 0, yy + (gg * (i - 1)))
                        g3.DrawString(huugou, fntcc, Brushes.Black, xx + n3 + 1, yy + (gg * (i - 1)) - 6)
                        If zz > (n + 1) Then
                            ste = stx(i).Remove(0, n + 1)
                            hindex = ste.IndexOf("x")
                            px = ste.IndexOf("y")
                            n1 = -1
                            If hindex >= 0 And px >= 0 Then
                                If hindex < px Then
                                    n1 = hindex
                                    huugou = "x"
                                Else
                                    n1 = px
                                    huugou = "y"
                                End If
                            End If
                            If hindex >= 0 And px < 0 Then
                                n1 = hindex
                                huugou = "x"
                            End If
                            If hindex < 0 And px >= 0 Then
                                n1 = px
                                huugou = "y"
                            End If
                            n4 = ste.Length
                            If n1 >= 0 Then
                                std = ste.Substring(0, n1)
                                lenb4 = LenB(std)
                                n5 = 27.25 * (lenb4 - n1) + 14.3 * (2 * n1 - lenb4)
                                len2 = 27.25 * (lenb4 - n1 + 1) + 14.3 * (2 * n1 - lenb4) - 8
                                g3.DrawString(std, fnt, Brushes.Black, xx + lenc, yy + (gg * (i - 1)))
                                g3.DrawString(huugou, fntcc, Brushes.Black, xx + lenc + n5 + 1, yy + (gg * (i - 1)) - 6)
                                If n4 > (n1 + 1) Then
                                    stf = ste.Remove(0, n1 + 1)
                                    g3.DrawString(stf, fnt, Brushes.Black, xx + lenc + len2, yy + (gg * (i - 1)))
                                End If
                            Else
                                ' When there is no second letter, the rest is drawn 2 px further
                                ' left.
                                g3.DrawString(ste, fnt, Brushes.Black, xx + lenc - 2, yy + (gg * (i - 1)))
                            End If
                        End If
                    Else
                        g3.DrawString(stx(i), fnt, Brushes.Black, xx + 0, yy + (gg * (i - 1)))
                    End If
                End If
            End If
            If st1 = "" Then Exit For
        Next
    End Sub
    ''' <summary>
    ''' The brace glyph drawn on white img2 is stretched to twice its height on img3. This covers
    ''' (xx-10, yy-10) to (xx+90, yy+190) in opaque white, so the brace must be drawn before the
    ''' equations beside it.
    ''' </summary>
    Public Sub kakko(ByVal xx As Integer, ByVal yy As Integer)
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)
        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g3.DrawImage(img2, xx - 10, yy - 10, 100, 200)

    End Sub

    Private Sub Form43_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim yy, xkz As Integer
        ' Form41's monkota 1 to 14 and monkotas 1 to 22 are copied; each problem is drawn as
        ' Form41's Button7 draws it.
        For i = 1 To 22
            monkota(i) = Form41.monkota(i)
            monkotas(i) = Form41.monkotas(i)
        Next
        ' A new Bitmap is transparent, so img3 is painted white first.
        g3.FillRectangle(Brushes.White, 0, 0, img3.Width, img3.Height)
        yy = 20
        g3.DrawString("１．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("コンサート代金　" & monkota(1) & "円", fnt, Brushes.Black, 50, yy)
        g3.DrawString("バス代金　　　　" & monkota(2) & "円", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(1))
        sikibun3(570, yy + 40, monkotas(2))

        yy = 110
        g3.DrawString("２．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("男子　" & monkota(3) & "人", fnt, Brushes.Black, 50, yy)
        g3.DrawString("女子　" & monkota(4) & "人", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(3))
        sikibun3(570, yy + 40, monkotas(4))

        yy = 200
        g3.DrawString("３．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("Ａ　" & monkota(5) & "円", fnt, Brushes.Black, 50, yy)
        g3.DrawString("Ｂ　" & monkota(6) & "円", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(5))
        sikibun3(570, yy + 40, monkotas(6))

        yy = 290
        g3.DrawString("４．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("距離　" & monkota(7) & "m", fnt, Brushes.Black, 50, yy)
        g3.DrawString("速さ　分速" & monkota(8) & "m", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(7))
        sikibun3(570, yy + 40, monkotas(8))

        ' Problem 5 has two parts; the fractions of part (2) reach about 85 px below its first row.
        yy = 380
        g3.DrawString("５．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("(1)", fnt, Brushes.Black, 50, yy)
        g3.DrawString("歩いた時間　" & monkota(9) & "分", fnt, Brushes.Black, 100, yy)
        g3.DrawString("走った時間　" & monkota(10) & "分", fnt, Brushes.Black, 100, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(9))
        sikibun3(570, yy + 40, monkotas(10))

        yy = 470
        g3.DrawString("(2)", fnt, Brushes.Black, 50, yy)
        g3.DrawString("歩いた距離　" & monkota(11) & "m", fnt, Brushes.Black, 100, yy)
        g3.DrawString("走った距離　" & monkota(12) & "m", fnt, Brushes.Black, 100, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(11))
        ' The second row is x over monkotas(12) plus y over monkotas(13), equal to monkotas(14).
        ' The y fraction starts 10 px after the edge returned by the x fraction.
        xkz = bunsu3(570, yy + 27, "x", monkotas(12), "", "+")
        bunsu3(xkz + 10, yy + 27, "y", monkotas(13), "", "=" + monkotas(14))

        ' Both equations of problem 6 are rows of fractions, 50 px apart.
        yy = 590
        g3.DrawString("６．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("男子　" & monkota(13) & "人", fnt, Brushes.Black, 50, yy)
        g3.DrawString("女子　" & monkota(14) & "人", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        ' The brace is lowered 20 px to bracket rows spread 50 px apart.
        kakko(550, yy + 20)
        ' The fractions 1 over monkotas(15) and 1 over monkotas(16) carry x and y as moji, the
        ' italic letter after the bar.
        xkz = bunsu3(570, yy, "1", monkotas(15), "x", "+")
        bunsu3(xkz + 10, yy, "1", monkotas(16), "y", "=" + monkotas(17))
        ' Six spaces as ika add 84 px to the returned edge, which the next fraction skips.
        ' "×1.1x+" is drawn by sikibun3 at yy+63, the same 13 px below the fraction's top as ika
        ' would be.
        xkz = bunsu3(570, yy + 50, monkotas(19), monkotas(18), "", "      ")
        sikibun3(587, yy + 63, "×1.1x+")
        ' The second coefficient text starts 5 px left of this fraction's returned edge.
        xkz = bunsu3(xkz + 20, yy + 50, monkotas(21), monkotas(20), "", "")
        sikibun3(xkz - 5, yy + 63, "×1.05y=" + monkotas(22))

        ' img3 (1000x800) is drawn at 600x600, as on Form33.
        g.DrawImage(img3, 0, 0, 600, 600)
        ' img3 is scaled into 600x600, by 0.6 across and 0.75 down, and img becomes PictureBox1's
        ' image, which the click handler copies.
        PictureBox1.Image = img
    End Sub


    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        'messagebox.showの戻り値を変数へセット
        Dim answer As DialogResult = MessageBox.Show(
            "クリックボードにコピーしますか？",
            "",
            MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        '押されたボタンを調べる
        If answer = DialogResult.Yes Then
            'コピーする画像の指定
            With PictureBox1
                'クリップボードへ変換
                If Not .Image Is Nothing Then
                    ' True keeps the image on the clipboard after the program exits.
                    Clipboard.SetDataObject(.Image, True)
                End If
            End With
            '終了メッセージの表記
            MessageBox.Show("クリックボードにコピーしました。")
        End If
    End Sub

End Class

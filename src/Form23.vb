''' <summary>
''' Builds a sheet of six word problems and their equations from values copied out of Form21, shows
''' it in PictureBox1, and lets the user print the form or copy the picture to the clipboard. On
''' load, each problem's labels, a brace from kakko and its equation rows from sikibun3, sikibun4
''' and bunsu3 are painted onto the 1000x800 bitmap img3 through the shared Graphics g3. The
''' finished img3 is then scaled onto img. The equation routines place italic x and y letters by
''' estimating text widths from Shift_JIS byte counts: 27.25 px per two-byte character and 14.3 px
''' per one-byte character. Printing copies the form's on-screen pixels with BitBlt and draws that
''' copy on the page.
''' </summary>
Public Class Form23
    ''' <summary>
    ''' Holds the screen copy between PrintForm and the PrintPage handler; PrintForm sets it just
    ''' before printing and disposes it right after.
    ''' </summary>
    Dim memoryImage As Bitmap
    Dim img As New Bitmap(800, 800)
    Dim g As Graphics = Graphics.FromImage(img)
    Dim img2 As New Bitmap(100, 100)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    ''' <summary>
    ''' img3 is the full-size sheet every drawing routine writes to through g3; g receives only the
    ''' final scaled copy in img, and g2 only kakko's brace in img2.
    ''' </summary>
    Dim img3 As New Bitmap(1000, 800)
    Dim g3 As Graphics = Graphics.FromImage(img3)
    ''' <summary>
    ''' fntc draws only kakko's brace, and the italic fntcc draws the x and y letters and bunsu3's
    ''' moji, a few pixels above the surrounding fnt text.
    ''' </summary>
    Dim fntc As New Font("Times New Roman", 26)
    Dim fntcc As New Font("Times New Roman", 23, FontStyle.Italic)
    ''' <summary>
    ''' fnt is the face for numbers and Japanese text; the 14, 14.3 and 27.25 px widths used below
    ''' are estimates for text in it.
    ''' </summary>
    Dim fnt As New Font("ＭＳ 明朝", 20)

    Dim pen2b As Pen = New Pen(Color.Black, 2)
    ''' <summary>
    ''' Slots 1 to 17 are filled at load; monkota holds integers shown in the problem text, and
    ''' monkotas holds strings for equations, fraction parts and some problem text.
    ''' </summary>
    Dim monkota(20) As Integer
    Dim monkotas(20) As String
    Private Const SRCCOPY As Integer = &HCC0020
    <DllImport("gdi32.dll")>
    Private Shared Function BitBlt( _
    ByVal hdcDest As IntPtr, _
    ByVal nXDest As Integer, _
    ByVal nYDest As Integer, _
    ByVal nWidth As Integer, _
    ByVal nHeight As Integer, _
    ByVal hdcSrc As IntPtr, _
    ByVal nXSrc As Integer, _
    ByVal nYSrc As Integer, _
    ByVal dwRop As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Counts Shift_JIS bytes: a full-width character counts 2 and an ASCII one 1, so "3あ" gives 3.
    ''' The width formulas below split a prefix into two-byte and one-byte characters from this
    ''' count and the string length.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Return sjisEnc.GetByteCount(stTarget)
    End Function

    ' *** sLeft[文字列関数] 機能：指定された文字列から左側の指定バイト数を取り出す
    Public Shared Function sLeft(ByVal stTarget As String, ByVal iLength As Integer) As String

        ' 指定された長さより対象文字列の長さの方が長い場合

        If iLength <= stTarget.Length Then

            ' 左側から指定バイト分の文字列を返す

            Return stTarget.Substring(0, iLength)
        Else

            ' 指定バイト数が対象文字列より長い場合、対象文字列をそのまま返す

            Return stTarget
        End If
    End Function

    ''' <summary>
    ''' Order matters: the capture is taken before Print because the PrintPage handler draws
    ''' memoryImage. It is disposed only after the dialog closes, whether or not anything was
    ''' printed.
    ''' </summary>
    Public Sub PrintForm(ByVal frm As Form)
        memoryImage = CaptureControl(frm)
        Dim pd As New PrintDocument()
        AddHandler pd.PrintPage, AddressOf PrintDocument1_PrintPage
        Dim pdi As New PrintDialog()
        pdi.Document = pd

        If pdi.ShowDialog() = DialogResult.OK Then
            pd.Print()
        End If
        memoryImage.Dispose()
    End Sub

    ''' <summary>
    ''' Copies what the control currently shows on screen rather than painting it afresh, so the
    ''' control must be visible and already repainted; Button1_Click makes sure of that. The caller
    ''' owns and disposes the returned bitmap.
    ''' </summary>
    Public Function CaptureControl(ByVal ctrl As Control) As Bitmap
        Dim graphSrc As Graphics = ctrl.CreateGraphics()
        '描写先のビットマップの作成
        Dim bmp As New Bitmap(ctrl.ClientRectangle.Width, _
                              ctrl.ClientRectangle.Height, _
                              graphSrc)
        Dim graphDest As Graphics = Graphics.FromImage(bmp)

        'コントロール全体を描写するビットマップを作成
        Dim hdcSrc As IntPtr = graphSrc.GetHdc()
        Dim hdcDest As IntPtr = graphDest.GetHdc()
        BitBlt(hdcDest, 0, 0, bmp.Width, bmp.Height, _
            hdcSrc, 0, 0, SRCCOPY)
        ' Each GetHdc is matched by a ReleaseHdc before its Graphics is disposed, because a
        ' Graphics can't be drawn on while its device context is held.
        graphSrc.ReleaseHdc(hdcSrc)
        graphDest.ReleaseHdc(hdcDest)

        'リソースを解放する
        graphDest.Dispose()
        graphSrc.Dispose()

        Return bmp
    End Function

    Private Sub PrintDocument1_PrintPage( _
       ByVal sender As System.Object, _
       ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' Draws the capture once, 75 units from the page corner; one page is printed, since
        ' HasMorePages is never set.
        e.Graphics.DrawImage(memoryImage, 75, 75)
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The button is hidden and the background made white so that neither shows on paper.
        ' Refresh repaints the form before CaptureControl reads the screen, and the original look
        ' is restored after printing.
        Button1.Hide()
        Me.BackColor = Color.White
        Me.Refresh()
        PrintForm(Me)

        Me.BackColor = SystemColors.Control
        Button1.Show()
    End Sub

    ''' <summary>
    ''' Draws the fraction ue over sita at (xx, yy) on img3, followed by optional italic moji and
    ''' plain ika, and returns the x just past everything drawn so calls can be chained. The
    ''' numerator is at yy, the bar at yy+27 and the denominator at yy+28. Example: bunsu3(570, y,
    ''' "x", "4", "", "+") draws a 14 px bar plus 9, then 14 px for "+", and returns 607.
    ''' </summary>
    Public Function bunsu3(xx As Integer, yy As Integer, ue As String, sita As String, moji As String, ika As String) As Integer
        Dim uelen As Integer = ue.Length
        Dim sitalen As Integer = sita.Length
        Dim aa As Integer, bb As Integer, suu As Integer, ss As Integer, xendx As Integer

        ' A denominator of "0" stands for a whole number: only ue is drawn, 13 px lower, level
        ' with where a bar would be, and no bar is drawn.
        If sita = "0" Then
            g3.DrawString(ue, fnt, Brushes.Black, xx, yy + 13)
            ' Subtracting 9 cancels the 9 added to every result below, so the width is 14 px per
            ' character; "5" returns xx+14.
            suu = uelen * 14 - 9
        Else
            ' When the numerator is at least as long as the denominator, the bar follows the
            ' numerator and the denominator is centred under it; otherwise the roles swap.
            If uelen >= sitalen Then
                Dim xxv As String = ""
                Dim nn As Integer = -1
                Dim xxy As Integer = -1, yyy As Integer = -1
                Dim yplus As Integer = 0
                ' Only the first x or y is italicised; any later letter stays upright in the
                ' remainder.
                xxy = ue.IndexOf("x")
                yyy = ue.IndexOf("y")
                If xxy >= 0 And yyy >= 0 Then
                    If xxy < yyy Then
                        nn = xxy : xxv = "x"
                    Else
                        ' A y is set 4 px higher than an x, at yy-10 instead of yy-6.
                        nn = yyy : xxv = "y" : yplus = 4
                    End If
                End If
                If xxy >= 0 And yyy < 0 Then nn = xxy : xxv = "x"
                If xxy < 0 And yyy >= 0 Then nn = yyy : xxv = "y" : yplus = 4
                If nn >= 0 Then
                    Dim kks As Integer = ue.Length
                    Dim kksta As String = ue.Substring(0, nn)
                    Dim kksByte As Integer = LenB(kksta)
                    ' LenB minus the length is the number of two-byte characters in the prefix,
                    ' and twice the length minus LenB is the number of one-byte characters. kksx2
                    ' also adds one 27.25 px slot for the letter, less 8 px, to place what follows
                    ' it. For "2x+1", kksx = 14.3 → 14 and kksx2 = 33.55 → 34, so x is drawn at
                    ' xx+15 and "+1" at xx+34.
                    Dim kksx As Integer = (27.25 * (kksByte - nn)) + (14.3 * ((nn * 2) - kksByte))
                    Dim kksx2 As Integer = (27.25 * (kksByte - nn + 1)) + (14.3 * ((nn * 2) - kksByte)) - 8

                    g3.DrawString(kksta, fnt, Brushes.Black, xx, yy)
                    g3.DrawString(xxv, fntcc, Brushes.Black, xx + kksx + 1, yy - 6 - yplus)
                    If kks > nn + 1 Then
                        Dim ue2 As String = ue.Remove(0, nn + 1)
                        g3.DrawString(ue2, fnt, Brushes.Black, xx + kksx2, yy)
                    End If

                    ' Centres the shorter denominator at 7 px per character of difference, rounded
                    ' to Integer. For "2x+1" over "3", ss = 21 and the bar runs from xx to xx+65.
                    ss = 14 * (uelen - sitalen) / 2
                    suu = uelen * 14
                    g3.DrawString(sita, fnt, Brushes.Black, xx + ss, yy + 28)
                    g3.DrawLine(pen2b, xx, yy + 27, xx + suu + 9, yy + 27)
                Else
                    g3.DrawString(ue, fnt, Brushes.Black, xx + 1, yy + 0)
                    ss = 14 * (uelen - sitalen) / 2
                    g3.DrawString(sita, fnt, Brushes.Black, xx + ss, yy + 28)
                    suu = uelen * 14
                    g3.DrawLine(pen2b, xx, yy + 27, xx + suu + 9, yy + 27)
                End If
            Else
                ' When the denominator is longer, it sets the bar length and the numerator is
                ' centred over it; a lone x or y numerator is drawn italic.
                g3.DrawString(sita, fnt, Brushes.Black, xx + 1, yy + 28)
                ss = 14 * (sitalen - uelen) / 2
                If ue = "x" Then
                    g3.DrawString("x", fntcc, Brushes.Black, xx + ss, yy - 6)
                ElseIf ue = "y" Then
                    g3.DrawString("y", fntcc, Brushes.Black, xx + ss, yy - 10)
                Else
                    g3.DrawString(ue, fnt, Brushes.Black, xx + ss, yy + 0)
                End If
                suu = sitalen * 14
                g3.DrawLine(pen2b, xx, yy + 27, xx + suu + 9, yy + 27)
            End If
        End If

        ' moji sits right after the bar, 6 px down, and takes a fixed 17 px whatever its length.
        ' ika follows at yy+13 and takes 14 px per character.
        If moji = "" Then
            aa = 0
        Else
            g3.DrawString(moji, fntcc, Brushes.Black, xx + suu + 9, yy + 6)
            aa = 17
        End If
        If ika = "" Then
            bb = 0
        Else
            bb = 14 * ika.Length
            g3.DrawString(ika, fnt, Brushes.Black, xx + suu + 9 + aa, yy + 13)
        End If
        xendx = xx + suu + 9 + bb + aa
        Return xendx
    End Function

    ''' <summary>
    ''' Draws one equation on a single row at (xx, yy) and italicises up to three x or y letters.
    ''' Unlike sikibun3 it never wraps, so a long string runs on to the right.
    ''' </summary>
    Public Sub sikibun4(xx As Integer, yy As Integer, st1 As String)


        Dim sta(15) As String, st2 As String, st3 As String, st4 As String, st5 As String, st6 As String, st7 As String
        Dim kks(15) As Integer, kks2(15) As Integer
        Dim kkx As Integer, kkx2 As Integer
        Dim xend2x As Integer, xend2b As Integer, xend4x As Integer, xend4x2 As Integer, xend4b As Integer
        Dim xend5x2 As Integer, xend5b2 As Integer, xend6b As Integer, xend6x As Integer, xend6x2 As Integer
        Dim st8 As String
        Dim xend3x1 As Integer, xend3b1 As Integer
        Dim nn As Integer = -1

        Dim yplus As Integer = 40
        ' The loop runs once, so every row offset yplus*(z-1) is zero.
        For z = 1 To 1
            If st1.Length > 0 Then
                sta(z) = st1
                st8 = ""
                If sta(z) IsNot vbNullString Then
                    Dim xxy As Integer = sta(z).IndexOf("x")
                    Dim yyy As Integer = sta(z).IndexOf("y")
                    If xxy >= 0 And yyy >= 0 Then
                        If xxy < yyy Then
                            nn = xxy : st8 = "x"
                        Else
                            nn = yyy : st8 = "y"
                        End If
                    End If
                    If xxy >= 0 And yyy < 0 Then nn = xxy : st8 = "x"
                    If xxy < 0 And yyy >= 0 Then nn = yyy : st8 = "y"

                    xend2b = sta(z).Length
                    ' Each level repeats one step: find the first x or y in what is left, draw the
                    ' text before it, draw the letter 6 px higher in italic, then pass the rest to
                    ' the next level. Offsets add up: st4 starts at kkx2, st6 at kkx2 + xend4x2,
                    ' and st7 at the sum of all three.
                    If nn >= 0 Then

                        st2 = sta(z).Substring(0, nn)

                        xend2x = LenB(st2)
                        kkx = (27.25 * (xend2x - nn)) + (14.3 * ((nn * 2) - xend2x))

                        kkx2 = (27.25 * (xend2x - nn + 1)) + (14.3 * ((nn * 2) - xend2x)) - 8

                        g3.DrawString(st2, fnt, Brushes.Black, xx + 0, yy + (yplus * (z - 1)))
                        g3.DrawString(st8, fntcc, Brushes.Black, xx + kkx + 1, yy + (yplus * (z - 1)) - 6)

                        If xend2b > nn + 1 Then
                            st3 = sta(z).Remove(0, nn + 1)
                            xxy = st3.IndexOf("x")
                            yyy = st3.IndexOf("y")
                            xend3x1 = -1
                            If xxy >= 0 And yyy >= 0 Then
                                If xxy < yyy Then
                                    xend3x1 = xxy : st8 = "x"
                                Else
                                    xend3x1 = yyy : st8 = "y"
                                End If
                            End If
                            If xxy >= 0 And yyy < 0 Then xend3x1 = xxy : st8 = "x"
                            If xxy < 0 And yyy >= 0 Then xend3x1 = yyy : st8 = "y"
                            xend3b1 = st3.Length
                            If xend3x1 >= 0 Then
                                st4 = st3.Substring(0, xend3x1)
                                xend4b = LenB(st4)
                                xend4x = (27.25 * (xend4b - xend3x1)) + (14.3 * ((xend3x1 * 2) - (xend4b)))
                                xend4x2 = (27.25 * (xend4b - xend3x1 + 1)) + (14.3 * ((xend3x1 * 2) - (xend4b))) - 8

                                g3.DrawString(st4, fnt, Brushes.Black, xx + kkx2, yy + (yplus * (z - 1)))
                                g3.DrawString(st8, fntcc, Brushes.Black, xx + kkx2 + xend4x + 1, yy + (yplus * (z - 1)) - 6)
                                If xend3b1 > xend3x1 + 1 Then
                                    st5 = st3.Remove(0, xend3x1 + 1)

                                    xxy = st5.IndexOf("x")
                                    yyy = st5.IndexOf("y")
                                    xend5x2 = -1
                                    If xxy >= 0 And yyy >= 0 Then
                                        If xxy < yyy Then
                                            xend5x2 = xxy : st8 = "x"
                                        Else
                                            xend5x2 = yyy : st8 = "y"
                                        End If
                                    End If
                                    If xxy >= 0 And yyy < 0 Then xend5x2 = xxy : st8 = "x"
                                    If xxy < 0 And yyy >= 0 Then xend5x2 = yyy : st8 = "y"

                                    xend5b2 = st5.Length
                                    If xend5x2 >= 0 Then
                                        st6 = st5.Substring(0, xend5x2)
                                        xend6b = LenB(st6)
                                        xend6x = (27.25 * (xend6b - xend5x2)) + (14.3 * ((xend5x2 * 2) - (xend6b)))
                                        xend6x2 = (27.25 * (xend6b - xend5x2 + 1)) + (14.3 * ((xend5x2 * 2) - (xend6b))) - 8
                                        g3.DrawString(st6, fnt, Brushes.Black, xx + kkx2 + xend4x2, yy + (yplus * (z - 1)))
                                        g3.DrawString(st8, fntcc, Brushes.Black, xx + kkx2 + xend4x2 + xend6x + 1, yy + (yplus * (z - 1)) - 6)
                                        If xend5b2 > xend5x2 + 1 Then
                                            st7 = st5.Remove(0, xend5x2 + 1)
                                            ' After the third letter there is no more splitting,
                                            ' so any further x or y is drawn upright inside st7.
                                            g3.DrawString(st7, fnt, Brushes.Black, xx + kkx2 + xend4x2 + xend6x2, yy + (yplus * (z - 1)))
                                        End If
                                    Else
                                        g3.DrawString(st5, fnt, Brushes.Black, xx + kkx2 + xend4x2, yy + (yplus * (z - 1)))
                                    End If
                                    st1 = ""
                                End If
                            Else
                                g3.DrawString(st3, fnt, Brushes.Black, xx + kkx2 - 2, yy + (yplus * (z - 1)))
                            End If
                        End If

                    Else
                        g3.DrawString(sta(z), fnt, Brushes.Black, xx + 0, yy + (yplus * (z - 1)))
                    End If
                End If

            End If

            If st1 = "" Then
                Exit For
            End If


        Next
    End Sub
    ''' <summary>
    ''' Draws an equation string as up to 13 rows, 40 px apart from (xx, yy), wrapping long text and
    ''' italicising up to two x or y letters per row. A string that wraps puts its second row at
    ''' yy+40, the height Form23_Load gives the next equation row.
    ''' </summary>
    Public Sub sikibun3(xx As Integer, yy As Integer, st1 As String)


        Dim sta(15) As String, st2 As String, st3 As String, st4 As String, st5 As String
        Dim kks(15) As Integer, kks2(15) As Integer
        Dim kkx As Integer, kkx2 As Integer
        Dim suum As Integer
        Dim xend2x As Integer, xend3x As Integer, xend2b As Integer, xend3b As Integer, xend4x As Integer, xend4x2 As Integer, xend4b As Integer
        Dim nnota As Integer, st8 As String
        Dim yplus As Integer = 40
        For z = 1 To 13
            If st1.Length > 0 Then
                ' A string of up to 21 characters becomes one row. A longer one is cut after 21
                ' characters, and more characters are taken when those 21 are narrow.
                If st1.Length > 21 Then
                    sta(z) = st1.Substring(0, 21)
                    kks(z) = LenB(sta(z))
                    suum = 0
                    ' If the first 21 characters take 40 bytes or fewer, the row grows by half the
                    ' bytes missing from 42, rounded down. The -0.1 stops round-half-to-even from
                    ' rounding odd halves up: 21 one-byte characters give 21, (20.9)/2 = 10.45 →
                    ' 10, so the row holds 31 characters.
                    If kks(z) <= 40 Then
                        suum = 42 - kks(z)
                        suum = (suum - 0.1) / 2
                        If 21 + suum > st1.Length Then suum = st1.Length - 21
                        sta(z) = st1.Substring(0, 21 + suum)

                    End If

                    st2 = st1.Remove(0, 21 + suum)
                    ' A comma, a full-width comma or either form of 。 just after the cut is moved
                    ' onto this row, so no row starts with one. At the end of the string sLeft
                    ' returns "" and nothing matches.
                    If sLeft(st2, 1) = "," Or sLeft(st2, 1) = "，" Or sLeft(st2, 1) = "。" Or sLeft(st2, 1) = "｡" Then
                        sta(z) = st1.Substring(0, 21 + suum + 1)
                        st1 = st1.Remove(0, 21 + suum + 1)
                    Else
                        st1 = st1.Remove(0, 21 + suum)
                    End If
                Else
                    sta(z) = st1
                    st1 = ""
                End If
                st8 = "x"
                nnota = -1
                If sta(z) IsNot vbNullString Then
                    Dim xxy As Integer = -1, yyy As Integer = -1

                    xxy = sta(z).IndexOf("x")
                    yyy = sta(z).IndexOf("y")
                    If xxy >= 0 And yyy >= 0 Then
                        If xxy < yyy Then
                            nnota = xxy : st8 = "x"
                        Else
                            nnota = yyy : st8 = "y"
                        End If
                    End If
                    If xxy >= 0 And yyy < 0 Then nnota = xxy : st8 = "x"
                    If xxy < 0 And yyy >= 0 Then nnota = yyy : st8 = "y"

                    xend2b = sta(z).Length
                    If nnota >= 0 Then
                        st2 = sta(z).Substring(0, nnota)
                        xend2x = LenB(st2)
                        ' Same width estimate as in bunsu3. For "あx", the prefix "あ" has 1
                        ' character and 2 bytes, so kkx = 27.25 → 27 and kkx2 = 46.5 → 46 by
                        ' round-half-to-even.
                        kkx = (27.25 * (xend2x - nnota)) + (14.3 * ((nnota * 2) - xend2x))

                        kkx2 = (27.25 * (xend2x - nnota + 1)) + (14.3 * ((nnota * 2) - xend2x)) - 8

                        g3.DrawString(st2, fnt, Brushes.Black, xx + 0, yy + (yplus * (z - 1)))
                        g3.DrawString(st8, fntcc, Brushes.Black, xx + kkx + 1, yy + (yplus * (z - 1)) - 6)

                        If xend2b > nnota + 1 Then
                            st3 = sta(z).Remove(0, nnota + 1)
                            xend3x = -1
                            xxy = st3.IndexOf("x")
                            yyy = st3.IndexOf("y")
                            If xxy >= 0 And yyy >= 0 Then
                                If xxy < yyy Then
                                    xend3x = xxy : st8 = "x"
                                Else
                                    xend3x = yyy : st8 = "y"
                                End If
                            End If
                            If xxy >= 0 And yyy < 0 Then xend3x = xxy : st8 = "x"
                            If xxy < 0 And yyy >= 0 Then xend3x = yyy : st8 = "y"
                            xend3b = st3.Length
                            If xend3x >= 0 Then
                                st4 = st3.Substring(0, xend3x)
                                xend4b = LenB(st4)
                                xend4x = (27.25 * (xend4b - xend3x)) + (14.3 * ((xend3x * 2) - xend4b))

                                xend4x2 = (27.25 * (xend4b - xend3x + 1)) + (14.3 * ((xend3x * 2) - xend4b)) - 8

                                g3.DrawString(st4, fnt, Brushes.Black, xx + kkx2, yy + (yplus * (z - 1)))
                                g3.DrawString(st8, fntcc, Brushes.Black, xx + kkx2 + xend4x + 1, yy + (yplus * (z - 1)) - 6)
                                If xend3b > xend3x + 1 Then
                                    st5 = st3.Remove(0, xend3x + 1)
                                    g3.DrawString(st5, fnt, Brushes.Black, xx + kkx2 + xend4x2, yy + (yplus * (z - 1)))
                                End If
                            Else
                                g3.DrawString(st3, fnt, Brushes.Black, xx + kkx2 - 2, yy + (yplus * (z - 1)))
                            End If
                        End If
                    Else
                        g3.DrawString(sta(z), fnt, Brushes.Black, xx + 0, yy + (yplus * (z - 1)))
                    End If
                End If
            End If

            ' The loop stops once st1 is empty; any text left after the 13th row is not drawn.
            If st1 = "" Then
                Exit For
            End If

        Next
    End Sub
    ''' <summary>
    ''' Draws a curly brace spanning two rows: the glyph is drawn on the 100x100 scratch img2, which
    ''' is cleared every call, and stretched to 100x200. img2 is opaque white, so the box from
    ''' (xx-10, yy-10) to (xx+90, yy+190) is whited out; the brace must be drawn before the
    ''' equations beside it.
    ''' </summary>
    Public Sub kakko(xx As Integer, yy As Integer)
        g2.FillRectangle(Brushes.White, 0, 0, 100, 100)

        g2.DrawString("{", fntc, Brushes.Black, 0, 0)
        g3.DrawImage(img2, xx - 10, yy - 10, 100, 200)
    End Sub

    Private Sub Form23_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim yy, kk As Integer
        ' Form21's slots 1 to 17 are copied; each problem is drawn as Form21's Button7 draws it.
        For ii = 1 To 17
            monkota(ii) = Form21.monkota(ii)
            monkotas(ii) = Form21.monkotas(ii)
        Next
        ' A new Bitmap starts transparent, so the sheet is painted white before anything else.
        g3.FillRectangle(Brushes.White, 0, 0, img3.Width, img3.Height)
        yy = 20
        g3.DrawString("１．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("大人　　" & monkota(1) & "円", fnt, Brushes.Black, 50, yy)
        g3.DrawString("中学生　" & monkota(2) & "円", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(1))
        sikibun3(570, yy + 40, monkotas(2))

        yy = 110
        g3.DrawString("２．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("部員　　" & monkota(3) & "人", fnt, Brushes.Black, 50, yy)
        g3.DrawString("画用紙　" & monkota(4) & "枚", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(3))
        sikibun3(570, yy + 40, monkotas(4))

        ' Problem 3 has two parts, and the fractions of its rows reach about 45 px below them.
        yy = 210
        g3.DrawString("３．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("(1)", fnt, Brushes.Black, 50, yy)
        g3.DrawString("時速　" & monkotas(9) & "km　" & monkota(5) & "分", fnt, Brushes.Black, 100, yy)
        g3.DrawString("時速　" & monkotas(10) & "km　" & monkota(6) & "分", fnt, Brushes.Black, 100, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        ' When monkotas(6) is "1", a "1" is appended to monkotas(5) as text. Otherwise monkotas(6)
        ' becomes a fraction over 60 at x 650, raised 15 px so that its bar falls near the middle
        ' of the text row.
        If monkotas(6) = "1" Then
            sikibun3(570, yy, monkotas(5) & "1")
        Else
            sikibun3(570, yy, monkotas(5))
            bunsu3(650, yy - 15, monkotas(6), "60", "", "")
        End If
        sikibun3(570, yy + 40, monkotas(7))

        yy = 310
        g3.DrawString("(2)", fnt, Brushes.Black, 50, yy)
        g3.DrawString("時速" & monkotas(9) & "km　" & monkota(7) & "km", fnt, Brushes.Black, 100, yy)
        g3.DrawString("時速" & monkotas(10) & "km　" & monkota(8) & "km", fnt, Brushes.Black, 100, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(8))
        ' This row is built from fractions: x over monkotas(9), then y over monkotas(10). Each one
        ' starts 10 px after the edge returned by the one before.
        kk = bunsu3(570, yy + 27, "x", monkotas(9), "", "+")
        If monkotas(11) = "1" Then
            bunsu3(kk + 10, yy + 27, "y", monkotas(10), "", "=1")
        Else
            kk = bunsu3(kk + 10, yy + 27, "y", monkotas(10), "", "=")
            bunsu3(kk + 10, yy + 27, monkotas(11), "60", "", "")
        End If

        yy = 420
        g3.DrawString("４．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("あんパン　　　" & monkota(9) & "個", fnt, Brushes.Black, 50, yy)
        g3.DrawString("クリームパン　" & monkota(10) & "個", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(12))
        sikibun3(570, yy + 40, monkotas(13))

        yy = 510
        g3.DrawString("５．", fnt, Brushes.Black, 0, yy)
        g3.DrawString(monkota(13) & "％食塩水　" & monkota(11) & "g", fnt, Brushes.Black, 50, yy)
        g3.DrawString(monkota(14) & "％食塩水　" & monkota(12) & "g", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(14))
        sikibun3(570, yy + 40, monkotas(15))

        ' monkotas(17), often over 21 characters, is drawn on one row by sikibun4.
        yy = 600
        g3.DrawString("６．", fnt, Brushes.Black, 0, yy)
        g3.DrawString("りんご　" & monkota(15) & "個", fnt, Brushes.Black, 50, yy)
        g3.DrawString("柿　　　" & monkota(16) & "個", fnt, Brushes.Black, 50, yy + 40)
        g3.DrawString("式", fnt, Brushes.Black, 500, yy)
        kakko(550, yy)
        sikibun3(570, yy, monkotas(16))
        sikibun4(570, yy + 40, monkotas(17))

        ' img3 (1000x800) is drawn at 600x600, as on Form13.
        g.DrawImage(img3, 0, 0, 600, 600)
        ' Drawing img3 at 600x600 scales it by 0.6 across and 0.75 down. img becomes what
        ' PictureBox1 shows and what the click handler copies.
        PictureBox1.Image = img
    End Sub


    ''' <summary>
    ''' Asks before copying. Passing True to SetDataObject keeps the image on the clipboard after
    ''' the program exits.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick

        '確認のメッセージボックスを表示する
        Dim result As DialogResult = MessageBox.Show("クリックボードにコピーしますか？",
            "",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Information)

        If result = DialogResult.Yes Then
            'PictureBoxに表示されている画像を取得する
            Dim img2 As System.Drawing.Image
            With PictureBox1
                img2 = .Image
            End With

            If img2 IsNot Nothing Then
                'クリップボードに画像をコピーする
                Clipboard.SetDataObject(img2, True)
            End If

            MessageBox.Show("クリックボードにコピーしました。")
        End If
    End Sub
End Class

' Reads a tab-separated log of turns, direction and torque and draws it as a torque-against-turns
' chart on a bitmap shown in PictureBox1. LoadChart finds the ranges, sizes the bitmap, then calls
' DrawChartBackground, DrawChart and DrawTrqLines in that order; the background step sets spacing
' and YScale, which the later steps reuse. The bitmap and its Graphics are fields kept between
' loads. When the bitmap is wider than the box, HScroll shifts BitmapLeft in 20-pixel steps and
' the Paint handler draws the bitmap at that offset. Option Compare Text makes the header and
' blank-line string checks case-insensitive.
Option Compare Text
Partial Public Class TrqChart
    Dim CountMin As Double
    Dim CountMax As Double
    Dim ShiftX As Int32 = 0
    Dim ChartArray() As String
    Dim TrqMax As Int32
    '0CNT	1DIR	2TRQ	3MS
    Dim IR() As Int32
    Dim IL() As Int32
    Dim FR() As Int32
    Dim FL() As Int32
    '0CNT   1DIR	2TRQ	3ACCEL
    Dim I() As Int32
    Dim F() As Int32

    Dim YScale As Double
    Dim BitmapBG As Bitmap
    Dim Graphics As Graphics
    Dim RedPen As New Pen(Color.Red, 2)
    Dim YellowPen As New Pen(Color.Yellow, 2)
    Dim RedBrush As New SolidBrush(Color.Red)
    Dim YellowBrush As New SolidBrush(Color.Yellow)
    Dim BluPen As New Pen(Color.Blue, 2)
    Dim BlueBrush As New SolidBrush(Color.Blue)
    Dim Pen As New Pen(Color.Red)
    Dim Brush As New SolidBrush(Color.Red)
    Dim multiplyValue As Int32 = 10
    Dim BitmapLeft As Int32
    Dim _bScale As Boolean = True
    Dim spacing As Int32


    ''' <summary>
    ''' Reads a tab-separated torque log and redraws the whole chart. Any error, such as a missing
    ''' file, a row with fewer than three fields, an all-blank file or a first line that is not the
    ''' header, hides the chart and the scrollbar.
    ''' </summary>
    Public Sub LoadChart(ByVal FileName As String)
        On Error GoTo L0

        Dim SR As New IO.StreamReader(AppPath & mGlobal.version & "\trqfiles\" & FileName)
        ' Rows are split on CR LF only, so a file with bare line feeds arrives as one row, fails
        ' the header check and hides the chart.
        ChartArray = Split(SR.ReadToEnd, vbCrLf)
        SR.Close()
        'remove blank lines
        Do While ChartArray(UBound(ChartArray)) = ""
            ReDim Preserve ChartArray(UBound(ChartArray) - 1)
        Loop

        CountMin = 0
        CountMax = 0
        ShiftX = 0
        TrqMax = 0
        PictureBox1.Image = Nothing
        If ChartArray(0) = "CNT" & vbTab & "DIR" & vbTab & "TRQ" Then

            '0CNT	1DIR	2TRQ	3MS
            Dim A() As String
            For i As Int32 = 1 To UBound(ChartArray)
                A = Split(ChartArray(i), vbTab)
                ' CountMin and CountMax start at 0, so the range always includes zero; CountMin
                ' drops below it only for negative counts.
                If Val(A(0)) < CountMin Then CountMin = Val(A(0))
                If Val(A(0)) > CountMax Then CountMax = Val(A(0))
                If Val(A(2)) > TrqMax Then TrqMax = Val(A(2))
            Next
        Else
            PictureBox1.Visible = False
            GoTo L0
        End If
        ' Twenty lbft of headroom is added above the peak; the label subtracts it back, e.g. peak
        ' 85 gives TrqMax 105.
        TrqMax += 20
        Label1.Text = "Turns=" & (CountMax - CountMin).ToString & "   MaxTorque = " & (TrqMax - 20).ToString
        ' Right-hand padding, e.g. 25 turns becomes 27, 40 becomes 44 and 100 becomes 105.
        If CountMax < 30 Then
            CountMax += 2
        ElseIf CountMax < 50 Then
            CountMax *= 1.1
        Else
            CountMax *= 1.05
        End If
        If CountMin < 0 Then
            ' CountMin is rounded down to a multiple of ten, e.g. -13 becomes -20, and ShiftX = 20
            ' moves count -20 to x = 0.
            CountMin = Math.Floor(CountMin / 10) * 10
            ShiftX = -CountMin
        End If
        BitmapLeft = 0
        _bScale = True
        If Machine.DPI >= 192 Then multiplyValue = 14
        ' The previous chart's drawing is released before the new one is made.
        If Graphics IsNot Nothing Then Graphics.Dispose()
        If BitmapBG IsNot Nothing Then BitmapBG.Dispose()
        ' multiplyValue is pixels per turn. If that width fits the box, the chart is squeezed to
        ' the box; otherwise the bitmap is wider, e.g. 105 turns × 10 = 1050 pixels for an
        ' 800-pixel box, and _bScale turns off.
        If CountMax <= 30 Then
            BitmapBG = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        ElseIf CountMax * multiplyValue < PictureBox1.Width Then
            BitmapBG = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Else
            _bScale = False
            BitmapBG = New Bitmap(CInt(CountMax * multiplyValue), PictureBox1.Height)
        End If
        ' This Graphics is what every drawing method below paints on.
        Graphics = Drawing.Graphics.FromImage(BitmapBG)
        Dim BG As New SolidBrush(Color.White)
        Graphics.FillRectangle(BG, 0, 0, BitmapBG.Width, BitmapBG.Height)
        BG.Dispose()
        DrawChartBackground()
        DrawChart()
        DrawTrqLines()
        PictureBox1.Visible = True
        HScroll.Visible = True
        Exit Sub

L0:
        PictureBox1.Visible = False
        HScroll.Visible = False

    End Sub


    Private Sub DrawTrqLines()
        Dim BlackFont As New Font("Tahoma", 9, FontStyle.Regular)
        Dim BlackBrush As New SolidBrush(Color.Black)

        Dim GrayPen As New Pen(Color.Gray)
        Dim zeroY As Int32 = PictureBox1.Height - 15
        If Machine.DPI >= 192 Then zeroY -= 15

        ' YScale is pixels per lbft, so TrqMax lands at the top edge of the bitmap.
        YScale = zeroY / TrqMax
        'draw TRQ lines

        Pen.Color = Color.Gray

        Dim Msg As String
        ' A line is drawn every 100 lbft; lines above TrqMax fall at negative y, off the bitmap.
        For i As Int32 = 0 To TrqMax + 100 Step 100
            If i > 0 Then
                Msg = Format(i, "0") & " lbft"
                Graphics.DrawString(Msg, BlackFont, BlackBrush, 0, zeroY - i * YScale)
            End If
            Graphics.DrawLine(Pen, 0, CSng(zeroY - (i * YScale)), BitmapBG.Width, CSng(zeroY - (i * YScale)))
        Next
        'end TRQ lines

        If TrqMax < 100 Then
            Dim num As Int32 = Math.Floor((TrqMax - 20) / 10) * 10 + 10
            Msg = Format(num, "0") & " lbft"
            Graphics.DrawString(Msg, BlackFont, BlackBrush, 0, zeroY - (num * YScale))
            Graphics.DrawLine(GrayPen, 0, CSng(zeroY - (num * YScale)), BitmapBG.Width, CSng(zeroY - (num * YScale)))
        End If

        Pen.Color = Color.Black
        Graphics.DrawLine(Pen, 0, 0, BitmapBG.Width, 0)
        BlackFont.Dispose()
        BlackBrush.Dispose()
        GrayPen.Dispose()
    End Sub

    Private Sub DrawChartBackground()

        Dim BlackBrush As New SolidBrush(Color.Black)
        Dim RedBrush As New SolidBrush(Color.Red)


        Dim LightGrayPen As New Pen(Color.LightGray)
        Dim GrayPen As New Pen(Color.Gray)
        Dim BlackPen As New Pen(Color.Black)
        Dim BlackFont As New Font("Tahoma", 9, FontStyle.Regular)

        Dim zeroY As Int32 = PictureBox1.Height - 15
        If Machine.DPI >= 192 Then zeroY -= 15
        ' Whole pixels per turn, e.g. 1050 / (105 - 0) = 10.
        spacing = BitmapBG.Width / (CountMax - CountMin)

        ' A is the interval between light grid lines and B between labelled ones; when the bitmap
        ' is widened, every turn gets a line and every fifth a label.
        Dim A As Integer = 10
        Dim B As Integer = 50
        If _bScale Then
            If CountMax > 40 And CountMax < 99 Then
                A = 5
                B = 20
            ElseIf CountMax <= 20 Then
                A = 1
                B = 5
            ElseIf CountMax <= 40 And CountMax > 20 Then
                A = 2
                B = 10
            End If
        Else
            A = 1
            B = 5
        End If

        ' grid
        For i As Int32 = CountMin To CountMax + 5
            If i Mod A = 0 Then
                Graphics.DrawLine(LightGrayPen, (i + ShiftX) * spacing, 0, (i + ShiftX) * spacing, zeroY)
            End If
            If i Mod B = 0 Then
                Dim S As String = Format(i, "0.0")
                ' Labels are centred on their line; the label exactly at a negative CountMin is
                ' skipped.
                If i > CountMin Or i > 0 Or i = 0 Then Graphics.DrawString(S, BlackFont, BlackBrush, (i * spacing) - Graphics.MeasureString(S, BlackFont).Width / 2 + (ShiftX * spacing), zeroY)
                Graphics.DrawLine(GrayPen, (i + ShiftX) * spacing, 0, (i + ShiftX) * spacing, zeroY)
            End If
        Next

        YScale = zeroY / TrqMax
        For i As Int32 = 0 To TrqMax + 100 Step 100
            Graphics.DrawLine(GrayPen, 0, CSng(zeroY - (i * YScale)), BitmapBG.Width, CSng(zeroY - (i * YScale)))
        Next
        Graphics.DrawLine(BlackPen, 0, 0, BitmapBG.Width, 0)
        ' end grid
        HScroll.Maximum = (BitmapBG.Width - PictureBox1.Width) / 20 + 1
        BlackBrush.Dispose()
        RedBrush.Dispose()
        LightGrayPen.Dispose()
        GrayPen.Dispose()
        BlackPen.Dispose()
        BlackFont.Dispose()
    End Sub

    ''' <summary>
    ''' Each row's torque against its turns, on the scales DrawChartBackground set. Consecutive rows
    ''' of one direction are joined: RH red, LH blue.
    ''' </summary>
    Private Sub DrawChart()
        Dim zeroY As Int32 = PictureBox1.Height - 15
        If Machine.DPI >= 192 Then zeroY -= 15

        '0CNT	1DIR	2TRQ
        Dim A(), P() As String
        Dim linePen As Pen
        ' Row 0 is the header, so each data row from 2 is joined to the one before it.
        For i As Int32 = 2 To UBound(ChartArray)
            P = Split(ChartArray(i - 1), vbTab)
            A = Split(ChartArray(i), vbTab)
            ' A change of direction leaves a gap instead of a joining segment.
            If Val(A(1)) = Val(P(1)) Then
                If Val(A(1)) = Machine.RH Then linePen = RedPen Else linePen = BluPen
                Graphics.DrawLine(linePen, CSng((Val(P(0)) + ShiftX) * spacing), CSng(zeroY - Val(P(2)) * YScale), CSng((Val(A(0)) + ShiftX) * spacing), CSng(zeroY - Val(A(2)) * YScale))
            End If
        Next
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Try
            ' The offset is clamped so the bitmap's right edge never leaves blank space; before
            ' the first load BitmapBG is Nothing, the exception is caught and nothing is drawn.
            If BitmapLeft < PictureBox1.Width - BitmapBG.Width Then BitmapLeft = PictureBox1.Width - BitmapBG.Width
            e.Graphics.DrawImage(BitmapBG, BitmapLeft, 0)
        Catch ex As Exception

        End Try

    End Sub


    Private Sub HScroll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScroll.ValueChanged
        ' The 20-pixel step matches the one used to compute HScroll.Maximum.
        BitmapLeft = -(HScroll.Value * 20)
        PictureBox1.Invalidate()

    End Sub
End Class

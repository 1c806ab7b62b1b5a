' Draws lateral-distance distribution curves in three picture boxes: the curves with their axes in
' PictureBox1, colored legend lines in PictureBox2 and the matching names in PictureBox3. DrawCDF
' must run first. It finds each aircraft's peak value, sorts the aircraft by it into MaxAC_CDF2,
' and replaces drawPenAC with cloned pens. DrawLines and DrawACnames then read that order and
' those pens, so legend row k, pen k-1 and the k-th curve all refer to the same aircraft. At most
' MaxAC1 (10) aircraft are drawn, one per pen, plus the cumulative curve in black.
Imports System.Drawing.Drawing2D
Public Class frmViewCDF
    ''' <summary>
    ''' Ten colors; index k-1 is used for the k-th aircraft in sorted order, so this count caps how
    ''' many aircraft can be shown.
    ''' </summary>
    Dim drawPenAC() As System.Drawing.Pen = {Pens.Blue, Pens.Red, Pens.DarkGreen, Pens.Yellow, Pens.WhiteSmoke, Pens.Orange, Pens.CadetBlue, Pens.BlanchedAlmond, Pens.Chocolate, Pens.Cyan}
    Dim drawPenCDF As New System.Drawing.Pen(Drawing.Color.Black, 1) 'Need a Pen for the line you will draw.
    Dim DisplayCDF(0 To 80) As Boolean
    ''' <summary>
    ''' Rows 1..80, one per aircraft index: column 1 holds the peak curve value and column 2 the
    ''' aircraft's original index. Row 0 is never used.
    ''' </summary>
    Dim MaxAC_CDF(0 To 80, 0 To 2) As Single
    ''' <summary>
    ''' The same pairs as MaxAC_CDF, sorted by peak in descending order by PIKSTR2.
    ''' </summary>
    Dim MaxAC_CDF2(0 To 80, 0 To 2) As Single
    Dim I80 As Integer = 80
    Dim MaxAC1 As Integer = 10
    ''' <summary>
    ''' Shared loop counter: after DrawACnames' loop it equals the drawn count plus one, which
    ''' places the "Cumulative CDF" caption.
    ''' </summary>
    Dim I3 As Integer

    Private Sub frmViewCDF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: DrawCDF fills MaxAC_CDF2 and clones the pens that the next two calls use.
        DrawCDF()
        DrawLines()
        DrawACnames()
        Label1.Text = "Lateral Distance [" & UnitsOut.inchName & "]"
    End Sub
    Sub DrawLabels()
        Dim MyLabel As New System.Windows.Forms.Label 'Need a Label for the control
        MyLabel.FlatStyle = FlatStyle.Standard
        MyLabel.Text = "1.0"
        MyLabel.BackColor = Color.FromArgb(0, 255, 255, 0)
        MyLabel.BringToFront()
        MyLabel.Size = New System.Drawing.Size(23, 13) 'sets the label size
        MyLabel.BackColor = Color.Transparent
        Me.Controls.Add(MyLabel) 'Note: this adds the label to the form.  If I do not add the label to the form, then it won't appear.
        MyLabel.Location = New Point(230, 190) 'sets the location of the top upper left hand corner of the label.
        PictureBox1.SendToBack()
    End Sub
    Public Sub DrawCDF()
        Dim PrintFont10 As New Font("MS Sans Serif", 10I, FontStyle.Bold)
        Dim PrintFont8 As New Font("MS Sans Serif", 8.0!, FontStyle.Bold)
        Dim ACnameBrush As SolidBrush = New SolidBrush(Color.Black)
        Dim cdfBrush As HatchBrush = New HatchBrush(HatchStyle.DiagonalCross, Color.Black, Color.FromArgb(252, 255, 191))
        Dim stringFormat As New StringFormat
        Dim PrintSize As New SizeF
        Dim graph As Graphics = CreateAutoRedrawGraphicsPictureBox(PictureBox1)
        Dim drawPenCDF As New System.Drawing.Pen(Drawing.Color.Black, 1)
        Dim I As Integer, CDFmax As Single
        ' Resets both tables on every call so column 2 again holds each row's own index before
        ' sorting.
        For I = 1 To 80
            MaxAC_CDF(I, 1) = 0
            MaxAC_CDF(I, 2) = I
            MaxAC_CDF2(I, 1) = 0
            MaxAC_CDF2(I, 2) = I
        Next I
        ' Peak of each aircraft's 41-bin curve.
        For I = 1 To NAC
            For I1 = 1 To 41
                If MaxAC_CDF(I, 1) < CDFdata2(1, I, I1) Then MaxAC_CDF(I, 1) = CDFdata2(1, I, I1)
            Next I1
        Next I
        For I = 1 To NAC
            For I1 = 1 To 41
                If MaxAC_CDF(I, 1) / CDFmax > 0.05 Then DisplayCDF(I) = True
            Next I1
        Next I
        ' Sorts all 80 rows, so rows beyond NAC, whose peaks are 0, sink below every aircraft with
        ' a positive peak.
        PIKSTR2(I80, MaxAC_CDF, MaxAC_CDF2)
        CDFmax = 0.0
        Dim SngMax, SngRound As Single
        For I = 1 To 41
            If CDFmax < CDFdata2(1, NAC + 1, I) Then CDFmax = CDFdata2(1, NAC + 1, I)
        Next I
        ' Values above 0.1 show two decimals. Smaller ones are truncated instead: for 0.0123,
        ' Log10 gives -1.91, its absolute value rounds up to 2, SngMax = 100*100 = 10000, and
        ' 123/10000 shows 0.0123.
        If CDFmax > 0.1 Or CDFmax = 0 Then
            Label3.Text = Label3.Text & Math.Round(CDFmax, 2)
        Else
            SngMax = CSng(10 ^ Math.Ceiling(Math.Abs(Math.Log10(CDFmax)))) * 100
            SngRound = Math.Truncate(CDFmax * SngMax) / SngMax
            Label3.Text = Label3.Text & SngRound
        End If
        Label4.Text = Label4.Text & JobName
        Label5.Text = Label5.Text & SectName

        Dim SngCDF As Single = CDFmax
        Dim RangeY As Single
        ' Keeps FactY and the Log10 calls below from dividing by zero or taking the log of zero
        ' when every value is 0.
        If CDFmax = 0.0 Then
            CDFmax = 1.0
        End If
        Dim Int1 As Single
        ' 860 data units span the width with the origin at the center. FactY maps CDFmax to 80% of
        ' the height.
        Dim FactX As Double = CSng(PictureBox1.Width / 860)
        Dim FactY As Double = CSng(PictureBox1.Height / 1.25 / CDFmax)
        stringFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft

        graph.Clear(Color.Violet)
        graph.Clear(PictureBox1.BackColor)
        PictureBox1.BackColor = Drawing.Color.Green
        PictureBox1.BackColor = Color.FromArgb(100, 100, 100, 2)
        ' Axis numbers are drawn in pixel coordinates, before the world transform is set, along a
        ' line at 89% of the height.
        If frmStartup.chkUnitsConversion.Checked = False Then
            graph.DrawString("-400        -300        -200        -100           0           100          200         300         400", PrintFont10, ACnameBrush, 0, PictureBox1.Height * 0.89)
        Else
            graph.DrawString("-10,000  -7,500    -5,000     -2,500          0         2,500      5,000      7,500     10,000", PrintFont10, ACnameBrush, 0, PictureBox1.Height * 0.89)
        End If

        Dim StrCDFmax As String
        ' Int1 is CDFmax truncated to its leading digit, used as the labeled y tick. For example,
        ' 347 gives RangeY 100 and Int1 300, 3.7 gives 3, and 0.037 gives RangeY 100 and Int1
        ' 0.03.
        If CDFmax > 10 Then
            RangeY = 10 ^ Math.Floor(Math.Abs(Math.Log10(CDFmax)))
            Int1 = Math.Truncate(CDFmax / RangeY) * RangeY
        Else
            If CDFmax >= 1 Then
                Int1 = Math.Truncate(CDFmax * 1) / 1
            Else
                RangeY = 10 ^ Math.Ceiling(Math.Abs(Math.Log10(CDFmax)))
                Int1 = Math.Truncate(CDFmax * RangeY) / RangeY
            End If
        End If

        If CDFmax <= 1.0 Then
            StrCDFmax = Int1
        Else
            StrCDFmax = Int1 & ".0"
        End If
        ' Subtracting the measured width right-aligns the label near x = 230. Its top offset
        ' shrinks toward zero as Int1 approaches CDFmax.
        Temp = graph.MeasureString(StrCDFmax, PrintFont10).Width - 24.33
        graph.DrawString(StrCDFmax, PrintFont10, ACnameBrush, 230 - Temp, CSng((CDFmax - Int1) / CDFmax * PictureBox1.Height * 0.82) + 5)
        Dim drawBrush As Brush = drawPenCDF.Brush
        Dim myMatrix As Drawing2D.Matrix
        myMatrix = New System.Drawing.Drawing2D.Matrix
        ' Puts the origin at the horizontal center, 85% of the way down, and negates Y so that
        ' values grow upward.
        myMatrix.Translate(PictureBox1.Width / 2, PictureBox1.Height * 0.85)
        myMatrix.Scale(FactX, -FactY)
        graph.Transform = myMatrix
        ' Pens are scaled by the world transform too (lines 240 px high): the pens that draw in data units get the inverse scale, so that their lines stay 1 pixel wide.
        drawPenCDF.ScaleTransform(1 / FactX, 1 / FactY) : For I = 0 To 9 : drawPenAC(I) = drawPenAC(I).Clone : drawPenAC(I).ScaleTransform(1 / FactX, 1 / FactY) : Next I
        stringFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft
        ' The length of 5 pixels expressed in data units, so tick lengths stay fixed on screen
        ' whatever the scale.
        Dim startDistY As Single = 5 / FactY 'Factor used to convert to pixels
        graph.DrawLine(drawPenCDF, -410, 0, 410, 0) 'X-axis
        graph.DrawLine(drawPenCDF, 0, CSng(-startDistY * 1.35), 0, CSng(1.05)) 'Y-axis
        graph.DrawLine(drawPenCDF, 0, 0, 0, CSng(CDFmax * 1.35)) 'Y-axis
        ' Short tick marking Int1, spanning 8 data units on each side of the axis.
        graph.DrawLine(drawPenCDF, -8, Int1, 8, Int1)
        If Not frmStartup.chkUnitsConversion.Checked Then
            ' Major ticks every 100 units, 10 pixels long, and minor ticks every 10 units, 5
            ' pixels long, on both sides.
            For I = 1 To 4
                graph.DrawLine(drawPenCDF, I * 100, -startDistY * 2, I * 100, 0)
                graph.DrawLine(drawPenCDF, -I * 100, -startDistY * 2, -I * 100, 0)
            Next I
            For I = 1 To 41
                graph.DrawLine(drawPenCDF, I * 10, -startDistY, I * 10, 0)
                graph.DrawLine(drawPenCDF, -I * 10, -startDistY, -I * 10, 0)
            Next I
        Else
            ' Metric labels: 2500 mm / 25.4 ≈ 98.4 inch units, rounded to 98 by CInt. Minor ticks
            ' use 250 mm, so I = 41 lands at 404.
            For I = 1 To 4
                graph.DrawLine(drawPenCDF, CInt(I * 2500 / 25.4), -startDistY * 2, CInt(I * 2500 / 25.4), 0)
                graph.DrawLine(drawPenCDF, -CInt(I * 2500 / 25.4), -startDistY * 2, -CInt(I * 2500 / 25.4), 0)
            Next I
            For I = 1 To 41
                graph.DrawLine(drawPenCDF, CInt(I * 250 / 25.4), -startDistY, CInt(I * 250 / 25.4), 0)
                graph.DrawLine(drawPenCDF, -CInt(I * 250 / 25.4), -startDistY, -CInt(I * 250 / 25.4), 0)
            Next I
        End If

        'Draw set CDF values for ACs
        'First draw the ACs
        For I3 = 1 To Math.Min(MaxAC1, NAC)
            ' Looks up the original aircraft index for the I3-th largest peak.
            I1 = MaxAC_CDF2(I3, 2)
            For I = 1 To 40
                graph.DrawLine(drawPenAC(I3 - 1), (I - 1) * 10 + 5, CDFdata2(1, I1, I), I * 10 + 5, CDFdata2(1, I1, I + 1))
                graph.DrawLine(drawPenAC(I3 - 1), -((I - 1) * 10 + 5), CDFdata2(1, I1, I), -(I * 10 + 5), CDFdata2(1, I1, I + 1))
            Next
            I = 1
            ' Joins x = +5 and x = -5 at the first bin's value, bridging the gap at the center.
            graph.DrawLine(drawPenAC(I3 - 1), (I - 1) * 10 + 5, CDFdata2(1, I1, I), -((I - 1) * 10 + 5), CDFdata2(1, I1, I))
        Next
        'Draw cumulative CDFs
        ' Row NAC+1 of CDFdata2 holds the cumulative total for all aircraft.
        For I1 = NAC + 1 To NAC + 1
            For I = 1 To 40
                graph.DrawLine(drawPenCDF, (I - 1) * 10 + 5, CDFdata2(1, I1, I), I * 10 + 5, CDFdata2(1, I1, I + 1))
                graph.DrawLine(drawPenCDF, -((I - 1) * 10 + 5), CDFdata2(1, I1, I), -(I * 10 + 5), CDFdata2(1, I1, I + 1))
            Next
            I = 1
            graph.DrawLine(drawPenCDF, (I - 1) * 10 + 5, CDFdata2(1, I1, I), -((I - 1) * 10 + 5), CDFdata2(1, I1, I))
        Next
        'Clean-up
        For I = 0 To 9 : drawPenAC(I).ResetTransform() : Next I
        graph.Dispose()
        drawPenCDF.Dispose()
        PrintFont10.Dispose()
        PrintFont8.Dispose()
        ACnameBrush.Dispose()
        cdfBrush.Dispose()
        stringFormat.Dispose()
    End Sub
    ''' <summary>
    ''' Draws one 38-pixel legend line per drawn aircraft, in rows 15 pixels apart starting at y =
    ''' 7.
    ''' </summary>
    Public Sub DrawLines()
        Dim PrintFont10 As New Font("MS Sans Serif", 10.0!, FontStyle.Bold)
        Dim PrintFont8 As New Font("MS Sans Serif", 8.0!, FontStyle.Bold)
        Dim stringFormat As New StringFormat
        Dim PrintSize As New SizeF
        Dim graph As Graphics = CreateAutoRedrawGraphicsPictureBox(PictureBox2)
        stringFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft

        graph.Clear(PictureBox2.BackColor)
        stringFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft
        Dim I As Integer
        Dim ACnum As Short
        For ACnum = 1 To CShort(Math.Min(MaxAC1, NAC))
            graph.DrawLine(drawPenAC(ACnum - 1), 2, 7 + (ACnum - 1) * 15, 40, 7 + (ACnum - 1) * 15)
        Next ACnum
        ' After the loop, ACnum is the drawn count plus one. The black cumulative line goes 5
        ' pixels below that next row, lining up with the caption that DrawACnames writes.
        graph.DrawLine(drawPenCDF, 2, 7 + (ACnum - 1) * 15 + 5, 40, 7 + (ACnum - 1) * 15 + 5)
        graph.Dispose()
        PrintFont10.Dispose()
        PrintFont8.Dispose()
        stringFormat.Dispose()
    End Sub

    Public Sub DrawACnames()
        Dim PrintFont10 As New Font("MS Sans Serif", 10.0!, FontStyle.Bold)
        Dim PrintFont8 As New Font("MS Sans Serif", 8.0!, FontStyle.Bold)
        Dim ACnameBrush As SolidBrush = New SolidBrush(Color.Black)
        Dim stringFormat As New StringFormat
        Dim PrintSize As New SizeF
        Dim graph As Graphics = CreateAutoRedrawGraphicsPictureBox(PictureBox3)
        Dim drawPenCDF As New System.Drawing.Pen(Drawing.Color.Black, 1)
        stringFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft

        graph.Clear(PictureBox3.BackColor)
        Dim ACnum As Short
        Dim myMatrix As Drawing2D.Matrix
        myMatrix = New System.Drawing.Drawing2D.Matrix
        stringFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft

        ' Names follow the same sorted order as the pens, so each name sits beside its line in
        ' PictureBox2. Text at y = (k-1)*15 pairs with a line at 7 more pixels.
        For I3 = 1 To CShort(Math.Min(MaxAC1, NAC))
            ACnum = MaxAC_CDF2(I3, 2)
            graph.DrawString(ACName(ACnum), PrintFont10, ACnameBrush, 0, I3 * 15 - 15)
        Next
        ' Uses I3 as left by the loop (count + 1), giving y = count*15 + 5.
        graph.DrawString("Cumulative CDF", PrintFont10, ACnameBrush, 0, I3 * 15 - 10)
        graph.Dispose()
        drawPenCDF.Dispose()
        PrintFont10.Dispose()
        PrintFont8.Dispose()
        ACnameBrush.Dispose()
        stringFormat.Dispose()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub

    ''' <summary>
    ''' Insertion sort on column 1 of rows 1..N, ascending, with column 2 carried along. The array's
    ''' contents are changed in place even though it is passed ByVal. The sorted rows are then
    ''' copied to NewARR in reverse order. For example, with N = 80 and peaks 0.2, 0.5, 0.1 in rows
    ''' 1..3 and zeros elsewhere, NewARR starts with (0.5, 2), (0.2, 1), (0.1, 3).
    ''' </summary>
    Sub PIKSTR2(ByVal N As Integer, ByVal ARR(,) As Single, ByRef NewARR(,) As Single)
        Dim I As Integer
        Dim J As Integer
        Dim PiviotValue As Single
        Dim PiviotValue2 As Single
        For J = 2 To N
            PiviotValue = ARR(J, 1)
            PiviotValue2 = ARR(J, 2)
            For I = J - 1 To 1 Step -1
                ' Stopping at an equal value keeps ties in their original order. After the
                ' reversal, the later index of a tie comes first.
                If ARR(I, 1) <= PiviotValue Then GoTo 10
                ARR(I + 1, 1) = ARR(I, 1)
                ARR(I + 1, 2) = ARR(I, 2)

            Next I
            ' Reached only when every earlier value is larger, so the pivot goes into row 1.
            I = 0
10:         ARR(I + 1, 1) = PiviotValue
            ARR(I + 1, 2) = PiviotValue2
        Next J
        For I = 1 To N
            NewARR(I, 1) = ARR(N - I + 1, 1)
            NewARR(I, 2) = ARR(N - I + 1, 2)
        Next I
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' A left click copies whatever image PictureBox1 currently holds to the clipboard.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Clipboard.SetImage(PictureBox1.Image)
        End If
    End Sub
End Class

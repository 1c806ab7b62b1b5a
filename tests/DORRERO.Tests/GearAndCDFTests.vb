Imports System.Reflection
Imports System.Drawing

' The gear view (frmViewGear) and the CDF graph (frmViewCDF), reached from the Airplane window of a
' section opened in the Structure window.
Public Class GearAndCDFTests

    ''' <summary>Opens the Structure window on the selected section, then its Airplane window.</summary>
    Private Shared Function OpenAirplanes(ByVal st As frmStartup) As frmLoadFile
        st.cmdStructure.PerformClick()
        frmStructure.DefInstance.cmdAircraft.PerformClick()
        Return frmLoadFile.DefInstance
    End Function

    ''' <summary>The gear view of airplane Row (0-based) of the Airplane window.</summary>
    Private Shared Function ViewGear(ByVal lf As frmLoadFile, ByVal Row As Integer) As frmViewGear
        lf.grdDesignAC.CurrentCell = lf.grdDesignAC.Rows(Row).Cells(0)
        lf.cmdViewGear.PerformClick()
        Return frmViewGear.DefInstance
    End Function

    ''' <summary>Raises a control's protected mouse or click event, as a user's action does.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal Name As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Private Shared Function CountPixels(ByVal Bmp As Bitmap, ByVal C As Color) As Integer
        Dim N, x, y As Integer
        For x = 0 To Bmp.Width - 1
            For y = 0 To Bmp.Height - 1
                If Bmp.GetPixel(x, y).ToArgb() = C.ToArgb() Then N += 1
            Next
        Next
        Return N
    End Function

    <Fact>
    Public Sub CdfGraphIsEnabledByADesignAndDrawsEachAirplaneAcrossTheLane()
        Dim st As frmStartup = NotesWindowTests.StartWithJob("CdfJob", "RigidNew")
        Dim Seen As New List(Of String)
        Dim T As Timer = Nothing
        UI.Run(Sub()
                   Dim lf As frmLoadFile = OpenAirplanes(st)
                   Assert.False(lf.cmdCDFGraph.Enabled)
                   lf.cmdBack.PerformClick()
                   frmStructure.DefInstance.cmdAddDelete.PerformClick()
               End Sub)
        UI.WaitFor(Function() buttonCDFgraph, 120)
        UI.Run(Sub()
                   frmStructure.DefInstance.cmdAircraft.PerformClick()
                   Dim lf As frmLoadFile = frmLoadFile.DefInstance
                   Assert.True(lf.cmdCDFGraph.Enabled)
                   T = NotesWindowTests.OnDialog(Sub(f)
                                                     Dim g As frmViewCDF = CType(f, frmViewCDF)
                                                     Dim Bmp As Bitmap = CType(g.PictureBox1.Image, Bitmap)
                                                     ' One colour a curve, largest peak first: B767-300ER, B737-800, A320-200.
                                                     Seen.Add(String.Join(",", {Color.Blue, Color.Red, Color.DarkGreen}.Select(Function(c) If(CountPixels(Bmp, c) > 100, "drawn", "missing"))))
                                                     ' The lines stay thin: black (axes, ticks, cumulative curve) is a small part of the box.
                                                     Seen.Add(If(CountPixels(Bmp, Color.Black) < Bmp.Width * Bmp.Height \ 20, "thin", "thick"))
                                                     Seen.Add(g.Label3.Text)
                                                     ' A left click copies the graph.
                                                     Clipboard.Clear()
                                                     Raise(g.PictureBox1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
                                                     Seen.Add(If(Clipboard.ContainsImage(), "copied", "not copied"))
                                                     g.Button1.PerformClick()
                                                 End Sub)
                   lf.cmdCDFGraph.PerformClick()
               End Sub)
        Assert.Equal({"drawn,drawn,drawn", "thin", "CDF max. = 1", "copied"}, Seen)
    End Sub

    <Fact>
    Public Sub GrossWeightStaysWithinItsRangeAndMovesTheBellyGearWithIt()
        Dim st As frmStartup = NotesWindowTests.StartWithJob("GearJob", "PartBond")
        UI.Run(Sub()
                   Dim g As frmViewGear = ViewGear(OpenAirplanes(st), 0)
                   Assert.Equal("A340-600", g.lstAircraft.Text)
                   ' Above 1.25 and below 0.6 times the library weight: the library weight, with a message.
                   UI.Answers.Enqueue("1100000") : UI.Answers.Enqueue(MsgBoxResult.Ok)
                   Raise(g.lblGrossLoad, "OnClick", EventArgs.Empty)
                   Assert.Equal({840400.0!, 840400.0!}, {GL(1), GL(2)})
                   UI.Answers.Enqueue("500000") : UI.Answers.Enqueue(MsgBoxResult.Ok)
                   Raise(g.lblGrossLoad, "OnClick", EventArgs.Empty)
                   Assert.Equal({840400.0!, 840400.0!}, {GL(1), GL(2)})
                   ' Within the range: the airplane and its belly gear get the weight, and the tire
                   ' pressure follows it (232 psi at 840,400 lbs).
                   UI.Answers.Enqueue("900000")
                   Raise(g.lblGrossLoad, "OnClick", EventArgs.Empty)
                   Assert.Equal({900000.0!, 900000.0!}, {GL(1), GL(2)})
                   Assert.Equal("900,000 lbs", g.lblGrossLoad.Text)
                   Assert.Equal("248 psi", g.lblTirePressureNumber.Text)
                   ' Back: the Airplane window returns and writes the job.
                   g.cmdBack.PerformClick()
               End Sub)
        Assert.Equal(3, UI.Shown.Where(Function(s) s.StartsWith("Change Airplane Gross Load:")).Count())
        Assert.Equal(2, UI.Shown.Where(Function(s) s.StartsWith("DORRERO: ") And s.EndsWith(" OK")).Count())
        Assert.Equal(2, System.Text.RegularExpressions.Regex.Matches(File.ReadAllText(WorkingDir & "GearJob.JOB.xml"), "<GrossWt>900000</GrossWt>").Count)
    End Sub

    <Fact>
    Public Sub GrossWeightOfSamplesCannotBeChanged()
        Dim st As frmStartup = NotesWindowTests.StartWithJob("Samples", "PartBond")
        UI.Run(Sub()
                   Dim g As frmViewGear = ViewGear(OpenAirplanes(st), 0)
                   UI.Answers.Enqueue(MsgBoxResult.Ok)
                   Raise(g.lblGLTitle, "OnClick", EventArgs.Empty)
                   Assert.Equal(840400.0!, GL(1))
               End Sub)
        Assert.StartsWith("Airplane in Job Samples: Airplane lists in Job Samples", Assert.Single(UI.Shown))
    End Sub

    <Fact>
    Public Sub WheelCoordinatesShowOverAWheelAndTheDrawingIsCopiedAndPrinted()
        Dim st As frmStartup = NotesWindowTests.StartWithJob("WheelJob", "RigidNew")
        Dim T As Timer = Nothing
        Dim Printing As String = ""
        UI.Run(Sub()
                   Dim g As frmViewGear = ViewGear(OpenAirplanes(st), 2)
                   Assert.Equal("B767-300ER", g.lstAircraft.Text)
                   Dim Bmp As Bitmap = CType(g.picGear4.Image, Bitmap)
                   ' A pixel inside a tire: black with a black 9 x 9 neighbourhood.
                   Dim P As Point = Enumerable.Range(5, Bmp.Width - 10).SelectMany(Function(x) Enumerable.Range(5, Bmp.Height - 10).Select(Function(y) New Point(x, y))).First(
                       Function(q) Enumerable.Range(-4, 9).All(Function(i) Enumerable.Range(-4, 9).All(Function(j) Bmp.GetPixel(q.X + i, q.Y + j).ToArgb() = Color.Black.ToArgb())))
                   Raise(g.picGear4, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, P.X, P.Y, 0))
                   Assert.True(g.lblCoord.Visible)
                   Dim Lines() As String = g.lblCoord.Text.Split({NL}, StringSplitOptions.None)
                   Assert.Equal("Wheel Coordinates", Lines(0))
                   ' The wheel's x is that of the pointer to within half a tire width.
                   Dim Pointer As Double = CDbl(g.lblX1coord.Text.Replace("X =", "").Replace("in", ""))
                   Assert.InRange(CDbl(Lines(1).Substring(4)), Pointer - 10, Pointer + 10)
                   Raise(g.picGear4, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 2, 2, 0))
                   Assert.False(g.lblCoord.Visible)

                   ' A left click copies the drawing.
                   Clipboard.Clear()
                   Raise(g.picGear4, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
                   Assert.True(Clipboard.ContainsImage())

                   ' Print: the window is grabbed, then the print dialog shows (cancelled here).
                   T = NotesWindowTests.OnDialog(Sub(f)
                                                     Printing = f.Text
                                                     f.CancelButton.PerformClick()
                                                 End Sub)
                   g.cmdPrint.PerformClick()
                   Dim Grab As Bitmap = CType(GetType(frmViewGear).GetField("Print_image", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(g), Bitmap)
                   Assert.Equal(g.Size, Grab.Size)
                   Dim Inside As Point = g.PointToClient(g.picGear4.PointToScreen(P))
                   Assert.Equal(Color.Black.ToArgb(), Grab.GetPixel(Inside.X, Inside.Y).ToArgb())
               End Sub)
        Assert.Equal("Print", Printing)
    End Sub

End Class

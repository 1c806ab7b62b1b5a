''' <summary>
''' Computes the largest coverage-to-pass value for a gear by moving a test point across the wheels'
''' lateral span in 0.1 steps, summing at each point the normal-distribution area each tire covers,
''' and keeping the maximum and its position. CoverageToPass runs this twice over the module's
''' 1-based wheel arrays: once with every wheel, then again after dropping wheels that lie within
''' half a tire width laterally and 72 fore/aft of an earlier wheel.
''' </summary>
Module modCoverageToPass
    Private NWheels As Integer
    Private frmGear As Single
    Private WheelRadius As Single
    Private YWheels() As Single
    Private XWheels() As Single

    Sub CoverageToPass()
        'determine coverage to pass criteria
        Dim tridx() As Double
        Dim trLGY() As Single
        Dim CtoPmaxPointA, CtoPmax, CtoPmaxPoint, LoadPassAtx, SigmaW As Double
        Dim j, jx, i, ix, NWhls As Integer
        Dim TireWidth, CtoPmaxA As Double
        Dim L() As Boolean
        ' Tire width from the radius, for example r = 10 gives 2 × 10 × 0.7906 ≈ 15.81.
        TireWidth = 2 * WheelRadius * Math.Sqrt(0.625)
        SigmaW = 17.4
        ' Only this second value, 30.435, reaches GaussArea as the standard deviation.
        SigmaW = 30.435
        ' With no wheels there is nothing to scan, so the results are zeroed and the arrays are
        ' never touched.
        If NWheels = 0 Then
            CtoPmax = 0
            CtoPmaxA = 0
            CtoPmaxPoint = 0
            CtoPmaxPointA = 0
            Debug.Print("NWheels = 0")
            Exit Sub
        End If

        CoverageToPassCore(SigmaW, TireWidth, NWheels, YWheels, CtoPmax, CtoPmaxPoint)
        'redistribute wheels
        ReDim tridx(NWheels + 1), trLGY(NWheels + 1), L(NWheels + 1)

        For i = 1 To NWheels
            tridx(i) = XWheels(i)
            trLGY(i) = YWheels(i)
            L(i) = True
        Next
        'identify wheel positions that can be replaced by another wheel
        'with the same fore/aft location

        For i = 1 To NWheels
            For j = i + 1 To NWheels
                ' The later wheel j is dropped and the earliest wheel of such a group is kept; for
                ' example, Y = 0 and Y = 5 with width 15.81 gives 5 ≤ 7.9, so j is removed if its
                ' X is also within 72.
                If Math.Abs(trLGY(j) - trLGY(i)) <= TireWidth / 2 And Math.Abs(tridx(j) - tridx(i)) <= 72 Then
                    L(j) = False
                End If
            Next
        Next
        'redistribute wheels
        jx = 0
        ' Compacts the kept wheels to the front; this is safe in place because jx never exceeds i,
        ' and jx ends as the reduced wheel count.
        For i = 1 To NWheels
            If L(i) Then
                jx = jx + 1
                tridx(jx) = XWheels(i)
                trLGY(jx) = YWheels(i)
            End If
        Next
        For i = 1 To NWheels
        Next
        CoverageToPassCore(SigmaW, TireWidth, jx, trLGY, CtoPmaxA, CtoPmaxPointA)
    End Sub
    ''' <summary>
    ''' Scans from the smallest to the largest Y, summing each wheel's GaussArea between its
    ''' distance minus and plus half the tire width, and returns the highest sum and its Y through
    ''' the ByRef arguments.
    ''' </summary>
    Sub CoverageToPassCore(ByVal SigmaW As Double, TireWidth As Double, NWhls As Integer, YWhls() As Single, ByRef CtoPmax As Double, ByRef CtoPmaxPoint As Double)
        Dim j As Integer, i As Integer, yPoint As Single
        Dim yy As Single
        Dim y As Single
        Dim p As Single
        Dim CtoP As Double
        Dim ymin As Single = 1.0E+35

        Dim nltrib As Integer
        Dim LoadPass As Single
        Dim yosum As Single
        Dim ymax As Single = -1.0E+35

        Dim ystep As Single
        Dim yDist As Single
        Dim den As Single

        For j = 1 To NWhls
            If YWhls(j) < ymin Then ymin = YWhls(j)
            If YWhls(j) > ymax Then ymax = YWhls(j)

        Next
        ystep = 0.1
        ' For Y from -20 to 20 this gives 400 steps and 401 test points; CInt rounds the Single
        ' quotient.
        nltrib = CInt(((ymax) - ymin) / ystep)
        yPoint = ymin
        CtoPmax = 0
        For i = 1 To nltrib + 1
            yosum = 0
            For j = 1 To NWhls
                yDist = Math.Abs(YWhls(j) - yPoint)
                ' p goes negative when the test point lies under the tire.
                p = yDist - TireWidth / 2
                y = yDist + TireWidth / 2
                LoadPass = CDF.GaussArea(p, y, CSng(SigmaW))
                yosum = yosum + LoadPass
            Next
            ' CtoPmaxPoint changes only when a sum exceeds zero, so with all-zero sums it keeps
            ' the caller's value.
            If yosum > CtoPmax Then
                CtoPmax = yosum
                CtoPmaxPoint = yPoint
            End If
            yPoint = yPoint + ystep
        Next
    End Sub
End Module

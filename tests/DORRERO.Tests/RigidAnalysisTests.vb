' The rules the rigid and overlay designs rest on: traffic, damage and life over a period, the normal
' wander, the coverage-to-pass ratios and the analysis input with a two-gear airplane.
' Each test runs on the UI thread, so that no window's event changes the shared data meanwhile.
Public Class RigidAnalysisTests
    Implements IDisposable

    ''' <summary>The built-in library and layer tables back for the tests that follow.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        InitACLib()
        InitLayers()
    End Sub


    Private Shared Sub Near(ByVal Expected As Double, ByVal Actual As Double, ByVal Tol As Double)
        Assert.True(Math.Abs(Expected - Actual) <= Tol, "expected " & Expected & ", got " & Actual)
    End Sub

    <Fact>
    Public Sub DREP_CountsDeparturesWithAndWithoutGrowth()
        UI.Run(Sub()
        RepsAnnual(1) = 1000
        RepsInc(1) = 0
        Near(20000, DREP(0, 20, 1), 0.5)
        Near(5000, DREP(5, 10, 1), 0.5)
        ' 2 % growth: 1,000 * 22 * (1 + 0.02 * 22 / 2) = 26,840, as the life loops' Reps; years 10-20 carry 13,000.
        RepsInc(1) = 0.02
        Near(26840, DREP(0, 22, 1), 0.5)
        Near(13000, DREP(10, 20, 1), 0.5)
        Near(DREP(0, 22, 1), DREP(0, 10, 1) + DREP(10, 22, 1), 0.5)
        ' -10 %: the yearly count reaches zero at year 10, so nothing is added after it.
        RepsInc(1) = -0.1
        Near(5000, DREP(0, 25, 1), 0.5)
        Near(0, DREP(12, 25, 1), 0.001)
               End Sub)
    End Sub

    <Fact>
    Public Sub DCDF_AndLifeExist_AddDamageOverAPeriod()
        UI.Run(Sub()
        Dim Callow() As Single = {0, 100000, 20000, 1.0E+30}
        Dim T As Single
        NAC = 3
        NextraAC = 0
        IControl = 3
        CtoP(1, 3) = 0.5
        CtoP(2, 3) = 0.2
        CtoP(3, 3) = 0.4
        RepsAnnual(1) = 1000 : RepsAnnual(2) = 500 : RepsAnnual(3) = 2000
        RepsInc(1) = 0 : RepsInc(2) = 0 : RepsInc(3) = 0
        ' 0.5 * 1000 / 1E5 + 0.2 * 500 / 2E4 = 0.01 a year; the "no damage" row adds nothing.
        Near(0.1, DCDF(10, 0, Callow), 0.000001)
        Near(0.1, DCDF(10, 5, Callow), 0.000001)
        LifeExist(T, 40, Callow)
        Near(60, T, 0.001)
        LifeExist(T, 100, Callow)
        Near(0, T, 0)

        ' With 5 % growth on row 1 the periods still add up, and the remaining life is where the
        ' damage from year 0 reaches 1 - 40 %.
        RepsInc(1) = 0.05
        Near(0.1 + 0.005 * 0.05 * 100 / 2, DCDF(10, 0, Callow), 0.000001)
        Near(DCDF(20, 0, Callow), DCDF(10, 0, Callow) + DCDF(10, 10, Callow), 0.000001)
        LifeExist(T, 40, Callow)
        Assert.True(T > 30 And T < 60)
        Near(0.6, DCDF(T, 0, Callow), 0.00001)
               End Sub)
    End Sub

    <Fact>
    Public Sub GaussArea_IsTheNormalDistribution()
        UI.Run(Sub()
        Near(0.682689492, CDF.GaussArea(-30, 30, 30), 0.000001)
        Near(0.475, CDF.GaussArea(0, 1.959964 * 20, 20), 0.000001)
        Near(0.021400234, CDF.GaussArea(2 * 30.435, 3 * 30.435, 30.435), 0.0000005)
        Near(0.021400234, CDF.GaussArea(-3 * 30.435, -2 * 30.435, 30.435), 0.0000005)
        ' Far tail, relative: Q(4) - Q(5) = 3.13846E-5.
        Near(1, CDF.GaussArea(4 * 10, 5 * 10, 10) / 0.000031384590, 0.0001)
        Near(1, CDF.GaussArea(-1000, 1000, 30), 0.000001)
        Assert.Equal(0.0!, CDF.GaussArea(10, 10, 30))
        Assert.Equal(0.0!, CDF.GaussArea(20, -20, 30))
               End Sub)
    End Sub

    ''' <summary>
    ''' Library airplane IL: tires at (X(t), Y(t)), each carrying 23,750 lb at 200 psi; TT, TS, TG and
    ''' libIGear place the gears across the lane as InitACLib describes.
    ''' </summary>
    Private Shared Sub SetLibAC(ByVal IL As Short, ByVal Gear As String, ByVal IGear As Short, ByVal TT As Single, ByVal TS As Single, ByVal TG As Single, ByVal X() As Single, ByVal Y() As Single)
        Dim NT As Short = CShort(UBound(X))
        AC(IL).libACName = "Test " & IL
        AC(IL).libGear = Gear
        AC(IL).libIGear = IGear
        AC(IL).libTT = TT
        AC(IL).libTS = TS
        AC(IL).libTG = TG
        AC(IL).libNTires = NT
        AC(IL).libGL = 100000 * NT / 2
        AC(IL).libMGpcnt = 0.475
        AC(IL).libCP = 200
        AC(IL).libTX = X
        AC(IL).libTY = Y
        AC(IL).libNEVPTS = 2
        AC(IL).libEVPTX = New Single() {0, 0, 22}
        AC(IL).libEVPTY = New Single() {0, 0, 29}
    End Sub

    <Fact>
    Public Sub CoverageToPassRigid_DualGear_WanderWidthAndTandemRule()
        UI.Run(Sub()
        Dim k As Short, Sum As Double, W As Double, Expected As Double
        ReDim AC(3)
        ' Duals 34 in apart, 191 in between the inner tires of the two gears: gear centres 112.5 in
        ' from the airplane centre line.
        SetLibAC(1, "B", 2, 34, 191, 0, New Single() {0, -17, 17}, New Single() {0, 0, 0})
        SetLibAC(2, "D", 3, 34, 191, 0, New Single() {0, -17, 17, -17, 17}, New Single() {0, 0, 0, 58, 58})
        SetLibAC(3, "D", 3, 34, 191, 0, New Single() {0, -17, 17, -17, 17}, New Single() {0, 0, 0, 80, 80})
        NAC = 3
        LibIndex(1) = 1 : LibIndex(2) = 2 : LibIndex(3) = 3
        CoverageToPassRigid()

        ' Tire width from the contact area 23,750 / 200 in2: 2 r Sqrt(0.625), r = Sqrt(A / pi).
        W = 2 * Math.Sqrt(23750 / 200 / Math.PI) * Math.Sqrt(0.625)
        ' Position 12 is 110 in out: the tires of that gear are 14.5 and 19.5 in away, the other gear's 205.5 and 239.5.
        For Each D As Single In New Single() {14.5, 19.5, 205.5, 239.5}
            Expected = Expected + CDF.GaussArea(CSng(D - W / 2), CSng(D + W / 2), 30.435)
        Next
        Near(Expected, CtoP(1, 12), 0.000001)
        Assert.True(CtoP(1, 12) > CtoP(1, 1) And CtoP(1, 12) > CtoP(1, 22))
        Assert.True(CtoP(1, 41) < 0.000001)
        ' Across the lane (positions mirrored about the centre line) each of the four tires covers its own width once a pass.
        Sum = CtoP(1, 1)
        For k = 2 To 41
            Sum = Sum + 2 * CtoP(1, k)
        Next
        Near(4 * W, 10 * Sum, 0.01 * W)
        ' Tandem wheels 58 in apart are one coverage on rigid; 80 in apart (over 72 in) are two.
        For k = 1 To 41
            Near(CtoP(1, k), CtoP(2, k), 0.0000001)
            Near(2 * CtoP(1, k), CtoP(3, k), 0.0000002)
        Next
               End Sub)
    End Sub

    <Fact>
    Public Sub CoverageToPassCore_GivesTheLargestSumAndWhereItIs()
        ' Duals at -17 and 17 in, tires 15 in wide: the largest sum is midway between them, scanned in 0.1 in steps.
        Dim CtoPmax, CtoPmaxPoint As Double
        modCoverageToPass.CoverageToPassCore(30.435, 15, 2, New Single() {0, -17, 17}, CtoPmax, CtoPmaxPoint)
        Near(2 * CDF.GaussArea(9.5, 24.5, 30.435), CtoPmax, 0.00001)
        Near(0, CtoPmaxPoint, 0.051)
    End Sub

    <Fact>
    Public Sub LEDFAA_to_LEAF_Rigid_AddsARowForTheSecondGearOfAWFBFAirplane()
        UI.Run(Sub()
        Dim AggErr As Boolean, Split As Boolean, k As Short
        ReDim AC(2)
        SetLibAC(1, "B", 2, 34, 191, 0, New Single() {0, -17, 17}, New Single() {0, 0, 0})
        ' Wing gear (tires 1-4) and body gear (tires 5-8) of one side: body gear centre (44 + 107) / 2
        ' = 75.5 in from the centre line, wing gear 44 + 97 further out, 216.5 in.
        SetLibAC(2, "WFBF", 4, 44, 97, 107, New Single() {0, 48.5, 92.5, 48.5, 92.5, -92.5, -48.5, -92.5, -48.5}, New Single() {0, 121, 121, 179, 179, 0, 0, 58, 58})
        NAC = 2
        ACName(1) = "Dual" : ACName(2) = "Wing and body"
        LibIndex(1) = 1 : LibIndex(2) = 2
        GL(1) = 100000 : GL(2) = 440000
        LayerType(2) = "Subgrade" : LayerType(5) = "PCC" : LayerType(6) = "Ag Crushed" : LayerType(11) = "PCC Overlay Unbond"
        DefaultPoisson(2) = 0.35 : DefaultPoisson(5) = 0.15 : DefaultPoisson(6) = 0.35 : DefaultPoisson(11) = 0.15
        NPLayers = 4
        LCode(1) = 11 : LCode(2) = 5 : LCode(3) = 6 : LCode(4) = 2
        Thick(1) = 9 : Thick(2) = 12 : Thick(3) = 20 : Thick(4) = 0
        Modulus(1) = 4000000 : Modulus(2) = 4000000 : Modulus(3) = 0 : Modulus(4) = 15000
        RCon(1) = 650 : RCon(2) = 700 : RCon(3) = 0 : RCon(4) = 0
        LayerSwitch = True

        WESModulus(AggErr, Split)
        LEDFAA_to_LEAF_Rigid(11, NextraAC)
        CoverageToPassRigid()

        Assert.False(AggErr)
        Assert.True(Split)
        Assert.Equal(1S, NextraAC)
        Assert.Equal(3, UBound(CallAC))
        ' Every tire carries GL * libMGpcnt / libNTires at the pressure scaled with GL / libGL.
        Near(100000 * 0.475, CallAC(1).GearLoad, 0.01)
        Near(440000 * 0.475 / 2, CallAC(2).GearLoad, 0.01)
        Near(440000 * 0.475 / 2, CallAC(3).GearLoad, 0.01)
        For k = 1 To 4
            Near(220, CallAC(3).TirePress(k), 0.001)
            Assert.Equal(CDbl(AC(2).libTX(k)), CallAC(2).TireX(k))
            Assert.Equal(CDbl(AC(2).libTX(k + 4)), CallAC(3).TireX(k))
            Assert.Equal(CDbl(AC(2).libTY(k + 4)), CallAC(3).TireY(k))
        Next
        Assert.Equal("Wing and body", CallAC(3).ACname)
        Assert.Equal("WFBF", CallAC(3).libGear)
        Assert.Equal(2, CallAC(3).NEvalPoints)
        ' The second row is the body gear across the lane: it dominates at 70 in, the wing gear at 210 in.
        Assert.True(CtoP(3, 8) > 100 * CtoP(2, 8))
        Assert.True(CtoP(2, 22) > 100 * CtoP(3, 22))

        ' The 20 in crushed aggregate is two 10 in sublayers, the displayed modulus their average;
        ' the unbonded overlay slips on the old slab; the subgrade is rigid's.
        Assert.Equal(5, LEAStrActiveX.NLayers)
        Assert.Equal(New Double() {0, 9, 12, 10, 10}, LEAStrActiveX.Thick.Take(5).ToArray())
        Near((LEAStrActiveX.Modulus(3) + LEAStrActiveX.Modulus(4)) / 2, Modulus(3), 1)
        Assert.True(LEAStrActiveX.Modulus(4) > 15000 And LEAStrActiveX.Modulus(3) > LEAStrActiveX.Modulus(4))
        Assert.Equal(New Double() {0, 1, 0, 0, 0, 0}, LEAStrActiveX.InterfaceParm)
        Near(0.4, LEAStrActiveX.Poisson(5), 0.000001)
        Near(0.15, LEAStrActiveX.Poisson(1), 0.000001)
        Assert.Equal(9.0, LEAStrActiveX.EvalDepth)
        Assert.Equal(1, LEAStrActiveX.EvalLayer)
        Assert.Equal(650.0!, julRCon)
               End Sub)
    End Sub

End Class

' Analysis preparation and life arithmetic for the rigid and overlay designs (modDesignRigid_Adj and
' modOVERLAY_NP): the analysis structure and airplanes, coverage-to-pass ratios, the stabilized-layer
' correction, traffic, damage and life in years, airplane selection and the optional output files.
Partial Module CDF

    ''' <summary>
    ''' Probability mass of a normal distribution with mean 0 and standard deviation Sigma between Y1
    ''' and Y2; 0 when Y2 is not above Y1. Example: Y1 = -Sigma, Y2 = Sigma gives 0.6827.
    ''' </summary>
    Public Function GaussArea(ByVal Y1 As Single, ByVal Y2 As Single, ByVal Sigma As Single) As Single
        Dim A As Double, B As Double
        If Y2 <= Y1 Then Return 0
        A = Y1 / Sigma
        B = Y2 / Sigma
        ' Differences of tail areas keep the far tails accurate.
        If A >= 0 Then
            GaussArea = CSng(UpperTail(A) - UpperTail(B))
        ElseIf B <= 0 Then
            GaussArea = CSng(UpperTail(-B) - UpperTail(-A))
        Else
            GaussArea = CSng(1 - UpperTail(-A) - UpperTail(B))
        End If
    End Function

    ''' <summary>
    ''' Area of the standard normal distribution above Z (Z at least 0), 0.5 erfc(Z / Sqrt(2)), with the
    ''' Chebyshev fit of erfc whose relative error is below 1.2E-7 everywhere.
    ''' </summary>
    Private Function UpperTail(ByVal Z As Double) As Double
        Dim X As Double = Z / Math.Sqrt(2)
        Dim T As Double = 1 / (1 + 0.5 * X)
        UpperTail = 0.5 * T * Math.Exp(-X * X - 1.26551223 + T * (1.00002368 + T * (0.37409196 + T * (0.09678418 + _
            T * (-0.18628806 + T * (0.27886807 + T * (-1.13520398 + T * (1.48851587 + T * (-0.82215223 + T * 0.17087277)))))))))
    End Function

End Module

Module modRigidAnalysis

    ' The analysis structure that WESModulus prepares in julThick/julModulus: its number of layers
    ' and the layer code of each (a sublayer keeps the code of its aggregate layer).
    Private NjulLayers As Short
    Private julLCode(MAXLAYERS + 1) As Short

    ''' <summary>
    ''' Sets the moduli of the aggregate layers and fills the analysis layers julThick/julModulus and
    ''' julRCon from the current structure. Working up from the subgrade, an aggregate (sub)layer of
    ''' thickness t (in) on a support of modulus Es (psi) gets E = Es (1 + 10.52 log t - 2.10 log Es log t),
    ''' the WES relation, with Es limited to 10^(10.52/2.10), about 102,000 psi, the modulus that the
    ''' relation returns unchanged. With LayerSwitch on, aggregates thicker than 10 in (crushed) or 8 in
    ''' (uncrushed) are split into equal sublayers no thicker than that, each resting on the one below,
    ''' and the displayed Modulus(k) is the average of its sublayers. SubLayers tells whether such a
    ''' split applies to the structure; AggErr that a modulus cannot be computed.
    ''' </summary>
    Public Sub WESModulus(ByRef AggErr As Boolean, ByRef SubLayers As Boolean)
        Dim k As Short, i As Short, j As Short, N As Short
        Dim NSub(MAXLAYERS + 1) As Short
        Dim TMax As Single, T As Double, ESup As Double, F As Double, ESum As Double
        AggErr = False
        SubLayers = False
        N = 0
        For k = 1 To NPLayers
            NSub(k) = 1
            TMax = AggMaxThick(LCode(k))
            If TMax > 0 And Thick(k) > TMax Then
                SubLayers = True
                If LayerSwitch Then NSub(k) = CShort(Math.Ceiling(Thick(k) / TMax))
            End If
            N = N + NSub(k)
        Next k
        If N > UBound(julThick) Then
            ReDim Preserve julThick(N)
            ReDim Preserve julModulus(N)
        End If
        If N > UBound(julLCode) Then ReDim Preserve julLCode(N)

        j = N
        For k = NPLayers To 1 Step -1
            If AggMaxThick(LCode(k)) > 0 Then
                If k = NPLayers Then AggErr = True : Exit Sub
                ESup = julModulus(j + 1)
                T = Thick(k) / NSub(k)
                ESum = 0
                For i = 1 To NSub(k)
                    If ESup > 10 ^ (10.52 / 2.1) Then ESup = 10 ^ (10.52 / 2.1)
                    F = 1 + 10.52 * Math.Log10(T) - 2.1 * Math.Log10(ESup) * Math.Log10(T)
                    If Not (F > 0) Then AggErr = True : Exit Sub
                    ESup = ESup * F
                    julThick(j) = CSng(T)
                    julModulus(j) = CSng(ESup)
                    julLCode(j) = LCode(k)
                    ESum = ESum + ESup
                    j = j - 1
                Next i
                Modulus(k) = CSng(ESum / NSub(k))
            Else
                julThick(j) = Thick(k)
                julModulus(j) = Modulus(k)
                julLCode(j) = LCode(k)
                j = j - 1
            End If
        Next k
        NjulLayers = N

        ' R of the slab analysed: the first layer from the top with a flexural strength.
        julRCon = 0
        For k = 1 To NPLayers
            If RCon(k) > 0 Then
                julRCon = RCon(k)
                Exit For
            End If
        Next k
    End Sub

    ''' <summary>Largest aggregate (sub)layer thickness, in: 10 crushed, 8 uncrushed, 0 not an aggregate.</summary>
    Private Function AggMaxThick(ByVal Code As Short) As Single
        If LayerType(Code) = "Ag Crushed" Then Return 10
        If LayerType(Code) = "Ag Uncrushed" Then Return 8
        Return 0
    End Function

    ''' <summary>
    ''' Fills FILEPROC.CallAC with one row per section airplane and, after them, one extra row for the
    ''' second gear of each WFBF or WFBN airplane (in order; NextraAC is their count), and
    ''' LEAStrActiveX with the analysis layers of WESModulus. The interface under an unbonded overlay
    ''' (DesignType 11) is frictionless, under a partly bonded one (12) half bonded, all others bonded.
    ''' The evaluation is at the bottom of layer 1; overlay callers set their own afterwards.
    ''' </summary>
    Public Sub LEDFAA_to_LEAF_Rigid(ByVal DesignType As Short, ByRef NextraAC As Short)
        Dim i As Short, Row As Short, L As Short
        NextraAC = 0
        For i = 1 To NAC
            If TwoGears(LibIndex(i)) Then NextraAC = NextraAC + 1
        Next i
        ReDim CallAC(NAC + NextraAC)
        Row = NAC
        For i = 1 To NAC
            SetCallAC(i, i, False)
            If TwoGears(LibIndex(i)) Then
                Row = Row + 1
                SetCallAC(Row, i, True)
            End If
        Next i

        LEAStrActiveX.NLayers = NjulLayers
        ReDim LEAStrActiveX.Thick(NjulLayers)
        ReDim LEAStrActiveX.Modulus(NjulLayers)
        ReDim LEAStrActiveX.Poisson(NjulLayers)
        ReDim LEAStrActiveX.InterfaceParm(NjulLayers)
        For L = 1 To NjulLayers
            LEAStrActiveX.Thick(L) = julThick(L)
            LEAStrActiveX.Modulus(L) = julModulus(L)
            LEAStrActiveX.Poisson(L) = DefaultPoisson(julLCode(L))
        Next L
        ' The subgrade takes the rigid or flexible default, as in the structure report.
        If LayerType(julLCode(NjulLayers)) <> "Undefined" Then
            If RCon(1) > 0 Or RCon(2) > 0 Then
                LEAStrActiveX.Poisson(NjulLayers) = DefaultPoissonSGPCC
            Else
                LEAStrActiveX.Poisson(NjulLayers) = DefaultPoissonSGAC
            End If
        End If
        If DesignType = 11 Then LEAStrActiveX.InterfaceParm(1) = 1
        If DesignType = 12 Then LEAStrActiveX.InterfaceParm(1) = 0.5
        LEAStrActiveX.EvalDepth = julThick(1)
        LEAStrActiveX.EvalLayer = 1
    End Sub

    ''' <summary>True for a library airplane analysed as two gears (WFBF or WFBN).</summary>
    Private Function TwoGears(ByVal IL As Short) As Boolean
        Return AC(IL).libGear = "WFBF" Or AC(IL).libGear = "WFBN"
    End Function

    ''' <summary>
    ''' The library tires of one analysis row. A WFBF or WFBN airplane with more than four tires is
    ''' two gears: tires 1-4 (the four-wheel gear F) and the rest (the second gear); with four or
    ''' fewer both rows take all tires. Other airplanes: all tires.
    ''' </summary>
    Private Sub GearTires(ByVal IL As Short, ByVal SecondGear As Boolean, ByRef First As Short, ByRef Last As Short)
        First = 1
        Last = AC(IL).libNTires
        If TwoGears(IL) And AC(IL).libNTires > 4 Then
            If SecondGear Then First = 5 Else Last = 4
        End If
    End Sub

    ''' <summary>
    ''' Row Row of CallAC from section airplane i: every tire carries GL * libMGpcnt / libNTires, at
    ''' the library pressure scaled with GL / libGL (the contact area stays that of the library).
    ''' </summary>
    Private Sub SetCallAC(ByVal Row As Short, ByVal i As Short, ByVal SecondGear As Boolean)
        Dim IL As Short, First As Short, Last As Short, N As Short, t As Short
        IL = LibIndex(i)
        GearTires(IL, SecondGear, First, Last)
        N = Last - First + 1
        CallAC(Row).ACname = ACName(i)
        CallAC(Row).GearLoad = GL(i) * AC(IL).libMGpcnt * N / AC(IL).libNTires
        CallAC(Row).NTires = N
        ReDim CallAC(Row).TirePress(N)
        ReDim CallAC(Row).TireX(N)
        ReDim CallAC(Row).TireY(N)
        For t = 1 To N
            CallAC(Row).TirePress(t) = AC(IL).libCP * GL(i) / AC(IL).libGL
            CallAC(Row).TireX(t) = AC(IL).libTX(First + t - 1)
            CallAC(Row).TireY(t) = AC(IL).libTY(First + t - 1)
        Next t
        CallAC(Row).NEvalPoints = AC(IL).libNEVPTS
        ReDim CallAC(Row).EvalX(AC(IL).libNEVPTS)
        ReDim CallAC(Row).EvalY(AC(IL).libNEVPTS)
        For t = 1 To AC(IL).libNEVPTS
            CallAC(Row).EvalX(t) = AC(IL).libEVPTX(t)
            CallAC(Row).EvalY(t) = AC(IL).libEVPTY(t)
        Next t
        CallAC(Row).libGear = AC(IL).libGear
    End Sub

    ''' <summary>
    ''' Fills CDF.CtoP(row, k), the coverages per pass at lateral position k = 1..41, (k - 1) * 10 in
    ''' from the airplane centre line, for rows 1..NAC and the second-gear rows of WFBF/WFBN
    ''' airplanes (the same rows as LEDFAA_to_LEAF_Rigid). The centre line wanders normally with
    ''' standard deviation 30.435 in; each tire covers a strip 2 r Sqrt(0.625) wide, r the radius of
    ''' its contact area, and a tire within half that width laterally and 72 in fore-aft of an earlier
    ''' tire of its gear is the same coverage (rigid tandem rule), as in modCoverageToPass.
    ''' </summary>
    Public Sub CoverageToPassRigid()
        Dim i As Short, Row As Short
        Row = NAC
        For i = 1 To NAC
            GearCtoP(i, LibIndex(i), False)
            If TwoGears(LibIndex(i)) Then
                Row = Row + 1
                GearCtoP(Row, LibIndex(i), True)
            End If
        Next i
    End Sub

    ''' <summary>Gear centres Cen(g) across the lane from the airplane centre line, Sgn(g) = -1 for the
    ''' mirrored gear of the other side; returns the number of gears NG.</summary>
    Friend Function GearCentres(ByVal IL As Short, ByVal SecondGear As Boolean, ByRef Cen() As Single, ByRef Sgn() As Single) As Short
        Dim C As Single, NG As Short
        C = (AC(IL).libTT + AC(IL).libTS) / 2
        If AC(IL).libACName = "C-5" Or AC(IL).libACName = "C-17A" Then C = AC(IL).libTT + (AC(IL).libTS + AC(IL).libTG) / 2
        NG = 2
        If AC(IL).libIGear = 4 Then
            C = (AC(IL).libTT + AC(IL).libTG) / 2
            If Not TwoGears(IL) Then
                NG = 4
                Cen(3) = C + AC(IL).libTT + AC(IL).libTS : Sgn(3) = 1
                Cen(4) = -Cen(3) : Sgn(4) = -1
            ElseIf Not SecondGear Then
                C = C + AC(IL).libTT + AC(IL).libTS
            End If
        ElseIf AC(IL).libTS = 0 Then
            C = 0
            NG = 1
        End If
        Cen(1) = C : Sgn(1) = 1
        Cen(2) = -C : Sgn(2) = -1
        Return NG
    End Function

    ''' <summary>
    ''' CtoP of one row. Its gear stands at the library distance from the centre line on each side
    ''' (see InitACLib): (TT + TS) / 2; C-5 and C-17A TT + (TS + TG) / 2; a gear with TS = 0 alone on
    ''' the centre line; four-gear airplanes (libIGear 4) the body gear at (TT + TG) / 2 and the wing
    ''' gear TT + TS further out, a WFBF/WFBN row only its own gear, another row both.
    ''' </summary>
    Private Sub GearCtoP(ByVal Row As Short, ByVal IL As Short, ByVal SecondGear As Boolean)
        Const SigmaW As Single = 30.435
        Dim First As Short, Last As Short, j As Short, m As Short, k As Short, g As Short, NG As Short
        Dim W As Single, Xr As Single, D As Single
        Dim Cen(4) As Single, Sgn(4) As Single
        W = CSng(2 * Math.Sqrt(AC(IL).libGL * AC(IL).libMGpcnt / AC(IL).libNTires / AC(IL).libCP / Math.PI) * Math.Sqrt(0.625))
        GearTires(IL, SecondGear, First, Last)
        Xr = 0
        For j = First To Last
            Xr = Xr + AC(IL).libTX(j)
        Next j
        Xr = Xr / (Last - First + 1)

        NG = GearCentres(IL, SecondGear, Cen, Sgn)

        Dim Keep(Last) As Boolean
        For j = First To Last
            Keep(j) = True
            For m = First To j - 1
                If Math.Abs(AC(IL).libTX(j) - AC(IL).libTX(m)) <= W / 2 And Math.Abs(AC(IL).libTY(j) - AC(IL).libTY(m)) <= 72 Then Keep(j) = False
            Next m
        Next j
        For k = 1 To 41
            CtoP(Row, k) = 0
            For g = 1 To NG
                For j = First To Last
                    If Keep(j) Then
                        D = Math.Abs(Cen(g) + Sgn(g) * (AC(IL).libTX(j) - Xr) - (k - 1) * 10)
                        CtoP(Row, k) = CtoP(Row, k) + GaussArea(D - W / 2, D + W / 2, SigmaW)
                    End If
                Next j
            Next g
        Next k
    End Sub

    ''' <summary>
    ''' Fatigue-slope correction for the layer LayerNo directly under the slab analysed: 1 (none)
    ''' unless it is a stabilized layer stiffer than 250,000 psi; then it falls linearly to 0.8 at
    ''' 700,000 psi and stays there for stiffer layers.
    ''' </summary>
    Public Sub CompforStab(ByRef FSlope As Single, ByVal LayerNo As Short)
        FSlope = 1
        If LayerNo >= NPLayers Then Exit Sub
        Select Case LCode(LayerNo)
            Case 7, 9, 14, 15, 16, 17, 19
                If Modulus(LayerNo) > 250000 Then FSlope = CSng(1 - 0.2 * Math.Min(1, (Modulus(LayerNo) - 250000) / 450000))
        End Select
    End Sub

    ''' <summary>
    ''' Departures of airplane row J from year T1 to year T2 with linear growth: the yearly count at
    ''' year t is RepsAnnual * (1 + RepsInc * t), and nothing after it reaches zero at -1 / RepsInc.
    ''' Example: 1,000 a year, 2 % growth, 0 to 22 years gives 26,840.
    ''' </summary>
    Public Function DREP(ByVal T1 As Single, ByVal T2 As Single, ByVal J As Integer) As Single
        Dim A As Double = T1, B As Double = T2
        If RepsInc(J) < 0 Then
            If A > -1 / RepsInc(J) Then A = -1 / RepsInc(J)
            If B > -1 / RepsInc(J) Then B = -1 / RepsInc(J)
        End If
        DREP = CSng(RepsAnnual(J) * ((B - A) + RepsInc(J) * (B * B - A * A) / 2))
    End Function

    ''' <summary>
    ''' Damage added from year T0 to T0 + DT at the controlling position: the sum over rows of
    ''' CtoP * departures / Callow.
    ''' </summary>
    Public Function DCDF(ByVal DT As Single, ByVal T0 As Single, ByRef Callow() As Single) As Single
        DCDF = CSng(Damage(T0, DT, DamagePerPass(Callow)))
    End Function

    ''' <summary>
    ''' Remaining life T, in years from year 0, of a pavement that has used PcntUsed % of its life:
    ''' the time at which the damage rate of Callow adds 1 - PcntUsed / 100.
    ''' </summary>
    Public Sub LifeExist(ByRef T As Single, ByVal PcntUsed As Single, ByRef Callow() As Single)
        T = YearsToDamage(0, 1 - PcntUsed / 100, DamagePerPass(Callow))
    End Sub

    ''' <summary>
    ''' Years, CurDT, for the condition index to fall from LastSCI to CurSCI after year LastTT of the
    ''' overlay (traffic years count from T1min). It steps down in bands of 100 / NSect. The allowable
    ''' coverages at an index s are interpolated in log space between CallowA (100) and CallowE (0);
    ''' a band lasts until the airplanes together have applied, each as its share, the coverages
    ''' between the band's ends (with no growth, the harmonic combination of their times).
    ''' </summary>
    Public Sub SCIReduction(ByRef LastTT As Single, ByRef CurDT As Single, ByRef CallowA() As Single, ByRef CallowE() As Single, ByRef LastSCI As Single, ByRef CurSCI As Single, ByRef NSect As Short)
        Dim j As Integer, T As Single, SHi As Single, SLo As Single
        Dim W(NAC + NextraAC) As Double, C1 As Double, C2 As Double
        T = LastTT
        SHi = LastSCI
        Do While SHi > CurSCI
            SLo = SHi - 100 / NSect
            If SLo < CurSCI Then SLo = CurSCI
            For j = 1 To NAC + NextraAC
                C1 = 10 ^ (Math.Log10(CallowE(j)) + (Math.Log10(CallowA(j)) - Math.Log10(CallowE(j))) * SHi / 100)
                C2 = 10 ^ (Math.Log10(CallowE(j)) + (Math.Log10(CallowA(j)) - Math.Log10(CallowE(j))) * SLo / 100)
                W(j) = CtoP(j, IControl) / (C2 - C1)
            Next j
            T = T + YearsToDamage(T1min + T, 1, W)
            SHi = SLo
        Loop
        CurDT = T - LastTT
    End Sub

    ''' <summary>Damage of one departure of each row at the controlling position: CtoP / Callow.</summary>
    Private Function DamagePerPass(ByRef Callow() As Single) As Double()
        Dim j As Integer, W(NAC + NextraAC) As Double
        For j = 1 To NAC + NextraAC
            W(j) = CtoP(j, IControl) / Callow(j)
        Next j
        Return W
    End Function

    ''' <summary>Damage from year T0 to T0 + DT: the sum of W(j) * DREP(T0, T0 + DT, j).</summary>
    Private Function Damage(ByVal T0 As Single, ByVal DT As Single, ByRef W() As Double) As Double
        Dim j As Integer
        Damage = 0
        For j = 1 To UBound(W)
            Damage = Damage + W(j) * DREP(T0, T0 + DT, j)
        Next j
    End Function

    ''' <summary>
    ''' Years from T0 until Damage reaches Target. Without growth it is Target over the yearly damage;
    ''' with growth the no-growth estimate is doubled until it brackets the answer, which is then
    ''' bisected. Damage that never reaches Target (no traffic) gives infinity or over 1E6 years.
    ''' </summary>
    Private Function YearsToDamage(ByVal T0 As Single, ByVal Target As Double, ByRef W() As Double) As Single
        Dim j As Integer, Rate As Double, Lo As Double, Hi As Double, Growth As Boolean
        If Target <= 0 Then Return 0
        For j = 1 To UBound(W)
            Rate = Rate + W(j) * RepsAnnual(j) * Math.Max(0, 1 + RepsInc(j) * T0)
            If RepsInc(j) <> 0 Then Growth = True
        Next j
        Hi = Target / Rate
        If Not Growth Or Rate <= 0 Then Return CSng(Hi)
        Lo = 0
        Do While Damage(T0, CSng(Hi), W) < Target
            Lo = Hi
            Hi = Hi * 2
            If Hi > 1000000.0 Then Return CSng(Hi)
        Loop
        For j = 1 To 50
            If Damage(T0, CSng((Lo + Hi) / 2), W) < Target Then Lo = (Lo + Hi) / 2 Else Hi = (Lo + Hi) / 2
        Next j
        Return CSng((Lo + Hi) / 2)
    End Function

    ''' <summary>
    ''' Linear interpolation of the thickness that gives the design life: L1 and L2 are the lives at
    ''' thicknesses T1 and T2; TOut = T1 + (Life - L1) (T2 - T1) / (L2 - L1), the midpoint if L1 = L2.
    ''' </summary>
    Public Sub Interpolation(ByRef T1 As Single, ByRef T2 As Single, ByRef L1 As Single, ByRef L2 As Single, ByRef TOut As Single)
        If L2 = L1 Then
            TOut = (T1 + T2) / 2
        Else
            TOut = T1 + (Life - L1) * (T2 - T1) / (L2 - L1)
        End If
    End Sub

    ''' <summary>
    ''' Chooses the airplanes that the 3-D analysis computes: CalcStress(row) = 0 (compute) for an
    ''' airplane whose CDF just found, jobCDFtable(ISect, i), is at least 5 % of the sum over the
    ''' airplanes, 1 (skip) otherwise. A second-gear row follows its airplane.
    ''' </summary>
    Public Sub SelectACwithCDF005()
        Dim i As Short, Row As Short, Total As Double
        Total = 0
        For i = 1 To NAC
            Total = Total + jobCDFtable(ISect, i)
        Next i
        Row = NAC
        For i = 1 To NAC
            If jobCDFtable(ISect, i) >= 0.05 * Total Then CalcStress(i) = 0 Else CalcStress(i) = 1
            If TwoGears(LibIndex(i)) Then
                Row = Row + 1
                CalcStress(Row) = CalcStress(i)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Unless CDF.NoOutFiles, writes the analysis input, the structure, the analysis layers and the
    ''' airplanes, to LEAFInput.txt in WorkingDir. Changes no analysis data.
    ''' </summary>
    Public Sub WriteFile()
        Dim n As Short, k As Short
        If CDF.NoOutFiles Then Exit Sub
        n = FreeFile()
        FileOpen(n, WorkingDir & "LEAFInput.txt", OpenMode.Output)
        PrintLine(n, "Analysis input. Job " & JobName & ", section " & SectName & ", design type " & CStr(DesignType) & ", " & CStr(Now))
        PrintLine(n, LPad(6, "Layer") & LPad(24, "Type") & LPad(10, "Thick") & LPad(12, "Modulus") & LPad(8, "R"))
        For k = 1 To NPLayers
            PrintLine(n, LPad(6, CStr(k)) & LPad(24, LayerType(LCode(k))) & LPad(10, Format(Thick(k), "0.00")) & LPad(12, Format(Modulus(k), "0")) & LPad(8, Format(RCon(k), "0")))
        Next k
        PrintLine(n, "Analysis layers, R = " & Format(julRCon, "0"))
        For k = 1 To NjulLayers
            PrintLine(n, LPad(6, CStr(k)) & LPad(24, LayerType(julLCode(k))) & LPad(10, Format(julThick(k), "0.00")) & LPad(12, Format(julModulus(k), "0")))
        Next k
        PrintLine(n, LPad(6, "No.") & LPad(24, "Airplane") & LPad(12, "Gross load") & LPad(12, "Annual dep.") & LPad(10, "Growth %"))
        For k = 1 To NAC
            PrintLine(n, LPad(6, CStr(k)) & LPad(24, ACName(k)) & LPad(12, Format(GL(k), "0")) & LPad(12, Format(RepsAnnual(k), "0")) & LPad(10, Format(RepsInc(k) * 100, "0.00")))
        Next k
        FileClose(n)
    End Sub

    ''' <summary>
    ''' The text of NikePCC.out: the structure, the airplanes with their CDF and last stresses, and the
    ''' design results (CDF, life, overlay lives) of the run just ended.
    ''' </summary>
    Public Sub WriteLEAFData(ByRef OutText As String)
        Dim k As Short, i As Short, Row As Short
        OutText = "Rigid pavement analysis results. Job " & JobName & ", section " & SectName & ", " & CStr(Now) & NL
        OutText = OutText & "Design type " & CStr(DesignType) & ", design life " & CStr(Life) & " years" & NL2
        OutText = OutText & LPad(6, "Layer") & LPad(24, "Type") & LPad(10, "Thick") & LPad(12, "Modulus") & LPad(8, "R") & NL
        For k = 1 To NPLayers
            OutText = OutText & LPad(6, CStr(k)) & LPad(24, LayerType(LCode(k))) & LPad(10, Format(Thick(k), "0.00")) & LPad(12, Format(Modulus(k), "0")) & LPad(8, Format(RCon(k), "0")) & NL
        Next k
        OutText = OutText & NL & LPad(6, "Row") & LPad(24, "Airplane") & LPad(12, "Gross load") & LPad(12, "Departures") & LPad(12, "CDF") & LPad(12, "Stress 1") & LPad(12, "Stress 2") & NL
        Row = NAC
        For i = 1 To NAC
            OutText = OutText & LPad(6, CStr(i)) & LPad(24, ACName(i)) & LPad(12, Format(GL(i), "0")) & LPad(12, Format(Reps(i), "0")) & LPad(12, Format(gCDF(i), "0.0000")) & LPad(12, Format(OverlayStress(i), "0.0")) & LPad(12, Format(PCCStress(i), "0.0")) & NL
            If TwoGears(LibIndex(i)) Then
                Row = Row + 1
                OutText = OutText & LPad(6, CStr(Row)) & LPad(24, ACName(i) & " 2nd gear") & LPad(12, "") & LPad(12, "") & LPad(12, "") & LPad(12, Format(OverlayStress(Row), "0.0")) & LPad(12, Format(PCCStress(Row), "0.0")) & NL
            End If
        Next i
        OutText = OutText & NL
        If Not OverlayRigOnRig Then OutText = OutText & "CDF = " & Format(CDFPic, "0.000") & ", "
        OutText = OutText & "CDFU = " & Format(PcntCDFU, "0.0") & " %" & NL
        If LifeComputation Then OutText = OutText & "Structural life = " & Format(LifeStr, "0.0") & " years" & NL
        If OverlayRigOnRig Then
            OutText = OutText & "SCI = " & Format(SCIB, "0") & ", terminal SCI = " & Format(SCIE, "0") & NL
            OutText = OutText & "Life of existing PCC = " & Format(T1min, "0.0") & " years, after overlay = " & Format(T2min, "0.0") & " years, total = " & Format(OverlayLife, "0.0") & " years" & NL
        End If
        OutText = OutText & "Analysis time " & CStr(RunTimeSelected) & " ms, last analysis started " & CStr(t1Thick)
    End Sub

End Module

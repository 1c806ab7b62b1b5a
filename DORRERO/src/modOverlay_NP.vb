' Sizes an overlay on an existing rigid pavement by changing its thickness until the predicted
' life matches the design life, and also runs a Newton thickness design and a life search on the
' same CDF routine. DesignRigidOverlay_NP drives the overlay search, and each trial calls
' LeafLifeTotal_NP. That function gets layer stresses from AMClassLib ComputeResponse, reduces
' them to one peak stress per aircraft in LeafCDFRigid_NP, and turns those into allowable
' coverages with LogCAE_NP. For a PCC overlay it then steps SCI down one section at a time, with
' Calculate_CurDT_NP giving each section's duration. All routines share program-wide arrays
' (Thick, julModulus, STRSH, LogCA2, CDFdata, Reps), so each trial must run stresses first, then
' CDF, then life.
Option Strict Off
Option Explicit On

Imports AMClassLib
Imports LEAFClassLib
Imports Microsoft.VisualBasic.Compatibility

Module modOVERLAY_NP

    ''' <summary>
    ''' Every stress is multiplied by this factor before it divides the strength term, both in
    ''' LogCAE_NP and in LeafCDFRigid_NP. At 1.12 the strength-to-stress ratio drops to 1/1.12 ≈
    ''' 0.893 of its raw value, and every allowable coverage drops with it.
    ''' </summary>
    Const gCalibrationFactor As Single = 1.12 ' PCC spreadsheets (.xls) set this to 1 and re-generate tables. NON-PCC spreadsheets set this to 1.12

    Public bPartBondonRigid As Boolean = False
    ''' <summary>
    ''' WriteLEAFData fills this buffer, and both design routines then print it in one piece to
    ''' NikePCC.out in WorkingDir.
    ''' </summary>
    Dim LEAFOutputText As String
    Dim OFFSET As Single
    ''' <summary>
    ''' Holds one running total per position 1 to 41 (index 0 unused): coverage-to-pass ratio times
    ''' Reps over the SCI 80 allowable, summed over every aircraft slot. LeafCDFRigid_NP clears it
    ''' on each call and takes its largest entry as the controlling CDF.
    ''' </summary>
    Dim CDFCON(41) As Single
    ''' <summary>
    ''' Holds the same per-position sum as CDFCON, but divided by the allowable from the SCI 100
    ''' form. Its peak times 100 becomes PcntCDFU.
    ''' </summary>
    Dim CDFU(41) As Single

    ''' <summary>
    ''' Estimates how long traffic takes to use up one SCI section and combines the aircraft. For
    ''' each aircraft, y is the allowable passes at CurSCI minus those at Mid2SCI, and y is turned
    ''' into years. CurDT = 1/Σ(1/life): lives of 10 and 40 give 0.1 + 0.025 = 0.125, so CurDT is 8.
    ''' Only column 2 of PCC_Stress is read, and the incoming CurDT is overwritten.
    ''' </summary>
    Sub Calculate_CurDT_NP(ByRef LastTT As Single, _
                           ByRef CurDT As Single, _
                           ByRef CurSCI As Single, _
                           ByRef PCC_Stress(,) As Single)

        Dim TotalCDF As Single
        ' i is a Single that holds DREP results so they can be compared with y.
        Dim i As Single, j As Integer
        Dim CurLifeSCI(80) As Single
        Dim Mid2SCI As Single

        Dim CurLife As Single, LifeExistA As Single, y As Single, a As Single, b As Single, temp As Single
        Dim LowLife As Single, HighLife As Single
        Dim Next_y As Single

        TotalCDF = 0
        For j = 1 To NAC + NextraAC
            ' An aircraft with a stress under 1 adds nothing. If every aircraft is skipped,
            ' TotalCDF stays 0 and the floating-point 1/TotalCDF makes CurDT positive infinity
            ' rather than raising an error.
            If PCC_Stress(j, 2) < 1 Then GoTo SkipThisAC
            'Compute Life at First Time Step
            LifeExistA = LogCAE_NP(CurSCI, RCon(2), PCC_Stress(j, 2), CDF.FSlope, 1)

            ' Mid2SCI lies one section width, SCIB/Nsection, above CurSCI. With SCIB 100 and
            ' Nsection 10 the width is 10, so CurSCI 70 pairs with Mid2SCI 80.
            Mid2SCI = CurSCI + SCIB / Nsection

            Next_y = LogCAE_NP(Mid2SCI, RCon(2), PCC_Stress(j, 2), CDF.FSlope, 1)

            'Overlay_NP is for NON PCC items only
            y = (10 ^ LifeExistA) / CDF.CtoP(j, CDF.IControl) - (10 ^ Next_y) / CDF.CtoP(j, CDF.IControl)

            ' With no traffic growth, repetitions build up linearly and the time is a plain
            ' division: y of 50000 at 5000 a year gives 10. This branch stores the full time and
            ' does not subtract LastTT.
            If RepsInc(j) = 0 Then
                CurLifeSCI(j) = y / RepsAnnual(j)
            ElseIf RepsInc(j) <> 0 Then
                CurLife = y / RepsAnnual(j)

                ' The no-growth estimate CurLife seeds the search. DREP is always asked about the
                ' span that starts at T1min and ends temp years after it.
                temp = CurLife
                a = 0 + T1min
                b = temp + T1min
                i = DREP(a, b, j)

                ' If the seed falls short of y, temp grows by 10% per try (10, 11, 12.1, 13.31
                ' ...) until DREP passes y. Otherwise it shrinks by the same factor until DREP
                ' drops below y. The seed and the last try then bracket the answer.
                If i < y Then
                    Do
                        temp = temp * 1.1
                        a = 0 + T1min
                        b = temp + T1min
                        i = DREP(a, b, j)
                    Loop Until i > y

                    ' In both branches LowLife is the lower bound and HighLife the upper bound
                    ' of the bisection.
                    LowLife = CurLife
                    HighLife = temp
                Else
                    Do
                        temp = temp * 1 / 1.1
                        a = 0 + T1min
                        b = temp + T1min
                        i = DREP(a, b, j)
                    Loop Until i < y

                    LowLife = temp
                    HighLife = CurLife
                End If

                ' Bisection halves the bracket until DREP lands within 0.2 of y. The test runs
                ' before the first halving, so a last expansion try that already meets it is kept
                ' as temp.
                Do Until Math.Abs(i - y) < 0.2

                    temp = (LowLife + HighLife) / 2

                    a = 0 + T1min
                    b = temp + T1min
                    i = DREP(a, b, j)

                    If i > y Then
                        HighLife = temp
                    Else
                        LowLife = temp
                    End If

                Loop

                ' The searched time is counted from the T1min origin. LastTT, the time already
                ' spent in earlier sections, is subtracted so only this section's share remains.
                CurLifeSCI(j) = temp - LastTT

            End If

            ' Each aircraft adds its rate 1/life. Summing rates and inverting once is what makes
            ' CurDT the harmonic combination.
            TotalCDF = 1 / CurLifeSCI(j) + TotalCDF

SkipThisAC:
        Next j

        CurDT = 1 / TotalCDF

    End Sub

    ''' <summary>
    ''' Runs the full life analysis for overlay thickness Th. Returns total life (T1min + T2min)
    ''' minus the design Life: positive when Th gives more life than needed, negative when less.
    ''' Returns 0 when the user interrupts, SCI_Mid goes negative, or the aggregate modulus fails;
    ''' the last two also clear DesigningStr, which ends the design.
    ''' </summary>
    Public Function LeafLifeTotal_NP(ByRef Th As Single, ByRef NextraACout As Short) As Single

        ' StrRes holds peak stresses per aircraft copied from STRSH. Column 1 holds the first CDF
        ' pass, and column 2 the second pass, which runs only when two depths are evaluated. The
        ' PCC section loop refreshes only column 1.
        Dim StrRes(80, 2) As Single
        Dim bErr As Boolean
        Dim MaxCDF As Single
        Dim Overflow As Boolean
        Dim stressVert(,) As Double
        Dim Life1 As Single
        Dim i As Single
        Dim SCI_Mid As Single
        Dim n As Single, Ecum2 As Single
        Dim Stress(,) As Double
        Dim iDepth As Short
        Dim jj As Short
        Dim jc As Integer, k As Integer
        Dim ia As Integer, jb As Integer
        Dim Life2 As Single
        Dim k2 As Short
        Dim AMactivex As AMClassLib.clsAM
        Dim StartTime As Integer

        ' Each trial starts with no extra aircraft slots and the default section count. Whatever
        ' NextraAC holds after LEDFAA_to_LEAF_Rigid is reported back through NextraACout.
        NextraAC = 0
        Nsection = DefaultNSection

        ' Both thickness arrays take the trial value before anything is written or evaluated.
        julThick(1) = Th
        Thick(1) = Th

        ' An AC overlay or an undefined top layer is evaluated only at the bottom of layer 2. A
        ' PCC overlay is evaluated at its own bottom and at the bottom of layer 2. Depths are
        ' stored negative: 5 on 12 gives -17 for an AC overlay, or -5 and -17 for a PCC overlay.
        If ((LayerType(LCode(1)) = "AC Overlay") Or (LayerType(LCode(1)) = "Undefined")) Then
            NEvalDepths = 1
            EvalDepth(1) = -Thick(1) - Thick(2)
        Else
            NEvalDepths = 2
            EvalDepth(1) = -Thick(1)
            EvalDepth(2) = -Thick(1) - Thick(2)
        End If

        WriteFile()
        LEDFAA_to_LEAF_Rigid(DesignType, NextraAC)   ' Rigid evaluation is done at the top of the PCC layer

        ' EvalLayer names the layer that EvalDepth(1) was placed in: 1 for a PCC overlay, 2 for an
        ' AC overlay.
        LEAStrActiveX.EvalDepth = Math.Abs(EvalDepth(1))   ' Do not enter negative depth
        LEAStrActiveX.EvalLayer = 1

        If ((LayerType(LCode(1)) = "AC Overlay") Or (LayerType(LCode(1)) = "Undefined")) Then
            LEAStrActiveX.EvalLayer = 2
        End If

        ' The milliseconds spent in the response work are added to RunTimeSelected once the
        ' stresses are copied out.
        StartTime = timeGetTime()
        t1Thick = Now()

        AMactivex = New AMClassLib.clsAM

        ' calls AM dll directly to avoid the LEDFAA_to_LEAF functions.
        If DesignType = 13 And NAC + NextraAC > 1 Then
            ReDim stressVert(NAC + NextraAC, 2)
            Dim tempAC(1) As LEAFClassLib.clsLEAF.LEAFACParms
            Dim tempSR(1, 1) As Double
            For ia = 1 To NAC + NextraAC
                If CalcStress(ia) = 0 Then
                    OneAircraft(CallAC(ia), tempAC(1))
                    AMactivex = New AMClassLib.clsAM
                    ' intHolding is passed where the full call passes CalcStress. Its single entry
                    ' is 0, the same value that selected this aircraft.
                    Dim intHolding(1) As Integer
                    intHolding(1) = 0
                    AMactivex.ComputeResponse(clsLEAF.LEAFoptions.kZZlayers, 1, tempAC, _
                                              LEAStrActiveX, tempSR, AllResp, intHolding, _
                                              DesignType, JobName, gUserInterrupted)
                    ' convert from 1 airplane & 1 eval point to 1 airplane & NEvalPoints, because the rest of DORRERO expects it this way.
                    stressVert(ia, 2) = tempSR(1, 2)
                Else
                    stressVert(ia, 2) = 0
                End If
                AMactivex = Nothing
                ' On an interrupt the function returns at once with its default value 0, and
                ' DesigningStr is left as it is.
                If gUserInterrupted = True Then Exit Function

                ' special code for 747 tridem bogies
                If InStr(CallAC(ia).ACname, "747", CompareMethod.Text) > 0 And InStr(CallAC(ia).ACname, "Body", CompareMethod.Text) > 0 Then
                    Dim leng As Integer = InStr(CallAC(ia).ACname, "Body", CompareMethod.Text) - 2
                    For jb = 1 To ia - 1
                        If Mid(CallAC(ia).ACname, 1, leng) = Mid(CallAC(jb).ACname, 1, leng) And _
                            CallAC(ia).GearLoad = CallAC(jb).GearLoad Then
                            stressVert(ia, 2) = stressVert(jb, 2)
                        End If
                    Next jb
                End If
            Next ia
        Else ' rigid-on-rigid or flexible-on-flexible.
            ' Otherwise every aircraft goes through one ComputeResponse call, with CalcStress as
            ' the per-aircraft flags. The loop below reads columns 1 and 2 of the stressVert it
            ' returns.
            AMactivex.ComputeResponse(clsLEAF.LEAFoptions.kZZlayers, NAC + NextraAC, CallAC, _
                                      LEAStrActiveX, stressVert, AllResp, CalcStress, _
                                      DesignType, JobName, gUserInterrupted)
            AMactivex = Nothing
            If gUserInterrupted = True Then Exit Function
        End If

        ' Stress has a single column, so LeafCDFRigid_NP scans one stress per aircraft: column 2
        ' (the deeper point) for an AC overlay, column 1 for a PCC overlay. OverlayStress and
        ' PCCStress keep both columns whatever the overlay type.
        ReDim Stress(NAC + NextraAC, 1)

        For jj = 1 To NAC + NextraAC
            OverlayStress(jj) = stressVert(jj, 1)
            PCCStress(jj) = stressVert(jj, 2)
            If ((LayerType(LCode(1)) = "AC Overlay") Or (LayerType(LCode(1)) = "Undefined")) Then
                Stress(jj, 1) = stressVert(jj, 2)
            Else
                Stress(jj, 1) = stressVert(jj, 1)
            End If
        Next jj

        RunTimeSelected = RunTimeSelected + (timeGetTime() - StartTime)

        ' LeafCDFRigid_NP sets STRSH to each aircraft's peak absolute stress and rebuilds CDFdata.
        ' Both are read straight after.
        LeafCDFRigid_NP(MaxCDF, Overflow, Stress)

        For J = 1 To NAC + NextraAC
            StrRes(J, 1) = STRSH(J)
        Next
        ' CDFdata2 keeps this first pass's CDF table for 41 positions: rows 1 to NAC per aircraft
        ' and the total in row NAC+1. The second pass below overwrites CDFdata but not CDFdata2.
        For jc = 1 To NAC + 1
            For k = 1 To 41
                CDFdata2(1, jc, k) = CDFdata(1, jc, k)
            Next
        Next

        'This is needed to determine the Fatigue Thickness for CC2 and CC3
        If NEvalDepths = 2 Then

            ' The second pass feeds column 2 of stressVert through the same CDF routine, so StrRes
            ' column 2 holds the deeper stresses for the PCC case.
            ReDim Stress(NAC + NextraAC, 1)

            For jj = 1 To NAC + NextraAC
                Stress(jj, 1) = stressVert(jj, 2)
            Next jj

            LeafCDFRigid_NP(MaxCDF, Overflow, Stress)

            For J = 1 To NAC + NextraAC
                StrRes(J, 2) = STRSH(J)
            Next
        End If

        CompforStab(FSlope, 3) 'This is Fatigue Slope Correction
        ' FSlopeComp is exactly 1 when FSlope is 1: (0.392 - 0.3881)/0.0039 = 0.0039/0.0039.
        FSlopeComp = ((0.392 - FSlope * 0.3881) / (FSlope * 0.0039))

        ' CallowA and CallowE are allowable coverages at SCI 100 and SCI 0. The logs are capped at
        ' 20 and 30, and stresses under 1 get 1E+20 and 1E+30 directly, the same values as the
        ' caps. Both stay well inside Single range, about 3.4E+38. AC overlays use StrRes column 1
        ' (slab stress) with 1 as compensation; PCC overlays use column 2 and FSlopeComp.
        If ((LayerType(LCode(1)) = "AC Overlay") Or (LayerType(LCode(1)) = "Undefined")) Then
            For J = 1 To NAC + NextraAC
                If StrRes(J, 1) < 1 Then
                    CallowA(J) = 1.0E+20
                    CallowE(J) = 1.0E+30
                Else
                    LogCA(J) = LogCAE_NP(100, RCon(2), StrRes(J, 1), FSlope, 1)
                    If LogCA(J) > 20 Then LogCA(J) = 20
                    CallowA(J) = 10 ^ LogCA(J)
                    LogCE(J) = LogCAE_NP(0, RCon(2), StrRes(J, 1), FSlope, 1)
                    If LogCE(J) > 30 Then LogCE(J) = 30
                    CallowE(J) = 10 ^ LogCE(J)
                End If
            Next J
        Else
            For J = 1 To NAC + NextraAC
                If StrRes(J, 2) < 1 Then
                    CallowA(J) = 1.0E+20
                    CallowE(J) = 1.0E+30
                Else
                    LogCA(J) = LogCAE_NP(100, RCon(2), StrRes(J, 2), FSlope, FSlopeComp)
                    If LogCA(J) > 20 Then LogCA(J) = 20
                    LogCE(J) = LogCAE_NP(0, RCon(2), StrRes(J, 2), FSlope, FSlopeComp)
                    If LogCE(J) > 30 Then LogCE(J) = 30
                    CallowA(J) = 10 ^ LogCA(J)
                    CallowE(J) = 10 ^ LogCE(J)
                End If
            Next J
        End If

        CurTT = 0
        i = 0
        Life2 = 0

        ' A LifeExistPCC under 100 turns on a first phase, in which LifeExist fills T1min from
        ' CallowA. At 100 or more the phase is skipped and T1min is 0. DesignRigidOverlay_NP sets
        ' it to 100 whenever SCIB is under 100.
        If LifeExistPCC < 100 Then

            LifeExist(T1min, LifeExistPCC, CallowA)
            S = LayerType(LCode(1))
            ' For an unbonded or partly bonded PCC overlay, CaEqual is built at SCIE with RCon(1)
            ' from StrRes column 1, capped at 1E+30. DCDF then gives the starting value of i. In
            ' every other case i stays 0.
            If (S = "PCC Overlay Unbond") Or (S = "PCC Overlay Part Bond") Then
                CompforStab(FSlope, 3)
                FSlopeComp = ((0.392 - FSlope * 0.3881) / (FSlope * 0.0039))
                For J = 1 To NAC + NextraAC
                    If StrRes(J, 1) < 1 Then
                        CaEqual(J) = 1.0E+20
                    Else
                        LogCA2(J) = LogCAE_NP(SCIE, RCon(1), StrRes(J, 1), FSlope, FSlopeComp)
                        If LogCA2(J) > 30 Then LogCA2(J) = 30
                        CaEqual(J) = 10 ^ LogCA2(J)
                    End If
                Next J

                'Compute Remaining Life using CA values
                i = DCDF(T1min, LastTT, CaEqual)

            End If

        Else
            'No Check was done for PCC on top of the overlay
            T1min = 0
        End If

        ' Both time counters restart at 0 before the second phase. T2min is the time that follows
        ' T1min.
        LastTT = 0
        T2min = 0
        ' For an AC overlay, SCIReduction is given the span from SCIB to SCIE with a starting
        ' CurDT of 5. Whatever CurDT holds afterwards becomes all of T2min.
        If (LayerType(LCode(1)) = "AC Overlay") Or (LayerType(LCode(1)) = "Undefined") Then
            LastSCI = SCIB : CurSCI = SCIE : CurDT = 5
            SCIReduction(LastTT, CurDT, CallowA, CallowE, LastSCI, CurSCI, Nsection)
            T2min = CurDT
            ' A positive return means surplus life: T1min 4, T2min 18 and Life 20 give +2.
            LeafLifeTotal_NP = T1min + T2min - Life
            NextraACout = NextraAC
            Exit Function
        Else
            ' For a PCC overlay, i carries the CDF used so far and Life2 keeps its last value that
            ' did not pass 1. The first section runs from SCIB down one step of 100/Nsection, and
            ' SCI_Mid is its midpoint: SCIB 100 with Nsection 10 gives CurSCI 90 and SCI_Mid 95.
            Life2 = i
            k2 = 0
            LastSCI = SCIB : CurSCI = LastSCI - (100 / Nsection)
            SCI_Mid = SCIB - (100 / Nsection) / 2

            n = Modulus(2)
            ' Ecum2 keeps the undamaged layer 2 modulus. The normal and the aggregate modulus
            ' returns restore julModulus(2) from it; the others leave the reduced value in place.
            Ecum2 = n

            UpdateCurrentSectData()
            WESModulus(bErr, SubLayers)

            ' The layer 2 modulus is scaled by 0.02 + 0.0064·SCI + (0.00584·SCI)² at the section
            ' midpoint. That factor is about 1.001 at SCI 100, 0.936 at 95, 0.425 at 50 and 0.02
            ' at 0. It is set after WESModulus and before the structure is written.
            julModulus(2) = n * (0.02 + (0.0064 * SCI_Mid) + ((0.00584 * SCI_Mid) ^ 2))

            If bErr Then
                Ret = MsgBoxDQ("AggErr in LeafLifeTotal_NP 2", MsgBoxStyle.OkOnly, "AggErr")
                DesigningStr = False : julModulus(2) = Ecum2
                Exit Function
            End If

            ' From here only the overlay bottom is evaluated, so only StrRes column 1 is
            ' refreshed. Column 2 keeps the stresses from the first evaluation, and that is the
            ' column Calculate_CurDT_NP reads.
            NEvalDepths = 1 : EvalDepth(1) = -Thick(1)

            For iDepth = 1 To NEvalDepths
                WriteFile()
                LEDFAA_to_LEAF_Rigid(DesignType, NextraAC)   ' Rigid evaluation is done at the top of the PCC layer

                LEAStrActiveX.EvalDepth = Math.Abs(EvalDepth(iDepth))  ' Do not enter negative depth
                LEAStrActiveX.EvalLayer = iDepth

                StartTime = timeGetTime()
                t1Thick = Now()

                AMactivex = New AMClassLib.clsAM
                AMactivex.ComputeResponse(clsLEAF.LEAFoptions.kZZlayers, NAC + NextraAC, CallAC, LEAStrActiveX, _
                                   stressVert, AllResp, CalcStress, DesignType, JobName, gUserInterrupted)
                AMactivex = Nothing
                If gUserInterrupted = True Then Exit Function
                ReDim Stress(NAC + NextraAC, 1)

                For jj = 1 To NAC + NextraAC
                    OverlayStress(jj) = stressVert(jj, 1)
                    PCCStress(jj) = stressVert(jj, 2)
                    Stress(jj, 1) = stressVert(jj, 1)
                Next jj

                RunTimeSelected = RunTimeSelected + (timeGetTime() - StartTime)

                LeafCDFRigid_NP(MaxCDF, Overflow, Stress)

                For J = 1 To NAC + NextraAC
                    StrRes(J, iDepth) = STRSH(J)
                Next

            Next
            ' CaEqual is rebuilt from LogCA2, which LeafCDFRigid_NP has just overwritten with each
            ' aircraft's uncapped log allowable at SCI 80 for the new stresses. The cap of 20
            ' limits it to 1E+20.
            For J = 1 To NAC + NextraAC
                If StrRes(J, 1) < 1 Then
                    CaEqual(J) = 1.0E+20
                Else
                    If LogCA2(J) > 20 Then LogCA2(J) = 20
                    CaEqual(J) = 10 ^ LogCA2(J)
                End If
            Next

            ' Each pass covers one SCI section: Calculate_CurDT_NP gives its duration, DCDF adds
            ' its damage to i, and the loop leaves once i passes 1. The only other exits are the
            ' SCI_Mid < 0 abort, an interrupt and an aggregate-modulus error, and each of these
            ' returns from the function.
            Do

                k2 = k2 + 1

                CurDT = 5
                Calculate_CurDT_NP(LastTT, CurDT, CurSCI, StrRes)
                CurTT = LastTT + CurDT

                ' Different method of evaluating CDF - more accurate to avoid divide by zero
                i = i + DCDF(CurDT, LastTT, CaEqual)
                System.Diagnostics.Debug.WriteLine("CurCDF = " & CStr(i))

                ' When i passes 1 the section is not committed, so LastTT and Life2 still describe
                ' the end of the previous section.
                If i > 1 Then Exit Do

                Life2 = i
                LastTT = CurTT : LastSCI = CurSCI : CurSCI = LastSCI - (100 / Nsection)
                SCI_Mid = LastSCI - (100 / Nsection) / 2

                ' With Nsection 10 each pass lowers LastSCI by 10, so SCI_Mid turns negative once
                ' LastSCI is below 5. The function then returns 0 with DesigningStr cleared, which
                ' ends DesignRigidOverlay_NP.
                If SCI_Mid < 0 Then
                    If CDF.BatchMode = False Then
                        S = "CurMidSCI < 0, check input data." & NL
                        S = S & "Terminating the computation."
                        Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Error in LeafLifeTotal")
                    End If
                    DesigningStr = False
                    Exit Function
                End If

                UpdateCurrentSectData()
                WESModulus(bErr, SubLayers)

                ' The same modulus factor is applied to the undamaged value n, never to the value
                ' reduced in the previous section, so the reductions do not stack.
                julModulus(2) = n * (0.02 + (0.0064 * SCI_Mid) + ((0.00584 * SCI_Mid) ^ 2))
                If bErr Then
                    Ret = MsgBoxDQ("AggErr in LeafLifeTotal 3", MsgBoxStyle.OkOnly, "AggErr")
                    DesigningStr = False : julModulus(2) = Ecum2
                    Exit Function
                End If

                NEvalDepths = 1 : EvalDepth(1) = -Thick(1)

                For iDepth = 1 To NEvalDepths
                    WriteFile()
                    LEDFAA_to_LEAF_Rigid(DesignType, NextraAC) 'Rigid evaluation is done at the top of the PCC layer

                    LEAStrActiveX.EvalDepth = Math.Abs(EvalDepth(iDepth))  ' Do not enter negative depth
                    LEAStrActiveX.EvalLayer = iDepth

                    StartTime = timeGetTime()
                    t1Thick = Now()

                    AMactivex = New AMClassLib.clsAM
                    AMactivex.ComputeResponse(clsLEAF.LEAFoptions.kZZlayers, NAC + NextraAC, CallAC, LEAStrActiveX, _
                                       stressVert, AllResp, CalcStress, DesignType, JobName, gUserInterrupted)
                    AMactivex = Nothing
                    If gUserInterrupted = True Then Exit Function
                    ReDim Stress(NAC + NextraAC, 1)

                    For jj = 1 To NAC + NextraAC
                        OverlayStress(jj) = stressVert(jj, 1)
                        PCCStress(jj) = stressVert(jj, 2)
                        Stress(jj, 1) = stressVert(jj, 1)
                    Next jj
                    RunTimeSelected = RunTimeSelected + (timeGetTime() - StartTime)

                    LeafCDFRigid_NP(MaxCDF, Overflow, Stress)

                    For J = 1 To NAC + NextraAC
                        StrRes(J, iDepth) = STRSH(J)
                    Next
                Next

                For J = 1 To NAC + NextraAC
                    If StrRes(J, 1) < 1 Then
                        CaEqual(J) = 1.0E+20
                    Else
                        If LogCA2(J) > 20 Then LogCA2(J) = 20
                        CaEqual(J) = 10 ^ LogCA2(J)
                    End If
                Next
            Loop

            ' LifeExist gets Life2 × 100, the CDF reached by the last whole section as a
            ' percentage, and returns Life1. Life1 plus LastTT gives T2min.
            LifeExist(Life1, Life2 * 100, CaEqual)
            T2min = LastTT + Life1
            LeafLifeTotal_NP = T1min + T2min - Life

            julModulus(2) = Ecum2
            NextraACout = NextraAC
        End If

    End Function

    ''' <summary>
    ''' Returns log10 of allowable coverages for R, a stress, an SCI from 0 to 100 and FSlope. Bstar
    ''' is R over the calibrated stress. At SCI 100 the formula reduces to (Bstar - 0.7409)/0.2465
    ''' whatever FSlope is. With R 700 and stress 500, Bstar = 700/560 = 1.25 and the result is
    ''' about 2.07.
    ''' </summary>
    Function LogCAE_NP(ByRef SCI As Single, _
                        ByRef R As Single, _
                        ByRef Stress As Single, _
                        ByRef FSlope As Single, _
                        ByRef FSlopeComp As Single) As Double

        Dim C As Single, D As Single
        Dim Bstar As Single, BstarSCI0 As Single, BstarSCI100 As Single
        Dim AA As Double, DD As Double
        ' Avoid the log of a zero stress
        If Stress < 1.0E-07 Then
            LogCAE_NP = 12
            Exit Function
        End If

        C = 0.5878
        D = 0.2523
        BstarSCI0 = 0.7409
        BstarSCI100 = 0.2465

        ' Adding 1E-12 to the divisor keeps Bstar finite for any stress that passes the guard
        ' above.
        Bstar = R / (Stress * gCalibrationFactor + 1.0E-12)
        ' Only the fraction is subtracted from Bstar. Its denominator also divides DD, so at SCI 0
        ' with FSlope 1 it is 0.2465 - 0.2523 + 0.2523 = 0.2465. The result is then (Bstar -
        ' 0.5878)/0.2523, and Bstar 1.25 gives about 2.62, more than the 2.07 at SCI 100.
        AA = Bstar - ((1 - (SCI / 100.0)) * (C * BstarSCI100 - D * BstarSCI0) + FSlope * D * BstarSCI0) _
                    / ((1 - (SCI / 100.0)) * (BstarSCI100 - D) + FSlope * D)

        DD = (FSlope * D * BstarSCI100) / ((1 - (SCI / 100.0)) * (BstarSCI100 - D) + FSlope * D)
        ' CSng rounds the ratio to Single before the return widens it back to Double.
        LogCAE_NP = CSng(AA / DD)

    End Function

    ''' <summary>
    ''' Searches overlay thickness Thick(1) until the life difference from LeafLifeTotal_NP is
    ''' within LifeError. It first steps by DThick toward the sign change, up to 10 steps, never
    ''' below the minimum MinOverlayThick. Once bracketed (Bracketed = 1), each new point comes from Interpolation
    ''' between the ends. After more than 12 evaluations the current thickness is accepted.
    ''' </summary>
    Sub DesignRigidOverlay_NP()
        Static ThickList(41) As Single
        ' OverlayThk is Static but is set to 0 at each start. It carries the accepted thickness to
        ' the report lines.
        Static OverlayThk As Single

        Dim bErr As Boolean
        Dim NextraOut As Short
        Dim Life1 As Single, LifeSurplus As Single
        Dim Delt As Single
        Dim LifeDiff As Single
        Dim V As Single
        Dim m As Short
        Dim LastThick As Single, Thick1 As Single, PrevThick As Single
        Dim StartTime As Integer
        Dim MinOverlayThick As Single
        Dim jc As Integer, k As Integer
        Dim z3 As Single, z4 As Single

        System.Diagnostics.Debug.WriteLine("------------------------------------------")
        System.Diagnostics.Debug.WriteLine("     NEW RESULTS STARTED FROM HERE        ")
        System.Diagnostics.Debug.WriteLine("------------------------------------------")

        ' An SCIB under 100 sets LifeExistPCC to 100, which makes LeafLifeTotal_NP skip its first
        ' phase and treat T1min as 0.
        If SCIB < 100 Then LifeExistPCC = 100

        Bracketed = 0
        ' SCIE defaults to 80 for PCC overlays. AC overlays use 40 over a layer 3 of type St
        ' (Rigid) and 57 otherwise. DThick of 2 is the step size while no bracket exists.
        SCIE = 80
        DThick = 2

        S = LayerType(LCode(1))

        If (S = "AC Overlay") Or (S = "Undefined") Then

            S = LayerType(LCode(3))
            If S = "St (Rigid)" Then
                SCIE = 40
            Else
                SCIE = 57
            End If

        End If

        LayerSwitch = True
        ' Delt and V start at 5 and 10, until the stepping sets them to real bracket ends.
        Delt = 5
        V = 10
        CDFErr = 10
        T1min = 0
        T2min = 0
        OverlayThk = 0

        OverlayLife = T1min + T2min
        S = LayerType(LCode(1))
        ' MinOverlayThick is the minimum overlay thickness, chosen by overlay type.
        If ((S = "AC Overlay") Or (S = "Undefined")) Then
            MinOverlayThick = ThickMin(10)
        ElseIf S = "PCC Overlay Unbond" Then
            MinOverlayThick = ThickMin(11)
        Else
            MinOverlayThick = ThickMin(12)
        End If

        NEvalDepths = 1

        EvalDepth(1) = -Thick(1)

        UpdateCurrentSectData()

        ' Section data and the aggregate modulus are built once before the first trial. An
        ' aggregate error skips straight to the output step.
        WESModulus(bErr, SubLayers)
        If bErr Then frmStructure.DefInstance.BeepTmrMsg("Error computing aggregate Modulus" & NL & "The design has been aborted", "Rigid Pavement Design") : GoTo OutFiles

        frmStructure.DefInstance.DrawStructure()

        frmStructure.DefInstance.picStructure.Refresh()

        CoverageToPassRigid()

        WriteFile()

        ' NStrIterations counts every LeafLifeTotal_NP call, stepping calls included. The outer
        ' test accepts the current thickness once it passes 12.
        NStrIterations = 0
        PrevThick = Thick(1)
        T1min = 0
        T2min = 0
        OverlayThk = 0

        Do
            m = 0
            Thick1 = Thick(1)

            ' Each pass evaluates whatever Thick(1) holds, which after an Interpolation is the
            ' interpolated thickness.
            LifeDiff = LeafLifeTotal_NP(Thick1, NextraOut)

            ' A cleared DesigningStr, from an SCI or modulus failure inside LeafLifeTotal_NP, ends
            ' the design with no thickness chosen.
            If Not DesigningStr Then GoTo OutFiles

            OverlayLife = T1min + T2min

            S = LayerType(LCode(1))

            frmStructure.DefInstance.picStructure.Refresh()

            ' In life-only mode the first evaluation is the result, and no thickness search runs.
            If LifeComputation Then GoTo OutFiles

            NStrIterations = NStrIterations + 1
            frmStructure.DefInstance.DrawStructure()

            System.Diagnostics.Debug.WriteLine(" LifeTotal: 750 in LeafDesignRigidOverlay")
            System.Diagnostics.Debug.WriteLine("B =   " & LifeDiff & "  Thick(1)=" & Thick(1) & "   AA= " & Delt)

            System.Diagnostics.Debug.WriteLine("Th2 = " & Thick1 & "  tth2=" & MinOverlayThick & OverlayLife & Life)

            If Math.Abs(LifeDiff) < LifeError Then
                GoTo SetThickness
            End If

            If NStrIterations > 12 Then
                GoTo SetThickness
            End If

            ' Life surplus, so thin the overlay. Throughout, Delt is the thin bracket end with
            ' deficit Life1 < 0 and V is the thick end with surplus LifeSurplus > 0.
            If LifeDiff > 0 Then
                LifeSurplus = LifeDiff
                If Math.Abs(LifeDiff) < LifeError Or (Thick1 = MinOverlayThick And OverlayLife > Life) Then
                    'Added since in some cases last Thick1 = MinOverlayThick and the life>XET but not accurate
                    If Not ((NStrIterations = 0) And (Math.Abs(Thick(1) - Delt) < 0.1)) Then
                        OverlayThk = Thick(1)
                        GoTo Converged
                    End If
                End If
                ' Once bracketed, a surplus replaces the thick end: V takes this thickness and
                ' LifeSurplus its surplus. Interpolation always gets the thin end, the thick end,
                ' then their lives (difference plus Life) in that order.
                If Bracketed <> 0 Then
                    V = Thick(1)
                    z3 = Life1 + Life
                    z4 = LifeSurplus + Life
                    Interpolation(Delt, V, z3, z4, Thick(1))
                    Continue Do
                End If

                ' Stepping down thins by DThick per try, never below MinOverlayThick, until life
                ' falls short, and LifeSurplus keeps the surplus seen before each try. Example: 10
                ' gives +3, 8 gives +1, 6 gives -2. That leaves Delt 6, V 8, Life1 -2 and
                ' LifeSurplus +1.
                Do
                    m = m + 1
                    LastThick = Thick1
                    Thick1 = LastThick - DThick
                    If Thick1 < MinOverlayThick Then Thick1 = MinOverlayThick
                    julThick(1) = Thick1

                    EvalDepth(1) = -julThick(1)

                    LifeSurplus = LifeDiff

                    Thick(1) = Thick1
                    LifeDiff = LeafLifeTotal_NP(Thick1, NextraOut)

                    If Not DesigningStr Then GoTo OutFiles

                    OverlayLife = T1min + T2min

                    S = LayerType(LCode(1))

                    If ((S = "AC Overlay") Or (S = "Undefined")) Then
                        OverlayLife = OverlayLife
                    End If

                    NStrIterations = NStrIterations + 1
                    frmStructure.DefInstance.DrawStructure()
                    frmStructure.DefInstance.picStructure.Refresh()

                    If Not DesigningStr Then GoTo OutFiles
                    ' Reaching the minimum while still in surplus stops the search at the minimum,
                    ' and the report step flags it.
                    If (Thick1 = MinOverlayThick And OverlayLife > Life) Then GoTo SetThickness
                    ' Ten steps without a change of sign end the design with the not-converged
                    ' message.
                    If m > 9 Then GoTo NotConverged
                Loop Until LifeDiff < 0

                Delt = Thick1
                V = LastThick
                Life1 = LifeDiff

            Else
                ' When life is short, the trial becomes the thin end. Stepping up by DThick has no
                ' upper thickness limit other than the ten-step cap.
                Life1 = LifeDiff
                If Math.Abs(LifeDiff) < LifeError Then
                    OverlayThk = Thick(1)
                    GoTo Converged
                End If
                If Bracketed <> 0 Then
                    Delt = Thick(1)
                    z4 = Life1 + Life
                    z3 = LifeSurplus + Life
                    Interpolation(Delt, V, z4, z3, Thick(1))
                    Continue Do
                End If

                Do
                    m = m + 1
                    LastThick = Thick1
                    Thick1 = LastThick + DThick
                    julThick(1) = Thick1
                    EvalDepth(1) = -julThick(1)
                    Life1 = LifeDiff
                    WriteFile()
                    Thick(1) = Thick1
                    LifeDiff = LeafLifeTotal_NP(Thick1, NextraOut)

                    If Not DesigningStr Then GoTo OutFiles

                    OverlayLife = T1min + T2min

                    S = LayerType(LCode(1))

                    NStrIterations = NStrIterations + 1
                    frmStructure.DefInstance.DrawStructure()
                    frmStructure.DefInstance.picStructure.Refresh()
                    If m > 9 Then GoTo NotConverged
                Loop Until LifeDiff > 0

                Delt = LastThick
                V = Thick1
                LifeSurplus = LifeDiff
            End If

            ' The bracket is now set. Interpolation gets thin end Delt with life z4 = Life1 + Life
            ' and thick end V with life z3 = LifeSurplus + Life. Continuing the example with Life
            ' 20, that is 6 with 18 and 8 with 21.
            Bracketed = 1
            z4 = Life1 + Life
            z3 = LifeSurplus + Life
            Interpolation(Delt, V, z4, z3, Thick(1))
        Loop

NotConverged:
        System.Diagnostics.Debug.WriteLine("The design has not converged after Ncontrol iterations")
        S = "The design has not converged after" & NL
        S = S & VB6.Format(9, "0") & " iterations." & NL2
        S = S & "Terminating the design."
        If CDF.BatchMode = False Then frmStructure.DefInstance.BeepTmrMsg(S, "Overlay on Rigid Design")
        GoTo OutFiles

' SetThickness takes Thick1, the last thickness passed to LeafLifeTotal_NP. Converged is reached
' with OverlayThk already set.
SetThickness:
        OverlayThk = Thick1
Converged:
        OverlayLife = T1min + T2min
        S = LayerType(LCode(1))

        System.Diagnostics.Debug.WriteLine(" The Designed Thickness of Overlay =  " & OverlayThk)
        System.Diagnostics.Debug.WriteLine(" The Design Life = " & OverlayLife)
        ' OverlayThk equal to MinOverlayThick means even the minimum thickness gives more than the design
        ' life.
        If OverlayThk = MinOverlayThick Then
            S = "Minimum thickness has been reached." & NL
            S = S & "The calculated life is still greater than" & NL
            S = S & "the required design life." & NL2
            S = S & "The design has been terminated."

            If BatchRunning = False Then frmStructure.DefInstance.BeepTmrMsg(S, "Overlay on Rigid Design")
        End If

' Unless only life was computed, CDFdata2 takes the last CDF table. NikePCC.out is then rewritten
' from LEAFOutputText unless output files are turned off.
OutFiles:
        If Not LifeComputation Then
            For jc = 1 To NAC + 1
                For k = 1 To 41
                    CDFdata2(1, jc, k) = CDFdata(1, jc, k)
                Next
            Next
        End If

        'Optional Output File, OVERLAY Design
        If CDF.NoOutFiles = False Then

            StartTime = timeGetTime()
            RunTimeSelected = RunTimeSelected + (timeGetTime() - StartTime)

            ' Write output Files NikePcc.out
            WriteLEAFData(LEAFOutputText)
            SS = WorkingDir & "NikePCC.out"
            ' Any existing NikePCC.out is deleted before a free file number opens it for output.
            If Dir(SS) <> "" Then Kill(SS)
            m = FreeFile()
            FileOpen(m, SS, OpenMode.Output, , , -1)
            PrintLine(m, LEAFOutputText)
            FileClose(m)
        End If

    End Sub

    ''' <summary>
    ''' Reduces each aircraft's stress response to its peak absolute value (STRSH) and turns that
    ''' into CDF at 41 positions. The largest total CDF becomes lclCDFMAX, and its position becomes
    ''' IControl. Aircraft with gear WFBF or WFBN get an extra slot after NAC, whose CDF is added
    ''' into the parent's row. Any exception is shown in a message box and swallowed, so the caller
    ''' continues with whatever was set.
    ''' </summary>
    Sub LeafCDFRigid_NP(ByRef lclCDFMAX As Single, _
                ByRef Overflow As Boolean, _
                ByRef StressResponse(,) As Double)

        ' CDF_Dim1 is Static. Rows 1 to NAC are assigned fresh on each call before the extra slots
        ' add into them, because slots above NAC come later in the same loop.
        Static CDF_Dim1(80, 41) As Double
        Static OrderOfSeverity(80) As Integer     'To save the consolidating order of the library
        Static str1() As String
        Static JobTTtable() As Double
        Static CDFSCI As Double
        Static NWESLib As Integer
        Static JW As Integer
        Static LibNo As Short
        Static i As Short
        Static k As Short
        Static kk As Short
        Static AA As Double, BB As Double
        Static Rprimry As Single, CComp As Single, CUComp As Single, Ctopij As Single
        Static CDNP As Double
        Static p As Integer
        Static STRTYPE As Short
        Static FileHandle As Short
        Dim A As Single, B As Single, C As Single, D As Single
        Try

            ' Only the later assignment counts, so CDFSCI is 80.
            CDFSCI = 20
            CDFSCI = 80

            A = 0.2967
            B = 0.3881
            C = 0.5234
            D = 0.392

            ' These final values of A to D match LogCAE_NP's constants, so LogCA2 here uses the
            ' LogCAE_NP form at SCI 80, with julRCon as R.
            A = 0.5878
            B = 0.2523
            C = 0.7409
            D = 0.2465

            ' The first pass counts WES-library aircraft so str1 and JobTTtable can be sized NAC +
            ' NWESLib. The second pass recounts from 0 and hands out slot numbers in the same
            ' order.
            NWESLib = 0
            For i = 1 To NAC
                LibNo = LibIndex(i)
                If AC(LibNo).libGear = "WFBF" Or AC(LibNo).libGear = "WFBN" Then NWESLib = NWESLib + 1    'Number of the WES library
            Next

            ReDim str1(NAC + NWESLib), JobTTtable(NAC + NWESLib)

            NWESLib = 0
            For i = 1 To NAC

                ' STRSH starts at 0 for each listed aircraft. It is raised to the largest absolute
                ' response across columns 1 to the upper bound of StressResponse; column 0 is not
                ' scanned.
                STRSH(i) = 0

                LibNo = LibIndex(i)
                If AC(LibNo).libGear = "WFBF" Then     'If the aircraft belongs to WES library
                    NWESLib = NWESLib + 1
                    OrderOfSeverity(NWESLib) = i
                    ' JW is this aircraft's extra slot: with 5 aircraft listed, the second WES
                    ' aircraft gets slot 7. The slot copies the parent's RepsAnnual, RepsInc and
                    ' Reps, OrderOfSeverity points it back to the parent, and its own peak comes
                    ' from StressResponse row JW.
                    JW = NAC + NWESLib
                    str1(i) = "F" : str1(JW) = "F"
                    RepsAnnual(JW) = RepsAnnual(i)
                    RepsInc(JW) = RepsInc(i)
                    Reps(JW) = Reps(i)

                    JobTTtable(i) = AC(LibNo).libTT   'Stores the counter values
                    JobTTtable(JW) = JobTTtable(i)

                    STRSH(JW) = 0
                    For k = 1 To UBound(StressResponse, 2)
                        If Math.Abs(StressResponse(i, k)) > STRSH(i) Then STRSH(i) = Math.Abs(StressResponse(i, k))
                        If Math.Abs(StressResponse(JW, k)) > STRSH(JW) Then STRSH(JW) = Math.Abs(StressResponse(JW, k))
                    Next
                    System.Diagnostics.Debug.WriteLine("STRSH() = " & CStr(STRSH(i)) & CStr(STRSH(JW)))
                ElseIf (AC(LibNo).libGear = "WFBN") Then    'If the aircraft belongs to WES library
                    NWESLib = NWESLib + 1

                    OrderOfSeverity(NWESLib) = i
                    JW = NAC + NWESLib

                    ' WFBN differs from WFBF only in tagging the extra slot N instead of F in
                    ' str1.
                    str1(i) = "F" : str1(JW) = "N"
                    RepsAnnual(JW) = RepsAnnual(i)
                    RepsInc(JW) = RepsInc(i)
                    Reps(JW) = Reps(i)

                    JobTTtable(i) = AC(LibNo).libTT   'Stores the counter values
                    JobTTtable(JW) = JobTTtable(i)

                    STRSH(JW) = 0
                    For k = 1 To UBound(StressResponse, 2)
                        If Math.Abs(StressResponse(i, k)) > STRSH(i) Then STRSH(i) = Math.Abs(StressResponse(i, k))
                        If Math.Abs(StressResponse(JW, k)) > STRSH(JW) Then STRSH(JW) = Math.Abs(StressResponse(JW, k))
                    Next

                Else

                    str1(i) = AC(LibNo).libGear 'LibraryIndex
                    JobTTtable(i) = AC(LibNo).libTT   'Stores the counter values

                    For k = 1 To UBound(StressResponse, 2)
                        If Math.Abs(StressResponse(i, k)) > STRSH(i) Then STRSH(i) = Math.Abs(StressResponse(i, k))
                    Next
                End If
            Next i

            For i = 1 To NAC + NWESLib

                System.Diagnostics.Debug.Write("STRSH " & CStr(i) & str1(i) & " Interior = " & STRSH(i))

                System.Diagnostics.Debug.WriteLine(" Edge = " & CStr(STRSH(i)))
            Next
            FileClose(FileHandle)

            ' Compute for Stabilization of Traffic
            If Not OverlayRigOnRig Then
                CompforStab(FSlope, 2)
            Else
                CompforStab(FSlope, 3)
            End If

            ' The totals are module fields, so they are cleared on every call before the aircraft
            ' are added.
            For kk = 1 To 41
                CDFCON(kk) = 0
                CDFU(kk) = 0
            Next

            ' Overflow stays True only if every slot's log allowable is above 10, or if there are
            ' no slots. The first slot at or below 10 clears it.
            Overflow = True

            For i = 1 To NAC + NWESLib
                Application.DoEvents()
                ' This is the same strength-over-stress ratio as Bstar in LogCAE_NP, but with
                ' julRCon. A zero stress gives julRCon × 1E+12.
                Rprimry = julRCon / (STRSH(i) * gCalibrationFactor + 1.0E-12)

                AA = Rprimry - ((1 - CDFSCI / 100) * (A * D - B * C) + FSlope * B * C) _
                             / ((1 - CDFSCI / 100) * (D - B) + FSlope * B)
                BB = (FSlope * B * D) / ((1 - CDFSCI / 100) * (D - B) + FSlope * B)
                Temp = AA / BB

                LogCA2(i) = Temp
                ' LogCA2 stores the uncapped log. Only the value used for CComp is capped at 10,
                ' which limits allowable coverages to 1E+10.
                If Temp > 10 Then
                    Temp = 10
                Else
                    Overflow = False
                End If

                CComp = (10 ^ Temp)
                ' The CUComp exponent (Rprimry - 0.7409)/0.2465 is the LogCAE_NP result at SCI
                ' 100. When it exceeds 10, CUComp takes CComp instead.
                If (Rprimry - C) / D > 10 Then
                    CUComp = CComp
                Else
                    CUComp = (10 ^ ((Rprimry - C) / D))
                End If

                ' The per-section maxima for listed aircraft are cleared before the position loop
                ' raises them.
                If i <= NAC Then
                    jobCDFacrftMaxtable(ISect, i) = 0 : jobCtoPtable(ISect, i) = 0
                End If
                OFFSET = 0
                ' Damage at a position is coverage-to-pass ratio × Reps / allowable. A ratio of
                ' 0.5 with 20000 Reps and CComp 1E+5 gives 0.1.
                For kk = 1 To 41
                    Ctopij = CDF.CtoP(i, kk)
                    CDNP = (Ctopij * Reps(i) / CComp)
                    CDFCON(kk) = CDFCON(kk) + CDNP
                    CDFU(kk) = CDFU(kk) + Ctopij * Reps(i) / CUComp
                    If i <= NAC Then
                        CDF_Dim1(i, kk) = CDNP
                        If CDF_Dim1(i, kk) > jobCDFacrftMaxtable(ISect, i) Then jobCDFacrftMaxtable(ISect, i) = CDF_Dim1(i, kk)
                        If jobCtoPtable(ISect, i) < Ctopij Then jobCtoPtable(ISect, i) = Ctopij
                    Else
                        ' An extra slot adds its damage into parent row p and updates the parent's
                        ' maxima.
                        p = OrderOfSeverity(i - NAC)
                        CDF_Dim1(p, kk) = CDF_Dim1(p, kk) + CDNP
                        If CDF_Dim1(p, kk) > jobCDFacrftMaxtable(ISect, p) Then jobCDFacrftMaxtable(ISect, p) = CDF_Dim1(p, kk)
                        If jobCtoPtable(ISect, p) < Ctopij Then jobCtoPtable(ISect, p) = Ctopij
                    End If
                    OFFSET = OFFSET + 10

                Next
            Next

            'Get the control CDF for each ACFT
            lclCDFMAX = 0
            PcntCDFU = 0
            For kk = 1 To 41
                ' The strict < keeps the first of equal peaks, so IControl is the lowest position
                ' that holds the maximum. If every total is 0, IControl keeps its previous value.
                If lclCDFMAX < CDFCON(kk) Then
                    lclCDFMAX = CDFCON(kk)
                    IControl = kk
                End If
                If PcntCDFU < CDFU(kk) Then PcntCDFU = CDFU(kk)
            Next

            ' PcntCDFU becomes a percentage: a peak of 0.35 becomes 35.
            PcntCDFU = PcntCDFU * 100

            'Put the control year CDFs in the result array
            For i = 1 To NAC
                gCDF(i) = CDF_Dim1(i, IControl)
            Next
            For i = 1 To NAC
                jobCDFtable(ISect, i) = CDF_Dim1(i, IControl)
            Next

            For i = 1 To NAC + NextraAC
                gCDF(i) = CDF_Dim1(i, IControl)
            Next

            ' When PrintResultsCDF is set, a block is appended to Time<JobName>.txt on file number
            ' 9. It has one line per slot up to NAC+NextraAC, with tire load as GearLoad/NTires,
            ' then lclCDFMAX and a dashed rule.
            If PrintResultsCDF = True Then

                FileOpen(9, "Time" & JobName & ".txt", _
                            OpenMode.Append, , , 1024)
                PrintLine(9, "LeafCDFRigid" & LPad(10, "Aircraft") & LPad(10, "Gear_Load") & LPad(10, "Tire_Load") & LPad(15, "Job") & LPad(9, "Section") & LPad(12, "CDF") & LPad(24, CStr(Now())))
                For J = 1 To NAC + NextraAC
                    PrintLine(9, LPad(3, CStr(J)) & LPad(19, CallAC(J).ACname) & LPad(10, VB6.Format(CallAC(J).GearLoad, "#,##0,000")) & LPad(10, VB6.Format(CallAC(J).GearLoad / CallAC(J).NTires, "#,##0,000")) & LPad(15, JobName) & LPad(9, SectName) & LPad(12, VB6.Format(gCDF(J), "##,##0.00000")))
                Next J
                PrintLine(9, StrDup(46, " "), LPad(22, VB6.Format(lclCDFMAX, "##,##0.00000")) & "  ")
                PrintLine(9, StrDup(103, "-"))
                FileClose(9)
            End If

            If DesigningStr And (STRTYPE <> 0) Then
                DesigningStr = False
                S = "There has been an error reading" & NL
                S = S & "stresses from the data file. This" & NL
                S = S & "was probably caused by the PCC" & NL
                S = S & "layer being too thin. The design" & NL
                S = S & "will be ended." & NL2
                S = S & "Please check the structure."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "File Error")
            End If
            ' CDFdata is rebuilt from CDF_Dim1: rows 1 to NAC per aircraft, with extra slots
            ' already folded in, and row NAC+1 as the sum over aircraft at each position.
            For i = 1 To NAC
                For kk = 1 To 41
                    CDFdata(1, i, kk) = 0
                    CDFdata(1, NAC + 1, kk) = 0
                Next
            Next
            For i = 1 To NAC
                For kk = 1 To 41
                    CDFdata(1, i, kk) = CDF_Dim1(i, kk)
                    CDFdata(1, NAC + 1, kk) = CDFdata(1, NAC + 1, kk) + CSng(CDF_Dim1(i, kk))
                Next
            Next

        Catch ex As Exception

            ' The exception message and stack trace go into a message box and the exception goes
            ' no further.
            Dim EXError As String = ex.Message
            EXError = EXError & System.Environment.NewLine & System.Environment.NewLine
            EXError = EXError & ex.StackTrace
            EXError = EXError & System.Environment.NewLine & System.Environment.NewLine

            MsgBox(EXError)

        End Try

    End Sub

    ''' <summary>
    ''' Designs the top layer thickness by Newton steps on ln CDF. When LifeComputation is set, it
    ''' instead finds the life at which CDF reaches 1. At most MaxPasses passes run: 5, raised by
    ''' 5 each time the next layer is halved.
    ''' </summary>
    Sub DesignRigid_NP()

        ' SavedCDF and SavedCDFMax keep the design-life CDF tables. They are restored after the
        ' life search only when AircraftLifeCDFvsDesignLife is set.
        Static SavedCDF(80) As Double
        Static SavedCDFMax(80) As Double
        Static oneAircraftR(,) As Double
        Static TimeStart_ As Integer
        Static PcntCDFUF As Single
        Static ILayer As Short
        Static Istr As Short
        Static ii As Short
        Static CDFMAX As Single
        Static Overflow As Boolean
        Static BaseThick As Single
        Static Life2 As Single
        Static CDFF As Single
        Static AggErr As Boolean
        Static v As Single
        Static z1 As Single

        Dim i As Integer
        Dim a As Integer
        Dim jc As Integer, k As Integer
        Dim jd As Integer, kd As Integer

        Dim AM As AMClassLib.clsAM
        AM = New AMClassLib.clsAM
        Dim MaxPasses As Integer

        Dim oneSingleAircraft() As LEAFClassLib.clsLEAF.LEAFACParms
        Dim oneSingleResponse(,) As Double
        Dim intHolding() As Integer

        MaxPasses = 5 ' Number of thickness iterations before forced exit

        Try

            CoverageToPassRigid()
            System.Diagnostics.Debug.WriteLine("_____LeafDesignRigid_NP_____")
            System.Diagnostics.Debug.WriteLine(("Start at " & TimeString))

            Beeped = False

            SubLayers = False
            LayerSwitch = False

            ' In life-only mode LayerSwitch starts True, so the sublayer switch below never fires.
            ' LifeStr and PcntCDFU start at 0.
            If LifeComputation Then
                LayerSwitch = True
                LifeStr = 0
                PcntCDFU = 0
            End If
            CDFErr = 10

            Istr = 0
            ILayer = 1
            NStrIterations = Istr
            UpdateCurrentSectData()
            WESModulus(AggErr, SubLayers)

            'Plot the Concrete Graph:
            frmStructure.DefInstance.DrawStructure()
            frmStructure.DefInstance.picStructure.Refresh()

            ' The outer loop repeats after each Newton thickness change. The inner loop repeats
            ' after a sublayer switch, a halving on overflow, or a doubling when CDF rises with
            ' thickness.
            Do
                Do
                    ' Check for Error on Specified Thickness of PCC
                    NStrIterations = Istr
                    Istr = Istr + 1
                    ' Istr counts passes; past MaxPasses the current thickness is saved as the
                    ' result.
                    If Istr > MaxPasses Then GoTo SaveResults

                    ' Section data and the aggregate modulus are rebuilt on every pass, because
                    ' thicknesses may have changed since the last one.
                    UpdateCurrentSectData()

                    WESModulus(AggErr, SubLayers)

                    If AggErr = True Then
                        S = "Error computing aggregate Modulus" & NL
                        S = S & "The design has been aborted"
                        frmStructure.DefInstance.BeepTmrMsg(S, "Rigid Pavement Design")
                        GoTo SaveResults
                    End If

                    WriteFile()

                    '  These are only for NON-PCC Items
                    LEDFAA_to_LEAF_Rigid(DesignType, NextraAC)     ' Rigid evaluation is done at the top of the PCC layer

                    TimeStart_ = timeGetTime()
                    t1Thick = Now()

                    AM = New AMClassLib.clsAM
                    ' calls AM dll directly to avoid the LEDFAA_to_LEAF functions.
                    If DesignType = 3 And NAC + NextraAC >= 1 Then
                        ReDim oneAircraftR(NAC + NextraAC, 2)
                        ReDim oneSingleAircraft(1)
                        ReDim oneSingleResponse(1, 1)
                        For i = 1 To NAC + NextraAC
                            If CalcStress(i) = 0 Then
                                OneAircraft(CallAC(i), oneSingleAircraft(1))
                                AM = New AMClassLib.clsAM
                                ReDim intHolding(1)
                                intHolding(1) = 0
                                AM.ComputeResponse(clsLEAF.LEAFoptions.kZZlayers, 1, oneSingleAircraft, _
                                                         LEAStrActiveX, oneSingleResponse, AllResp, intHolding, _
                                                         DesignType, JobName, gUserInterrupted)
                                ' An interrupt leaves the routine at once, so no result file is
                                ' written.
                                If gUserInterrupted = True Then Exit Sub
                                ' convert from 1 airplane & 1 eval point to 1 airplane & NEvalPoints, because the rest of DORRERO expects it this way.
                                oneAircraftR(i, 1) = oneSingleResponse(1, 1)
                            Else
                                oneAircraftR(i, 1) = 0
                            End If
                            AM = Nothing
                            ' special code for 747 tridem bogies
                            If InStr(CallAC(i).ACname, "747", CompareMethod.Text) > 0 And InStr(CallAC(i).ACname, "Body", CompareMethod.Text) > 0 Then
                                Dim leng As Integer = InStr(CallAC(i).ACname, "Body", CompareMethod.Text) - 2
                                For a = 1 To i - 1
                                    If Mid(CallAC(i).ACname, 1, leng) = Mid(CallAC(a).ACname, 1, leng) And _
                                    CallAC(i).GearLoad = CallAC(a).GearLoad Then
                                        oneAircraftR(i, 1) = oneAircraftR(a, 1)
                                    End If
                                Next a
                            End If

                        Next i
                    Else ' rigid-on-rigid or flexible-on-flexible.

                        AM.ComputeResponse(clsLEAF.LEAFoptions.kZZlayers, NAC + NextraAC, CallAC, LEAStrActiveX, _
                                           oneAircraftR, AllResp, CalcStress, DesignType, JobName, gUserInterrupted)
                        AM = Nothing
                        If gUserInterrupted = True Then Exit Sub
                    End If

                    ' sssLeaf keeps the first aircraft's column 1 stress.
                    sssLeaf = oneAircraftR(1, 1)

                    RunTimeSelected = RunTimeSelected + (timeGetTime() - TimeStart_)

                    If DesigningStr = False Then GoTo SaveResults

                    LeafCDFRigid_NP(CDFMAX, Overflow, oneAircraftR)

                    If LifeComputation = True Then
                        For jc = 1 To NAC + 1
                            For k = 1 To 41
                                CDFdata2(1, jc, k) = CDFdata(1, jc, k)
                            Next
                        Next
                    End If

                    ' Secant search on life. Life2 and CDFF start at the design life and its CDF,
                    ' and LifeStr starts at 1.1 × Life. Each pass rescales Reps for LifeStr years,
                    ' recomputes CDFMAX, and moves LifeStr to where the line through the last two
                    ' points reaches CDF 1.
                    If LifeComputation Then

                        Life2 = Life
                        CDFPic = CDFMAX
                        CDFF = CDFMAX
                        PcntCDFUF = PcntCDFU

                        For ii = 1 To NAC
                            SavedCDF(ii) = jobCDFtable(ISect, ii)
                            SavedCDFMax(ii) = jobCDFacrftMaxtable(ISect, ii)
                        Next ii

                        LifeStr = Life * 1.1

                        Do

                            For ii = 1 To NAC + NextraAC
                                ' Reps for T years with yearly growth RepsInc is RepsAnnual × T ×
                                ' (1 + RepsInc·T/2). T is clamped to -1/RepsInc when 1 + RepsInc·T
                                ' would go negative. 1000 a year at 0.02 growth for 22 years gives
                                ' 1000 × 22 × 1.22 = 26840.
                                Temp1 = LifeStr
                                If 1 + RepsInc(ii) * LifeStr < 0 Then Temp1 = -1 / RepsInc(ii)
                                Temp = 1 + Temp1 * RepsInc(ii) * 0.5
                                Reps(ii) = Temp * RepsAnnual(ii) * Temp1
                            Next

                            ' Overflow is set True so LeafCDFRigid_NP can report whether every log
                            ' allowable was above 10. That case is handled like a CDF that does
                            ' not move.
                            Overflow = True
                            LeafCDFRigid_NP(CDFMAX, Overflow, oneAircraftR)

                            ' A CDF that does not move with the years gives the secant no step.
                            If Overflow = True Or CDFMAX = CDFF Then
                                S = "PCC stresses are too low" & NL
                                S = S & "to accurately compute life."
                                If CDF.BatchMode = False Then Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Computing Life")
                                Exit Do
                            End If

                            ' If the life is zero, just get outta here
                            If Life2 < 0.0001 Then
                                Life2 = 0
                                LifeStr = 0
                                Exit Do
                            End If

                            ' Example: CDF 0.5 at 20 years and 0.6 at 22 gives v = 0.5 × 2 / 0.1 =
                            ' 10, so the next LifeStr is 30. The loop ends when the CDF just
                            ' computed, now in CDFF, is within 0.01 of 1. By then LifeStr holds
                            ' one further secant estimate.
                            v = (1 - CDFF) * (LifeStr - Life2) / (CDFMAX - CDFF)
                            Temp = LifeStr : LifeStr = Life2 + v
                            Life2 = Temp : CDFF = CDFMAX
                            If Math.Abs(CDFF - 1) < 0.01 Then Exit Do
                        Loop

                        ' PcntCDFU goes back to its design-life value. The CDF tables are restored
                        ' only when AircraftLifeCDFvsDesignLife is set.
                        PcntCDFU = PcntCDFUF

                        If CDF.AircraftLifeCDFvsDesignLife = True Then

                            For ii = 1 To NAC
                                jobCDFtable(ISect, ii) = SavedCDF(ii)
                                jobCDFacrftMaxtable(ISect, ii) = SavedCDFMax(ii)
                            Next
                        End If
                        frmStructure.DefInstance.DrawStructure()
                        frmStructure.DefInstance.picStructure.Refresh()
                        GoTo SaveResults
                    End If

                    ' Put calculated CDFMAX into the common for graphing
                    CDFPic = CDFMAX

                    frmStructure.DefInstance.DrawStructure()
                    frmStructure.DefInstance.picStructure.Refresh()

                    System.Diagnostics.Debug.WriteLine(CStr(Istr) & CStr(LayerSwitch) & Thick(ILayer) & EvalDepth(1) & "CDF = " & CDFMAX)

                    For ii = 1 To NAC + NextraAC
                        System.Diagnostics.Debug.WriteLine(CallAC(ii).ACname & Reps(ii) & STRSH(ii))
                    Next
                    System.Diagnostics.Debug.WriteLine("") ' insert page break.

                    ' CDFErr is |ln CDFMAX|, which is 0 at CDF 1. A value under 0.69 (ln 2 ≈
                    ' 0.693) means CDF lies between about 0.5 and 2.
                    CDFErr = Math.Abs(Math.Log(CDFMAX))

                    ' The first time CDF gets that close with sublayers present, LayerSwitch is
                    ' set and CDFErr reset to 10. A new pass then starts before the exit test
                    ' runs.
                    If CDFErr < 0.69 And SubLayers = True And LayerSwitch = False Then

                        LayerSwitch = True
                        CDFErr = 10
                    Else
                        If (CDFErr < CDFExitErr) Then GoTo SaveResults

                        ' At minimum thickness with CDF under 1 the layer cannot get thinner. The
                        ' design stops for two-layer or DesignType 3 structures, or when the next
                        ' layer is also at its minimum; otherwise it carries on.
                        If Thick(ILayer) = ThickMin(LCode(ILayer)) And CDFMAX < 1 Then
                            If (NPLayers = 2 Or DesignType = 3) Then
                                S = "The minimum PCC thickness" & NL
                                S = S & "has been reached. CDF = " & VB6.Format(CDFMAX, "0.000") & "."

                                If DesignType = 3 Then
                                    frmStructure.DefInstance.BeepTmrMsg(S, "Rigid Overlay on Flexible Pavement Design")
                                Else
                                    frmStructure.DefInstance.BeepTmrMsg(S, "Rigid Pavement Design")
                                End If

                                GoTo SaveResults
                            ElseIf Thick(ILayer + 1) = ThickMin(LCode(ILayer + 1)) Then
                                S = "The minimum layer thicknesses" & NL
                                S = S & "have been reached. CDF = " & VB6.Format(CDFMAX, "0.000") & "."
                                frmStructure.DefInstance.BeepTmrMsg(S, "Rigid Pavement Design")
                                GoTo SaveResults
                            End If
                        End If

                        ' BaseThick holds the base thickness and CDFF the base ln CDF. The
                        ' thickness is nudged by 1% to measure the slope z1.
                        BaseThick = Thick(ILayer)
                        CDFF = Math.Log(CDFMAX)
                        ' A 1% nudge: thickness 10 becomes 10.1, and v keeps 0.1 for the Newton
                        ' step.
                        v = Thick(ILayer) * 0.01
                        Thick(ILayer) = Thick(ILayer) + v

                        UpdateCurrentSectData()

                        WESModulus(AggErr, SubLayers)

                        If AggErr = True Then
                            S = "Error computing aggregate Modulus" & NL
                            S = S & "The design has been aborted"
                            frmStructure.DefInstance.BeepTmrMsg(S, "Rigid Pavement Design")
                            GoTo SaveResults
                        End If

                        WriteFile()
                        frmStructure.DefInstance.picStructure.Refresh()

                        '  These are only for NON-PCC Items
                        LEDFAA_to_LEAF_Rigid(DesignType, NextraAC)     ' Rigid evaluation is done at the top of the PCC layer

                        TimeStart_ = timeGetTime()
                        t1Thick = Now()

                        AM = New AMClassLib.clsAM
                        AM.ComputeResponse(clsLEAF.LEAFoptions.kZZlayers, NAC + NextraAC, CallAC, LEAStrActiveX, _
                                               oneAircraftR, AllResp, CalcStress, DesignType, JobName, gUserInterrupted)
                        AM = Nothing
                        If gUserInterrupted = True Then Exit Sub

                        RunTimeSelected = RunTimeSelected + (timeGetTime() - TimeStart_)

                        If DesigningStr = False Then GoTo SaveResults

                        LeafCDFRigid_NP(CDFMAX, Overflow, oneAircraftR)

                        ' z1 is the change in ln CDF across the nudge. A negative z1 leads to the
                        ' Newton step at AdjustThickness.
                        z1 = Math.Log(CDFMAX) - CDFF
                        System.Diagnostics.Debug.WriteLine(CStr(Istr) & CStr(LayerSwitch) & Thick(ILayer) & EvalDepth(1) & "CDF = " & CDFMAX)

                        For ii = 1 To NAC
                            System.Diagnostics.Debug.WriteLine(ACName(ii) & Reps(ii) & STRSH(ii))
                        Next ii

                        ' With every log allowable capped, the slope is not used: thickness is
                        ' halved, down to no less than the minimum. At the minimum, the next layer
                        ' is also halved for structures of more than two layers outside DesignType
                        ' 3.
                        If Overflow = True Then

                            Thick(ILayer) = Thick(ILayer) * 0.5
                            If Thick(ILayer) < ThickMin(LCode(ILayer)) Then
                                Thick(ILayer) = ThickMin(LCode(ILayer))
                                If NPLayers > 2 And DesignType <> 3 Then
                                    Thick(ILayer + 1) = Thick(ILayer + 1) * 0.5
                                    If Thick(ILayer + 1) < ThickMin(LCode(ILayer + 1)) Then Thick(ILayer + 1) = ThickMin(LCode(ILayer + 1))
                                End If
                            End If
                        Else
                            ' A positive z1 means CDF grows with thickness. Doubling is tried
                            ' while CDF is above 1; at or below 1 the loop ends with the
                            ' cannot-converge message.
                            If z1 > 0 Then
                                If CDFMAX > 1 Then
                                    Thick(ILayer) = Thick(ILayer) * 2
                                Else
                                    Exit Do
                                End If
                            Else
                                GoTo AdjustThickness
                            End If
                        End If
                    End If
                Loop

                S = "The design procedure cannot converge. In this" & NL
                S = S & "case, the cause is that the PCC CDF increases" & NL
                S = S & "as PCC thickness increases. It is probably due" & NL
                S = S & "to stress increasing with increasing thickness" & NL
                S = S & "for a structure with a thin PCC layer on a" & NL
                S = S & "stiff subbase." & NL2
                S = S & "Please check the structure."
                If CDF.BatchMode = False Then frmStructure.DefInstance.BeepTmrMsg(S, "Cannot Converge")

                Exit Do

AdjustThickness:

                ' Newton step on ln CDF: new thickness = BaseThick - ln CDF × v / z1. With base
                ' 10, v 0.1, CDF 2 (ln 0.693) and z1 -0.02, the step is 0.0693/0.02 ≈ 3.47, giving
                ' 13.47.
                v = -CDFF * v / z1
                ' Below the minimum, a negative step larger than the base itself cuts Thick(1) by
                ' 10% instead of jumping to the minimum; otherwise the layer is set to its
                ' minimum. Multi-layer structures outside DesignType 3 also halve the next layer
                ' and raise MaxPasses by 5 for extra passes.
                If (BaseThick + v) < ThickMin(LCode(ILayer)) Then
                    If v < 0 And (Math.Abs(v) > BaseThick) Then
                        Thick(1) = Thick(1) * 0.9
                    Else
                        Thick(ILayer) = ThickMin(LCode(ILayer))
                    End If
                    If NPLayers > 2 And DesignType <> 3 Then
                        Thick(ILayer + 1) = Thick(ILayer + 1) * 0.5
                        MaxPasses = MaxPasses + 5
                        If Thick(ILayer + 1) < ThickMin(LCode(ILayer + 1)) Then Thick(ILayer + 1) = ThickMin(LCode(ILayer + 1))
                    End If
                Else
                    Thick(ILayer) = BaseThick + v
                End If
            Loop

SaveResults:
            ' Unless only life was computed, CDFdata2 takes the final CDF table before NikePCC.out
            ' is rewritten.
            If LifeComputation = False Then

                For jd = 1 To NAC + 1
                    For kd = 1 To 41
                        CDFdata2(1, jd, kd) = CDFdata(1, jd, kd)
                    Next
                Next
            End If

            If CDF.NoOutFiles = False Then

                TimeStart_ = timeGetTime()
                RunTimeSelected = RunTimeSelected + (timeGetTime() - TimeStart_)

                ' Write output Files NikePcc.out
                WriteLEAFData(LEAFOutputText)
                SS = WorkingDir & "NikePCC.out"
                If Dir(SS) <> "" Then Kill(SS)
                ii = FreeFile()

                FileOpen(ii, SS, OpenMode.Output, , , -1)
                PrintLine(ii, LEAFOutputText)
                FileClose(ii)
            End If
        Catch ex As Exception
            ' The exception message and stack trace go into a message box, and the routine ends
            ' without rethrowing.
            Dim EXError As String = ex.Message
            EXError = EXError & System.Environment.NewLine & System.Environment.NewLine
            EXError = EXError & ex.StackTrace
            EXError = EXError & System.Environment.NewLine & System.Environment.NewLine

            MsgBox(EXError)

        End Try

    End Sub

    ''' <summary>
    ''' Copies one aircraft's fields into OneAC for a single-aircraft response call. Tire and
    ''' evaluation-point arrays are re-created at the source counts and filled element by element
    ''' from index 1, so index 0 stays at its default.
    ''' </summary>
    Sub OneAircraft(ByVal CallAC As LEAFClassLib.clsLEAF.LEAFACParms, ByRef OneAC As LEAFClassLib.clsLEAF.LEAFACParms)
        ' copy a single aircraft object.
        OneAC.ACname = CallAC.ACname
        OneAC.GearLoad = CallAC.GearLoad
        OneAC.NTires = CallAC.NTires
        ReDim OneAC.TirePress(CallAC.NTires)
        ReDim OneAC.TireX(CallAC.NTires)
        ReDim OneAC.TireY(CallAC.NTires)
        For i As Integer = 1 To CallAC.NTires
            OneAC.TirePress(i) = CallAC.TirePress(i)
            OneAC.TireX(i) = CallAC.TireX(i)
            OneAC.TireY(i) = CallAC.TireY(i)
        Next
        OneAC.NEvalPoints = CallAC.NEvalPoints
        ReDim OneAC.EvalX(CallAC.NEvalPoints)
        ReDim OneAC.EvalY(CallAC.NEvalPoints)
        For i As Integer = 1 To CallAC.NEvalPoints
            OneAC.EvalX(i) = CallAC.EvalX(i)
            OneAC.EvalY(i) = CallAC.EvalY(i)
        Next
        OneAC.libGear = CallAC.libGear
    End Sub

    Public Sub NewRigidStr(ByVal Ov As LEAFClassLib.clsLEAF.LEAFStrParms, ByRef NewR As LEAFClassLib.clsLEAF.LEAFStrParms)
        ' This function computes the size of a newRigid pavement when a rigid overlays rigid.
        NewR.NLayers = Ov.NLayers - 1
        ReDim NewR.Thick(NewR.NLayers)
        ReDim NewR.Modulus(NewR.NLayers)
        ReDim NewR.Poisson(NewR.NLayers)
        ReDim NewR.InterfaceParm(NewR.NLayers)
        For i As Integer = 1 To NewR.NLayers
            NewR.Thick(i) = Ov.Thick(i + 1)
            NewR.Modulus(i) = Ov.Modulus(i + 1)
            NewR.Poisson(i) = Ov.Poisson(i + 1)
            NewR.InterfaceParm(i) = Ov.InterfaceParm(i + 1)
        Next
        NewR.EvalDepth = NewR.Thick(1)
        NewR.EvalLayer = 1
    End Sub

    ''' <summary>
    ''' Same search as Calculate_CurDT_NP but over the whole span from SCI 0 (SCI0) to SCIB, without
    ''' subtracting LastTT. lCurDT is the harmonic combination of the per-aircraft lives.
    ''' </summary>
    Sub Calculate_SCIB_0(ByRef lCurDT As Single, ByVal PCC_Stress(,) As Single)

        Dim TotalCDF As Single
        Dim i As Single, j As Integer, SCI0 As Single
        Dim LifeB(80) As Single

        Dim LifeExistA As Single, y As Single
        Dim Next_y As Single
        Dim a As Single, b As Single
        Dim lLifeB As Single, Life0 As Single, LowLife As Single, HighLife As Single

        TotalCDF = 0
        ' For each aircraft whose column 2 stress is 1 or more, life spans SCI 0 (LifeExistA) to
        ' SCIB (Next_y).
        SCI0 = 0
        For j = 1 To NAC + NextraAC
            If PCC_Stress(j, 2) < 1 Then GoTo SkipThisAC
            'Compute Life at First Time Step
            LifeExistA = LogCAE_NP(SCI0, RCon(2), PCC_Stress(j, 2), CDF.FSlope, 1)

            Next_y = LogCAE_NP(SCIB, RCon(2), PCC_Stress(j, 2), CDF.FSlope, 1)

            'Overlay_NP is for NON PCC items only
            y = (10 ^ LifeExistA) / CDF.CtoP(j, CDF.IControl) - (10 ^ Next_y) / CDF.CtoP(j, CDF.IControl)

            If RepsInc(j) = 0 Then
                LifeB(j) = y / RepsAnnual(j)
            ElseIf RepsInc(j) <> 0 Then
                Life0 = y / RepsAnnual(j)

                lLifeB = Life0
                a = 0 + T1min
                ' As in Calculate_CurDT_NP, DREP covers T1min to T1min + lLifeB. The names a and b
                ' are swapped below, but the start is still passed first.
                b = lLifeB + T1min
                i = DREP(a, b, j)

                If i < y Then
                    Do
                        lLifeB = lLifeB * 1.1
                        b = 0 + T1min
                        a = lLifeB + T1min
                        i = DREP(b, a, j)
                    Loop Until i > y

                    LowLife = Life0
                    HighLife = lLifeB

                Else
                    Do
                        lLifeB = lLifeB * 1 / 1.1
                        b = 0 + T1min
                        a = lLifeB + T1min
                        i = DREP(b, a, j)
                    Loop Until i < y

                    LowLife = lLifeB
                    HighLife = Life0

                End If

                Do Until Math.Abs(i - y) < 0.2

                    lLifeB = (LowLife + HighLife) / 2

                    b = 0 + T1min
                    a = lLifeB + T1min
                    i = DREP(b, a, j)

                    If i > y Then
                        HighLife = lLifeB
                    Else
                        LowLife = lLifeB
                    End If

                Loop

                LifeB(j) = lLifeB

            End If

            TotalCDF = 1 / LifeB(j) + TotalCDF

SkipThisAC:
        Next j

        ' If every aircraft is skipped, TotalCDF is 0 and lCurDT comes out as positive infinity.
        lCurDT = 1 / TotalCDF

    End Sub

    ''' <summary>
    ''' Sets Note328 and AC_Note328 when at least one aircraft has GL above 100000 and layer 2's
    ''' code is not 14, 16, 17 or 19. Exactly 100000 does not count. Otherwise both are left as they
    ''' were, so a note set by an earlier call remains.
    ''' </summary>
    Public Sub AC_6E_note_328()
        Dim AC_Over_100000 As Boolean
        Dim S As String
        Dim S328 As String
        AC_Over_100000 = False
        For i As Integer = 1 To NAC
            If GL(i) > 100000 Then
                AC_Over_100000 = True
            End If
        Next
        If AC_Over_100000 = True Then
            If Not (LCode(2) = 14 Or LCode(2) = 16 Or LCode(2) = 17 Or LCode(2) = 19) Then
                ' Optional Output to File, AC 150/5320-6 Note 328
                S = "AC 150/5320-6E Note"
                S328 = "AC 150/5320-6E Note" & NL
                S328 = S328 & "§323. STABILIZED SUBBASE." & NL & NL
                S328 = S328 & "Stabilized subbase is required for all new rigid" & NL
                S328 = S328 & "pavements designed to accomodate aicraft " & NL
                S328 = S328 & "weighting 100,000 pounds (45,400 kg) or more." & NL
                S328 = S328 & "Stabilized subbases are as follows:" & NL & NL
                S328 = S328 & "Item P-304 - Cement Treated Base Course" & NL
                S328 = S328 & "Item P-306 - Econoconcrete Subbase Course" & NL
                S328 = S328 & "Item P-401 - Plant Mix Bituminous Pavements" & NL
                Note328 = S328
                AC_Note328 = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same test as AC_6E_note_328, but only codes 14, 16 and 17 are exempt. So an LCode(2) of 19
    ''' with a heavy aircraft sets note 320 but not note 328.
    ''' </summary>
    Public Sub AC_6E_note_320()
        Dim AC_Over_100000 As Boolean
        Dim S As String
        Dim S320 As String
        AC_Over_100000 = False
        For i As Integer = 1 To NAC
            If GL(i) > 100000 Then
                AC_Over_100000 = True
            End If
        Next
        If AC_Over_100000 = True Then
            If Not (LCode(2) = 14 Or LCode(2) = 16 Or LCode(2) = 17) Then
                ' Optional Output to File, AC 150/5320-6 Note 320
                S = "AC 150/5320-6E Note"
                S320 = "AC 150/5320-6E Note" & NL
                S320 = S320 & "§316. STABILIZED BASE AND SUBBASE." & NL & NL
                S320 = S320 & "Stabilized base and subbase courses are necessary" & NL
                S320 = S320 & "for new pavements designed to accomodate jet aicraft " & NL
                S320 = S320 & "weighting 100,000 pounds (45,350 kg) or more. These" & NL
                S320 = S320 & "stabilized courses may be substituted for granular" & NL
                S320 = S320 & "courses using the equivalency factors discussed " & NL
                S320 = S320 & "in paragraph 322." & NL
                Note320 = S320
                AC_Note320 = True
            End If
        End If
    End Sub

End Module

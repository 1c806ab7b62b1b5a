' Designs or checks rigid pavement sections by running the LEAF response class for slab stresses
' and turning them into cumulative damage factors (CDF). LeafDesignRigid_Adj changes the PCC
' thickness until the controlling CDF reaches 1, or in life mode searches for the traffic years
' that give a CDF of 1, and calls LeafCDFRigid_Adj after each stress run. LeafCDFRigid_Adj
' converts interior stresses to edge stresses through LeafInteriorToEdge_Adj and sums damage over
' 41 positions. LeafDesignRigidOverlay_Adj brackets and interpolates an overlay thickness whose
' life matches the required life, using LeafLifeTotal_Adj, which runs the same stress and CDF
' chain and then steps the condition index down to estimate life. The methods share global state
' such as Thick, STRSH, Reps, LogCA2 and DesigningStr, each stress run follows WriteFile and
' LEDFAA_to_LEAF_Rigid, and DesigningStr is checked after stress and CDF steps to stop on errors.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module modDesignRigid_Adj
    ''' <summary>
    ''' sssLeaf is refreshed on every outer pass of LeafDesignRigid_Adj with the largest signed
    ''' value in row 1 of the stress response, taken over all of its columns.
    ''' </summary>
    Public sssLeaf As Single, sssLeaf2 As Single
    ''' <summary>
    ''' Multiplies each edge stress before the strength-to-stress ratio in LeafCDFRigid_Adj, so a
    ''' larger value lowers RatioR and therefore the allowable coverages.
    ''' </summary>
    Const gCalibrationFactor As Single = 1.12
    ''' <summary>
    ''' CDFCON and CDFU are indexed 1 to 41 by IStrain and hold, per position, the damage summed
    ''' over all aircraft rows against Callow and CallowU; LeafCDFRigid_Adj clears both on every
    ''' call before summing.
    ''' </summary>
    Dim OFFSET As Single, CDFCON(41) As Single, CDFU(41) As Single
    ''' <summary>
    ''' Iterates the PCC thickness Thick(I2), with I2 fixed at 1, until |ln CDF| falls below
    ''' CDFExitErr; in life mode it makes one stress run and searches traffic years instead. The
    ''' outer loop is left by Exit Sub in every case except the Exit Do taken when CDF grows with
    ''' thickness, which leads to the non-convergence message.
    ''' </summary>
    Sub LeafDesignRigid_Adj()
        Dim K As Short, I2 As Short
        Dim CDFMAXLast As Single, CDFMAXNew As Single
        Dim ResetCDFMAXLast As Boolean
        Dim StressResponse(,) As Double
        ' Per-aircraft copies of the job CDF tables for section ISect, taken before the life
        ' search because every LeafCDFRigid_Adj call overwrites those tables.
        Dim CDFtableSave(80) As Double, CDFacrftMaxSave(80) As Double
        Dim ResetInput As Boolean, NstrIteration As Short, LifeLast As Single
        Dim LastCDFU As Single
        '****************************************************************
        Dim Err As Single, ErrLog As Single, DDTHICK As Single
        '****************************************************************
        CoverageToPassRigid()
        System.Diagnostics.Debug.WriteLine("___LeafDesignRigid_Adj___")
        beeped = False

        SubLayers = False
        LayerSwitch = False
        ' In life mode LifeStr and PcntCDFU are cleared first, so a run that stops on a modulus or
        ' stress error reports zero rather than a leftover value.
        If LifeComputation Then
            LayerSwitch = True
            LifeStr = 0
            PcntCDFU = 0
        End If
        CDFErr = 10
        NstrIteration = 0
        I2 = 1
        NStrIterations = NstrIteration

        ' Section data and moduli are built once before the loop so the structure can be drawn;
        ' the loop rebuilds them on every pass from the current Thick values.
        UpdateCurrentSectData()
        '****UPDATED FOR COMPOSITE LAYER MODULI - 07/01******
        WESModulus(ResetInput, SubLayers)
        '****UPDATED FOR COMPOSITE LAYER MODULI - 07/01******
        'Redraw the structure
        frmStructure.DefInstance.DrawStructure()
        frmStructure.DefInstance.picStructure.Refresh()

        ' Each pass rebuilds section data from Thick, runs the stress model and scores it; the
        ' design branch changes Thick(I2) at its end so the next pass evaluates the new trial.
        Do
            '*********************************************************************
            NStrIterations = NstrIteration
            NstrIteration = NstrIteration + 1
            UpdateCurrentSectData()
            '****UPDATED FOR COMPOSITE LAYER MODULI - 07/01******

            WESModulus(ResetInput, SubLayers)

            ' WESModulus reports a failed aggregate modulus through ResetInput; the design stops
            ' with the reason left in S.
            If ResetInput = True Then
                S = "Error computing aggregate Modulus" + NL
                S = S + "The design has been aborted"
                Exit Sub
            End If
            '****UPDATED FOR COMPOSITE LAYER MODULI - 07/01******

            WriteFile()
            LEDFAA_to_LEAF_Rigid(DesignType, NextraAC)
            '****************************************************************

            RunLEAF = New LEAFClassLib.clsLEAF
            ' The response object lives for one computation only; StressResponse comes back with
            ' one row per aircraft row (NAC + NextraAC) and columns that LeafCDFRigid_Adj scans
            ' for each row's peak.
            RunLEAF.ComputeResponse(LEAFClassLib.clsLEAF.LEAFoptions.leafComputeStrain, NAC + NextraAC, CallAC, LEAStrActiveX, StressResponse, AllResp)
            'RunLeaf is now destroyed after calling compute.
            RunLEAF = Nothing
            sssLeaf = 0
            ' Signed maximum, so when row 1 holds only negative values sssLeaf stays 0.
            For I As Integer = 1 To UBound(StressResponse, 2)
                If sssLeaf < StressResponse(1, I) Then sssLeaf = StressResponse(1, I)
            Next I
            ' A false DesigningStr ends the design here without a message from this routine.
            If DesigningStr = False Then
                'Experienced a LEAF error
                'End the design procedure
                Exit Sub
            End If
            'leaf call
            LeafCDFRigid_Adj(CDFMAXNew, ResetCDFMAXLast, StressResponse)

            If LifeComputation Then
                ' LifeLast holds the previous life estimate. The first point of the secant is (Life,
                ' CDF at the design traffic).
                LifeLast = Life
                ' CDFPic keeps the CDF at the design traffic for the drawing; LastCDFU preserves
                ' PcntCDFU because the life-search calls below overwrite it.
                CDFPic = CDFMAXNew
                CDFMAXLast = CDFMAXNew
                LastCDFU = PcntCDFU

                '**** INITIALIZE VARIABLES ****
                For K = 1 To NAC
                    CDFtableSave(K) = jobCDFtable(ISect, K)
                    CDFacrftMaxSave(K) = jobCDFacrftMaxtable(ISect, K)
                Next
                '**** END OF INITIAL VARIABLE SECTION ****

                LifeStr = Life * 1.1
                Do
                    For K = 1 To NAC + NextraAC
                        '****************************************************************
                        Temp1 = LifeStr
                        ' Years are capped where a negative growth rate would push annual traffic
                        ' below zero: RepsInc = -0.04 and LifeStr = 30 give 1 - 1.2 < 0, so Temp1
                        ' becomes 25 years.
                        If 1 + RepsInc(K) * LifeStr < 0 Then Temp1 = -1 / RepsInc(K)
                        Temp = 1 + Temp1 * RepsInc(K) * 0.5
                        ' Reps is the total over Temp1 years with linearly growing annual traffic,
                        ' i.e. annual count times years times the average growth factor:
                        ' RepsAnnual = 1000, RepsInc = 0.02 and LifeStr = 22 give Temp = 1.22 and
                        ' Reps = 26840.
                        Reps(K) = Temp * RepsAnnual(K) * Temp1
                    Next K
                    ResetCDFMAXLast = True
                    LeafCDFRigid_Adj(CDFMAXNew, ResetCDFMAXLast, StressResponse)
                    ' A CDF that does not move with the years gives the secant no step.
                    If ResetCDFMAXLast = True Or CDFMAXNew = CDFMAXLast Then
                        ' Overflow means every row hit the log-coverage cap of 10, and an
                        ' unchanged CDF would put zero in the secant denominator; in either case
                        ' LifeStr keeps its last trial value.
                        S = "PCC stresses are too low" + NL
                        S = S & "to accurately compute life."
                        If BatchMode = False Then
                            '****************************************************************
                            Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Computing Life")
                            '****************************************************************
                        End If
                        Exit Do
                    End If

                    ' A previous life this close to zero is reported as zero instead of being
                    ' extrapolated from.
                    If LifeLast < 0.0001 Then
                        LifeLast = 0
                        LifeStr = 0
                        Exit Do
                    End If

                    '* Linear interpolation.
                    Err = (1 - CDFMAXLast) * (LifeStr - LifeLast) / (CDFMAXNew - CDFMAXLast)
                    ' Secant step toward CDF = 1 from the older point: lives 20 and 22 with CDFs
                    ' 0.5 and 0.6 give Err = 0.5 * 2 / 0.1 = 10, so the next trial is 30 years and
                    ' the older point becomes (22, 0.6).
                    Temp = LifeStr
                    LifeStr = LifeLast + Err
                    LifeLast = Temp
                    ' The loop test reads CDFMAXLast after this shift, so it stops once the most
                    ' recently computed CDF lies within 0.01 of 1.
                    CDFMAXLast = CDFMAXNew
                Loop Until Math.Abs(CDFMAXLast - 1) < 0.01
                'Restore LastCDFU
                PcntCDFU = LastCDFU

                ' The saved per-aircraft tables are put back only when AircraftLifeCDFvsDesignLife
                ' is set; otherwise section ISect keeps the CDFs from the last life trial.
                If AircraftLifeCDFvsDesignLife Then
                    '**** RESTORE DUMMY VARIABLES TO ORIGINAL VALUES ****
                    For K = 1 To NAC
                        jobCDFtable(ISect, K) = CDFtableSave(K)
                        jobCDFacrftMaxtable(ISect, K) = CDFacrftMaxSave(K)
                    Next K
                    '**** END OF RESTORE DUMMY VARIABLES SECTION ****
                End If
                '* Redraw the design structure.
                frmStructure.DefInstance.DrawStructure()
                frmStructure.DefInstance.picStructure.Refresh()
                Exit Sub
            Else
                '* Redraw the design structure.
                CDFPic = CDFMAXNew
                frmStructure.DefInstance.DrawStructure()
                frmStructure.DefInstance.picStructure.Refresh()
                Debug.WriteLine(CStr(NstrIteration) & CStr(LayerSwitch) & CStr(Thick(I2)) & CStr(EvalDepth(1)) & "CDF = " & CStr(CDFMAXNew))
                For K = 1 To NAC + NextraAC
                    Debug.WriteLine(CallAC(K).ACname & CStr(Reps(K)) & CStr(STRSH(K)))
                Next K
                Debug.WriteLine("")
                ' Distance from CDF = 1 on a log scale: CDF 2 and CDF 0.5 both give about 0.693.
                CDFErr = Math.Abs(Math.Log(CDFMAXNew))

                '*** Section added to try to eliminate iteration if the CDF crosses 1 ***
                If CDFErr < 0.69 And SubLayers = True And LayerSwitch = False Then
                    ' With sublayers, the first time CDF comes within about a factor of two of 1
                    ' (|ln CDF| < 0.69) the pass is repeated with LayerSwitch set and no thickness
                    ' change.
                    LayerSwitch = True
                    CDFErr = 10
                Else
                    ' Converged: Thick(I2) holds the design thickness.
                    If CDFErr < CDFExitErr Then
                        Exit Sub
                    End If
                    ' Stopping at the minimum applies only while CDF is already below 1; overlays
                    ' and two-layer structures check only the PCC layer, other structures also
                    ' need the layer below at its minimum before stopping.
                    If Thick(I2) = ThickMin(LCode(I2)) And CDFMAXNew < 1 Then
                        If NPLayers = 2 Or DesignType = 3 Then    '*PCC overlay design (all strained)
                            S = "The minimum PCC thickness" + NL
                            S = S & "has been reached. CDF = " & VB6.Format(CDFMAXNew, "0.000") & "."
                            Exit Sub
                            'For non PCC overlay design
                        ElseIf Thick(I2 + 1) = ThickMin(LCode(I2 + 1)) Then   '* Stop at minimum thickness
                            S = "The minimum layer thicknesses" + NL
                            S = S & "have been reached. CDF = " & VB6.Format(CDFMAXNew, "0.000") & "."
                            Exit Sub
                        End If
                    End If

                    ' Newton step on ln CDF against thickness: DDTHICK and CDFMAXLast keep the
                    ' base point, the slab is thickened by 1%, and the whole stress chain is rerun
                    ' to measure the slope.
                    DDTHICK = Thick(I2)
                    CDFMAXLast = Math.Log(CDFMAXNew)  '* Store last Log(CDF)
                    Err = Thick(I2) * 0.01
                    Thick(I2) = Thick(I2) + Err

                    UpdateCurrentSectData()
                    WESModulus(ResetInput, SubLayers)
                    If ResetInput = True Then
                        S = "Error computing aggregate Modulus" + NL
                        S = S + "The design has been aborted"
                        Exit Sub
                    End If
                    WriteFile()
                    frmStructure.DefInstance.picStructure.Refresh()

                    LEDFAA_to_LEAF_Rigid(DesignType, NextraAC)
                    RunLEAF = New LEAFClassLib.clsLEAF
                    RunLEAF.ComputeResponse(LEAFClassLib.clsLEAF.LEAFoptions.leafComputeStrain, NAC + NextraAC, CallAC, LEAStrActiveX, StressResponse, AllResp)
                    RunLEAF = Nothing

                    If DesigningStr = False Then Exit Sub

                    LeafCDFRigid_Adj(CDFMAXNew, ResetCDFMAXLast, StressResponse)

                    ' Change in ln CDF over the 1% step; it is negative when the thicker slab
                    ' lowered the damage.
                    ErrLog = Math.Log(CDFMAXNew) - CDFMAXLast

                    Debug.WriteLine(CStr(NstrIteration) & CStr(LayerSwitch) & CStr(Thick(I2)) & CStr(EvalDepth(1)) & "CDF = " & CStr(CDFMAXNew))
                    For K = 1 To NAC
                        Debug.WriteLine(ACName(K) & CStr(Reps(K)) & CStr(STRSH(K)))
                    Next K

                    ' With every allowable coverage capped the slope carries no information, so
                    ' the current thickness is halved and clamped to its minimum; for non-overlay
                    ' designs with more than two layers the layer below is then halved and clamped
                    ' as well.
                    If ResetCDFMAXLast = True Then
                        Thick(I2) = Thick(I2) * 0.5
                        If Thick(I2) < ThickMin(LCode(I2)) Then
                            Thick(I2) = ThickMin(LCode(I2))
                            If NPLayers > 2 And DesignType <> 3 Then
                                Thick(I2 + 1) = Thick(I2 + 1) * 0.5
                                If Thick(I2 + 1) < ThickMin(LCode(I2 + 1)) Then Thick(I2 + 1) = ThickMin(LCode(I2 + 1))
                            End If
                        End If
                    ElseIf ErrLog > 0 Then
                        '* If CDF is < 1, Stop if err does not decrease
                        If CDFMAXNew > 1 Then
                            ' CDF grew with thickness while still above 1, so the slab is doubled
                            ' for the next pass rather than ending the design.
                            Thick(I2) = Thick(I2) * 2
                        Else
                            ' CDF grew with thickness while below 1: leaving the loop shows the
                            ' non-convergence message.
                            Exit Do                           'Err and CDFMAX control
                        End If
                    Else
                        ' Base thickness 10 with CDF 4 (ln 1.386), step 0.1 and new CDF 3.8
                        ' (ErrLog -0.0513) give Err = 1.386 * 0.1 / 0.0513, about 2.70, so the
                        ' next trial is 12.70.
                        Err = -CDFMAXLast * Err / ErrLog
                        ' A step below the minimum is clamped as in the overflow case, including
                        ' halving the layer below for multi-layer non-overlay designs.
                        If DDTHICK + Err < ThickMin(LCode(I2)) Then
                            Thick(I2) = ThickMin(LCode(I2))
                            If NPLayers > 2 And DesignType <> 3 Then
                                Thick(I2 + 1) = Thick(I2 + 1) * 0.5
                                If Thick(I2 + 1) < ThickMin(LCode(I2 + 1)) Then Thick(I2 + 1) = ThickMin(LCode(I2 + 1))
                            End If
                        Else
                            Thick(I2) = DDTHICK + Err
                        End If
                    End If
                End If
            End If
        Loop
        ' Reached only through the Exit Do above; in batch mode the text stays in S without a
        ' popup.
        S = "The design procedure cannot converge. In this" & NL
        S = S & "case, the cause is that the PCC CDF increases" & NL
        S = S & "as PCC thickness increases. It is probably due" & NL
        S = S & "to stress increasing with increasing thickness" & NL
        S = S & "for a structure with a thin PCC layer on a" & NL
        S = S & "stiff subbase." & NL2
        S = S + "Please check the structure."
        If BatchMode = False Then
            frmStructure.DefInstance.BeepTmrMsg(S, "Cannot Converge")
        End If
    End Sub

    ''' <summary>
    ''' Turns the stress matrix into the controlling CDF: each aircraft row takes its peak absolute
    ''' stress, WFBF and WFBN gears get a second row, stresses become edge stresses, allowable
    ''' coverages are computed and damage weighted by coverage-to-pass is summed at 41 positions.
    ''' Besides lclCDFMAX and Overflow it writes STRSH, IControl, PcntCDFU, gCDF, LogCA2 and the
    ''' ISect rows of the job CDF and C/P tables.
    ''' </summary>
    Sub LeafCDFRigid_Adj(ByRef lclCDFMAX As Single, ByRef Overflow As Boolean, ByRef StressResponse(,) As Double)
        Dim A1 As Single, E1 As Single, A2 As Single, E2 As Single
        ' Static locals keep their values between calls; DC rows of real aircraft are assigned,
        ' not added, at their own index before split rows add into them, so values from an earlier
        ' call are replaced.
        Static JJ As Short, IStrain As Short, CtoPval As Single
        Static Callow As Single, RatioR As Single, CallowU As Single
        Static NStrOutputs As Short, subBondPcnt As Double, I As Short
        Static GearLoadType() As String, JCount As Integer, NRPS As Integer
        Static ACTTtemp() As Double, DC(80, 41) As Double, FileNum As Short
        Static JCDF(80) As Integer, IParent As Integer, DelC As Double, IIC As Short
        Static Numerator As Double, Denominator As Double
        '****************************************************************

        subBondPcnt = 20
        ' With subBondPcnt at 80 the term (1 - subBondPcnt / 100) used below equals 0.2.
        subBondPcnt = 80
        A2 = 0.2967 '* Combined Interact Curve Wheel (WFBF, WFBN)
        E2 = 0.3881
        A1 = 0.5234
        E1 = 0.392
        ' A1, E1, A2 and E2 as set here enter the Numerator, Denominator and CallowU formulas
        ' below.
        A2 = 0.5878 '* Combined Interact Curve Wheel (WFBF, WFBN)
        E2 = 0.2523
        A1 = 0.7409
        E1 = 0.2465

        ' The first pass only counts WFBF and WFBN gears so that GearLoadType and ACTTtemp can be
        ' sized for the extra rows NAC + 1 to NAC + JCount.
        JCount = 0
        For I = 1 To NAC
            IIC = LibIndex(I)
            If AC(IIC).libGear = "WFBF" Or AC(IIC).libGear = "WFBN" Then JCount = JCount + 1
        Next

        ReDim GearLoadType(NAC + JCount)
        ReDim ACTTtemp(NAC + JCount)

        ' Second pass: each aircraft starts with STRSH = 0 and takes its peak absolute stress over
        ' the response columns; a WFBF or WFBN gear also gets row NAC + JCount, which copies its
        ' traffic and libTT and takes the peak of its own stress row.
        JCount = 0
        For I = 1 To NAC
            STRSH(I) = 0.0#
            IIC = LibIndex(I)
            If AC(IIC).libGear = "WFBF" Then
                JCount = JCount + 1
                ' JCDF maps split row NAC + JCount back to its parent aircraft so its damage can
                ' be credited to the parent below.
                JCDF(JCount) = I
                NRPS = NAC + JCount
                GearLoadType(I) = "F"
                GearLoadType(NRPS) = "F"
                RepsAnnual(NRPS) = RepsAnnual(I)
                RepsInc(NRPS) = RepsInc(I)
                Reps(NRPS) = Reps(I)

                ACTTtemp(I) = AC(IIC).libTT
                ACTTtemp(NRPS) = ACTTtemp(I)

                STRSH(NRPS) = 0.0#
                For JJ = 1 To UBound(StressResponse, 2)
                    If Math.Abs(StressResponse(I, JJ)) > STRSH(I) Then STRSH(I) = Math.Abs(StressResponse(I, JJ))
                    If Math.Abs(StressResponse(NRPS, JJ)) > STRSH(NRPS) Then STRSH(NRPS) = Math.Abs(StressResponse(NRPS, JJ))
                Next JJ
                Debug.WriteLine("STRSH() = " + CStr(STRSH(I)) + CStr(STRSH(NRPS)))
            ElseIf AC(IIC).libGear = "WFBN" Then
                'modified to handle the new wheel interactive curve
                JCount = JCount + 1
                JCDF(JCount) = I
                NRPS = NAC + JCount
                GearLoadType(I) = "F"
                ' WFBN differs from WFBF only in the second row's load type N, which selects a
                ' different edge factor in LeafInteriorToEdge_Adj.
                GearLoadType(NRPS) = "N"
                RepsAnnual(NRPS) = RepsAnnual(I)
                RepsInc(NRPS) = RepsInc(I)
                Reps(NRPS) = Reps(I)                      'Double since using either wheel
                '   Changed for LEAF6_0 with Multiple Gear Modifications
                ACTTtemp(I) = AC(IIC).libTT
                ACTTtemp(NRPS) = ACTTtemp(I)

                STRSH(NRPS) = 0.0#
                For JJ = 1 To UBound(StressResponse, 2)
                    If Math.Abs(StressResponse(I, JJ)) > STRSH(I) Then STRSH(I) = Math.Abs(StressResponse(I, JJ))
                    If Math.Abs(StressResponse(NRPS, JJ)) > STRSH(NRPS) Then STRSH(NRPS) = Math.Abs(StressResponse(NRPS, JJ))
                Next JJ
            Else
                ' Other gears keep their library gear code as the load type passed to the edge
                ' conversion.
                GearLoadType(I) = AC(IIC).libGear
                ACTTtemp(I) = AC(IIC).libTT
                For JJ = 1 To UBound(StressResponse, 2)
                    '***********************************************************************
                    If Math.Abs(StressResponse(I, JJ)) > STRSH(I) Then STRSH(I) = Math.Abs(StressResponse(I, JJ))
                    '***********************************************************************
                Next
            End If
        Next

        ' The conversion rewrites STRSH in place, so from here on, and for callers reading it
        ' afterwards, STRSH holds edge stress.
        For I = 1 To NAC + JCount
            Debug.Write("STRSH " & CStr(I) & GearLoadType(I) & " Interior = " & CStr(STRSH(I)))
            LeafInteriorToEdge_Adj(I, GearLoadType(I), ACTTtemp(I), STRSH(I))
            Debug.WriteLine(" Edge = " + CStr(STRSH(I)))

        Next
        FileClose(FileNum)
        ' CompforStab sets FSlope, passing 3 for rigid-on-rigid overlays and 2 otherwise; FSlope
        ' enters the allowable-coverage formula.
        If Not OverlayRigOnRig Then
            CompforStab(FSlope, 2)
        Else
            '   Composite Slab Analysis - 4/19/2011
            CompforStab(FSlope, 3)
            '   END Composite Slab Analysis - 4/19/2011
        End If

        '********************************* MAIN PROGRAM STARTS FROM HERE*************************************

        For IStrain = 1 To 41
            CDFCON(IStrain) = 0
            CDFU(IStrain) = 0
        Next IStrain

        ' Overflow starts True and is cleared by the first row whose log allowable coverage does
        ' not exceed 10.
        Overflow = True
        '****************************************************************
        For I = 1 To NAC + JCount
            ' Lets the user interface process pending messages during the per-row loop.
            System.Windows.Forms.Application.DoEvents()

            ' The tiny added term keeps a zero stress from dividing by zero; it only yields a huge
            ' ratio that then hits the cap. Example: julRCon = 700 and STRSH = 500 give 700 / 560
            ' = 1.25.
            RatioR = julRCon / (STRSH(I) * gCalibrationFactor + 0.000000000001)
            ' With subBondPcnt = 80, FSlope = 1 and RatioR = 1.25 the subtracted term is 0.1785 /
            ' 0.2511 = 0.711, so Numerator = 0.539; Denominator = 0.0622 / 0.2511 = 0.248, giving
            ' Temp = 2.18 and Callow of about 150.
            Numerator = RatioR - ((1 - subBondPcnt / 100) * (A2 * E1 - E2 * A1) + FSlope * E2 * A1) / ((1 - subBondPcnt / 100) * (E1 - E2) + FSlope * E2)
            Denominator = FSlope * E2 * E1 / ((1 - subBondPcnt / 100) * (E1 - E2) + FSlope * E2)
            Temp = Numerator / Denominator
            ' LogCA2 keeps the uncapped log value; LeafLifeTotal_Adj later reads it, with its own
            ' cap of 20, to build CaEqual.
            LogCA2(I) = Temp
            ' Log values above 10 are capped, so Callow never exceeds 1E10.
            If Temp > 10 Then Temp = 10 Else Overflow = False
            Callow = 10 ^ Temp
            ' CallowU uses the single curve A1, E1 with the same cap: RatioR = 1.25 gives 10 ^
            ' (0.509 / 0.2465), about 116.
            If (RatioR - A1) / E1 > 10 Then CallowU = Callow Else CallowU = 10 ^ ((RatioR - A1) / E1)

            ' Per-aircraft maxima are reset only for real aircraft rows; split rows add into their
            ' parent's entries.
            If I <= NAC Then
                jobCDFacrftMaxtable(ISect, I) = 0
                jobCtoPtable(ISect, I) = 0
            End If

            OFFSET = 0
            For IStrain = 1 To 41
                CtoPval = CtoP(I, IStrain)
                ' Damage at this position is coverage-to-pass ratio times repetitions over
                ' allowable coverages, e.g. C/P 0.3, 10000 reps and Callow 150 give 20.
                DelC = CtoPval * Reps(I) / Callow
                CDFCON(IStrain) = CDFCON(IStrain) + DelC
                CDFU(IStrain) = CDFU(IStrain) + CtoPval * Reps(I) / CallowU
                '************* added new variables for jobCDFtable (individual ACs) - 03/04/04
                If I <= NAC Then
                    ' jobCDFacrftMaxtable tracks the worst position for this aircraft alone, which
                    ' need not be the controlling position IControl.
                    DC(I, IStrain) = DelC
                    If DC(I, IStrain) > jobCDFacrftMaxtable(ISect, I) Then jobCDFacrftMaxtable(ISect, I) = DC(I, IStrain)
                    If jobCtoPtable(ISect, I) < CtoPval Then jobCtoPtable(ISect, I) = CtoPval
                Else
                    ' Split-row damage is added to the parent's entry at the same position so the
                    ' parent's CDF covers both rows of its gear.
                    IParent = JCDF(I - NAC)
                    DC(IParent, IStrain) = DC(IParent, IStrain) + DelC
                    If DC(IParent, IStrain) > jobCDFacrftMaxtable(ISect, IParent) Then
                        jobCDFacrftMaxtable(ISect, IParent) = DC(IParent, IStrain)
                    End If
                    If jobCtoPtable(ISect, IParent) < CtoPval Then jobCtoPtable(ISect, IParent) = CtoPval
                End If
                '************* added new variables for jobCDFtable (individual ACs) - 03/04/04
                OFFSET = OFFSET + 10
            Next IStrain
        Next I
        ' The controlling position is the first one with the largest summed CDF; if every CDFCON
        ' is 0, IControl keeps its earlier value.
        lclCDFMAX = 0
        PcntCDFU = 0
        For IStrain = 1 To 41
            If lclCDFMAX < CDFCON(IStrain) Then
                lclCDFMAX = CDFCON(IStrain)
                IControl = IStrain
            End If
            If PcntCDFU < CDFU(IStrain) Then PcntCDFU = CDFU(IStrain)
        Next IStrain

        ' The largest CDFU is reported as a percentage, e.g. 0.42 becomes 42.
        PcntCDFU = PcntCDFU * 100
        For I = 1 To NAC
            gCDF(I) = DC(I, IControl)
        Next I
        '****************************************************************

        For I = 1 To NAC
            ' Per-aircraft CDF is read at the controlling position; these NAC entries add up to
            ' lclCDFMAX because split-row damage already sits in the parents.
            jobCDFtable(ISect, I) = DC(I, IControl)
        Next I

        '****************************************************************
        For I = 1 To NAC + NextraAC
            gCDF(I) = DC(I, IControl)
        Next I
        '****************************************************************
        If PrintResultsCDF Then
            ' When PrintResultsCDF is set, a table of per-aircraft CDFs and the total is appended
            ' to Time<JobName>.txt through file number 9.
            FileOpen(9, "Time" + JobName + ".txt", OpenMode.Append)
            PrintLine(9, "LeafCDFRigid" & LPad(10, "Aircraft") & LPad(10, "Gear_Load") & LPad(10, "Tire_Load") & LPad(15, "Job") & LPad(9, "Section") & LPad(12, "CDF") & LPad(24, Now))
            For J = 1 To NAC + NextraAC
                PrintLine(9, LPad(3, CStr(J)) & LPad(19, CallAC(J).ACname) & LPad(10, VB6.Format(CallAC(J).GearLoad, "#,##0,000")) & LPad(10, VB6.Format(CallAC(J).GearLoad / CallAC(J).NTires, "#,##0,000")) & LPad(15, JobName) & LPad(9, SectName) & LPad(12, VB6.Format(gCDF(J), "##,##0.00000")))
            Next J
            PrintLine(9, StrDup(46, " "), LPad(22, VB6.Format(lclCDFMAX, "##,##0.00000")) & "  ")
            PrintLine(9, StrDup(103, "-"))
            FileClose(9)
        End If

        If DesigningStr = True And NStrOutputs <> 0 Then
            DesigningStr = False
            S = "There has been an error reading" + NL
            S = S + "stresses from the data file. This" + NL
            S = S + "was probably caused by the PCC" + NL
            S = S + "layer being too thin. The design" + NL
            S = S + "will be ended." + NL2
            S = S + "Please check the structure."
            Ret = MsgBoxDQ(S, vbOKOnly, "File Error")
        End If
    End Sub

    ''' <summary>
    ''' Scales an interior horizontal stress to a free-edge stress in place: a base factor from the
    ''' modulus of layer NPLayers, times a gear-type factor, times 0.75. Load types not listed keep
    ''' the base factor.
    ''' </summary>
    Sub LeafInteriorToEdge_Adj(ByRef IA As Short, ByRef GearLoadType As String, ByRef ACTT As Double, ByRef HorizStress As Single)
        Dim IL As Short
        Dim FactorH As Single, Edelta As Single
        Edelta = Modulus(NPLayers)
        Edelta = Edelta / 1000
        '*** Load adjustment factor for free edge stress vs interior stress
        FactorH = 1.048 + Edelta * 0.013227 - Edelta * Edelta * 0.00018004
        ' IL is set only for rows up to NAC. Extra rows carry load type F or N, so the
        ' AC(IL) lookup in the D/HB branch only happens for rows where IL is set.
        If IA <= NAC Then IL = LibIndex(IA)
        ' Types F, J and H use a factor from ACTT instead of Edelta; e.g. ACTT = 20 gives 1.385 -
        ' 0.142 = 1.243.
        If GearLoadType = "F" Or GearLoadType = "J" Or GearLoadType = "H" Then
            FactorH = FactorH * (1.385 - (0.0071 * ACTT))
        ElseIf GearLoadType = "A" Or GearLoadType = "B" Then
            ' Example with Modulus(NPLayers) = 15000: Edelta = 15, base factor 1.048 + 0.198 -
            ' 0.041 = 1.206, type factor 1.4 - 0.129 + 0.023 = 1.294, so FactorH = 1.561 and the
            ' stress is multiplied by 1.171.
            FactorH = FactorH * (1.4 - Edelta * 0.0086 + Edelta * Edelta * 0.0001040754)
        ElseIf GearLoadType = "D" Or GearLoadType = "HB" Then    '* dual tandems
            ' Dual-tandem entries whose names start with either listed eight-character prefix and
            ' contain Belly from the fourth character on (case-insensitive) take the F, J, H
            ' factor instead.
            If (Mid$(AC(IL).libACName, 1, 8) = "A340-500" Or Mid$(AC(IL).libACName, 1, 8) = "A340-600") And InStr(4, AC(IL).libACName, "Belly", vbTextCompare) > 0 Then
                FactorH = FactorH * (1.385 - 0.0071 * ACTT)
            Else
                FactorH = FactorH * (1.303 - Edelta * 0.00524 + Edelta * Edelta * 0.00006516)
            End If
        ElseIf GearLoadType = "N" Or GearLoadType = "M" Then
            ' Type N also marks the second row of a WFBN gear.
            FactorH = FactorH * (0.93746 + 0.00137 * Edelta + 0.0000046124 * Edelta * Edelta)
        ElseIf GearLoadType = "E" Then
            FactorH = FactorH * (1.26799 - 0.0042554 * Edelta + 0.0000541 * Edelta * Edelta)
        ElseIf GearLoadType = "K" Then
            FactorH = FactorH * (1.006 + 0.01 * Edelta - 0.0001466 * Edelta * Edelta)
        End If
        ' HorizStress is passed by reference, so the caller's STRSH entry is replaced.
        HorizStress = 0.75 * FactorH * HorizStress
    End Sub

    ''' <summary>
    ''' Searches for an overlay thickness Thick(1) whose life difference from LeafLifeTotal_Adj
    ''' (life minus required Life) is near zero: it steps by DThick until the sign flips, then
    ''' interpolates between the bracketing thicknesses. It accepts a difference within LifeError,
    ''' the latest trial once NstrIterations passes 12, or the minimum top thickness with life still
    ''' too long; 10 stepping trials without a sign change give up.
    ''' </summary>
    Sub LeafDesignRigidOverlay_Adj()
        Dim Overflow As Boolean, NextraACRet As Short
        Dim S1 As Single, CurrentLife As Single
        Dim ThickOverlayBegin As Single, ThickNewMax As Single, Thick2min As Single
        Dim NintervalTotalTime As Short
        Dim NewLifeThick As Single, LastTh As Single
        Dim LastLifeDiff As Single, PosLifeDiff As Single
        Dim Lnew As Single, Lroot As Single
        Static ThickOverlayFinal As Single
        '****************************************************************
        Static STR(41) As Single

        System.Diagnostics.Debug.WriteLine("------------------------------------------")
        System.Diagnostics.Debug.WriteLine("     NEW RESULTS STARTED FROM HERE        ")
        System.Diagnostics.Debug.WriteLine("------------------------------------------")
        ' A condition below 100 sets LifeExistPCC to 100, which makes LeafLifeTotal_Adj skip the
        ' existing-slab life step and use T1min = 0.
        If SCIB < 100 Then LifeExistPCC = 100

        Bracketed = 0     '****************************************************************
        '****************** Define Sectional Condition Index Values *****************
        SCIE = 80       '5/15/2005 Minimum CCI for black top is changed to 57 from 60
        ' DThick is the bracketing step; DefaultNSection gives the condition-index step 100 / 16 =
        ' 6.25 used by LeafLifeTotal_Adj.
        DThick = 2
        DefaultNSection = 16

        S = LayerType(LCode(1))
        ' Terminal condition index SCIE: 80 by default, and for an AC or undefined top layer 40
        ' when layer 3 is rigid, else 57.
        If S = "AC Overlay" Or S = "Undefined" Then
            '****************************************************************
            S = LayerType(LCode(3))
            If S = "St (Rigid)" Then '5/15/2005 the previous rigid minimum CCI mod is accounted here
                SCIE = 40 'Different excellent CCI for rigid based at 40 rather than 60.
                '****************************************************************
            Else
                SCIE = 57 'Changed to 57 from 60 5/15/2005
                '****************************************************************
            End If
        End If
        LayerSwitch = True

        ThickOverlayBegin = 5
        ThickNewMax = 10
        CDFErr = 10
        T1min = 0
        T2min = 0
        ThickOverlayFinal = 0
        OverlayLife = T1min + T2min
        S = LayerType(LCode(1))

        ' The minimum top thickness comes from ThickMin entry 10, 11 or 12 by top layer type;
        ' downward steps are clamped to it.
        If S = "AC Overlay" Or S = "Undefined" Then
            '****************************************************************
            Thick2min = ThickMin(10)
        ElseIf S = "PCC Overlay Unbond" Then
            '****************************************************************
            Thick2min = ThickMin(11)
        Else
            Thick2min = ThickMin(12)
        End If

        '*************************************
        NEvalDepths = 1
        ' A single depth at the bottom of the top layer serves the modulus check;
        ' LeafLifeTotal_Adj sets its own depths.
        EvalDepth(1) = -Thick(1)
        UpdateCurrentSectData()
        WESModulus(Overflow, SubLayers)
        If Overflow Then frmStructure.DefInstance.BeepTmrMsg("Error computing aggregate Modulus" & NL & "The design has been aborted", "Rigid Pavement Design") : Exit Sub

        frmStructure.DefInstance.DrawStructure()
        frmStructure.DefInstance.picStructure.Refresh()
        'Now begins the CDF overlay iteration procedure
        CoverageToPassRigid()
        WriteFile()
        '****************************************************************
        NstrIterations = 0
        LastTh = Thick(1)
        T1min = 0
        T2min = 0
        ThickOverlayFinal = 0
        ' Each pass evaluates the current Thick(1), which after the first pass is the thickness
        ' left by Interpolation.
        Do
            NintervalTotalTime = 0
            NewLifeThick = Thick(1)
            ' Positive CurrentLife means the trial lasts longer than Life and can be thinner;
            ' negative means it must be thicker.
            CurrentLife = LeafLifeTotal_Adj(NewLifeThick, NextraACRet)
            If Not DesigningStr Then Exit Sub
            OverlayLife = T1min + T2min
            '****************************************************************
            S = LayerType(LCode(1))
            frmStructure.DefInstance.picStructure.Refresh()
            ' Life mode needs only this single evaluation.
            If LifeComputation Then Exit Sub
            '****************************************************************
            NstrIterations = NstrIterations + 1
            '****REDRAW THE STRUCTURE*****************************************
            frmStructure.DefInstance.DrawStructure()
            '****REDRAW THE STRUCTURE*****************************************
            Debug.WriteLine(" LifeTotal: 750 in LeafDesignRigidOverlay")
            Debug.WriteLine("B =   " & CStr(CurrentLife) & "  Thick(1)=" & CStr(Thick(1)) & "   AA= " & CStr(ThickOverlayBegin))
            Debug.WriteLine("Th2 = " & CStr(NewLifeThick) & "  tth2=" & CStr(Thick2min) & CStr(OverlayLife) & CStr(Life))
            ' A difference within LifeError accepts the current thickness.
            If Math.Abs(CurrentLife) < LifeError Then
                GoTo SetThickness
            End If
            ' More than 12 evaluations, counting stepping trials, also accepts the latest trial
            ' thickness.
            If NstrIterations > 12 Then
                '*****************************************************************
                GoTo SetThickness  '******This is a way of jumping out of the whole overlay design loop when the thickness of top layer is at its lower limit*****
                '*****************************************************************
            End If

            If CurrentLife > 0 Then
                PosLifeDiff = CurrentLife
                ' At the minimum thickness with life still above Life no thinner trial exists, so
                ' the current Thick(1) is accepted.
                If Math.Abs(CurrentLife) < LifeError Or (NewLifeThick = Thick2min And OverlayLife > Life) Then
                    'Then thickness of top layer at its minimum is checked
                    If Not (NstrIterations = 0 And Math.Abs(Thick(1) - ThickOverlayBegin) < 0.1) Then
                        ThickOverlayFinal = Thick(1)
                        GoTo Converged
                    End If
                End If
                ' Bracketed nonzero means a bracket already exists. The new point replaces its upper
                ' (too-long-life) end.
                If Bracketed <> 0 Then
                    ThickNewMax = Thick(1)
                    Lnew = LastLifeDiff + Life
                    Lroot = PosLifeDiff + Life
                    Call Interpolation(ThickOverlayBegin, ThickNewMax, Lnew, Lroot, Thick(1))
                    Continue Do
                Else
                    ' Steps down by DThick until life falls below Life, keeping the previous
                    ' thickness in S1 and its positive difference in PosLifeDiff as the upper
                    ' bracket end; thickness 8 with difference +3, then 6 with -1, brackets the
                    ' root between 6 and 8.
                    Do
                        NintervalTotalTime = NintervalTotalTime + 1
                        S1 = NewLifeThick
                        NewLifeThick = S1 - DThick
                        ' Steps are clamped to Thick2min, so repeated trials at the minimum end
                        ' through the check below.
                        If NewLifeThick < Thick2min Then NewLifeThick = Thick2min
                        julThick(1) = NewLifeThick
                        EvalDepth(1) = -julThick(1)
                        PosLifeDiff = CurrentLife
                        Thick(1) = NewLifeThick
                        CurrentLife = LeafLifeTotal_Adj(NewLifeThick, NextraACRet)
                        If Not DesigningStr Then Exit Sub
                        OverlayLife = T1min + T2min

                        S = LayerType(LCode(1))
                        NstrIterations = NstrIterations + 1
                        '****REDRAW THE STRUCTURE*****************************************
                        frmStructure.DefInstance.DrawStructure()
                        frmStructure.DefInstance.picStructure.Refresh()
                        If Not DesigningStr Then
                            Exit Sub
                        End If
                        ' Minimum reached with life still too long: the minimum is accepted.
                        If NewLifeThick = Thick2min And OverlayLife > Life Then
                            'Then thickness of top layer at its minimum is checked
                            GoTo SetThickness
                        ElseIf NintervalTotalTime > 9 Then
                            GoTo NotConverged  '******This is a way of jumping out of this time interval loop when still cannot find thickness for life that is less than or equal to required design life
                        End If
                    Loop Until CurrentLife < 0
                    ' Bracket: the lower end is the thickness with a negative difference, the
                    ' upper end the one tried before it.
                    ThickOverlayBegin = NewLifeThick
                    ThickNewMax = S1
                    LastLifeDiff = CurrentLife
                End If
            Else
                ' Mirrors the positive branch; LastLifeDiff holds the lower end's difference.
                LastLifeDiff = CurrentLife
                If Math.Abs(CurrentLife) < LifeError Then
                    ThickOverlayFinal = Thick(1)
                    GoTo Converged
                End If
                If Bracketed <> 0 Then
                    ThickOverlayBegin = Thick(1)
                    Lroot = LastLifeDiff + Life
                    Lnew = PosLifeDiff + Life
                    Call Interpolation(ThickOverlayBegin, ThickNewMax, Lroot, Lnew, Thick(1))
                    Continue Do
                Else
                    ' Steps up by DThick with no upper limit, for at most 10 trials, until life
                    ' exceeds Life.
                    Do
                        NintervalTotalTime = NintervalTotalTime + 1
                        S1 = NewLifeThick
                        NewLifeThick = S1 + DThick
                        julThick(1) = NewLifeThick
                        EvalDepth(1) = -julThick(1)
                        LastLifeDiff = CurrentLife
                        WriteFile()
                        Thick(1) = NewLifeThick
                        CurrentLife = LeafLifeTotal_Adj(NewLifeThick, NextraACRet)
                        If Not DesigningStr Then Exit Sub
                        OverlayLife = T1min + T2min
                        S = LayerType(LCode(1))
                        NstrIterations = NstrIterations + 1
                        '****REDRAW THE STRUCTURE*****************************************
                        frmStructure.DefInstance.DrawStructure()
                        frmStructure.DefInstance.picStructure.Refresh()
                        If NintervalTotalTime > 9 Then
                            GoTo NotConverged  '******This is a way of jumping out of this time interval loop when still cannot find thickness for life that is larger than required design life
                        End If
                    Loop Until CurrentLife > 0
                    ThickOverlayBegin = S1
                    ThickNewMax = NewLifeThick
                    PosLifeDiff = CurrentLife
                End If
            End If
            ' Bracketed = 1 makes later passes replace one bracket end with the new point;
            ' Interpolation gets both ends with their actual lives (difference plus Life), e.g.
            ' Life = 20 with differences -1 and +3 passes 19 and 23.
            Bracketed = 1
            Lroot = LastLifeDiff + Life
            Lnew = PosLifeDiff + Life
            Call Interpolation(ThickOverlayBegin, ThickNewMax, Lroot, Lnew, Thick(1))
        Loop
' Reached after 10 stepping trials without a sign change; S carries the message and Thick(1) is
' left at the last trial.
NotConverged:
        '********** RxR *************
        System.Diagnostics.Debug.WriteLine("The design has not converged after Ncontrol iterations")
        S = "The design has not converged after" + NL
        S = S + VB6.Format(9, "0") + " iterations." + NL2
        S = S + "Terminating the design."
        '****************************************************************
        Exit Sub

SetThickness:
        ' Falls through into Converged with the latest trial thickness as the result.
        ThickOverlayFinal = NewLifeThick
        'Calculate the final life required.

Converged:
        OverlayLife = T1min + T2min
        S = LayerType(LCode(1))                        'Right now the CDF overlay algorithm does NOT terminate later than the design life, 07/26/2001
        '******************************* RXR *************************************
        System.Diagnostics.Debug.WriteLine(" The Designed Thickness of Overlay =  " + CStr(ThickOverlayFinal))
        System.Diagnostics.Debug.WriteLine(" The Design Life = " + CStr(OverlayLife))
        ' A result equal to the minimum means life still exceeds the requirement at the thinnest
        ' allowed top layer; the note is left in S.
        If ThickOverlayFinal = Thick2min Then
            S = "Minimum thickness has been reached." + NL
            S = S + "The calculated life is still greater than" + NL
            S = S + "the required design life." + NL2
            S = S + "The design has been terminated."
        End If
    End Sub
    ''' <summary>
    ''' Returns the overlay structure's life minus Life for top thickness Th, where T1min is the
    ''' remaining life of the existing slab and T2min the overlay's own time. It runs the stress and
    ''' CDF chain at one or two depths for edge stresses per aircraft row, turns them into allowable
    ''' coverages, then either reduces the condition index for AC tops or steps it down by 100 /
    ''' Nsection, softening layer 2 and summing damage until it passes 1.
    ''' </summary>
    Function LeafLifeTotal_Adj(ByRef Th As Single, ByRef NextraACout As Short) As Single
        Dim Overflow1 As Boolean, CDFMAXNew As Single, StressResponse(,) As Double
        Dim ResetCDFMAXLast As Boolean, StressResponseTemp(,) As Double, TermE As Single
        Dim CDFCON2 As Single, MidSCI1 As Single, Modulus2 As Single, ModulusinitialLayer2 As Single
        Dim I2 As Short, I As Short, LastCDF As Single, ICount As Short
        Dim ACStress(80, 2) As Single
        Dim LEAFrun As LEAFClassLib.clsLEAF
        Dim ResultBeginTimeLeaf As Integer, resultendtimeleaf As Integer
        '****************************************************************
        NextraAC = 0
        '****************************************************************
        Nsection = DefaultNSection    '10/19/2005

        '*********** Begin Subroutine LeafLifeTotal **********
        julThick(1) = Th
        Thick(1) = Th
        '****************************************************************
        If LayerType(LCode(1)) = "AC Overlay" Or LayerType(LCode(1)) = "Undefined" Then
            ' AC or undefined top layers are checked at the bottom of layer 2 only; other overlays
            ' at the bottom of layer 1 and of layer 2, stored in columns 1 and 2 of ACStress.
            NEvalDepths = 1
            EvalDepth(1) = -Thick(1) - Thick(2)
        Else
            NEvalDepths = 2
            EvalDepth(1) = -Thick(1)
            EvalDepth(2) = -Thick(1) - Thick(2)
        End If
        For I2 = 1 To NEvalDepths
            WriteFile()

            LEDFAA_to_LEAF_Rigid(DesignType, NextraAC)
            ' EvalDepth values are negative, so their absolute value is sent as the depth; for AC
            ' tops the evaluated layer is forced to 2.
            LEAStrActiveX.EvalDepth = Math.Abs(EvalDepth(I2))
            LEAStrActiveX.EvalLayer = I2

            If LayerType(LCode(1)) = "AC Overlay" Or LayerType(LCode(1)) = "Undefined" Then
                LEAStrActiveX.EvalLayer = 2
            End If
            '****************************************************************
            ResultBeginTimeLeaf = modWindows.timeGetTime
            t1Thick = Now
            LEAFrun = New LEAFClassLib.clsLEAF
            LEAFrun = New LEAFClassLib.clsLEAF
            LEAFrun.ComputeResponse(LEAFClassLib.clsLEAF.LEAFoptions.leafComputeStrain, NAC + NextraAC, CallAC, LEAStrActiveX, StressResponse, AllResp)
            LEAFrun = Nothing
            resultendtimeleaf = modWindows.timeGetTime
            ' Elapsed timeGetTime ticks of each stress run are added to RunTimeSelected.
            RunTimeSelected = RunTimeSelected + (resultendtimeleaf - ResultBeginTimeLeaf)
            ' LeafCDFRigid_Adj is called here for its edge stresses in STRSH and its LogCA2
            ' values; ACStress keeps STRSH for this depth.
            LeafCDFRigid_Adj(CDFMAXNew, ResetCDFMAXLast, StressResponse)
            For J = 1 To NAC + NextraAC
                ACStress(J, I2) = STRSH(J)
            Next J
        Next I2
        '*** Change Added June 28, 2000 ***
        CompforStab(FSlope, 3)
        ' FSlopeComp is derived from FSlope; e.g. FSlope = 0.9 gives (0.392 - 0.3493) / 0.00351,
        ' about 12.2.
        FSlopeComp = (0.392 - FSlope * 0.3881) / (FSlope * 0.0039)
        '*** END Change Added June 28, 2000 ***

        If LayerType(LCode(1)) = "AC Overlay" Or LayerType(LCode(1)) = "Undefined" Then
            '****************************************************************
            For J = 1 To NAC + NextraAC
                ' Stresses under 1 get coverages of 1E20 and 1E30, so the row adds negligible
                ' damage.
                If ACStress(J, 1) < 1 Then
                    CallowA(J) = 1.0E+20
                    CallowE(J) = 1.0E+30
                Else
                    ' LogCAE_NP is evaluated at condition 100 for CallowA and at 0 for CallowE,
                    ' with the first-depth stress and 1.0 as the last argument; logs above 20 and
                    ' 30 are capped.
                    LogCA(J) = LogCAE_NP(100.0, RCon(2), ACStress(J, 1), FSlope, 1.0#)
                    If LogCA(J) > 20.0# Then LogCA(J) = 20.0#
                    CallowA(J) = 10 ^ (LogCA(J))
                    LogCE(J) = LogCAE_NP(0.0, RCon(2), ACStress(J, 1), FSlope, 1.0#)
                    If LogCE(J) > 30.0# Then LogCE(J) = 30.0#
                    CallowE(J) = 10 ^ (LogCE(J))
                End If
            Next J
            '****************************************************************
        Else
            For J = 1 To NAC + NextraAC
                '****************************************************************
                If ACStress(J, 2) < 1 Then
                    CallowA(J) = 1.0E+20
                    CallowE(J) = 1.0E+30
                Else
                    ' Other overlays use the stress at the bottom of layer 2 together with
                    ' FSlopeComp.
                    LogCA(J) = LogCAE_NP(100.0, RCon(2), ACStress(J, 2), FSlope, FSlopeComp)
                    If LogCA(J) > 20.0# Then LogCA(J) = 20.0#
                    LogCE(J) = LogCAE_NP(0.0, RCon(2), ACStress(J, 2), FSlope, FSlopeComp)
                    If LogCE(J) > 30.0# Then LogCE(J) = 30.0#
                    CallowA(J) = 10 ^ (LogCA(J))
                    CallowE(J) = 10 ^ (LogCE(J))
                End If
            Next J
            '****************************************************************
        End If

        '*** Compute the structural life of existing PCC ***
        CurTT = 0
        CDFCON2 = 0
        LastCDF = 0
        ' Existing-slab life T1min comes from LifeExist only when LifeExistPCC is below 100; for
        ' unbonded or partially bonded PCC overlays the top slab's damage over those T1min years
        ' is counted up front in CDFCON2, using first-depth stresses at condition SCIE.
        If LifeExistPCC < 100 Then
            LifeExist(T1min, LifeExistPCC, CallowA)
            S = LayerType(LCode(1))
            'Multiple gear velocity
            If S = "PCC Overlay Unbond" Or S = "PCC Overlay Part Bond" Then
                CompforStab(FSlope, 3)
                FSlopeComp = (0.392 - FSlope * 0.3881) / (FSlope * 0.0039)
                For J = 1 To NAC + NextraAC
                    If ACStress(J, 1) < 1 Then
                        CaEqual(J) = 1.0E+20
                    Else
                        LogCA2(J) = LogCAE_NP(SCIE, RCon(1), ACStress(J, 1), FSlope, FSlopeComp)
                        If LogCA2(J) > 30.0# Then LogCA2(J) = 30.0#
                        CaEqual(J) = 10 ^ (LogCA2(J))
                    End If
                Next J

                CDFCON2 = DCDF(T1min, LastTT, CaEqual)
            End If
        Else
            T1min = 0
        End If
        ' LastTT and T2min restart at zero, so the overlay's own time is measured from here.
        LastTT = 0
        T2min = 0

        ' Development of Current Sectional Condition Index (SCI)

        If LayerType(LCode(1)) = "AC Overlay" Or LayerType(LCode(1)) = "Undefined" Then

            ' AC tops: SCIReduction works from SCIB down to SCIE starting with CurDT = 5, and its
            ' CurDT result becomes T2min.
            LastSCI = SCIB
            CurSCI = SCIE
            CurDT = 5
            SCIReduction(LastTT, CurDT, CallowA, CallowE, LastSCI, CurSCI, Nsection)
            T2min = CurDT
            ' A positive result means life beyond Life; e.g. T1min 4, T2min 18 and Life 20 give 2.
            LeafLifeTotal_Adj = T1min + T2min - Life
            NextraACout = NextraAC
        Else

            LastCDF = CDFCON2
            ICount = 0
            LastSCI = SCIB
            ' The condition index falls by 100 / Nsection per step, 6.25 for 16 sections; MidSCI1
            ' is the middle of the current step, e.g. 96.875 when SCIB is 100.
            CurSCI = LastSCI - 100 / Nsection
            MidSCI1 = SCIB - 100 / Nsection / 2
            Modulus2 = Modulus(2)
            ModulusinitialLayer2 = Modulus2
            '****UPDATED FOR COMPOSITE LAYER MODULI - 07/01******
            UpdateCurrentSectData()
            WESModulus(Overflow1, SubLayers)
            ' Layer 2 is softened from its starting modulus by a quadratic in the mid-step index:
            ' 96.875 gives 0.02 + 0.62 + 0.320 = 0.960, while 50 gives 0.425.
            julModulus(2) = Modulus2 * (0.02 + 0.0064 * MidSCI1 + (0.00584 * MidSCI1) ^ 2)
            ' On a modulus failure DesigningStr is cleared and the function returns 0; the overlay
            ' design checks DesigningStr before using the result.
            If Overflow1 = True Then
                Ret = MsgBoxDQ("AggErr in LeafLifeTotal_Adj 2", MsgBoxStyle.OkOnly, "AggErr")
                DesigningStr = False
            Else
                NEvalDepths = 1
                EvalDepth(1) = -Thick(1)
                For I2 = 1 To NEvalDepths
                    WriteFile()
                    LEDFAA_to_LEAF_Rigid(DesignType, NextraAC)
                    LEAStrActiveX.EvalDepth = Math.Abs(EvalDepth(I2))
                    LEAStrActiveX.EvalLayer = I2
                    '****************************************************************
                    ResultBeginTimeLeaf = modWindows.timeGetTime
                    t1Thick = Now
                    RunLEAF = New LEAFClassLib.clsLEAF
                    RunLEAF.ComputeResponse(LEAFClassLib.clsLEAF.LEAFoptions.leafComputeStrain, NAC + NextraAC, CallAC, LEAStrActiveX, StressResponse, AllResp)
                    RunLEAF = Nothing
                    resultendtimeleaf = modWindows.timeGetTime
                    RunTimeSelected = RunTimeSelected + (resultendtimeleaf - ResultBeginTimeLeaf)
                    LeafCDFRigid_Adj(CDFMAXNew, ResetCDFMAXLast, StressResponse)
                    For J = 1 To NAC + NextraAC
                        ACStress(J, I2) = STRSH(J)
                    Next J
                Next I2

                ' CaEqual comes from the LogCA2 values left by the latest LeafCDFRigid_Adj call,
                ' capped at 20, with 1E20 for stresses under 1.
                For J = 1 To NAC + NextraAC
                    If ACStress(J, 1) < 1 Then
                        CaEqual(J) = 1.0E+20
                    Else
                        If LogCA2(J) > 20.0# Then LogCA2(J) = 20.0#
                        CaEqual(J) = 10 ^ (LogCA2(J))
                    End If
                Next J
                ' Each step, Calculate_CurDT_NP gives the time CurDT for this condition step and
                ' DCDF adds the damage over it; past a total of 1 the remainder is found by
                ' LifeExist, otherwise the index, modulus and stresses are updated for the next
                ' step.
                Do
                    ICount = ICount + 1
                    '**************
                    CurDT = 5

                    Call Calculate_CurDT_NP(LastTT, CurDT, CurSCI, ACStress)
                    '**************
                    '11/17/2011
                    CurTT = LastTT + CurDT
                    CDFCON2 = CDFCON2 + DCDF(CurDT, LastTT, CaEqual)
                    Debug.WriteLine("CurCDF = " & CStr(CDFCON2))
                    ' The overshooting step is discarded; LastCDF and LastTT still describe the
                    ' point before it.
                    If CDFCON2 > 1 Then GoTo CDFPastOne
                    LastCDF = CDFCON2
                    LastTT = CurTT
                    LastSCI = CurSCI
                    CurSCI = LastSCI - 100 / Nsection
                    MidSCI1 = LastSCI - 100 / Nsection / 2
                    ' Running out of condition index before damage reaches 1 ends the design.
                    If MidSCI1 < 0 Then
                        If BatchMode = False Then
                            S = "CurMidSCI < 0, check input data." + vbCrLf
                            S = S + "Terminating the computation."
                            Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Error in LeafLifeTotal")
                        End If
                        DesigningStr = False
                        Exit Function
                    End If
                    UpdateCurrentSectData()
                    WESModulus(Overflow1, SubLayers)
                    julModulus(2) = Modulus2 * (0.02 + 0.0064 * MidSCI1 + (0.00584 * MidSCI1) ^ 2)
                    If Overflow1 = True Then
                        Ret = MsgBoxDQ("AggErr in LeafLifeTotal 3", MsgBoxStyle.OkOnly, "AggErr")
                        DesigningStr = False : julModulus(2) = ModulusinitialLayer2
                        Exit Function
                    End If
                    NEvalDepths = 1
                    EvalDepth(1) = -Thick(1)
                    For I2 = 1 To NEvalDepths
                        WriteFile()

                        LEDFAA_to_LEAF_Rigid(DesignType, NextraAC)
                        LEAStrActiveX.EvalDepth = Math.Abs(EvalDepth(I2))
                        LEAStrActiveX.EvalLayer = I2
                        '****************************************************************
                        ResultBeginTimeLeaf = modWindows.timeGetTime
                        t1Thick = Now
                        RunLEAF = New LEAFClassLib.clsLEAF
                        RunLEAF.ComputeResponse(LEAFClassLib.clsLEAF.LEAFoptions.leafComputeStrain, NAC + NextraAC, CallAC, LEAStrActiveX, StressResponseTemp, AllResp)
                        RunLEAF = Nothing
                        ' Only the first response column is kept, so STRSH here is the stress at
                        ' that single point; OverlayStress receives the same values.
                        ReDim StressResponse(NAC + NextraAC, 1)
                        For I = 1 To NAC + NextraAC
                            OverlayStress(I) = StressResponseTemp(I, 1)
                            StressResponse(I, 1) = StressResponseTemp(I, 1)
                        Next I
                        resultendtimeleaf = modWindows.timeGetTime
                        RunTimeSelected = RunTimeSelected + (resultendtimeleaf - ResultBeginTimeLeaf)
                        LeafCDFRigid_Adj(CDFMAXNew, ResetCDFMAXLast, StressResponse)
                        For J = 1 To NAC + NextraAC
                            ACStress(J, I2) = STRSH(J)
                        Next J
                    Next I2
                    For J = 1 To NAC + NextraAC
                        If ACStress(J, 1) < 1 Then
                            CaEqual(J) = 1.0E+20
                        Else
                            If LogCA2(J) > 20.0# Then LogCA2(J) = 20.0#
                            CaEqual(J) = 10 ^ (LogCA2(J))
                        End If
                    Next J
                Loop
CDFPastOne:
                ' LifeExist receives the damage before the last step as a percentage, e.g. 0.85
                ' becomes 85, and its TermE result is added to LastTT.
                LifeExist(TermE, LastCDF * 100, CaEqual)
                T2min = LastTT + TermE
                LeafLifeTotal_Adj = T1min + T2min - Life
                '4/20/2007 added statement below to avoid rounding error.
                julModulus(2) = ModulusinitialLayer2
                '****************************************************************
                NextraACout = NextraAC
                '****************************************************************
            End If
        End If
    End Function
End Module

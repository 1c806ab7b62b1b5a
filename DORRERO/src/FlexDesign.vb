Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

' Layered elastic design and life of flexible structures: New Flexible (DesignType 1) and AC overlay
' on flexible (DesignType 2), and the temporary CBR 20 structure of the automatic P-209 base design.
' Failure models and coverages follow AC 150/5320-6E (layered elastic design of flexible pavements).
Module modDesignFlex
    ' Structure saved by SetData_DesignBaseP209_SubgadeCBR20 for DesignRestoreStructure.
    Private P209Saved As Boolean, P209NPLayers As Short
    Private P209Thick(MAXLAYERS + 1) As Single, P209Modulus(MAXLAYERS + 1) As Single
    Private P209RCon(MAXLAYERS + 1) As Single, P209LCode(MAXLAYERS + 1) As Short
    Private P209CBR As Single, P209k As Single
    ' Coverage-to-pass ratios at the bottom of the asphalt (the subgrade ones go in CDF.CtoP).
    Private CtoPAC(80, 41) As Single

    ''' <summary>
    ''' New Flexible: designs Thick(ILayer) until the subgrade CDF is 1, or computes the structure
    ''' life LifeStr in a life run. The HMA CDF follows when HMA_CDF_Calc is set.
    ''' </summary>
    Public Sub LeafDesignFlex()
        LeafDesignFlexCore("Flexible Pavement Design")
    End Sub

    ''' <summary>
    ''' AC overlay on flexible: designs the overlay Thick(1) (ILayer = 1) against subgrade CDF = 1,
    ''' or computes the life in a life run. No condition model of the existing pavement is used.
    ''' </summary>
    Public Sub LeafDesignFlexOFlex()
        LeafDesignFlexCore("HMA Overlay on Flexible Design")
    End Sub

    ''' <summary>
    ''' First pass of the automatic P-209 base design: layer 2 is designed on a CBR 20 subgrade
    ''' (E = 1500 * 20 = 30,000 psi) that takes the place of every layer below it. The structure is
    ''' saved for DesignRestoreStructure; the job arrays are not touched.
    ''' </summary>
    Public Sub SetData_DesignBaseP209_SubgadeCBR20()
        Dim I As Short
        P209NPLayers = NPLayers
        For I = 1 To MAXLAYERS + 1
            P209Thick(I) = Thick(I) : P209Modulus(I) = Modulus(I)
            P209RCon(I) = RCon(I) : P209LCode(I) = LCode(I)
        Next I
        P209CBR = CBRSubGrade : P209k = kSubGrade
        P209Saved = True

        NPLayers = 3
        Thick(3) = P209Thick(P209NPLayers)
        LCode(3) = P209LCode(P209NPLayers)
        Modulus(3) = 1500 * 20
        RCon(3) = 0
        CBRSubGrade = 20 : kSubGrade = 0
    End Sub

    ''' <summary>
    ''' Puts back the structure saved by SetData_DesignBaseP209_SubgadeCBR20, keeping the layer 2
    ''' thickness designed on the CBR 20 subgrade. Nothing happens when nothing was saved.
    ''' </summary>
    Public Sub DesignRestoreStructure()
        Dim I As Short, Thick2 As Single
        If Not P209Saved Then Exit Sub
        Thick2 = Thick(2)
        NPLayers = P209NPLayers
        For I = 1 To MAXLAYERS + 1
            Thick(I) = P209Thick(I) : Modulus(I) = P209Modulus(I)
            RCon(I) = P209RCon(I) : LCode(I) = P209LCode(I)
        Next I
        Thick(2) = Thick2
        CBRSubGrade = P209CBR : kSubGrade = P209k
        P209Saved = False
    End Sub

    ''' <summary>
    ''' Design loop of LeafDesignRigid_Adj for flexible structures: a Newton step on ln CDF (subgrade
    ''' vertical strain) from a 1 % change of Thick(ILayer), or in a life run a secant on years until
    ''' the subgrade CDF is 1. Title heads the messages.
    ''' </summary>
    Private Sub LeafDesignFlexCore(ByVal Title As String)
        Dim K As Short, NstrIteration As Short, Outcome As Short
        Dim CDFMAXLast As Single, CDFMAXNew As Single
        Dim Overflow As Boolean, ResetInput As Boolean
        Dim CDFtableSave(80) As Double, CDFacrftMaxSave(80) As Double
        Dim LifeLast As Single, Err As Single, ErrLog As Single, DDTHICK As Single

        System.Diagnostics.Debug.WriteLine("___LeafDesignFlex___")
        Beeped = False
        SubLayers = False
        LayerSwitch = False
        ComputingAsphaltCDF = False
        AsphaltCDFComputed = False
        If LifeComputation Then
            LayerSwitch = True
            LifeStr = 0
        End If
        CDFErr = 10
        NstrIteration = 0
        NStrIterations = NstrIteration
        UpdateCurrentSectData()
        WESModulus(ResetInput, SubLayers)
        FlexRedraw()

        ' Outcome: 1 converged, 2 minimum thickness reached; 0 (Exit Do) cannot converge.
        Do
            ' An interrupt (or an abort in the first P-209 pass) ends the run here.
            If DesigningStr = False Or gUserInterrupted Then Exit Sub
            NStrIterations = NstrIteration
            NstrIteration = NstrIteration + 1
            If NstrIteration > 50 Then Exit Do
            If Not FlexAnalyse(Title, CDFMAXNew, Overflow) Then Exit Sub
            CDFPic = CDFMAXNew

            If LifeComputation Then
                ' Secant on years from (Life, CDF at the design traffic) and 1.1 * Life, as the rigid
                ' life runs do. LifeLast holds the previous life estimate.
                LifeLast = Life
                CDFMAXLast = CDFMAXNew
                For K = 1 To NAC
                    CDFtableSave(K) = jobCDFtable(ISect, K)
                    CDFacrftMaxSave(K) = jobCDFacrftMaxtable(ISect, K)
                Next K
                For K = 1 To NAC + 1
                    For I As Short = 1 To 41
                        CDFdata2(1, K, I) = CDFdata(1, K, I)
                    Next I
                Next K
                LifeStr = Life * 1.1
                Do
                    FlexReps(LifeStr)
                    LeafCDFFlex(False, CtoP, CDFMAXNew, Overflow)
                    ' A CDF that does not move with the years gives the secant no step.
                    If Overflow Or CDFMAXNew = CDFMAXLast Then
                        S = "Subgrade strains are too low" & NL
                        S = S & "to accurately compute life."
                        If Not BatchMode Then Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Computing Life")
                        Exit Do
                    End If
                    If LifeLast < 0.0001 Then
                        LifeLast = 0
                        LifeStr = 0
                        Exit Do
                    End If
                    Err = (1 - CDFMAXLast) * (LifeStr - LifeLast) / (CDFMAXNew - CDFMAXLast)
                    Temp = LifeStr
                    LifeStr = LifeLast + Err
                    LifeLast = Temp
                    CDFMAXLast = CDFMAXNew
                    NstrIteration = NstrIteration + 1
                Loop Until Math.Abs(CDFMAXLast - 1) < 0.01 Or NstrIteration > 100 Or DesigningStr = False
                If DesigningStr = False Or gUserInterrupted Then Exit Sub
                If AircraftLifeCDFvsDesignLife Then
                    For K = 1 To NAC
                        jobCDFtable(ISect, K) = CDFtableSave(K)
                        jobCDFacrftMaxtable(ISect, K) = CDFacrftMaxSave(K)
                    Next K
                End If
                FlexAsphaltCDF()
                FlexRedraw()
                Exit Sub
            End If

            FlexRedraw()
            Debug.WriteLine(CStr(NstrIteration) & " " & CStr(LayerSwitch) & " " & CStr(Thick(ILayer)) & " CDF = " & CStr(CDFMAXNew))
            CDFErr = Math.Abs(Math.Log(CDFMAXNew))
            If CDFErr < 0.69 And SubLayers = True And LayerSwitch = False Then
                ' First time near CDF 1 on a sublayered structure: switch the sublayers on and
                ' iterate at least once more.
                LayerSwitch = True
                CDFErr = 10
            Else
                If CDFErr < CDFExitErr Then Outcome = 1 : Exit Do
                If Thick(ILayer) <= ThickMin(LCode(ILayer)) And CDFMAXNew < 1 Then Outcome = 2 : Exit Do

                ' Slope of ln CDF from a 1 % thicker layer, then a Newton step to ln CDF = 0.
                DDTHICK = Thick(ILayer)
                CDFMAXLast = Math.Log(CDFMAXNew)
                Err = Thick(ILayer) * 0.01
                Thick(ILayer) = Thick(ILayer) + Err
                If Not FlexAnalyse(Title, CDFMAXNew, Overflow) Then Exit Sub
                ErrLog = Math.Log(CDFMAXNew) - CDFMAXLast

                If Overflow Then
                    ' Strains too low for a finite allowable: halve the layer, not below its minimum.
                    Thick(ILayer) = Thick(ILayer) * 0.5
                    If Thick(ILayer) < ThickMin(LCode(ILayer)) Then Thick(ILayer) = ThickMin(LCode(ILayer))
                ElseIf ErrLog >= 0 Then
                    ' CDF does not fall as the layer thickens: jump past while above 1, else give up.
                    If CDFMAXNew > 1 Then
                        Thick(ILayer) = Thick(ILayer) * 2
                    Else
                        Exit Do
                    End If
                Else
                    Err = -CDFMAXLast * Err / ErrLog
                    If DDTHICK + Err < ThickMin(LCode(ILayer)) Then
                        Thick(ILayer) = ThickMin(LCode(ILayer))
                    Else
                        Thick(ILayer) = DDTHICK + Err
                    End If
                End If
            End If
        Loop

        If Outcome = 0 Then
            S = "The design procedure cannot converge. The" & NL
            S = S & "subgrade CDF does not come to 1 as the" & NL
            S = S & "thickness of the chosen layer changes." & NL2
            S = S & "Please check the structure."
            FlexAbort(S, "Cannot Converge")
            Exit Sub
        End If
        For K = 1 To NAC + 1
            For I As Short = 1 To 41
                CDFdata2(1, K, I) = CDFdata(1, K, I)
            Next I
        Next K
        FlexAsphaltCDF()
        FlexRedraw()
        If Outcome = 2 Then
            S = "The minimum layer thickness" & NL
            S = S & "has been reached. CDF = " & VB6.Format(CDFPic, "0.000") & "."
            If Not BatchMode And DesigningP209DrawStructure And DesigningStr Then Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, Title)
        End If
    End Sub

    ''' <summary>Analyses the current structure at the design traffic: moduli, responses and the subgrade
    ''' CDF into CDFMAX. False when the run has ended (aggregate modulus error or interrupt).</summary>
    Private Function FlexAnalyse(ByVal Title As String, ByRef CDFMAX As Single, ByRef Overflow As Boolean) As Boolean
        Dim ResetInput As Boolean
        UpdateCurrentSectData()
        WESModulus(ResetInput, SubLayers)
        If ResetInput Then
            FlexAbort("Error computing aggregate Modulus" & NL & "The design has been aborted", Title)
            Return False
        End If
        FlexResponse(False, CtoP)
        If DesigningStr = False Or gUserInterrupted Then Return False
        LeafCDFFlex(False, CtoP, CDFMAX, Overflow)
        Return True
    End Function

    ''' <summary>Ends the run with the message S (shown unless BatchMode); the caller then does not
    ''' stamp the design.</summary>
    Private Sub FlexAbort(ByVal Msg As String, ByVal Title As String)
        S = Msg
        If Not BatchMode Then frmStructure.DefInstance.BeepTmrMsg(S, Title)
        DesigningStr = False
    End Sub

    Private Sub FlexRedraw()
        ' False only during the temporary CBR 20 pass of the P-209 base design.
        If Not DesigningP209DrawStructure Then Exit Sub
        frmStructure.DefInstance.DrawStructure()
        frmStructure.DefInstance.picStructure.Refresh()
    End Sub

    ''' <summary>Passes Reps of every airplane row over T years with linear annual growth, cut at
    ''' the year the traffic reaches zero when the growth is negative.</summary>
    Private Sub FlexReps(ByVal T As Single)
        Dim K As Short, T1 As Single
        For K = 1 To NAC + NextraAC
            T1 = T
            If 1 + RepsInc(K) * T < 0 Then T1 = -1 / RepsInc(K)
            Reps(K) = RepsAnnual(K) * T1 * (1 + RepsInc(K) * T1 * 0.5)
        Next K
    End Sub

    ''' <summary>
    ''' Runs LEAF on the current structure at the top of the subgrade (HMA False: vertical strain) or
    ''' at the bottom of the asphalt layer 1 (HMA True: horizontal strain), with the coverage ratios
    ''' CP for that depth and the design-life passes. The strains are left in AllResp.
    ''' </summary>
    Private Sub FlexResponse(ByVal HMA As Boolean, ByRef CP(,) As Single)
        Dim I As Short, T0 As Integer
        Dim StressResponse(,) As Double
        WriteFile()
        LEDFAA_to_LEAF_Rigid(DesignType, NextraAC)
        If HMA Then
            LEAStrActiveX.EvalLayer = 1
            LEAStrActiveX.EvalDepth = Thick(1)
        Else
            LEAStrActiveX.EvalLayer = LEAStrActiveX.NLayers
            LEAStrActiveX.EvalDepth = 0
            For I = 1 To LEAStrActiveX.NLayers - 1
                LEAStrActiveX.EvalDepth = LEAStrActiveX.EvalDepth + LEAStrActiveX.Thick(I)
            Next I
        End If
        FlexCoverages(CSng(LEAStrActiveX.EvalDepth), CP)
        FlexReps(Life)
        T0 = modWindows.timeGetTime
        t1Thick = Now
        RunLEAF = New LEAFClassLib.clsLEAF
        RunLEAF.ComputeResponse(LEAFClassLib.clsLEAF.LEAFoptions.leafComputeStrain, NAC + NextraAC, CallAC, LEAStrActiveX, StressResponse, AllResp)
        RunLEAF = Nothing
        RunTimeSelected = RunTimeSelected + (modWindows.timeGetTime - T0)
    End Sub

    ''' <summary>
    ''' Coverages per pass CP(row, k) at the lateral positions k = 1..41, (k - 1) * 10 in from the
    ''' airplane centre line, at the depth Depth, for the rows of LEDFAA_to_LEAF_Rigid (one per
    ''' airplane, then the second gear of each WFBF/WFBN airplane).
    ''' </summary>
    Private Sub FlexCoverages(ByVal Depth As Single, ByRef CP(,) As Single)
        Dim i As Short, Row As Short
        Row = NAC
        For i = 1 To NAC
            FlexRowCoverages(i, LibIndex(i), False, Depth, CP)
            If AC(LibIndex(i)).libGear = "WFBF" Or AC(LibIndex(i)).libGear = "WFBN" Then
                Row = Row + 1
                FlexRowCoverages(Row, LibIndex(i), True, Depth, CP)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' CP of one row, after AC 150/5320-6E for flexible pavements: the effective width of a tire at
    ''' the depth is its contact width plus the depth (response lines at a 1:2 slope from the tire
    ''' edges); the tires of one axle line whose effective widths overlap act as one wide tire; each
    ''' axle of a tandem is a coverage of its own; the centre line wanders normally with a standard
    ''' deviation of 30.435 in. The contact width is 2 r Sqrt(0.625), r the radius of the contact
    ''' area, and the gears stand across the lane as in CoverageToPassRigid (library TT, TS, TG).
    ''' TireX is across the direction of travel, TireY along it.
    ''' </summary>
    Private Sub FlexRowCoverages(ByVal Row As Short, ByVal IL As Short, ByVal SecondGear As Boolean, ByVal Depth As Single, ByRef CP(,) As Single)
        Const SigmaW As Single = 30.435
        Dim K As Short, G As Short, NG As Short, J As Integer, J2 As Integer, N As Integer, NT As Integer, NA As Integer, NM As Integer
        Dim XMid As Single, W As Single, Y0 As Single, Sum As Single
        Dim Cen(4) As Single, Sgn(4) As Single
        Dim XL() As Single, XR() As Single, YT() As Single, AL() As Single, AR() As Single, ML() As Single, MR() As Single
        Dim Used() As Boolean

        NG = GearCentres(IL, SecondGear, Cen, Sgn)

        With CallAC(Row)
            N = .NTires
            NT = N * NG
            ReDim XL(NT), XR(NT), YT(NT), AL(NT), AR(NT), ML(NT), MR(NT), Used(NT)
            XMid = 0
            For J = 1 To N
                XMid = XMid + CSng(.TireX(J)) / N
            Next J
            For G = 1 To NG
                For J = 1 To N
                    W = CSng(2 * Math.Sqrt(.GearLoad / N / .TirePress(J) / Math.PI) * Math.Sqrt(0.625)) + Depth
                    J2 = (G - 1) * N + J
                    XL(J2) = Cen(G) + Sgn(G) * (CSng(.TireX(J)) - XMid) - W / 2
                    XR(J2) = XL(J2) + W
                    YT(J2) = CSng(.TireY(J))
                Next J
            Next G
        End With

        ' Merged bands ML..MR: the tires of each axle line, sorted by left edge, joined where they overlap.
        NM = 0
        For J = 1 To NT
            If Not Used(J) Then
                NA = 0
                For J2 = J To NT
                    If Not Used(J2) And Math.Abs(YT(J2) - YT(J)) < 1 Then
                        Used(J2) = True
                        NA = NA + 1
                        K = NA
                        Do While K > 1
                            If AL(K - 1) <= XL(J2) Then Exit Do
                            AL(K) = AL(K - 1) : AR(K) = AR(K - 1)
                            K = K - 1
                        Loop
                        AL(K) = XL(J2) : AR(K) = XR(J2)
                    End If
                Next J2
                NM = NM + 1
                ML(NM) = AL(1) : MR(NM) = AR(1)
                For J2 = 2 To NA
                    If AL(J2) <= MR(NM) Then
                        If AR(J2) > MR(NM) Then MR(NM) = AR(J2)
                    Else
                        NM = NM + 1
                        ML(NM) = AL(J2) : MR(NM) = AR(J2)
                    End If
                Next J2
            End If
        Next J

        For K = 1 To 41
            Y0 = (K - 1) * 10
            Sum = 0
            For J = 1 To NM
                ' The point Y0 is covered when the wander puts a band over it.
                Sum = Sum + CDF.GaussArea(Y0 - MR(J), Y0 - ML(J), SigmaW)
            Next J
            CP(Row, K) = Sum
        Next K
    End Sub

    ''' <summary>
    ''' Damage from the strains in AllResp: subgrade (HMA False) or asphalt fatigue (HMA True). For
    ''' each row the critical strain over the evaluation points gives the allowable coverages, and
    ''' CP * Reps / allowable is summed at the 41 lateral positions. The largest sum is returned in
    ''' lclCDFMAX. Overflow is True when every row's log10 allowable exceeded 10. The rows of the
    ''' second gear of WFBF/WFBN airplanes are added to their airplane.
    ''' </summary>
    Private Sub LeafCDFFlex(ByVal HMA As Boolean, ByRef CP(,) As Single, ByRef lclCDFMAX As Single, ByRef Overflow As Boolean)
        Dim I As Short, K As Short, J As Integer, JCount As Short, P As Short, Ctl As Short
        Dim Strain As Double, LogC As Double, Callow As Double, DelC As Double
        Dim Parent(80) As Short, DC(80, 41) As Double, CDFCON(41) As Double
        Dim MaxTab(80) As Double, CtoPTab(80) As Double

        JCount = 0
        For I = 1 To NAC
            Parent(I) = I
            If AC(LibIndex(I)).libGear = "WFBF" Or AC(LibIndex(I)).libGear = "WFBN" Then
                JCount = JCount + 1
                P = NAC + JCount
                Parent(P) = I
                RepsAnnual(P) = RepsAnnual(I)
                RepsInc(P) = RepsInc(I)
                Reps(P) = Reps(I)
            End If
        Next I

        Overflow = True
        For I = 1 To NAC + JCount
            System.Windows.Forms.Application.DoEvents()
            Strain = 0
            For J = 1 To UBound(AllResp, 2)
                If HMA Then
                    If AllResp(I, J, 8) > Strain Then Strain = AllResp(I, J, 8)
                Else
                    If -AllResp(I, J, 7) > Strain Then Strain = -AllResp(I, J, 7)
                End If
            Next J
            LogC = 11
            If Strain > 0 Then
                If HMA Then
                    ' HMA fatigue: log10 C = 2.68 - 5 log10(eh) - 2.665 log10(E), E in psi.
                    LogC = 2.68 - 5 * Math.Log10(Strain) - 2.665 * Math.Log10(Modulus(1))
                Else
                    ' Subgrade: C = (0.004 / ev)^8.1 above 1000 coverages, (0.002428 / ev)^14.21 below.
                    LogC = 8.1 * Math.Log10(0.004 / Strain)
                    If LogC <= 3 Then LogC = 14.21 * Math.Log10(0.002428 / Strain)
                End If
            End If
            If LogC > 10 Then LogC = 10 Else Overflow = False
            Callow = 10 ^ LogC
            P = Parent(I)
            For K = 1 To 41
                DelC = CP(I, K) * Reps(I) / Callow
                CDFCON(K) = CDFCON(K) + DelC
                DC(P, K) = DC(P, K) + DelC
                If CtoPTab(P) < CP(I, K) Then CtoPTab(P) = CP(I, K)
            Next K
        Next I

        lclCDFMAX = 0
        Ctl = 1
        For K = 1 To 41
            If lclCDFMAX < CDFCON(K) Then
                lclCDFMAX = CDFCON(K)
                Ctl = K
            End If
        Next K
        For I = 1 To NAC
            For K = 1 To 41
                If MaxTab(I) < DC(I, K) Then MaxTab(I) = DC(I, K)
            Next K
        Next I

        If HMA Then
            For I = 1 To NAC
                jobCDFtableAC(ISect, I) = DC(I, Ctl)
                jobCDFacrftMaxtableAC(ISect, I) = MaxTab(I)
                jobCtoPtableAC(ISect, I) = CtoPTab(I)
            Next I
        Else
            IControl = Ctl
            For I = 1 To NAC
                jobCDFtable(ISect, I) = DC(I, Ctl)
                jobCDFacrftMaxtable(ISect, I) = MaxTab(I)
                jobCtoPtable(ISect, I) = CtoPTab(I)
            Next I
            For I = 1 To NAC + NextraAC
                gCDF(I) = DC(I, Ctl)
            Next I
            ' Graph data: one row per airplane, row NAC + 1 the total.
            For K = 1 To 41
                For I = 1 To NAC
                    CDFdata(1, I, K) = CSng(DC(I, K))
                Next I
                CDFdata(1, NAC + 1, K) = CSng(CDFCON(K))
            Next K
        End If
    End Sub

    ''' <summary>
    ''' HMA fatigue CDF of the final structure at the design traffic, when HMA_CDF_Calc is set and
    ''' this is not the temporary CBR 20 pass. CDFAsp is -1 when it is not computed.
    ''' </summary>
    Private Sub FlexAsphaltCDF()
        Dim Overflow As Boolean
        CDFAsp = -1
        If Not modWindows.HMA_CDF_Calc Or P209Saved Then Exit Sub
        ComputingAsphaltCDF = True
        FlexRedraw()
        FlexResponse(True, CtoPAC)
        ComputingAsphaltCDF = False
        If DesigningStr = False Or gUserInterrupted Then Exit Sub
        LeafCDFFlex(True, CtoPAC, CDFASPMAX, Overflow)
        AsphaltCDFComputed = True
        CDFAsp = CDFASPMAX
    End Sub
End Module

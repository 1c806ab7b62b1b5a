' The built-in data: the layer-type tables, the airplane library and the job "Samples".
Partial Module INITLIBS

    ''' <summary>
    ''' Fills the material tables indexed by layer code 0..19 (the option buttons of dlgLayerType).
    ''' Moduli in psi, thicknesses in inches. A fixed modulus has ModulusMin = ModulusMax. The SCI and
    ''' percent CDFU ranges of the existing pavement (overlays on rigid) are 0 to 100, default 100,
    ''' for every code.
    ''' </summary>
    Public Sub InitLayers()
        Dim k As Short
        ' code, LayerType, LayerTypePic, LayerTypeEx, LayerTypeList, colour, ThickMin, ModulusMin, ModulusMax, DefaultModulus, DefaultPoisson
        SetLayerTable(0, "Undefined", "Undefined", "undefined", "Undefined", Color.LightPink, 1, 1000, 4000000, 200000, 0.35)
        SetLayerTable(1, "Asphalt", "HMA Surface", "P-401/P-403 HMA surface", "HMA Surface", Color.DimGray, 4, 200000, 200000, 200000, 0.35)
        SetLayerTable(2, "Subgrade", "Subgrade", "subgrade", "Subgrade", Color.Peru, 0, 1500, 75000, 15000, 0.35)
        SetLayerTable(3, "Not Used", "Not Used", "not used", "Not Used", Color.White, 1, 1000, 4000000, 200000, 0.35)
        SetLayerTable(4, "Rubblized PCC", "Rubblized PCC", "rubblized PCC", "Rubblized PCC", Color.Khaki, 4, 200000, 1000000, 400000, 0.3)
        SetLayerTable(5, "PCC", "PCC Surface", "P-501 PCC surface", "PCC Surface", Color.LightGray, 6, 4000000, 4000000, 4000000, 0.15)
        SetLayerTable(6, "Ag Crushed", "P-209 Cr Ag", "P-209 crushed aggregate base", "P-209 Cr Ag", Color.Tan, 6, 5000, 200000, 75000, 0.35)
        SetLayerTable(7, "St (Rigid)", "Variable St (rigid)", "Stabilized subbase", "Variable", Color.LightSteelBlue, 4, 250000, 700000, 250000, 0.2)
        SetLayerTable(8, "Ag Uncrushed", "P-154 UnCr Ag", "Aggregate subbase", "P-154 UnCr Ag", Color.BurlyWood, 4, 5000, 100000, 40000, 0.35)
        SetLayerTable(9, "St (Flex)", "Variable St (flex)", "variable stabilized base (flexible)", "Variable", Color.LightBlue, 4, 150000, 400000, 150000, 0.2)
        SetLayerTable(10, "AC Overlay", "HMA Overlay", "P-401/P-403 HMA overlay", "HMA Overlay", Color.Gray, 3, 200000, 200000, 200000, 0.35)
        SetLayerTable(11, "PCC Overlay Unbond", "PCC Overlay Unbonded", "P-501 unbonded PCC overlay on rigid", "Unbonded on Rigid", Color.Gainsboro, 6, 4000000, 4000000, 4000000, 0.15)
        SetLayerTable(12, "PCC Overlay Part Bond", "PCC Overlay Part Bond", "P-501 partially bonded PCC overlay on rigid", "Partially Bonded on Rigid", Color.Gainsboro, 6, 4000000, 4000000, 4000000, 0.15)
        SetLayerTable(13, "PCC Overlay on Flex.", "PCC Overlay on Flex.", "P-501 PCC overlay on flexible", "Overlay on Flexible", Color.Gainsboro, 6, 4000000, 4000000, 4000000, 0.15)
        SetLayerTable(14, "P-401 St (flex)", "P-401/P-403 St (flex)", "P-401/P-403 stabilized base (flexible)", "P-401/P-403", Color.SlateGray, 4, 400000, 400000, 400000, 0.2)
        SetLayerTable(15, "P-301 Soil Cement", "P-301 Soil Cement", "P-301 soil cement base", "P-301 Soil Cement", Color.LightSkyBlue, 6, 75000, 250000, 100000, 0.2)
        SetLayerTable(16, "P-304 Cement Tr.", "P-304 Cement Tr. Base", "P-304 cement treated base", "P-304 Cement Treated Base", Color.SteelBlue, 4, 500000, 500000, 500000, 0.2)
        SetLayerTable(17, "P-306 Econocrete", "P-306 Econocrete", "P-306 econocrete subbase", "P-306 Econocrete", Color.CadetBlue, 4, 700000, 700000, 700000, 0.2)
        SetLayerTable(18, "Ag Crushed", "P-208 Cr Ag", "P-208 aggregate base", "P-208 Cr Ag", Color.Wheat, 6, 5000, 200000, 75000, 0.35)
        SetLayerTable(19, "P-401 St (rigid)", "P-401/P-403 St (rigid)", "P-401/P-403 stabilized base (rigid)", "P-401/P-403", Color.SlateGray, 4, 400000, 400000, 400000, 0.2)
        For k = 0 To 19
            SCIBMin(k) = 0
            SCIBMax(k) = 100
            DefaultSCIB(k) = 100
            LifeExistPCCMin(k) = 0
            LifeExistPCCMax(k) = 100
            DefaultLifeExistPCC(k) = 100
        Next k
    End Sub

    Private Sub SetLayerTable(ByVal k As Short, ByVal LT As String, ByVal Pic As String, ByVal Ex As String, ByVal List As String, ByVal Fill As Color, ByVal TMin As Single, ByVal EMin As Single, ByVal EMax As Single, ByVal EDefault As Single, ByVal Poisson As Single)
        LayerType(k) = LT
        LayerTypePic(k) = Pic
        LayerTypeEx(k) = Ex
        LayerTypeList(k) = List
        LFillColor(k) = Fill
        ThickMin(k) = TMin
        ModulusMin(k) = EMin
        ModulusMax(k) = EMax
        DefaultModulus(k) = EDefault
        DefaultPoisson(k) = Poisson
    End Sub

    ''' <summary>
    ''' Fills AC(1..libNAC), the built-in airplane library, from published airport planning and
    ''' design-standard figures (rounded; the geometry of the military and some older airplanes is
    ''' approximate). Conventions:
    ''' - libGL gross weight (lb); libMGpcnt the fraction of the gross weight carried by the tires
    '''   stored in libTX/libTY (one main gear, or for WFBF/WFBN the wing and body gear of one side),
    '''   so libGL * libMGpcnt / libNTires is the tire load; libCP the tire pressure (psi) at libGL.
    ''' - libTX/libTY (in): x across, centred on the stored gear (mean 0); y along, from the rear
    '''   axle (y = 0) forward, which is how frmViewGear's rulers and wheel pop-up read them.
    '''   Evaluation points libEVPTX/libEVPTY are in the same axes.
    ''' - libTT dual spacing; libB tandem spacing; libTS the distance between the inner tires of the
    '''   left and right main gears, so the gear centre lies (TT + TS) / 2 from the airplane centre
    '''   line (C-5 and C-17A: TT + (TS + TG) / 2, as frmViewGear draws them); libTG the distance
    '''   between the inner tires of the two body gears of four-gear airplanes (libIGear 4: the wing
    '''   gear centre then lies TT + TS further out than the body gear centre).
    ''' - WFBF/WFBN: tires 1-4 are the wing gear, tires 5 to libNTires the body gear.
    ''' - libIGear: 1 a single gear drawn alone, 2 single or dual wheels, 3 multi-wheel gears drawn as
    '''   a mirrored pair, 4 four-gear airplanes. libNTTrack: tires one behind the other in a gear.
    ''' </summary>
    Public Sub InitACLib()
        libNAC = 0
        ReDim AC(30)
        ' name, libGL, libMGpcnt, libCP, libGear, libIGear, libTT, libTS, libTG, libB, libNTTrack, tires (x, y, ...), evaluation points (x, y, ...)
        AddLibAirplane("Single Wheel-12.5", 12500, 0.475, 75, "A", 1, 0, 120, 0, 0, 1, New Single() {0, 0}, New Single() {0, 0, 4, 0})
        AddLibAirplane("Single Wheel-30", 30000, 0.475, 105, "A", 1, 0, 150, 0, 0, 1, New Single() {0, 0}, New Single() {0, 0, 5, 0})
        AddLibAirplane("Dual Wheel-50", 50000, 0.475, 120, "B", 2, 21, 160, 0, 0, 1, New Single() {-10.5, 0, 10.5, 0}, New Single() {10.5, 0, 0, 0, 5.25, 0})
        AddLibAirplane("CRJ900", 84750, 0.475, 162, "B", 2, 21, 144, 0, 0, 1, New Single() {-10.5, 0, 10.5, 0}, New Single() {10.5, 0, 0, 0, 5.25, 0})
        AddLibAirplane("ERJ-190", 114200, 0.475, 165, "B", 2, 24, 210, 0, 0, 1, New Single() {-12, 0, 12, 0}, New Single() {12, 0, 0, 0, 6, 0})
        AddLibAirplane("A320-200", 170600, 0.475, 209, "B", 2, 36.5, 262, 0, 0, 1, New Single() {-18.25, 0, 18.25, 0}, New Single() {18.25, 0, 0, 0, 9.125, 0})
        AddLibAirplane("B737-800", 174700, 0.475, 205, "B", 2, 34, 191, 0, 0, 1, New Single() {-17, 0, 17, 0}, New Single() {17, 0, 0, 0, 8.5, 0})
        AddLibAirplane("B737-900ER", 188200, 0.475, 220, "B", 2, 34, 191, 0, 0, 1, New Single() {-17, 0, 17, 0}, New Single() {17, 0, 0, 0, 8.5, 0})
        AddLibAirplane("A321-200", 207000, 0.475, 228, "B", 2, 36.5, 262, 0, 0, 1, New Single() {-18.25, 0, 18.25, 0}, New Single() {18.25, 0, 0, 0, 9.125, 0})
        AddLibAirplane("B757-200", 256000, 0.475, 183, "E", 2, 34, 254, 0, 45, 2, New Single() {-17, 0, 17, 0, -17, 45, 17, 45}, New Single() {17, 45, 0, 45, 17, 22.5, 0, 22.5})
        AddLibAirplane("B767-300ER", 413000, 0.475, 200, "D", 3, 45, 321, 0, 56, 2, New Single() {-22.5, 0, 22.5, 0, -22.5, 56, 22.5, 56}, New Single() {22.5, 56, 0, 56, 22.5, 28, 0, 28})
        AddLibAirplane("B787-8", 503500, 0.475, 228, "D", 3, 51, 335, 0, 57, 2, New Single() {-25.5, 0, 25.5, 0, -25.5, 57, 25.5, 57}, New Single() {25.5, 57, 0, 57, 25.5, 28.5, 0, 28.5})
        AddLibAirplane("A330-300", 535500, 0.475, 206, "D", 3, 54, 366, 0, 78, 2, New Single() {-27, 0, 27, 0, -27, 78, 27, 78}, New Single() {27, 78, 0, 78, 27, 39, 0, 39})
        AddLibAirplane("MD-11", 633000, 0.4, 206, "J", 3, 54, 362, 0, 64, 2, New Single() {-27, 0, 27, 0, -27, 64, 27, 64}, New Single() {27, 64, 0, 64, 27, 32, 0, 32})
        AddLibAirplane("B777-200ER", 658000, 0.475, 215, "N", 3, 55, 377, 0, 57, 3, New Single() {-27.5, 0, 27.5, 0, -27.5, 57, 27.5, 57, -27.5, 114, 27.5, 114}, New Single() {27.5, 114, 0, 114, 27.5, 85.5, 27.5, 57, 0, 57})
        AddLibAirplane("B777-300ER", 777000, 0.475, 221, "N", 3, 55, 377, 0, 57, 3, New Single() {-27.5, 0, 27.5, 0, -27.5, 57, 27.5, 57, -27.5, 114, 27.5, 114}, New Single() {27.5, 114, 0, 114, 27.5, 85.5, 27.5, 57, 0, 57})
        ' Wing gears "H" and their centre gear "<name> Belly" "HB", each with its own share of the load.
        AddLibAirplane("A340-600", 840400, 0.32, 232, "H", 3, 55, 365, 0, 78, 2, New Single() {-27.5, 0, 27.5, 0, -27.5, 78, 27.5, 78}, New Single() {27.5, 78, 0, 78, 27.5, 39, 0, 39})
        AddLibAirplane("A340-600 Belly", 840400, 0.31, 232, "HB", 1, 42, 0, 0, 78, 2, New Single() {-21, 0, 21, 0, -21, 78, 21, 78}, New Single() {21, 78, 0, 78, 21, 39, 0, 39})
        AddLibAirplane("IL86", 458560, 0.317, 128, "H", 3, 41, 398, 0, 67, 2, New Single() {-20.5, 0, 20.5, 0, -20.5, 67, 20.5, 67}, New Single() {20.5, 67, 0, 67, 20.5, 33.5, 0, 33.5})
        AddLibAirplane("IL86 Belly", 458560, 0.316, 128, "HB", 1, 41, 0, 0, 67, 2, New Single() {-20.5, 0, 20.5, 0, -20.5, 67, 20.5, 67}, New Single() {20.5, 67, 0, 67, 20.5, 33.5, 0, 33.5})
        ' Four main gears: one dual tandem stored; frmViewGear draws the four.
        AddLibAirplane("B747-400", 877000, 0.2375, 200, "D", 4, 44, 97, 107, 58, 2, New Single() {-22, 0, 22, 0, -22, 58, 22, 58}, New Single() {22, 58, 0, 58, 22, 29, 0, 29})
        ' Wing gear (tires 1-4) and body gear (tires 5-8) of one side.
        AddLibAirplane("B747-8", 990000, 0.475, 221, "WFBF", 4, 44, 97, 107, 58, 2, New Single() {48.5, 121, 92.5, 121, 48.5, 179, 92.5, 179, -92.5, 0, -48.5, 0, -92.5, 58, -48.5, 58}, New Single() {48.5, 179, 70.5, 179, 70.5, 150, -48.5, 58, -70.5, 58, -70.5, 29})
        ' Wing gear (tires 1-4, dual tandem) and body gear (tires 5-10, triple dual tandem) of one side.
        AddLibAirplane("A380-800", 1267658, 0.475, 218, "WFBN", 4, 60.6, 64.4, 179.4, 66, 3, New Single() {44.7, 153, 105.3, 153, 44.7, 219, 105.3, 219, -80.3, 0, -19.7, 0, -80.3, 66, -19.7, 66, -80.3, 132, -19.7, 132}, New Single() {44.7, 219, 75, 219, 75, 186, -19.7, 66, -50, 66, -19.7, 33})
        ' One side: two six-wheel bogies, fore (tires 1-6) and aft (tires 7-12); each a front dual and a rear row of two duals.
        AddLibAirplane("C-5", 769000, 0.475, 113, "K", 3, 34, 222, 30, 60, 2, New Single() {-17, 210, 17, 210, -49, 150, -15, 150, 15, 150, 49, 150, -17, 60, 17, 60, -49, 0, -15, 0, 15, 0, 49, 0}, New Single() {17, 210, 0, 210, 15, 150, 0, 150, 32, 150, 0, 180})
        ' One side: two struts in tandem, three wheels abreast on each.
        AddLibAirplane("C-17A", 585000, 0.475, 138, "M", 3, 39, 322, 0, 97, 2, New Single() {-39, 0, 0, 0, 39, 0, -39, 97, 0, 97, 39, 97}, New Single() {0, 97, 19.5, 97, 0, 48.5, 19.5, 48.5})
        ' One of the four two-wheel trucks.
        AddLibAirplane("B-52", 488000, 0.2375, 250, "B", 2, 37, 62, 0, 0, 1, New Single() {-18.5, 0, 18.5, 0}, New Single() {18.5, 0, 0, 0, 9.25, 0})
        ReDim Preserve AC(libNAC)
    End Sub

    ''' <summary>Adds one airplane. XY and EV hold x, y pairs; they are stored 1-based.</summary>
    Private Sub AddLibAirplane(ByVal Name As String, ByVal GW As Single, ByVal MG As Single, ByVal CP As Single, ByVal Gear As String, ByVal IGear As Short, ByVal TT As Single, ByVal TS As Single, ByVal TG As Single, ByVal B As Single, ByVal NTTrack As Short, ByVal XY() As Single, ByVal EV() As Single)
        Dim i As Short
        libNAC = libNAC + 1
        With AC(libNAC)
            .libACName = Name
            .libGL = GW
            .libMGpcnt = MG
            .libCP = CP
            .libGear = Gear
            .libIGear = IGear
            .libTT = TT
            .libTS = TS
            .libTG = TG
            .libB = B
            .libNTTrack = NTTrack
            .libNTires = CShort((UBound(XY) + 1) / 2)
            ReDim .libTX(.libNTires)
            ReDim .libTY(.libNTires)
            For i = 1 To .libNTires
                .libTX(i) = XY(2 * i - 2)
                .libTY(i) = XY(2 * i - 1)
            Next i
            .libNEVPTS = CShort((UBound(EV) + 1) / 2)
            ReDim .libEVPTX(.libNEVPTS)
            ReDim .libEVPTY(.libNEVPTS)
            For i = 1 To .libNEVPTS
                .libEVPTX(i) = EV(2 * i - 2)
                .libEVPTY(i) = EV(2 * i - 1)
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Fills the job arrays and NSects with the built-in, read-only job "Samples": at least one
    ''' section of each design type, sorted by name. Gross weights are the library weights (InitACLib
    ''' runs first, at start-up), growth 0. Writes nothing to disk and leaves the current section
    ''' alone.
    ''' </summary>
    Public Sub InitSamples()
        NSects = 0
        ' name, SCI, %CDFU, layer codes, thicknesses (in), moduli (psi) (the subgrade last), airplanes, annual departures
        AddSampleSect("ACOnFlex", 100, 100, New Short() {10, 1, 6, 8, 2}, New Single() {3, 4, 8, 12, 0}, New Single() {200000, 200000, 75000, 40000, 12000}, New String() {"A320-200", "B737-900ER", "B757-200"}, New Single() {3000, 2000, 1200})
        AddSampleSect("ACOnRigid", 70, 100, New Short() {10, 5, 7, 2}, New Single() {4, 12, 6, 0}, New Single() {200000, 4000000, 250000, 15000}, New String() {"B767-300ER", "A330-300", "B737-800"}, New Single() {1500, 1000, 3000})
        AddSampleSect("FlexHeavy", 100, 100, New Short() {1, 14, 6, 8, 2}, New Single() {5, 6, 8, 12, 0}, New Single() {200000, 400000, 75000, 40000, 12000}, New String() {"B777-300ER", "B747-400", "A380-800"}, New Single() {1500, 1000, 1000})
        AddSampleSect("FlexNew", 100, 100, New Short() {1, 6, 8, 2}, New Single() {5, 8, 12, 0}, New Single() {200000, 75000, 40000, 9000}, New String() {"CRJ900", "Dual Wheel-50", "Single Wheel-30"}, New Single() {4000, 3000, 2000})
        AddSampleSect("FlexP208", 100, 100, New Short() {1, 18, 8, 2}, New Single() {5, 6, 6, 0}, New Single() {200000, 75000, 40000, 15000}, New String() {"Single Wheel-12.5", "Single Wheel-30", "Dual Wheel-50"}, New Single() {5000, 3000, 2000})
        AddSampleSect("PartBond", 100, 100, New Short() {12, 5, 7, 2}, New Single() {8, 12, 6, 0}, New Single() {4000000, 4000000, 250000, 15000}, New String() {"A340-600", "A340-600 Belly", "B787-8"}, New Single() {1000, 1000, 1500})
        AddSampleSect("PCCOnFlex", 100, 100, New Short() {13, 1, 6, 8, 2}, New Single() {10, 4, 8, 10, 0}, New Single() {4000000, 200000, 75000, 40000, 12000}, New String() {"B787-8", "B767-300ER", "A321-200"}, New Single() {1000, 1000, 2000})
        AddSampleSect("RigidHeavy", 100, 100, New Short() {5, 17, 6, 2}, New Single() {16, 6, 6, 0}, New Single() {4000000, 700000, 75000, 15000}, New String() {"A380-800", "B747-8", "B777-200ER", "MD-11"}, New Single() {1000, 1000, 1200, 1000})
        AddSampleSect("RigidMil", 100, 100, New Short() {5, 16, 8, 2}, New Single() {16, 6, 8, 0}, New Single() {4000000, 500000, 40000, 15000}, New String() {"C-5", "C-17A", "B-52"}, New Single() {1000, 2000, 1000})
        AddSampleSect("RigidNew", 100, 100, New Short() {5, 19, 6, 2}, New Single() {14, 5, 6, 0}, New Single() {4000000, 400000, 75000, 15000}, New String() {"B737-800", "A320-200", "B767-300ER"}, New Single() {3000, 3000, 1000})
        AddSampleSect("Unbonded", 80, 100, New Short() {11, 5, 7, 2}, New Single() {10, 12, 6, 0}, New Single() {4000000, 4000000, 250000, 15000}, New String() {"IL86", "IL86 Belly", "B747-400", "B777-300ER"}, New Single() {1000, 1000, 1000, 1000})
    End Sub

    ''' <summary>Adds one Samples section, with no results. PCC-type layers (codes 5, 11, 12, 13) get R = DefaultRCON.</summary>
    Private Sub AddSampleSect(ByVal Name As String, ByVal SCI As Single, ByVal CDFU As Single, ByVal LC() As Short, ByVal Th() As Single, ByVal E() As Single, ByVal ACs() As String, ByVal Deps() As Single)
        Dim k, a, i As Short
        NSects = NSects + 1
        For Each Table As Double(,) In {jobCDFtable, jobCDFacrftMaxtable, jobCtoPtable, jobCDFtableAC, jobCDFacrftMaxtableAC, jobCtoPtableAC}
            Array.Clear(Table, NSects * Table.GetLength(1), Table.GetLength(1))
        Next
        jobSectName(NSects) = Name
        jobDesigned(NSects) = #11/1/1971#
        jobCDFAsp(NSects) = 0
        jobSCIB(NSects) = SCI
        jobLifeExistPCC(NSects) = CDFU
        jobLife(NSects) = 20
        jobNPLayers(NSects) = CShort(UBound(LC) + 1)
        For k = 1 To jobNPLayers(NSects)
            jobLCode(NSects, k) = LC(k - 1)
            jobThick(NSects, k) = Th(k - 1)
            jobModulus(NSects, k) = E(k - 1)
            Select Case LC(k - 1)
                Case 5, 11, 12, 13
                    jobRCon(NSects, k) = DefaultRCON
                Case Else
                    jobRCon(NSects, k) = 0
            End Select
        Next k
        jobNAC(NSects) = CShort(UBound(ACs) + 1)
        For a = 1 To jobNAC(NSects)
            jobACName(NSects, a) = ACs(a - 1)
            For i = 1 To libNAC
                If AC(i).libACName = ACs(a - 1) Then jobGL(NSects, a) = AC(i).libGL
            Next i
            jobRepsAnnual(NSects, a) = Deps(a - 1)
            jobRepsInc(NSects, a) = 0
        Next a
    End Sub

End Module

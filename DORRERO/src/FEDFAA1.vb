' Shared declarations of the program: the job and section data, the structure and layer tables,
' the design state and results, the options and the general-purpose variables of every window.
Partial Module FEDFAA1

    ''' <summary>Unit factors, names and formats for output. Each factor multiplies a US-customary value.</summary>
    Public Structure UnitsOutType
        Public Metric As Boolean
        Public inch As Double
        Public inchName As String
        Public inchFormat As String
        Public inch2 As Double
        Public inch2Name As String
        Public inch2Format As String
        Public pounds As Double
        Public poundsName As String
        Public poundsFormat As String
        Public psi As Double
        Public psiName As String
        Public psiFormat As String
        Public psiMPa As Double
        Public psiMPaName As String
        Public psiMPaFormat As String
        Public pci As Double
        Public pciName As String
        Public pciFormat As String
    End Structure

    ''' <summary>
    ''' Only UNCHECKED (0) is declared here.
    ''' </summary>
    Public Enum StateOfCheck
        UNCHECKED = 0
    End Enum

    Public UnitsOut As UnitsOutType
    Public EnglishUnits As Boolean
    Public JobName As String
    Public NSects As Short
    Public ISect As Integer
    ''' <summary>
    ''' Per-section job tables. The first index is the section number ISect, and the design routines
    ''' write to it, for example jobCDFtable(ISect, K). Sections fit in 0..100, and jobSectName has
    ''' one slot more.
    ''' </summary>
    Public jobSectName(101) As String
    Public jobDesigned(100) As Date
    Public jobCDFAsp(100) As Single
    Public jobSCIB(100) As Single
    Public jobLifeExistPCC(100) As Single
    Public jobLife(100) As Short
    Public jobNPLayers(100) As Short
    ''' <summary>
    ''' The second index is the layer number, bounded by MAXLAYERS.
    ''' </summary>
    Public jobThick(100, MAXLAYERS) As Single
    Public jobModulus(100, MAXLAYERS) As Single
    Public jobRCon(100, MAXLAYERS) As Single
    Public jobLCode(100, MAXLAYERS) As Short
    Public jobNAC(100) As Short
    ''' <summary>
    ''' The second index is the airplane row, 1..80, matching ACName and the other per-airplane
    ''' arrays.
    ''' </summary>
    Public jobACName(100, 80) As String
    Public jobGL(100, 80) As Single
    Public jobRepsAnnual(100, 80) As Single
    Public jobRepsInc(100, 80) As Single
    Public bSections(100) As Boolean
    Public NotesString As String
    Public SectName As String
    Public Designed As Date
    Public DesignType As Short
    Public OverlayRigOnRig As Boolean
    Public Life As Short
    Public SCIB As Single
    Public LifeExistPCC As Single
    ''' <summary>
    ''' HMA fatigue CDF of the final structure. FlexAsphaltCDF sets it to -1 first and leaves it
    ''' there when the asphalt CDF is not computed.
    ''' </summary>
    Public CDFAsp As Single
    Public NPLayers As Short
    ''' <summary>
    ''' Current-section layers, indexed from 1 with layer 1 on top. The bottom of layer 1 is at
    ''' depth Thick(1). Save and restore copy every index 1..MAXLAYERS+1.
    ''' </summary>
    Public Thick(MAXLAYERS + 1) As Single
    Public Modulus(MAXLAYERS + 1) As Single
    Public RCon(MAXLAYERS + 1) As Single
    Public LCode(MAXLAYERS + 1) As Short
    ''' <summary>
    ''' The layer whose thickness the design loop changes. Its lower bound is
    ''' ThickMin(LCode(ILayer)).
    ''' </summary>
    Public ILayer As Short
    Public NEvalDepths As Short
    Public EvalDepth(2) As Single
    Public julThick(MAXLAYERS + 1) As Single
    Public julModulus(MAXLAYERS + 1) As Single
    Public julRCon As Single
    Public kSubGrade As Single
    Public CBRSubGrade As Single
    Public SubLayers As Boolean
    Public LayerSwitch As Boolean
    ''' <summary>
    ''' Layer-type tables are indexed by the layer code LCode, 0..19.
    ''' </summary>
    Public LayerType(19) As String
    Public LayerTypePic(19) As String
    Public LayerTypeEx(19) As String
    Public LayerTypeList(19) As String
    ''' <summary>
    ''' When the designed layer is at this minimum and the CDF is still below 1, the design stops
    ''' with outcome 2.
    ''' </summary>
    Public ThickMin(19) As Single
    Public DefaultModulus(19) As Single
    Public ModulusMin(19) As Single
    Public ModulusMax(19) As Single
    Public DefaultPoisson(19) As Single
    Public SCIBMin(19) As Single
    Public SCIBMax(19) As Single
    Public DefaultSCIB(19) As Single
    Public LifeExistPCCMin(19) As Single
    Public LifeExistPCCMax(19) As Single
    Public DefaultLifeExistPCC(19) As Single
    Public LFillColor(19) As System.Drawing.Color
    ''' <summary>
    ''' Bounds every layer array. The current-section arrays have one spare slot, MAXLAYERS + 1.
    ''' </summary>
    Public Const MAXLAYERS As Short = 10
    Public Const ePCC As Short = 10
    Public DefaultRCON As Single = 650
    Public RCONMin As Single = 500
    Public RCONMax As Single = 800
    Public RockModulus As Single = 1000000
    Public DefaultPoissonSGPCC As Single = 0.4
    Public DefaultPoissonSGAC As Single = 0.35
    Public StandardStr As Boolean
    Public UndefinedLayer As Boolean
    Public NonStandardStr As String
    Public NotDefaultLife As String
    Public AC_Note320 As Boolean
    Public AC_Note328 As Boolean
    Public Note320 As String
    Public Note328 As String
    ''' <summary>
    ''' Rows 1..NAC are airplanes. The NextraAC rows after them hold the second gear of WFBF/WFBN
    ''' airplanes.
    ''' </summary>
    Public NAC As Short
    Public NextraAC As Short
    Public ACName(80) As String
    Public GL(80) As Single
    Public RepsAnnual(80) As Single
    Public RepsInc(80) As Single
    ''' <summary>
    ''' Passes over T years, set by FlexReps as RepsAnnual*T*(1+RepsInc*T/2). For example, 1000 a
    ''' year growing 0.02 over 20 years gives 1000*20*1.2 = 24000.
    ''' </summary>
    Public Reps(80) As Single
    Public MGpcnt(80) As Single
    ''' <summary>
    ''' Maps each row to its entry in the airplane library AC().
    ''' </summary>
    Public LibIndex(80) As Short
    Public WT(80) As Single
    Public TW(80) As Single
    Public CalcStress() As Integer
    Public GoodACList As Boolean
    Public BadACList As String
    Public FSlopeComp As Single
    Public STRSH(80) As Single
    Public OverlayStress(80) As Single
    Public PCCStress(80) As Single
    Public LogCA(80) As Single
    Public LogCE(80) As Single
    Public LogCA2(80) As Single
    Public CallowA(80) As Single
    Public CallowE(80) As Single
    Public CaEqual(80) As Single
    ''' <summary>
    ''' Sized outside these routines. The subgrade pass fills rows 1..NAC+NextraAC with each row's
    ''' CDF at the controlling lateral position IControl.
    ''' </summary>
    Public gCDF() As Double
    ''' <summary>
    ''' Graph data. The middle index is the airplane row, with row NAC+1 the total. The last index
    ''' is the lateral position 1..41, stepped 10 in out from the centre line. CDFdata2 keeps a
    ''' copy.
    ''' </summary>
    Public CDFdata(1, 81, 41) As Single
    Public CDFdata2(1, 81, 41) As Single
    ''' <summary>
    ''' Per section and airplane: the CDF at the controlling position, the largest CDF over all
    ''' positions, and the largest coverage-to-pass ratio. The AC-suffixed tables hold the same for
    ''' asphalt fatigue.
    ''' </summary>
    Public jobCDFtable(100, 80) As Double
    Public jobCDFacrftMaxtable(100, 80) As Double
    Public jobCtoPtable(100, 80) As Double
    Public jobCDFtableAC(100, 80) As Double
    Public jobCDFacrftMaxtableAC(100, 80) As Double
    Public jobCtoPtableAC(100, 80) As Double
    Public CDFPic As Single
    Public CDFASPMAX As Single
    Public PcntCDFU As Single
    ''' <summary>
    ''' Holds |ln CDF|. Setting it to 10 forces another iteration. A CDF of 1.005 gives about 0.005.
    ''' </summary>
    Public CDFErr As Single
    ''' <summary>
    ''' In a life run it starts at 1.1 * Life and is moved by the secant until the subgrade CDF is
    ''' within 0.01 of 1.
    ''' </summary>
    Public LifeStr As Single
    Public OverlayLife As Single
    Public LEDFAA13Thick As Single
    Public T1min As Single
    Public T2min As Single
    Public CurDT As Single
    Public CurTT As Single
    Public CurSCI As Single
    Public LastSCI As Single
    Public LastTT As Single
    Public SCIE As Single
    Public DThick As Single
    Public Bracketed As Short
    Public NStrIterations As Short
    ''' <summary>
    ''' Adds the milliseconds spent in each LEAF response run, measured with timeGetTime.
    ''' </summary>
    Public RunTimeSelected As Integer
    Public tdiff As Long
    Public t1Thick As Date
    Public ComputingAsphaltCDF As Boolean
    Public AsphaltCDFComputed As Boolean
    Public CDFExitErr As Single
    Public LifeError As Single
    Public Nsection As Short
    Public CrackGrowthRate As Single
    ''' <summary>
    ''' With the exit test |ln CDF| &lt; 0.005, the design stops once the CDF lies within about
    ''' 0.995..1.005.
    ''' </summary>
    Public DefaultCDFExitError As Single = 0.005
    Public DefaultCrackRatePropagation As Single = 1
    Public DefaultNSection As Short = 16
    Public NoACCDF As Boolean
    Public AlternateSG As Boolean
    Public DesigningP209 As Boolean
    Public ComputeAircraftCDF As Boolean
    Public ExternalLibraryActive As Boolean
    Public NotFirstInstance As Boolean
    Public RunJuleaDLL As Short
    Public VariablePoissons As Short
    Public StraightLineModel As Short
    Public PrintResults As Boolean
    Public PrintResults13 As Boolean
    Public PrintResultsCDF As Boolean
    ''' <summary>
    ''' Clearing it ends a design run. The loops test it together with gUserInterrupted after each
    ''' analysis.
    ''' </summary>
    Public DesigningStr As Boolean
    Public LifeComputation As Boolean
    Public LifeFinished As Boolean
    Public BatchRunning As Boolean
    Public BatchSect As Boolean
    Public gUserInterrupted As Boolean
    Public Beeped As Boolean
    Public KeepResults As Boolean
    ''' <summary>
    ''' False during the temporary CBR 20 base pass, so the structure picture is not redrawn there.
    ''' </summary>
    Public DesigningP209DrawStructure As Boolean
    Public SavingStr As Boolean
    Public StrDataChanged As Boolean
    Public AddingDeletingLayer As Boolean
    Public StartingtmrElapsed As Boolean
    Public WorkingDir As String
    Public ACDATPath As String
    Public FileName As String
    Public InputFileName As String
    Public InputFileNameCaption As String
    Public dlgFileNType As String
    Public ViewingAircraft As Boolean
    Public lblStatusCaption As String
    Public frmStructureCaption As String
    Public cmdModifyStrCaption As String
    Public chkStrOptionsFlag As Boolean
    Public chkStrOptionsActive(6) As Boolean
    Public LastFormLeft As Single
    Public LastFormTop As Single
    Public FirstLeft As Integer
    Public FirstTop As Integer
    Public InfoDisplayed As Boolean = True
    Public grdDesignACRow As Integer
    Public NL As String = Environment.NewLine
    Public NL2 As String = Environment.NewLine & Environment.NewLine
    ''' <summary>
    ''' Scratch string shared by RunDemo, GetHelp, FlexAbort and the design messages. It is
    ''' overwritten on each use, so it holds no value across calls.
    ''' </summary>
    Public S As String
    Public SS As String
    Public SVS As Single
    ''' <summary>
    ''' Takes the return of API and dialog calls. The value is not read afterwards in most of the
    ''' calls shown.
    ''' </summary>
    Public Ret As Integer
    Public Temp As Single
    Public Temp1 As Single
    Public Temp2 As Single
    Public ITemp As Short
    Public I1 As Integer

End Module

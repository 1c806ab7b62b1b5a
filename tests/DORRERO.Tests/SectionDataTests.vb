Imports System.Reflection

' Section data, job and notes files: the procedures the start-up window's jobs rest on, called as the
' program calls them. Each test works in its own temporary working folder.
' Each test runs on the UI thread, so that no window's event changes the shared data meanwhile.
Public Class SectionDataTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder under the temporary path for each test instance; the "N" format gives the
    ''' Guid as plain hex digits, so the folder name has no hyphens or braces, and tests do not
    ''' share job or notes files.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "dorrero-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' xUnit builds a new instance of the class for every test, so every test gets its own folder.
    ''' WorkingDir ends in a backslash because paths are built by appending the file name straight
    ''' to it, as in WorkingDir &amp; JobName &amp; ".JOB.xml".
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Dir)
        WorkingDir = Dir & "\"
    End Sub

    ''' <summary>
    ''' Runs after each test and removes the folder with everything the test wrote in it,
    ''' recursively.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dir, True)
    End Sub

    ' Calls a private method of the start-up window on a bare instance (it uses only the globals).
    Private Shared Sub CallStartup(ByVal Name As String, ByVal Args() As Object)
        ' GetUninitializedObject builds the window without running any constructor, so no controls
        ' or handles are created. SuppressFinalize keeps the finalizer from running on this
        ' half-built object.
        Dim f As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frmStartup))
        GC.SuppressFinalize(f)
        ' Only non-public instance methods are found, so a misspelled name gives Nothing and the
        ' Invoke fails. Invoke writes any ByRef results back into Args, and that is how the caller
        ' reads InsertNewSect's second argument afterwards.
        GetType(frmStartup).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Args)
    End Sub

    ''' <summary>
    ''' Fills job slot i with a fixed baseline: one layer per code, with Codes(0) going to layer 1
    ''' of the 1-based job arrays, every layer 6 thick with modulus 15000 and RCon 0, and no
    ''' airplanes. Slots past Codes.Length keep whatever they held.
    ''' </summary>
    Private Shared Sub SetSection(ByVal i As Integer, ByVal Name As String, ByVal Codes() As Short)
        Dim k As Integer
        jobSectName(i) = Name
        jobDesigned(i) = #11/1/1971#
        jobCDFAsp(i) = -1 : jobSCIB(i) = 100 : jobLifeExistPCC(i) = 100 : jobLife(i) = 20
        jobNPLayers(i) = CShort(Codes.Length)
        For k = 1 To Codes.Length
            jobLCode(i, k) = Codes(k - 1) : jobThick(i, k) = 6 : jobModulus(i, k) = 15000 : jobRCon(i, k) = 0
        Next
        jobNAC(i) = 0
    End Sub

    ' Every field of job section i, numbers in round-trip form.
    Private Shared Function Dump(ByVal i As Integer) As String
        ' Ticks keeps the full date and time, and "R" keeps every bit of a Single or Double. A
        ' value that changes at all between writing and reading therefore gives a different
        ' string.
        Dim k As Integer
        Dim T As String = String.Join("|", jobSectName(i), jobDesigned(i).Ticks, jobCDFAsp(i).ToString("R"), jobSCIB(i).ToString("R"), _
            jobLifeExistPCC(i).ToString("R"), jobLife(i), jobNPLayers(i), jobNAC(i))
        ' Each layer and airplane group starts with an empty element, so it is joined on with a
        ' leading "|". The loops stop at jobNPLayers and jobNAC, so stale slots beyond those
        ' counts are not compared.
        For k = 1 To jobNPLayers(i)
            T &= String.Join("|", "", jobLCode(i, k), jobThick(i, k).ToString("R"), jobModulus(i, k).ToString("R"), jobRCon(i, k).ToString("R"))
        Next
        For k = 1 To jobNAC(i)
            T &= String.Join("|", "", jobACName(i, k), jobGL(i, k).ToString("R"), jobRepsAnnual(i, k).ToString("R"), jobRepsInc(i, k).ToString("R"), _
                jobCDFtable(i, k).ToString("R"), jobCDFacrftMaxtable(i, k).ToString("R"), jobCtoPtable(i, k).ToString("R"), _
                jobCDFtableAC(i, k).ToString("R"), jobCDFacrftMaxtableAC(i, k).ToString("R"), jobCtoPtableAC(i, k).ToString("R"))
        Next
        Return T
    End Function

    <Fact>
    Public Sub JobFileKeepsEverySectionFieldAndNewJobHasNoSections()
        UI.Run(Sub()
        JobName = "RoundTrip"
        ' New Job writes an empty JobInfo.
        File.WriteAllText(WorkingDir & JobName & ".JOB.xml", "<?xml version=""1.0"" encoding=""utf-8""?><JobInfo />")
        ' A non-zero count beforehand shows that reading an empty JobInfo sets NSects to 0 and
        ' does not just leave it unchanged.
        NSects = 3
        ReadJobFileXML()
        Assert.Equal(0S, NSects)

        NSects = 2
        SetSection(1, "APRON-1", New Short() {10, 5, 7, 2})
        ' Now carries sub-second ticks, and these Singles have no short decimal form, so only a
        ' lossless write and read keeps them equal.
        jobDesigned(1) = Now : jobCDFAsp(1) = 0.123456791! : jobSCIB(1) = 75.5! : jobLifeExistPCC(1) = 42.25! : jobLife(1) = 25
        jobThick(1, 1) = 4.1! : jobModulus(1, 2) = 4000000 : jobRCon(1, 2) = 650 : jobModulus(1, 4) = 12345.67!
        jobNAC(1) = 2
        jobACName(1, 1) = "B747-400" : jobGL(1, 1) = 877000 : jobRepsAnnual(1, 1) = 1200 : jobRepsInc(1, 1) = 0.015!
        jobACName(1, 2) = "A340-500 Belly" : jobGL(1, 2) = 813506.4! : jobRepsAnnual(1, 2) = 0.5! : jobRepsInc(1, 2) = -0.02!
        jobCDFtable(1, 1) = 0.1 : jobCDFacrftMaxtable(1, 1) = 1 / 3 : jobCtoPtable(1, 1) = 0.28
        ' A tiny value in exponent form, set in the airplane tables of a different airplane row
        ' than the one above.
        jobCDFtableAC(1, 2) = 2.5E-20 : jobCDFacrftMaxtableAC(1, 2) = 1234.5 : jobCtoPtableAC(1, 2) = 0.6
        SetSection(2, "RWY_09", New Short() {1, 18, 8, 2})
        ' The snapshot is taken before writing, so the comparison after reading covers the whole
        ' round trip.
        Dim Before() As String = {Dump(1), Dump(2)}
        WriteJobFileXML()

        ' Every job array is cleared, so after the read each value can only have come from the
        ' file. Array.Clear over A.Length also empties the two-dimensional arrays, because Length
        ' counts all their elements.
        For Each A As Array In New Array() {jobSectName, jobDesigned, jobCDFAsp, jobSCIB, jobLifeExistPCC, jobLife, jobNPLayers, _
                jobThick, jobModulus, jobRCon, jobLCode, jobNAC, jobACName, jobGL, jobRepsAnnual, jobRepsInc, jobCDFtable, _
                jobCDFacrftMaxtable, jobCtoPtable, jobCDFtableAC, jobCDFacrftMaxtableAC, jobCtoPtableAC}
            Array.Clear(A, 0, A.Length)
        Next
        NSects = 0
        ' The copy path reads the target job while the current section holds the section being copied.
        SectName = "CURRENT" : Thick(1) = 7.5! : NAC = 1 : ACName(1) = "DC-9-51"
        ReadJobFileXML()

        Assert.Equal(2S, NSects)
        Assert.Equal(Before(0), Dump(1))
        Assert.Equal(Before(1), Dump(2))
        Assert.Equal("CURRENT", SectName)
        Assert.Equal(7.5!, Thick(1))
        Assert.Equal("DC-9-51", ACName(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub SamplesIsNeverWritten()
        UI.Run(Sub()
        JobName = "Samples"
        NSects = 1
        SetSection(1, "SAMPLE1", New Short() {1, 6, 2})
        ISect = 1
        ' Neither writer leaves a file for the job named Samples; the assert below checks that the
        ' folder stays empty.
        WriteJobFileXML()
        WriteNotesFile("Edited notes.", 0)
        Assert.Empty(Directory.GetFiles(Dir))
               End Sub)
    End Sub

    <Fact>
    Public Sub NotesStayAlignedWithSectionsThroughInsertReplaceAndDelete()
        UI.Run(Sub()
        JobName = "NotesJob"
        NSects = 0
        ' The current section that Dup. Section and Copy Section duplicate.
        SectName = "X" : Designed = #11/1/1971# : NPLayers = 2 : LCode(1) = 1 : LCode(2) = 2 : Thick(1) = 5 : NAC = 0 : Life = 20
        Dim Expected As New Dictionary(Of String, String)
        ' The texts have leading and trailing spaces, CRLF next to a lone LF, XML special
        ' characters with quotes, and an empty string. Each must come back exactly as written.
        Dim Texts() As String = {"Notes of B.", "No notes.", "  Line one" & vbCrLf & "line two" & vbLf & vbCrLf & "<&> ""end""  ", ""}
        Dim Names() As String = {"B", "D", "A", "C"}
        ISect = 1
        ' There is no notes file yet, so the section gets the "No notes." text.
        ReadSectNotes()
        Assert.Equal("No notes.", NotesString)

        ' Insert, as Copy Section and Dup. Section do: InsertNewSect, WriteJobFileXML, WriteNotesFile(text, 1).
        For n As Integer = 0 To 3
            Dim Args() As Object = {Names(n), 0S}
            ' The names go in as B, D, A, C. Later checks find D at slot 4, and A and C left after
            ' slots 2 and 3 are deleted. Both results fit the sections being kept in name order A,
            ' B, C, D.
            CallStartup("InsertNewSect", Args)
            Assert.Equal(0S, CShort(Args(1)))
            WriteJobFileXML()
            ' Notes are written after the job file, in the same order the Copy Section and Dup.
            ' Section paths use.
            WriteNotesFile(Texts(n), 1)
            Expected(Names(n)) = Texts(n)
        Next

        ' Replace, as the Notes window saves: WriteNotesFile(NotesString, 0) for ISect.
        ISect = 4
        Assert.Equal("D", jobSectName(ISect))
        NotesString = "Notes of D," & vbCrLf & "edited."
        WriteNotesFile(NotesString, 0)
        Expected("D") = NotesString

        ' Delete, as Delete Section does: shift the job arrays, clamp ISect, write the job, WriteNotesFile(flag, -1).
        For Each Deleted As Integer In New Integer() {2, 3}
            ISect = Deleted
            ' The deleted name is dropped from Expected before the shift overwrites its slot.
            Expected.Remove(jobSectName(ISect))
            NSects = CShort(NSects - 1)
            ' Moves each later section down one slot, covering the deleted one.
            For i As Integer = ISect To NSects
                jobSectName(i) = jobSectName(i + 1) : jobNPLayers(i) = jobNPLayers(i + 1) : jobNAC(i) = jobNAC(i + 1)
            Next
            Dim Flag As String = "NotOldLastSect"
            ' With deletions at 2 and then 3: the first leaves NSects 3, so ISect stays 2 and the
            ' flag is "NotOldLastSect". The second leaves NSects 2, so ISect 3 is clamped to 2 and
            ' the flag becomes "OldLastSect".
            If ISect > NSects Then ISect = NSects : Flag = "OldLastSect"
            WriteJobFileXML()
            WriteNotesFile(Flag, -1)
        Next

        ReadJobFileXML()
        Assert.Equal(New String() {"A", "C"}, New String() {jobSectName(1), jobSectName(2)})
        Assert.Equal(2S, NSects)
        ' The notes are read by position and compared by name, so notes that had drifted onto a
        ' neighbouring section would fail the check.
        For ISect = 1 To NSects
            ReadSectNotes()
            Assert.Equal(Expected(jobSectName(ISect)), NotesString)
        Next
               End Sub)
    End Sub

    <Fact>
    Public Sub DesignTypeFollowsTheLayerPattern()
        UI.Run(Sub()
        ' Starts from the built-in layer tables, so LayerType or DefaultPoisson values changed by
        ' another test do not change the pattern.
        InitLayers()
        ' Layer codes from the top (subgrade 2 last) and the design type the pattern gives.
        Dim Cases As New List(Of Tuple(Of Short(), Short)) From {
            Tuple.Create(New Short() {1, 18, 8, 2}, 1S),
            Tuple.Create(New Short() {10, 1, 6, 2}, 2S),
            Tuple.Create(New Short() {13, 1, 6, 2}, 3S),
            Tuple.Create(New Short() {5, 16, 2}, 10S),
            Tuple.Create(New Short() {11, 5, 7, 2}, 11S),
            Tuple.Create(New Short() {12, 5, 8, 2}, 12S),
            Tuple.Create(New Short() {10, 5, 7, 2}, 13S),
            Tuple.Create(New Short() {0, 5, 7, 2}, 13S),
            Tuple.Create(New Short() {10, 4, 8, 2}, 2S),
            Tuple.Create(New Short() {0, 1, 6, 2}, 0S),
            Tuple.Create(New Short() {6, 2}, 0S)}
        NSects = CShort(Cases.Count)
        For i As Integer = 1 To Cases.Count
            SetSection(i, "S" & i, Cases(i - 1).Item1)
        Next
        For ISect = 1 To NSects
            ' Loads section ISect into the current-section globals, including DesignType and
            ' OverlayRigOnRig, which are checked next.
            SetCurrentSectData()
            Assert.Equal(Cases(ISect - 1).Item2, DesignType)
            ' The overlay flag must be set exactly for design types 11 to 13.
            Assert.Equal(DesignType >= 11 And DesignType <= 13, OverlayRigOnRig)
        Next
               End Sub)
    End Sub

    <Fact>
    Public Sub LegacyJobFileIsConvertedAtStart()
        UI.Run(Sub()
        ' The section count comes first. Each section then has its quoted name, date, CDFAsp,
        ' SCIB, LifeExistPCC and layer count; four lines per layer (thickness, modulus, RCon,
        ' code); the airplane count and life; and four lines per airplane (name, gross load,
        ' annual departures, growth). The Dump strings below show where each value lands.
        File.WriteAllLines(Path.Combine(Dir, "OLDJOB.JOB"), New String() {
            "2",
            """TAXI-A""", "1971-11-01 00:00:00", "0", "100", "100", "3",
            "5", "200000", "0", "1",
            "", "12", "75000", "0", "6",
            "0", "15000", "0", "2",
            "1", "20",
            "DC-9-51", "122000", "1500.5", "0.02",
            "RWY", "2008-08-07 10:30:15", "-1", "80", "60", "3",
            "14", "4000000", "700", "5",
            "6", "300000", "0", "7",
            "0", "26500", "0", "2",
            "0", "15"})
        ' The current job name differs from the legacy file's, so the conversion cannot depend on
        ' the current job.
        JobName = "X"
        CallStartup("CheckForJobFiles", Nothing)

        Assert.False(File.Exists(Path.Combine(Dir, "OLDJOB.JOB")))
        ' The legacy file is moved into old_job_files rather than deleted.
        Assert.True(File.Exists(Path.Combine(Path.Combine(Dir, "old_job_files"), "OLDJOB.JOB")))
        JobName = "OLDJOB"
        ReadJobFileXML()
        Assert.Equal(2S, NSects)
        ' The results columns, which the legacy layout does not have, come out as zeros for the
        ' airplane.
        Assert.Equal("TAXI-A|" & #11/1/1971#.Ticks & "|0|100|100|20|3|1|1|5|200000|0|6|12|75000|0|2|0|15000|0|DC-9-51|122000|1500.5|0.02|0|0|0|0|0|0", Dump(1))
        Assert.Equal("RWY|" & #8/7/2008 10:30:15 AM#.Ticks & "|-1|80|60|15|3|0|5|14|4000000|700|7|6|300000|0|2|0|26500|0", Dump(2))
               End Sub)
    End Sub

End Class

Imports System.IO
Imports System.Xml

' The files of a job in the working folder: the job file <job>.JOB.xml (all its sections), the notes file
' <job>.NTS (the notes of each section) and the conversion of a legacy text job file <job>.JOB.
' The built-in job "Samples" has no files.
Partial Module FILEPROC

    ''' <summary>Reads WorkingDir & JobName & ".JOB.xml" into the job arrays and NSects. An empty JobInfo (a new
    ''' job) has no sections. The current-section variables are left alone.</summary>
    Public Sub ReadJobFileXML()
        Dim Inv As IFormatProvider = Globalization.CultureInfo.InvariantCulture
        Dim Doc As New XmlDocument()
        Dim i, k As Short
        NSects = 0
        Using fs As New FileStream(WorkingDir & JobName & ".JOB.xml", FileMode.Open, FileAccess.Read)
            Doc.Load(fs)
        End Using
        For Each Sect As XmlNode In Doc.DocumentElement.SelectNodes("Section")
            i += 1
            jobSectName(i) = XmlValue(Sect, "Name")
            jobDesigned(i) = Date.Parse(XmlValue(Sect, "Designed"), Inv, Globalization.DateTimeStyles.RoundtripKind)
            jobCDFAsp(i) = Single.Parse(XmlValue(Sect, "CDFAsp"), Inv)
            jobSCIB(i) = Single.Parse(XmlValue(Sect, "SCI"), Inv)
            jobLifeExistPCC(i) = Single.Parse(XmlValue(Sect, "PctCDFU"), Inv)
            jobLife(i) = Short.Parse(XmlValue(Sect, "Life"), Inv)
            k = 0
            For Each Layer As XmlNode In Sect.SelectNodes("Layer")
                k += 1
                jobLCode(i, k) = Short.Parse(XmlValue(Layer, "Code"), Inv)
                jobThick(i, k) = Single.Parse(XmlValue(Layer, "Thick"), Inv)
                jobModulus(i, k) = Single.Parse(XmlValue(Layer, "Modulus"), Inv)
                jobRCon(i, k) = Single.Parse(XmlValue(Layer, "R"), Inv)
            Next
            jobNPLayers(i) = k
            k = 0
            For Each Plane As XmlNode In Sect.SelectNodes("Airplane")
                k += 1
                jobACName(i, k) = XmlValue(Plane, "Name")
                jobGL(i, k) = Single.Parse(XmlValue(Plane, "GrossWt"), Inv)
                jobRepsAnnual(i, k) = Single.Parse(XmlValue(Plane, "AnnDepart"), Inv)
                jobRepsInc(i, k) = Single.Parse(XmlValue(Plane, "Growth"), Inv)
                jobCDFtable(i, k) = Double.Parse(XmlValue(Plane, "CDF"), Inv)
                jobCDFacrftMaxtable(i, k) = Double.Parse(XmlValue(Plane, "CDFMax"), Inv)
                jobCtoPtable(i, k) = Double.Parse(XmlValue(Plane, "CtoP"), Inv)
                jobCDFtableAC(i, k) = Double.Parse(XmlValue(Plane, "HMACDF"), Inv)
                jobCDFacrftMaxtableAC(i, k) = Double.Parse(XmlValue(Plane, "HMACDFMax"), Inv)
                jobCtoPtableAC(i, k) = Double.Parse(XmlValue(Plane, "HMACtoP"), Inv)
            Next
            jobNAC(i) = k
        Next
        NSects = i
    End Sub

    ''' <summary>Text of the child element Name, or "0" when there is none.</summary>
    Private Function XmlValue(ByVal Parent As XmlNode, ByVal Name As String) As String
        If Parent(Name) Is Nothing Then Return "0"
        Return Parent(Name).InnerText
    End Function

    ''' <summary>Writes sections 1..NSects of the job arrays to WorkingDir & JobName & ".JOB.xml": per section
    ''' its name, design date, HMA CDF, SCI, %CDFU, life, the layers from the top (code, thickness in, modulus
    ''' psi, R psi) and the airplanes (name, gross weight lb, annual departures, growth fraction and the
    ''' result tables). Numbers use the invariant culture. Nothing is written for job Samples.</summary>
    Public Sub WriteJobFileXML()
        Dim Inv As IFormatProvider = Globalization.CultureInfo.InvariantCulture
        Dim i, k As Short
        If StrComp(JobName, "Samples", CompareMethod.Text) = 0 Then Exit Sub
        Using outp As New XmlTextWriter(WorkingDir & JobName & ".JOB.xml", System.Text.Encoding.UTF8)
            outp.Formatting = Formatting.Indented
            outp.WriteStartDocument()
            outp.WriteStartElement("JobInfo")
            For i = 1 To NSects
                outp.WriteStartElement("Section")
                outp.WriteElementString("Name", jobSectName(i))
                outp.WriteElementString("Designed", jobDesigned(i).ToString("o", Inv))
                outp.WriteElementString("CDFAsp", jobCDFAsp(i).ToString("R", Inv))
                outp.WriteElementString("SCI", jobSCIB(i).ToString("R", Inv))
                outp.WriteElementString("PctCDFU", jobLifeExistPCC(i).ToString("R", Inv))
                outp.WriteElementString("Life", jobLife(i).ToString(Inv))
                For k = 1 To jobNPLayers(i)
                    outp.WriteStartElement("Layer")
                    outp.WriteElementString("Code", jobLCode(i, k).ToString(Inv))
                    outp.WriteElementString("Thick", jobThick(i, k).ToString("R", Inv))
                    outp.WriteElementString("Modulus", jobModulus(i, k).ToString("R", Inv))
                    outp.WriteElementString("R", jobRCon(i, k).ToString("R", Inv))
                    outp.WriteEndElement()
                Next k
                For k = 1 To jobNAC(i)
                    outp.WriteStartElement("Airplane")
                    outp.WriteElementString("Name", jobACName(i, k))
                    outp.WriteElementString("GrossWt", jobGL(i, k).ToString("R", Inv))
                    outp.WriteElementString("AnnDepart", jobRepsAnnual(i, k).ToString("R", Inv))
                    outp.WriteElementString("Growth", jobRepsInc(i, k).ToString("R", Inv))
                    outp.WriteElementString("CDF", jobCDFtable(i, k).ToString("R", Inv))
                    outp.WriteElementString("CDFMax", jobCDFacrftMaxtable(i, k).ToString("R", Inv))
                    outp.WriteElementString("CtoP", jobCtoPtable(i, k).ToString("R", Inv))
                    outp.WriteElementString("HMACDF", jobCDFtableAC(i, k).ToString("R", Inv))
                    outp.WriteElementString("HMACDFMax", jobCDFacrftMaxtableAC(i, k).ToString("R", Inv))
                    outp.WriteElementString("HMACtoP", jobCtoPtableAC(i, k).ToString("R", Inv))
                    outp.WriteEndElement()
                Next k
                outp.WriteEndElement()
            Next i
            outp.WriteEndElement()
            outp.WriteEndDocument()
        End Using
    End Sub

    ''' <summary>Converts the legacy text job file WorkingDir & JobName & ".JOB" into the job arrays, then writes
    ''' it as WorkingDir & JobName & ".JOB.xml".
    ''' Legacy format: plain text, one value per line. Blank lines are skipped, leading and trailing blanks are
    ''' ignored, a value may be enclosed in double quotes, and numbers use a period as decimal point.
    '''   Line 1: NSects, the number of sections (0 to 100).
    '''   Then for each section, in this order (the order of the fields in the job arrays):
    '''     SectName; Designed (date and time, e.g. 1971-11-01 00:00:00, or 11/1/1971 for "not designed");
    '''     CDFAsp; SCIB; LifeExistPCC (%CDFU); NPLayers;
    '''     for each of the NPLayers layers, from the top (the subgrade last): Thick (in), Modulus (psi),
    '''       RCon (psi, 0 unless PCC), LCode (material code 0-19);
    '''     NAC; Life (years);
    '''     for each of the NAC airplanes: ACName (as in the library), GL (lb), RepsAnnual (annual
    '''       departures), RepsInc (annual growth as a fraction, e.g. 0.02 for 2 %).
    ''' A file that cannot be read is reported and not converted.</summary>
    Public Sub ReadJobFileWriteXML()
        Dim Inv As IFormatProvider = Globalization.CultureInfo.InvariantCulture
        Dim Values As New Queue(Of String)
        Dim Value As String
        Dim i, k As Short
        Try
            For Each Value In File.ReadAllLines(WorkingDir & JobName & ".JOB")
                Value = Trim(Value)
                If Value.Length > 1 AndAlso Value.StartsWith("""") AndAlso Value.EndsWith("""") Then Value = Value.Substring(1, Value.Length - 2)
                If Value <> "" Then Values.Enqueue(Value)
            Next
            Array.Clear(jobCDFtable, 0, jobCDFtable.Length)
            Array.Clear(jobCDFacrftMaxtable, 0, jobCDFacrftMaxtable.Length)
            Array.Clear(jobCtoPtable, 0, jobCtoPtable.Length)
            Array.Clear(jobCDFtableAC, 0, jobCDFtableAC.Length)
            Array.Clear(jobCDFacrftMaxtableAC, 0, jobCDFacrftMaxtableAC.Length)
            Array.Clear(jobCtoPtableAC, 0, jobCtoPtableAC.Length)
            NSects = Short.Parse(Values.Dequeue(), Inv)
            For i = 1 To NSects
                jobSectName(i) = Values.Dequeue()
                jobDesigned(i) = Date.Parse(Values.Dequeue(), Inv)
                jobCDFAsp(i) = Single.Parse(Values.Dequeue(), Inv)
                jobSCIB(i) = Single.Parse(Values.Dequeue(), Inv)
                jobLifeExistPCC(i) = Single.Parse(Values.Dequeue(), Inv)
                jobNPLayers(i) = Short.Parse(Values.Dequeue(), Inv)
                For k = 1 To jobNPLayers(i)
                    jobThick(i, k) = Single.Parse(Values.Dequeue(), Inv)
                    jobModulus(i, k) = Single.Parse(Values.Dequeue(), Inv)
                    jobRCon(i, k) = Single.Parse(Values.Dequeue(), Inv)
                    jobLCode(i, k) = Short.Parse(Values.Dequeue(), Inv)
                Next k
                jobNAC(i) = Short.Parse(Values.Dequeue(), Inv)
                jobLife(i) = Short.Parse(Values.Dequeue(), Inv)
                For k = 1 To jobNAC(i)
                    jobACName(i, k) = Values.Dequeue()
                    jobGL(i, k) = Single.Parse(Values.Dequeue(), Inv)
                    jobRepsAnnual(i, k) = Single.Parse(Values.Dequeue(), Inv)
                    jobRepsInc(i, k) = Single.Parse(Values.Dequeue(), Inv)
                Next k
            Next i
        Catch ex As Exception
            S = "Job file " & JobName & ".JOB could not be read" & NL & "and has not been converted." & NL2 & ex.Message
            Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Converting a Job File")
            Exit Sub
        End Try
        WriteJobFileXML()
    End Sub

    ''' <summary>Sets NotesString to the notes of section ISect of job JobName, from WorkingDir & JobName & ".NTS";
    ''' "No notes." when the job or the section has none.</summary>
    Public Sub ReadSectNotes()
        If Not ReadNotesFile().TryGetValue(jobSectName(ISect) & "", NotesString) Then NotesString = "No notes."
    End Sub

    ''' <summary>Updates the notes file of job JobName after the job arrays have changed. Mode 0 replaces the
    ''' notes of section ISect with Text; mode 1 gives the section just inserted at ISect the notes Text;
    ''' mode -1 follows the deletion of a section (Text is then "OldLastSect" or "NotOldLastSect"). The file is
    ''' rewritten with one entry per section 1..NSects, in order, found by section name, so the entry of a
    ''' deleted section drops out and a section without an entry gets "No notes.". Nothing is written for
    ''' job Samples.</summary>
    Public Sub WriteNotesFile(ByVal Text As String, ByVal Mode As Short)
        Dim Notes As Dictionary(Of String, String)
        Dim Note As String
        Dim Settings As New XmlWriterSettings()
        Dim i As Short
        If StrComp(JobName, "Samples", CompareMethod.Text) = 0 Then Exit Sub
        Notes = ReadNotesFile()
        If Mode >= 0 Then Notes(jobSectName(ISect)) = Text
        ' Carriage returns are written as character references, so the text reads back exactly.
        Settings.Indent = True
        Settings.NewLineHandling = NewLineHandling.Entitize
        Using outp As XmlWriter = XmlWriter.Create(WorkingDir & JobName & ".NTS", Settings)
            outp.WriteStartDocument()
            outp.WriteStartElement("JobNotes")
            For i = 1 To NSects
                If Not Notes.TryGetValue(jobSectName(i), Note) Then Note = "No notes."
                outp.WriteStartElement("Notes")
                outp.WriteAttributeString("Section", jobSectName(i))
                outp.WriteString(Note)
                outp.WriteEndElement()
            Next i
            outp.WriteEndElement()
            outp.WriteEndDocument()
        End Using
    End Sub

    ''' <summary>The notes of job JobName by section name (case ignored, as section names are); empty when the
    ''' job has no notes file.</summary>
    Private Function ReadNotesFile() As Dictionary(Of String, String)
        Dim Notes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim Doc As New XmlDocument()
        If Not File.Exists(WorkingDir & JobName & ".NTS") Then Return Notes
        Doc.PreserveWhitespace = True
        Using fs As New FileStream(WorkingDir & JobName & ".NTS", FileMode.Open, FileAccess.Read)
            Doc.Load(fs)
        End Using
        For Each Entry As XmlNode In Doc.DocumentElement.SelectNodes("Notes")
            Notes(Entry.Attributes("Section").Value) = Entry.InnerText
        Next
        Return Notes
    End Function

End Module

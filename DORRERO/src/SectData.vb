' The current section: loading it from the job arrays, keeping the traffic up to date, its design type,
' and the checks and standard texts of the structure and the airplane list.
Partial Module FEDFAA1

    ''' <summary>Copies job section ISect into the current-section variables, looks up each airplane in the
    ''' library (LibIndex, MGpcnt and the tire imprint WT/TW for the gear drawing) and sets DesignType.
    ''' Silent and cheap: it runs for every section when the section list is built, and for ISect = 0 after
    ''' the only section is deleted.</summary>
    Public Sub SetCurrentSectData()
        Dim k As Short
        SectName = jobSectName(ISect)
        Designed = jobDesigned(ISect)
        CDFAsp = jobCDFAsp(ISect)
        SCIB = jobSCIB(ISect)
        LifeExistPCC = jobLifeExistPCC(ISect)
        Life = jobLife(ISect)
        NPLayers = jobNPLayers(ISect)
        For k = 1 To NPLayers
            Thick(k) = jobThick(ISect, k)
            Modulus(k) = jobModulus(ISect, k)
            RCon(k) = jobRCon(ISect, k)
            LCode(k) = jobLCode(ISect, k)
        Next k
        NAC = jobNAC(ISect)
        For k = 1 To NAC
            ACName(k) = jobACName(ISect, k)
            GL(k) = jobGL(ISect, k)
            RepsAnnual(k) = jobRepsAnnual(ISect, k)
            RepsInc(k) = jobRepsInc(ISect, k)
            SetLibraryData(k)
        Next k
        CopySectResults(ISect, 0)
        SetDesignType()
    End Sub

    ''' <summary>Copies the per-airplane results of job section FromSect (jobCDFtable, jobCDFacrftMaxtable,
    ''' jobCtoPtable and their HMA twins) to section ToSect. Row 0 holds the current section's, which a new
    ''' section made from it takes, as it takes Designed.</summary>
    Friend Sub CopySectResults(ByVal FromSect As Integer, ByVal ToSect As Integer)
        For Each Table As Double(,) In {jobCDFtable, jobCDFacrftMaxtable, jobCtoPtable, jobCDFtableAC, jobCDFacrftMaxtableAC, jobCtoPtableAC}
            Array.Copy(Table, FromSect * Table.GetLength(1), Table, ToSect * Table.GetLength(1), Table.GetLength(1))
        Next
    End Sub

    ''' <summary>The library data of section airplane k, from its name: LibIndex, MGpcnt and the tire width WT
    ''' and length TW that frmViewGear draws.</summary>
    Friend Sub SetLibraryData(ByVal k As Short)
        LibIndex(k) = LibraryIndex(ACName(k))
        MGpcnt(k) = 0 : WT(k) = 0 : TW(k) = 0
        If LibIndex(k) > 0 Then
            With AC(LibIndex(k))
                MGpcnt(k) = .libMGpcnt
                ' Tire imprint of the library contact area (load per tire / tire pressure, in^2) as the
                ' textbook equivalent shape: length L with area 0.5227 L^2, width 0.6 L (inches).
                TW(k) = Math.Sqrt(.libGL * .libMGpcnt / .libNTires / .libCP / 0.5227)
                WT(k) = 0.6 * TW(k)
            End With
        End If
    End Sub

    ''' <summary>Index of the airplane Name in the library INITLIBS.AC (1-based), or 0 when it is not there.</summary>
    Friend Function LibraryIndex(ByVal Name As String) As Short
        Dim i As Short
        For i = 1 To libNAC
            If AC(i).libACName = Name Then Return i
        Next i
        Return 0
    End Function

    ''' <summary>Recomputes the departures Reps(k) over the design Life with linear growth, and stores the
    ''' airplane list back into the job arrays of section ISect. The structure is neither reloaded nor stored:
    ''' the design loops change Thick() just before calling this.</summary>
    Public Sub UpdateCurrentSectData()
        Dim k As Short
        Dim T As Single
        For k = 1 To NAC
            ' Growth below -1/Life would make the yearly traffic negative: T stops where it reaches zero.
            T = Life
            If 1 + RepsInc(k) * T < 0 Then T = -1 / RepsInc(k)
            Reps(k) = (1 + T * RepsInc(k) * 0.5) * RepsAnnual(k) * T
            jobACName(ISect, k) = ACName(k)
            jobGL(ISect, k) = GL(k)
            jobRepsAnnual(ISect, k) = RepsAnnual(k)
            jobRepsInc(ISect, k) = RepsInc(k)
        Next k
        jobNAC(ISect) = NAC
    End Sub

    ''' <summary>Sets DesignType from the top layer of the current structure (and the layer under it), and
    ''' OverlayRigOnRig for the overlays on rigid pavement (11, 12, 13). 0 means not valid for design.</summary>
    Public Sub SetDesignType()
        Dim OnPCC As Boolean = NPLayers > 1 AndAlso Strings.Left(LayerType(LCode(2)), 3) = "PCC"
        Select Case LayerType(LCode(1))
            Case "Asphalt" : DesignType = 1
            Case "AC Overlay" : DesignType = If(OnPCC, 13, 2)
            Case "PCC Overlay on Flex." : DesignType = 3
            Case "PCC" : DesignType = ePCC
            Case "PCC Overlay Unbond" : DesignType = 11
            Case "PCC Overlay Part Bond" : DesignType = 12
            Case "Undefined" : DesignType = If(OnPCC, 13, 0)
            Case Else : DesignType = 0
        End Select
        OverlayRigOnRig = DesignType >= 11 And DesignType <= 13
    End Sub

    ''' <summary>Builds the standard explanations: NotDefaultLife, NonStandardStr, and BadACList with GoodACList
    ''' (the section has airplanes and every one of them is in the library). StandardStr is set for the
    ''' current section by the rule of DrawStructure, for the report of a section not drawn yet.</summary>
    Public Sub StandardMsgs()
        Dim k As Short
        StandardStr = Not (DesignType = 1 And NPLayers = 2)
        NotDefaultLife = "The design life is not the standard" & NL & "design life of 20 years." & NL
        NonStandardStr = "The structure is not a standard structure:" & NL & "it has a layer of undefined material or a" & NL & _
            "layer arrangement outside the standard design." & NL
        GoodACList = NAC > 0
        BadACList = "These airplanes are not in the airplane library:" & NL
        For k = 1 To NAC
            If LibraryIndex(ACName(k)) = 0 Then
                GoodACList = False
                BadACList = BadACList & "    " & ACName(k) & NL
            End If
        Next k
        If NAC = 0 Then BadACList = "The section has no airplanes." & NL
    End Sub

    ''' <summary>Sets modWindows.P208_60kMoreCase: a P-208 aggregate base (code 18) under the surface with an
    ''' airplane heavier than 60,000 lb.</summary>
    Public Sub CheckAdvisoryRequirements()
        Dim i As Short
        P208_60kMoreCase = False
        If LCode(2) = 18 Then
            For i = 1 To NAC
                If GL(i) > 60000 Then P208_60kMoreCase = True
            Next i
        End If
    End Sub

    ''' <summary>Checks the structure at the end of modify mode: a PCC layer may not rest directly on an
    ''' aggregate layer. If one does, it is explained and AbortModify is set True.</summary>
    Public Sub CheckStr(ByRef AbortModify As Boolean)
        Dim i As Short
        Dim Under As String
        AbortModify = False
        For i = 1 To NPLayers - 1
            Under = LayerType(LCode(i + 1))
            If Strings.Left(LayerType(LCode(i)), 3) = "PCC" And (Under = "Ag Crushed" Or Under = "Ag Uncrushed") Then
                S = "Layer " & i & ", " & LayerTypePic(LCode(i)) & ", rests directly on" & NL
                S = S & "layer " & (i + 1) & ", " & LayerTypePic(LCode(i + 1)) & "." & NL2
                S = S & "A PCC layer cannot be placed directly" & NL & "on an aggregate layer." & NL2
                S = S & "Change the structure, then click" & NL & "End Modify again."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Checking the Structure")
                AbortModify = True
                Exit Sub
            End If
        Next i
    End Sub

End Module

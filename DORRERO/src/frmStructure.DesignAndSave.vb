' Handles the structure window's two long actions and its save. cmdAddDelete_Click either puts the
' form into layer-picking mode, when ModifyingStr is set, or runs a design or life computation.
' For a run it first saves the structure silently through cmdSaveStr_Click, checks the guards,
' locks the controls, picks a design path by DesignType and then restores the window. While a run
' is active the save button's caption names an interrupt, and cmdSaveStr_Click then raises
' gUserInterrupted and a global atom instead of saving; the run tests that flag between steps and
' jumps to the shared cleanup at L10. Saving copies the working layer arrays into the job tables
' at index ISect before WriteJobFileXML is called.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmStructure
    Inherits System.Windows.Forms.Form
    '  computing elapsed time of execution
    '  Selecting a layer to be added or deleted

    Private Sub cmdAddDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddDelete.Click
        '  Modify frmLayerMod.DefInstance structure in file
        Dim IterLayer As Short
        Dim y As Single
        Dim ype As Short
        Dim NPLayer As Short
        Dim i As Short

        Try
            Dim xPixel As Single
            Dim xCDF As Single
            Dim zt, zs As String
            Dim ZNameB As Short
            Dim pszTitle As String

            Dim Tempb As Boolean

            CheckAdvisoryRequirements()

            ' When ModifyingStr is set the button only asks for a layer to add or delete;
            ' otherwise the Else branch runs a design or life computation.
            If ModifyingStr Then
                '      Adding or deleting layer
                AddingDeletingLayer = True
                ' LayerSelected is cleared first so the wait below ends only on a selection made
                ' after this prompt.
                LayerSelected = False
                S = "  Select the layer to be" & NL
                S = S & "  added or deleted by" & NL
                S = S & "  clicking the mouse on" & NL
                S = S & "  the layer. The bottom" & NL
                S = S & "  layer cannot be" & NL
                S += "  selected."
                ' Both structure buttons stay disabled while waiting, so no second selection or
                ' modify action can start from inside the DoEvents loop.
                cmdModifyStr.Enabled = False
                cmdAddDelete.Enabled = False
                txtSelectLayer.Text = S
                txtSelectLayer.Visible = True
                cmdSelectLayerCancel.Visible = True
                ' NPLayer keeps the layer count from before the selection; comparing it afterwards
                ' tells whether a layer was actually added or removed.
                NPLayer = NPLayers
                If DemoState Then
                    Me.Refresh()
                    Delay()

                    ' Demo mode clicks for the user: IterLayer is the layer just above the bottom
                    ' one, and the point is the centre of its box. For example, a box from 100 to
                    ' 140 pixels gives y = 120, with x halfway between xLeftMod and xRightMod.
                    IterLayer = NPLayers - 1
                    y = CSng(yBoxTop(IterLayer) + (yBoxBottom(IterLayer) - yBoxTop(IterLayer)) * 0.5)
                    xPixel = CSng(xLeftMod + (xRightMod - xLeftMod) * 0.5)
                    picStructure_MouseDown(picStructure, New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 0, xPixel, y, 0))

                Else
                    ' Pumps window messages so the user's click can be handled, and leaves only
                    ' once LayerSelected becomes True; nothing else ends this loop.
                    Do
                        System.Windows.Forms.Application.DoEvents()
                    Loop Until LayerSelected
                End If

                ' Clearing the flag again leaves it ready for the next selection.
                LayerSelected = False
                txtSelectLayer.Visible = False
                cmdSelectLayerCancel.Visible = False
                cmdModifyStr.Enabled = True
                cmdAddDelete.Enabled = True
                ' IterLayerChosen is reset only when the layer count changed, since the old index
                ' may then point at a different layer.
                If NPLayer <> NPLayers Then

                    If DesignType = 1 Then
                        '        Flex pave overlaid by CC or AC
                        IterLayerChosen = NPLayers - 1
                    ElseIf DesignType = ePCC Or DesignType = 3 Then
                        '        Flex pave overlaid by PCC
                        '        1st layer is AC or PCC
                        IterLayerChosen = 1

                    Else
                        IterLayerChosen = 1
                    End If
                End If
                ' Redrawn in every case so the display matches the possibly changed layer list.
                DrawStructure()

            Else
                Dim StartTime As Integer
                Dim ETime As Integer
                Dim Mess As String
                Dim Packages() As String
                Dim GridCalcMax As Boolean
                Dim IAC As Short

                'trash old job file
                SavingStr = False

                ' SavingStr is cleared around this call so cmdSaveStr_Click writes without its
                ' confirmation prompt. The call must come before DesigningStr is set and the
                ' caption becomes an interrupt, or the click would be taken as an interrupt
                ' request instead of a save.
                cmdSaveStr_Click(sender, e)

                SavingStr = True ' restore variable to normal state

                ToolTip1.SetToolTip(lblStatus, "Elapsed Time, hh:mm:ss")
                RunTimeSelected = StateOfCheck.UNCHECKED


                ' timeGetTime gives milliseconds; StartTime pairs with ETime at the end to measure
                ' the run.
                StartTime = timeGetTime()

                ' Each guard below returns before DesigningStr is set, so the Finally block leaves
                ' the controls untouched on these exits.
                If JobName = "Samples" Then
                    S = "Structures in Job Samples cannot" & NL
                    S = S & "be changed. They are included" & NL
                    S = S & "only for building new structures." & NL2
                    S = S & "Use Copy Section in the Startup" & NL
                    S = S & "window to create a new structure" & NL
                    S += "for design."
                    Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Structure in Job Samples")
                    Return
                End If

                If Not BatchRunning Then  '10/22/14
                    ' Designed holds one of two fixed values when no design is recorded; any other
                    ' value counts as a finished design and asks for confirmation. The check is
                    ' skipped for a life computation or a batch run, and in batch mode the run
                    ' continues without a prompt.
                    If (Designed <> #11/1/1971#) And (Designed <> #1/11/1971#) And Not LifeComputation Then
                        S = "A design for this section was" & NL
                        S = S & "completed on " & VB6.Format(Designed, "mm/dd/yy hh:mm:ss") & "." & NL2
                        S += "Do you want to continue?"
                        If Not BatchMode Then
                            Ret = MsgBoxDQ(S, 260, "Already Designed")
                            If Ret = MsgBoxResult.No Then Return
                        End If
                    End If
                End If

                If NotFirstInstance Then
                    S = "A previous instance of the program" & NL
                    S = S & "is, or has been, running." & NL2
                    S = S & "Design solutions can only be made" & NL
                    S += "by the first instance."
                    Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Not First Instance")
                    Return
                End If
                ' The arrays get indices 0 to 2*NAC, for example 7 entries for NAC = 3; they are
                ' sized before the NAC = 0 check, so with no aircraft they still hold one entry.
                ReDim CalcStress(NAC * 2)
                ReDim gCDF(NAC * 2)
                If NAC = 0 Then
                    S = "There are no airplane in" & NL
                    S = S & "job " & JobName & " section " & SectName & "."
                    Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Designing Structure")
                    Return
                End If


                ' DesigningStr marks a run in progress: cmdSaveStr_Click treats a click as an
                ' interrupt while it is set, the completion stamp at L10 requires it, and the
                ' Finally block uses it to restore the controls after an error.
                DesigningStr = True
                If Not LifeComputation Then
                    Me.Text = "DORRERO - Designing Section " & SectName & " in Job " & JobName
                    cmdSaveStr.Text = "&Interrupt Design"
                Else
                    Me.Text = "DORRERO - Life for Section " & SectName & " in Job " & JobName
                    cmdSaveStr.Text = "&Interrupt Life"
                    Me.Refresh()
                End If
                LifeFinished = False

                ' The seven option boxes (indices 0 to 6) and the other controls are locked so
                ' settings and structure cannot change mid-run; only the save button stays active,
                ' now as the interrupt command.
                For iTemp = 0 To 6
                    chkOptions(ITemp).Enabled = False
                Next
                cmdAddDelete.Enabled = False
                cmdBack.Enabled = False
                cmdModifyStr.Enabled = False
                cmdLife.Enabled = False
                cmdAircraft.Enabled = False
                lstStrFiles.Enabled = False
                picStructure.Enabled = False
                ' Setting Designed back to a fixed value means an interrupted or failed design
                ' leaves no completion time; a real time is stored only after L10.
                If Not LifeComputation Then Designed = #11/1/1971#

                ' position the dialogue box
                LastFormLeft = VB6.PixelsToTwipsX(Me.Left)
                ' The form position is kept in twips, converted from its pixel coordinates.
                LastFormTop = VB6.PixelsToTwipsY(Me.Top)

                ' Batch sections run without the elapsed-time display.
                If Not BatchSect Then
                    StartingtmrElapsed = True
                    tmrElapsedSet(True)
                    ETimeMessage = "ETimeStart"

                End If

                ' Pending messages are processed so the locked controls and new captions repaint
                ' before the long computation starts.
                System.Windows.Forms.Application.DoEvents()
                ' Running totals and the per-aircraft tables for section ISect, aircraft 1 to NAC,
                ' are zeroed so results from an earlier run do not carry over.
                CDFAsp = 0
                CDFPic = 0
                ILayer = 0
                NStrIterations = 0
                For IAC = 1 To NAC
                    jobCDFtable(ISect, IAC) = 0
                    jobCDFacrftMaxtable(ISect, IAC) = 0
                    jobCtoPtable(ISect, IAC) = 0
                Next
                SetDesignType()

                If DesignType = 1 Then  'CalcAnalysis pave overlaid by CC or AC
                    If Not NoACCDF Then HMA_CDF_Calc = True ' To allow calculation of stress and CDF


                    ' In a life computation ILayer stays 0 from the reset above; only a design
                    ' iterates on the chosen layer.
                    If Not LifeComputation Then ILayer = IterLayerChosen
                    ' And binds tighter than Or, so this holds when DesigningP209 is set outside a
                    ' life run and the layer codes of layers 2 and 3 are either 6 and 8 or 14 and
                    ' 6.
                    If DesigningP209 And Not LifeComputation And _
                        jobLCode(ISect, 2) = 6 And jobLCode(ISect, 3) = 8 Or _
                        DesigningP209 And Not LifeComputation And _
                        jobLCode(ISect, 2) = 14 And jobLCode(ISect, 3) = 6 Then

                        ' With DesigningP209DrawStructure False, the first pass runs on the data
                        ' set by SetData_DesignBaseP209_SubgadeCBR20 and iterates layer 2. The
                        ' flag is set True before the second pass, which restores the structure
                        ' through DesignRestoreStructure and iterates layer 3.
                        DesigningP209DrawStructure = False

                        If Not LifeComputation Then
                            DesigningP209 = True
                            SetData_DesignBaseP209_SubgadeCBR20()
                            DrawStructure()

                            IterLayerChosen = 2
                            ILayer = 2
                            LeafDesignFlex()
                        End If


                        DesigningP209DrawStructure = True
                        '        Select WMA layer with minimum thickness
                        IterLayerChosen = 3
                        ILayer = 3

                        DesignRestoreStructure()
                        LeafDesignFlex()

                        DrawStructure()
                    Else

                        DesigningP209DrawStructure = True
                        LeafDesignFlex()
                    End If

                    '  T533-FPS cc over fle Eng DDule
                ElseIf DesignType = 2 Then

                    If Not NoACCDF Then HMA_CDF_Calc = True ' To allow calculation of stress and CDF


                    If Not LifeComputation Then ILayer = 1
                    ' An interrupt already raised jumps straight to L10, skipping the design call
                    ' and leaving buttonCDFgraph unset.
                    If gUserInterrupted Then GoTo L10

                    LeafDesignFlexOFlex() ' this works


                ElseIf DesignType = ePCC Then
                    '       T515-PCC overlay over AC or PCC
                    '       1st layer or new PCC or existing PCC
                    '       Next layers could be AC or PCC


                    If Not LifeComputation Then ILayer = 1

                    DrawStructure()
                    Me.Refresh()

                    '       Cement pavement layer 1
                    If Not LifeComputation Then LeafDesignRigid_Adj()
                    ' After the rigid layer, SelectACwithCDF005 runs and DesigningStr is set
                    ' again, so the run still counts as active for the interrupt check and the
                    ' stamp at L10. Thick(1) is kept in LEDFAA13Thick before DesignRigid_NP runs.
                    If Not LifeComputation Then ' added after 3d overlay is properly selected
                        SelectACwithCDF005()
                        DesigningStr = True
                        LEDFAA13Thick = Thick(1)  ' saves the minimum AC thickness
                    End If

                    ' Same interrupt check as the flexible overlay path, placed between the
                    ' preparation steps and the final design call.
                    If gUserInterrupted Then GoTo L10

                    DesignRigid_NP()
                ElseIf DesignType = 3 Then
                    '        T533-RRPCC
                    '       1st layer or new PCC or existing PCC
                    '       Next layers could be AC or PCC

                    If Not LifeComputation Then ILayer = 1


                    ' Runs the same steps as the ePCC branch above; only the DesignType value that
                    ' selects it differs.
                    DrawStructure()
                    Me.Refresh()


                    ' Debug output only; it has no effect outside debug builds.
                    Debug.WriteLine("PCC on Flexible" & CStr(DesignType))


                    '       Cement pavement layer 1
                    If Not LifeComputation Then LeafDesignRigid_Adj()
                    If Not LifeComputation Then ' added after 3d overlay is properly selected
                        SelectACwithCDF005()
                        DesigningStr = True
                        LEDFAA13Thick = Thick(1)  ' saves the minimum AC thickness
                    End If

                    If gUserInterrupted Then GoTo L10

                    DesignRigid_NP()
                ElseIf OverlayRigOnRig Then
                    ' Overlay over PCC
                    If Not LifeComputation Then ILayer = 1

                    ' Same order as the rigid branches, but with the overlay routines
                    ' LeafDesignRigidOverlay_Adj and DesignRigidOverlay_NP.
                    DrawStructure()
                    Me.Refresh()

                    If Not LifeComputation Then LeafDesignRigidOverlay_Adj()
                    If Not LifeComputation Then ' added after 3d overlay is properly selected
                        SelectACwithCDF005()
                        DesigningStr = True
                        LEDFAA13Thick = Thick(1)  ' saves the minimum AC thickness
                    End If

                    If gUserInterrupted Then GoTo L10

                    DesignRigidOverlay_NP()
                Else
                    ' When no path matches, the run ends here, and with DesigningStr False no
                    ' completion time is recorded at L10.
                    Ret = MsgBoxDQ("The structure is not valid for design.", MsgBoxStyle.OkOnly, "Designing a Structure")
                    DesigningStr = False
                    tmrElapsedSet(False)
                End If
                buttonCDFgraph = True
' L10 is the common end for finished, interrupted and invalid runs; ILayer is reset to 0 before
' the redraw.
L10:            ILayer = 0
                DrawStructure()
                Me.Refresh()
                System.Windows.Forms.Application.DoEvents()
                ' Designed gets the current time only for a design that was neither interrupted
                ' nor ended without a valid path.
                If Not gUserInterrupted Then
                    If Not LifeComputation Then
                        If i = 0 Then  'this is for life calc. do not zero designing structure 
                            If DesigningStr Then Designed = Now
                        End If
                    End If
                End If


                ' On interrupt the list selection handler is re-run with the same sender and
                ' arguments to redisplay the section. gUserInterrupted is then cleared so the next
                ' run does not stop at once.
                If gUserInterrupted Then
                    buttonCDFgraph = False

                    DesigningStr = False

                    lstStrFiles_SelectedIndexChanged(sender, e)

                    gUserInterrupted = False
                End If
                ' Cleared on every path, so the Finally block does not repeat the restore below.
                DesigningStr = False

2:              For iTemp = 0 To 6
                    ' Unlocks the same seven option boxes that were locked at the start of the
                    ' run.
                    chkOptions(ITemp).Enabled = True
                Next
                Me.Text = frmStructureCaption

                cmdSaveStr.Text = "&Save Structure"
                cmdBack.Enabled = True
                cmdAddDelete.Enabled = True
                cmdLife.Enabled = True
                cmdModifyStr.Enabled = True
                cmdAircraft.Enabled = True
                lstStrFiles.Enabled = True
                picStructure.Enabled = True
                ' Dividing the millisecond difference by 1000 gives seconds: 12500 ms between
                ' start and end stores 12.5 in ETimemsecs.
                ETime = timeGetTime()
                ETimemsecs = CSng((ETime - StartTime) / 1000)
                If Not BatchRunning Then

                    ETimeMessage = "ETimeStop"
                    Beep()
                End If
                ToolTip1.SetToolTip(lblStatus, "Total Time, secs; Response Computation Time, secs")

                System.Windows.Forms.Application.DoEvents()
            End If
            Me.Text = Me.Text & " "
            Exit Sub

        Catch ex As System.DivideByZeroException
            ' Math errors are reported only outside batch mode; in either case the Finally block
            ' unlocks the window.
            If Not BatchMode Then
                S = "Division by zero." & NL
                S = S & "Please make a note of all section" & NL
                S += "data and report the error."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Math Error")
            End If

        Catch ex As System.OverflowException
            If Not BatchMode Then
                S = "Tried to perform a math operation" & NL
                S = S & "with nonnumeric argument(s)." & NL
                S = S & "Please make a note of all section" & NL
                S += "data and report the error."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Math Error")
            End If

        Catch ex As Exception
            ' Any other error shows its message and stack trace; Exit Sub still passes through
            ' Finally.
            Dim errorMessage As String
            errorMessage = ex.Message
            errorMessage += System.Environment.NewLine & System.Environment.NewLine
            errorMessage += ex.StackTrace
            errorMessage += System.Environment.NewLine & System.Environment.NewLine
            MsgBox(errorMessage)
            Exit Sub

        Finally
            ' An error that ended the run leaves DesigningStr set: the run is ended as at L10.
            If DesigningStr Then
                DesigningStr = False
                ETimeMessage = "ETimeStop"
                For iTemp = 0 To 6
                    chkOptions(iTemp).Enabled = True
                Next
                Me.Text = frmStructureCaption
                cmdSaveStr.Text = "&Save Structure"
                cmdBack.Enabled = True : cmdAddDelete.Enabled = True : cmdLife.Enabled = True : cmdModifyStr.Enabled = True
                cmdAircraft.Enabled = True : lstStrFiles.Enabled = True : picStructure.Enabled = True
            End If
        End Try
    End Sub
    
    Private Sub cmdSaveStr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveStr.Click
        ' saves structure in file
        Dim IterLayer As Short
        Dim ZNameB As Integer
        Dim SCIBTemp As String
        Try

            ' During a run the same button acts as the interrupt. It is recognised by
            ' DesigningStr, which also covers life runs, or by the design caption.
            If DesigningStr Or cmdSaveStr.Text = "&Interrupt Design" Then
                gUserInterrupted = True
                DesigningStr = False
                gUserInterrupted = True

                ' The static fixed-length string holds exactly the ten characters of the atom
                ' name. GlobalAddAtom puts that name in the system-wide atom table, where other
                ' processes can look it up.
                Static AtomTempName As New VB6.FixedLengthString(10)

                AtomTempName.Value = "StopFEDFAA"
                ZNameB = GlobalAddAtom(AtomTempName.Value)
                ' Pending messages are processed before control returns to the running
                ' computation.
                System.Windows.Forms.Application.DoEvents()
                Exit Sub
            End If
            '4/21/03
            If Not BatchMode And SavingStr And cmdSaveStr.Text <> "&Interrupt Design" Then
                S = "Saving the structure for section" & NL
                S = S & SectName & " in job " & JobName & "."
                If MsgBoxDQ(S, 257, "Saving a Structure") = MsgBoxResult.Cancel Then Return
            End If

            'trash old job file
            If DEMO.DemoState Then Return
            ' Section-level results and the layer arrays for layers 1 to NPLayers are copied into
            ' the job tables at index ISect, and WriteJobFileXML is called only after every copy
            ' is done.
            jobDesigned(ISect) = Designed
            jobCDFAsp(ISect) = CDFAsp
            jobSCIB(ISect) = SCIB

            jobLifeExistPCC(ISect) = LifeExistPCC
            jobLife(ISect) = Life
            jobNPLayers(ISect) = NPLayers
            For IterLayer = 1 To NPLayers ' ** Also at saving for design
                jobThick(ISect, IterLayer) = Thick(IterLayer)
                jobModulus(ISect, IterLayer) = Modulus(IterLayer)
                jobRCon(ISect, IterLayer) = RCon(IterLayer)
                jobLCode(ISect, IterLayer) = LCode(IterLayer)
            Next


            WriteJobFileXML()

        Catch ex As System.Exception
            Dim errorMessage As String
            errorMessage = ex.Message
            errorMessage += System.Environment.NewLine & System.Environment.NewLine
            errorMessage += ex.StackTrace
            errorMessage += System.Environment.NewLine & System.Environment.NewLine
            MsgBox(errorMessage)
            Exit Sub
        End Try
    End Sub

    Private Sub ShowAircraftWindow(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' The elapsed timer is stopped before the aircraft file window opens.
            tmrElapsedSet(False)
            frmLoadFile.DefInstance.Show()

        Catch ex As System.Exception
            Dim errorMessage As String
            errorMessage = ex.Message
            errorMessage += System.Environment.NewLine & System.Environment.NewLine
            errorMessage += ex.StackTrace
            errorMessage += System.Environment.NewLine & System.Environment.NewLine
            MsgBox(errorMessage)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' A public entry point that runs the life button handler from code. Sender and arguments are
    ''' passed as Nothing, since the locals are never assigned, so the handler must not use them.
    ''' </summary>
    Public Sub ClickLife()
        Dim eventSender As System.Object
        Dim eventArgs As System.EventArgs
        Try
            cmdLife_Click(eventSender, eventArgs)
        Catch ex As System.Exception
            Dim errorMessage As String
            errorMessage = ex.Message
            errorMessage += System.Environment.NewLine & System.Environment.NewLine
            errorMessage += ex.StackTrace
            errorMessage += System.Environment.NewLine & System.Environment.NewLine
            MsgBox(errorMessage)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as ClickLife, for cmdBack_Click.
    ''' </summary>
    Public Sub ClickBack()
        Dim eventSender As System.Object
        Dim eventArgs As System.EventArgs
        Try
            cmdBack_Click(eventSender, eventArgs)
        Catch ex As System.Exception
            Dim errorMessage As String
            errorMessage = ex.Message
            errorMessage += System.Environment.NewLine & System.Environment.NewLine
            errorMessage += ex.StackTrace
            errorMessage += System.Environment.NewLine & System.Environment.NewLine
            MsgBox(errorMessage)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Every show or hide reruns the advisory check and redraws the structure.
    ''' </summary>
    Private Sub frmStructure_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        CheckAdvisoryRequirements()
        DrawStructure()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Adds the same global atom as the interrupt branch of cmdSaveStr_Click, without changing any
    ''' of this form's flags.
    ''' </summary>
    Private Sub AddStopAtom(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '     This form stops allowing structure modification
        Static AtomTempName As New VB6.FixedLengthString(10)
        Dim GStatus As Integer

        AtomTempName.Value = "StopFEDFAA"
        GStatus = GlobalAddAtom(AtomTempName.Value)
    End Sub

    ''' <summary>
    ''' The redraw after the Try runs only when the dialog returns normally; a caught error leaves
    ''' through Exit Sub first.
    ''' </summary>
    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        Try
            dlgOptions.ShowDialog()


        Catch ex As System.Exception
            Dim errorMessage As String
            errorMessage = ex.Message
            errorMessage += System.Environment.NewLine & System.Environment.NewLine
            errorMessage += ex.StackTrace
            errorMessage += System.Environment.NewLine & System.Environment.NewLine
            MsgBox(errorMessage)
            Exit Sub
        End Try
        DrawStructure()
        Me.Refresh()

    End Sub
End Class

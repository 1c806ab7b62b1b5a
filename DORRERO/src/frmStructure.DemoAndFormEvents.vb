' Runs the guided demonstration for the structure window and handles its load, activation,
' double-click, layer-selection cancel and closing events. cmdDemo_Click runs when cmdDemo is
' clicked, or from Activated while DemoState is True. It steps the user through message boxes,
' selects list entries, pushes buttons and sends mouse clicks to picStructure, and
' DemoStrucStartFlag stops it from running twice at once. Shared flags tie the handlers together:
' ReturnFromAircraftDemo makes Activated send the form back after the aircraft demonstration, and
' chkStrOptionsFlag with chkStrOptionsActive decides which of the seven option boxes are visible.
' Load places the window where frmStartup was, and Closed moves frmStartup to this window's last
' position.
Option Strict Off
Option Explicit On
Partial Friend Class frmStructure
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region 
    Private Sub cmdDemo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDemo.Click

        Try

            Dim i As Short, LayerNo As Short, ii As Short
            Dim XPos As Single, YPos As Single

            ' DemoStrucStartFlag works as a re-entry guard: it is set just below, so a second call
            ' while the demonstration runs, such as one from Activated when the form regains focus
            ' after a message box, returns at once. Or is not short-circuit, so both flags are
            ' read. When the aircraft demonstration has ended, the flag is cleared and
            ' cmdBack_Click leaves the window.
            If DemoState = False Or DemoStrucStartFlag = True Then
                If ReturnFromAircraftDemo = True Then
                    DemoStrucStartFlag = False
                    cmdBack_Click(eventSender, eventArgs)
                End If
                Exit Sub
            End If
            DemoStrucStartFlag = True
            ' When the aircraft part is pending, the structure steps are skipped. Both flags are
            ' cleared first so that cmdAircraft_Click starts from a clean state.
            If DemoAircraft = True Then
                DemoStrucStartFlag = False
                DemoAircraft = False
                cmdAircraft_Click(eventSender, eventArgs)
                Exit Sub
            End If
            ' This needs at least one structure in the list. Setting index 0 on an empty ListBox
            ' throws, and the Catch below then ends the demonstration.
            lstStrFiles.SelectedIndex = 0
            lstStrFiles.Refresh()
            Delay()
            S = NL & "  On the left side of the window is a list of existing" & NL
            S = S & "  structures." & NL2
            S = S & "  On the right side of the window is a picture of the" & NL
            S = S & "  currently selected structure, with the thickness" & NL
            S = S & "  and relevant material property values displayed" & NL
            S = S & "  for each layer." & NL2
            S = S & "  Click OK to continue."
            DemoMsg(S, "Creating or Modifying a Pavement Structure")
            Me.Refresh()
            ' Every DemoState check after a message lets the demonstration stop at that point. A
            ' False value jumps to BypassDemo2, which cleans up and calls cmdBack_Click.
            If DemoState = False Then GoTo BypassDemo2
            Delay()
            S = NL & "  To see all of the picture, move this window" & NL
            S = S & "  by positioning the mouse pointer in the title" & NL
            S = S & "  bar at the top, holding down the left mouse" & NL
            S = S & "  button, and moving the mouse." & NL2
            S = S & "  Click OK to continue."
            DemoMsg(S, "Viewing a Pavement Structure")
            Me.Refresh()
            If DemoState = False Then GoTo BypassDemo2
            Delay()
            S = NL & "  The first structure in the list is always displayed" & NL
            S = S & "  the first time the window is opened. Any other" & NL
            S = S & "  structure can be displayed by clicking its name." & NL2
            S = S & "  Click OK to see a demonstration."
            DemoMsg(S, "Viewing Other Pavement Structures")
            Me.Refresh()
            If DemoState = False Then GoTo BypassDemo2
            Delay()
            ' The number of entries sets how many structures are shown in turn. For example, with
            ' 5 entries ii is capped at 3 and indices 0, 1 and 2 are selected. With 2 entries,
            ' indices 0 and 1 are selected. With 1 entry, only the skip notice appears.
            ii = lstStrFiles.Items.Count
            If ii = 1 Then
                S = "There is only one structure in" & NL
                S = S & "the list. This part of the" & NL
                S = S & "demonstration will be skipped."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Skip This Step")
            End If
            If ii > 1 Then
                If ii > 3 Then ii = 3
                For i = 1 To ii
                    lstStrFiles.SelectedIndex = i - 1
                    Me.Refresh()
                    Delay()
                Next i
            End If
            S = NL & "  An existing structure can be modified by selecting it from the" & NL
            S = S & "  list and changing the values of the displayed properties." & NL2
            S = S & "  Creating a new structure is best done by creating a new section" & NL
            S = S & "  in the Startup window and then modifying the structure in the" & NL
            S = S & "  Structure window." & NL2
            S = S & "  To make changes to a displayed structure, first click the Modify" & NL
            S = S & "  Structure button. The caption on the Modify Structure button will" & NL
            S = S & "  change to End Modify, the caption on the Design Structure" & NL
            S = S & "  button will change to Add/Delete, and the remaining buttons will" & NL
            S = S & "  be disabled. The structure name list will also be disabled and" & NL
            S = S & "  you will not be able to change to another structure." & NL2
            S = S & "  The modify mode is exited by clicking the End Modify button." & NL2
            S = S & "  Click OK to change to the modify mode."
            DemoMsg(S, "Creating or Modifying a Pavement Structure")
            Me.Refresh()
            If DemoState = False Then GoTo BypassDemo2
            Delay()
            ' The button gets the focus and the form is refreshed before PushButton, so the user
            ' sees which button is being used.
            cmdModifyStr.Focus()
            Me.Refresh()
            PushButton(cmdModifyStr)
            Me.Refresh()
            Delay()
            S = NL & "  Layer type designations, thicknesses, and modulus" & NL
            S = S & "  values can be changed by clicking the space in which" & NL
            S = S & "  the current value is displayed. A dialog box will be" & NL
            S = S & "  displayed for entering the new value, with instructions" & NL
            S = S & "  for the correct procedure. Major layer properties which" & NL
            S = S & "  cannot be changed are subgrade thickness, asphalt" & NL
            S = S & "  modulus, aggregate modulus, and concrete strength." & NL
            S = S & "  Other restrictions on changing the layer properties are" & NL
            S = S & "  described in the user's manual." & NL2
            S = S & "  Click OK to see the modulus of the layer above the sub-" & NL
            S = S & "  grade changed. Follow the instructions in the dialog" & NL
            S = S & "  box to change the modulus value if it is permitted."
            DemoMsg(S, "Modifying a Pavement Structure")
            Me.Refresh()
            If DemoState = False Then GoTo BypassDemo2
            Delay()
            ' NPLayers - 1 is the layer index that the message above calls the layer above the
            ' subgrade. For example, with NPLayers = 4, layer 3 is used.
            LayerNo = NPLayers - 1
            ' The click point is the middle of the layer's box in the modulus column. For example,
            ' with yBoxTop = 100 and yBoxBottom = 140, YPos = 100 + 40 * 0.5 = 120. XPos is the
            ' midpoint of xLeftMod and xRightMod in the same way.
            YPos = yBoxTop(LayerNo) + (yBoxBottom(LayerNo) - yBoxTop(LayerNo)) * 0.5
            XPos = xLeftMod + (xRightMod - xLeftMod) * 0.5
            ' A MouseEventArgs with the left button and one of these positions is passed straight
            ' to picStructure_MouseDown, so the normal click handling opens the edit dialog just
            ' as a real click would.
            picStructure_MouseDown(picStructure, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, XPos, YPos, 0.0!))
            Me.Refresh()
            Delay()

            S = NL & "  The layer type designation is changed by selecting" & NL
            S = S & "  from a list of option buttons in a window. Only one" & NL
            S = S & "  option can be selected at a time. Make the selection" & NL
            S = S & "  by clicking the button, or the text to its right, followed" & NL
            S = S & "  by OK." & NL2
            S = S & "  Click OK to see a demonstration. The layer type will" & NL
            S = S & "  change back to its original type after the delay."
            DemoMsg(S, "Selecting a Layer Type Designation")
            Me.Refresh()
            If DemoState = False Then GoTo BypassDemo2
            LayerNo = NPLayers - 1
            ' The layer code is saved in i before the click on the material column, then written
            ' back and redrawn below. This gives the restore that the message promises after the
            ' delay.
            i = LCode(LayerNo)
            YPos = yBoxTop(LayerNo) + (yBoxBottom(LayerNo) - yBoxTop(LayerNo)) * 0.5
            XPos = xLeftMat(LayerNo) + (xRightMat(LayerNo) - xLeftMat(LayerNo)) * 0.5
            picStructure_MouseDown(picStructure, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, XPos, YPos, 0.0!))
            Me.Refresh()
            Delay()
            LCode(LayerNo) = i
            DrawStructure()
            ' The add/delete layer step only runs when the list holds more than one structure.
            If lstStrFiles.Items.Count > 1 Then
                S = NL & "  Adding or deleting a layer is more complicated. A layer is" & NL
                S = S & "  added by duplicating an existing layer, followed by changing" & NL
                S = S & "  the layer's properties. Deletion is by selecting and deleting" & NL
                S = S & "  an existing layer." & NL2
                S = S & "  First, the Add/Delete Layer button is clicked. The appropriate" & NL
                S = S & "  layer is then selected by positioning the mouse cursor within" & NL
                S = S & "  the layer and clicking the left mouse button. The selected layer" & NL
                S = S & "  is highlighted and a dialog box appears." & NL2
                S = S & "  To add a new layer click the Add option button followed by OK." & NL
                S = S & "  To delete the selected layer click the Delete option button" & NL
                S = S & "  followed by OK. Once deleted, a layer cannot be recalled." & NL2
                S = S & "  Click OK to see a demonstration of adding a layer."
                DemoMsg(S, "Adding or Deleting a Layer")
                Me.Refresh()
                If DemoState = False Then GoTo BypassDemo2
                Delay()
                PushButton(cmdAddDelete)
                Me.Refresh()
                Delay()
            End If

            S = NL & "  The modify mode is exited by clicking the End" & NL
            S = S & "  Modify button. In the demonstration, the structure" & NL
            S = S & "  modifications are abandoned and the start condition" & NL
            S = S & "  reestablished. This would not normally be the case," & NL
            S = S & "  and the modified structure would remain selected so" & NL
            S = S & "  that it can be saved and/or the design continued." & NL2
            S = S & "  Click OK to see the modify mode exited."
            DemoMsg(S, "Leaving the Modify Mode")
            Me.Refresh()
            If DemoState = False Then GoTo BypassDemo2
            ' Reselecting the first structure before leaving modify mode brings back the start
            ' condition, as the message says. Any edits made during the demonstration are not
            ' kept.
            lstStrFiles.SelectedIndex = 0
            lstStrFiles.Refresh()
            Delay()
            PushButton(cmdModifyStr)
            Me.Refresh()
            Delay()

            S = NL & "  The design parameters for the pavement structure" & NL
            S = S & "  are saved by clicking the Save Structure button." & NL2
            S = S & "  You will be prompted to enter a name for the" & NL
            S = S & "  structure or, if the structure name already exists," & NL
            S = S & "  to confirm saving under the same name." & NL2
            S = S & "  In the demonstration the dialog box and prompt" & NL
            S = S & "  will be displayed, but the structure will not be" & NL
            S = S & "  saved, even if the OK (to save) button is clicked." & NL2
            S = S & "  Click OK to continue."
            DemoMsg(S, "Save Pavement Structure")
            Me.Refresh()
            If DemoState = False Then GoTo BypassDemo2
            Delay()
            PushButton(cmdSaveStr)
            Me.Refresh()
            S = NL & "  The demonstration of creating or modifying a" & NL
            S = S & "  pavement structure is now complete." & NL2
            S = S & "  Clicking the Design Structure button will adjust the" & NL
            S = S & "  thickness of the arrowed layer until the design criteria" & NL
            S = S & "  are satisfied for the particular type of structure." & NL2
            S = S & "  Clicking the Life button will execute NIKE3D once and" & NL
            S = S & "  compute the life of the structure. If the design criteria" & NL
            S = S & "  have been satisfied, the computed life will equal the" & NL
            S = S & "  design life. Other information is also computed" & NL
            S = S & "  depending on the type of structure." & NL2
            S = S & "  See the user's manual for more information on the" & NL
            S = S & "  Design and Life functions." & NL2
            S = S & "  Click OK to run the airplane data entry demonstration." & NL2
            S = S & "  Click Cancel to end the demonstration. If you click" & NL
            S = S & "  Cancel you will be left in the Structure window and" & NL
            S = S & "  can try the different functions. Then click Back to" & NL
            S = S & "  return to the Startup window."
            DemoMsg(S, "End of Pavement Structure Demonstration")
            ' If the user accepted the final message, the aircraft demonstration starts and the
            ' sub returns with DemoStrucStartFlag still True. Later, the check at the top sees
            ' that flag together with ReturnFromAircraftDemo and sends the form back.
            If DemoState = True Then
                PushButton(cmdAircraft)
                Exit Sub
            End If
            ' This line is reached only after a Cancel on the final message. Setting DemoState to
            ' True here skips cmdBack_Click below, so the user stays in the Structure window as
            ' that message says. DemoState is then cleared at the end.
            DemoState = True
BypassDemo2:
            DemoStrucStartFlag = False
            ' The demonstration can end while modify mode is on. Calling cmdModifyStr_Click, the
            ' handler of the button that the text above says exits modify mode, keeps the form
            ' from being left in that mode.
            If ModifyingStr = True Then cmdModifyStr_Click(eventSender, eventArgs)
            If DemoState = False Then cmdBack_Click(eventSender, eventArgs)
            DemoState = False

        Catch ex As Exception

            Dim ErrorMessage As String = ex.Message & Environment.NewLine & Environment.NewLine & ex.StackTrace & Environment.NewLine & Environment.NewLine
            MsgBox(ErrorMessage)
            ' Clearing both flags means a later Activated does not restart the demonstration after
            ' the error.
            DemoStrucStartFlag = False : DemoState = False ' the demonstration ends here

        End Try

    End Sub
	
    Private Sub cmdSelectLayerCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectLayerCancel.Click
        Try
            ' LayerSelected is set to True together with clearing AddingDeletingLayer, so the wait
            ' for a layer choice ends with no layer added or deleted. The prompt and this button
            ' are then hidden.
            AddingDeletingLayer = False
            LayerSelected = True
            txtSelectLayer.Visible = False
            cmdSelectLayerCancel.Visible = False
        Catch ex As Exception
            Dim ErrorMessage As String = ex.Message & Environment.NewLine & Environment.NewLine & ex.StackTrace & Environment.NewLine & Environment.NewLine
            MsgBox(ErrorMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Activated fires every time the window regains focus, including after each modal message box
    ''' closes. That is why cmdDemo_Click relies on DemoStrucStartFlag and not on being called only
    ''' once.
    ''' </summary>
    Private Sub frmStructure_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        frmStartup.Visible = False

        For ITemp = 0 To 6
            chkOptions(ITemp).BringToFront()
        Next ITemp

        lblStatus.Text = lblStatusCaption

        If DemoState = False Then
            ' After the aircraft demonstration, cmdDemo_Click is entered with DemoState False. Its
            ' first branch then calls cmdBack_Click and returns to the Startup window.
            If ReturnFromAircraftDemo = True Then
                cmdDemo_Click(cmdDemo, New System.EventArgs())
            End If
            Exit Sub
        End If

        Me.Refresh()
        cmdDemo_Click(eventSender, eventArgs)

    End Sub

    Private Sub frmStructure_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick

        Try

            Dim I As Short

            ' Each double-click flips the flag. A box is shown only when the flag is on and its
            ' chkStrOptionsActive entry is True. For example, with the flag on, box 2 stays hidden
            ' because Load sets its active entry to False.
            chkStrOptionsFlag = Not chkStrOptionsFlag

            For I = 0 To 6
                chkOptions(I).Visible = chkStrOptionsFlag And chkStrOptionsActive(I)
                chkOptions(I).BringToFront()
            Next I

        Catch ex As Exception

            Dim ErrorMessage As String = ex.Message & Environment.NewLine & Environment.NewLine & ex.StackTrace & Environment.NewLine & Environment.NewLine
            MsgBox(ErrorMessage)

        End Try

    End Sub
    Private Sub frmStructure_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' A Static local in an instance method keeps its value for the life of this form instance.
        ' So chkStrOptionsFlag is reset to False only on the first Load of the instance, and the
        ' visibility chosen by double-click survives later loads.
        Static StrOptionsInitialized As Boolean

        Try

            If AlternateSG = True Then
                chkOptions(0).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                chkOptions(0).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            DesigningP209DrawStructure = True
            SavingStr = True

            ' The window opens at frmStartup's position. Closed copies the position back, so the
            ' two windows take turns in the same place.
            Me.Left = frmStartup.Left
            Me.Top = frmStartup.Top

            ' The help file path is built from the current working directory at load time, not
            ' from the program's own folder.
            HelpProvider1.HelpNamespace = Environment.CurrentDirectory & "\DorreRo.chm"

            cmdAircraft.Text = cmdAircraft.Text
            cmdBack.Text = cmdBack.Text
            cmdHelp.Text = cmdHelp.Text
            cmdLife.Text = cmdLife.Text
            cmdModifyStr.Text = cmdModifyStr.Text
            cmdAddDelete.Text = cmdAddDelete.Text
            cmdSaveStr.Text = cmdSaveStr.Text

            LoadlstStrFiles()

            frmStructureCaption = "DORRERO - Modify and Design Section " & SectName & " in Job " & JobName
            Me.Text = frmStructureCaption
            ' The designer caption of cmdModifyStr is recorded before modify mode changes it to
            ' End Modify.
            cmdModifyStrCaption = cmdModifyStr.Text
            ModifyingStr = False


            If StrOptionsInitialized = False Then
                chkStrOptionsFlag = False
                StrOptionsInitialized = True
            End If

            chkStrOptionsActive(0) = True
            chkOptions(0).Visible = chkStrOptionsFlag And chkStrOptionsActive(0)
            chkStrOptionsActive(1) = True
            chkOptions(1).Visible = chkStrOptionsFlag And chkStrOptionsActive(1)
            If BatchMode = True Then
                chkOptions(1).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                chkOptions(1).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            chkOptions(1).SendToBack()
            ' Options 2, 4 and 5 are marked inactive, and their settings are forced on every Load.
            ' Under Option Strict Off the numeric values convert to CheckState: 0 becomes
            ' Unchecked and 1 becomes Checked, so box 5 always shows checked.
            RunJuleaDLL = 0
            chkStrOptionsActive(2) = False
            chkOptions(2).Visible = chkStrOptionsFlag And chkStrOptionsActive(2)
            chkOptions(2).Visible = False
            chkOptions(2).CheckState = RunJuleaDLL
            chkOptions(2).SendToBack()
            chkStrOptionsActive(3) = True
            chkOptions(3).Visible = chkStrOptionsFlag And chkStrOptionsActive(3)
            If NoACCDF = True Then
                chkOptions(3).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                chkOptions(3).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            chkOptions(3).SendToBack()
            VariablePoissons = 0
            chkStrOptionsActive(4) = False
            chkOptions(4).Visible = chkStrOptionsFlag And chkStrOptionsActive(4)
            chkOptions(4).CheckState = VariablePoissons
            chkOptions(4).SendToBack()
            StraightLineModel = 1
            chkStrOptionsActive(5) = False
            chkOptions(5).Visible = chkStrOptionsFlag And chkStrOptionsActive(5)
            chkOptions(5).CheckState = StraightLineModel
            chkOptions(5).SendToBack()
            chkStrOptionsActive(6) = True
            chkOptions(6).Visible = chkStrOptionsFlag And chkStrOptionsActive(6)
            If NoOutFiles = True Then
                chkOptions(6).CheckState = System.Windows.Forms.CheckState.Checked
            Else
                chkOptions(6).CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            chkOptions(6).SendToBack()

        Catch ex As Exception

            Dim ErrorMessage As String = ex.Message & Environment.NewLine & Environment.NewLine & ex.StackTrace & Environment.NewLine & Environment.NewLine
            MsgBox(ErrorMessage)

        End Try

    End Sub
    ''' <summary>
    ''' Closing is cancelled in two cases: a design is running (DesigningStr), or QuerySave returns
    ''' vbCancel in Action. The Cancel flag is written to eventArgs only at the end. If an exception is
    ''' raised before that, eventArgs.Cancel keeps its incoming value, which is False unless another
    ''' handler changed it, and the window closes.
    ''' </summary>
    Private Sub frmStructure_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Cancel starts from the incoming value but is reset to False inside the Try. Only the two
        ' cases described above set it again.
        Dim Cancel As Boolean = eventArgs.Cancel

        Dim Action As Short

        Try

            Cancel = False
            If DesigningStr = True Then
                S = "The structure window should not be closed" & NL
                S = S & "while a design is in progress because NIKE3D" & NL
                S = S & "may be left idle in memory." & NL2
                S = S & "Please wait for the design to finish or press" & NL
                S = S & "the Interrupt Design button before closing" & NL
                S = S & "the window."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Design in Progress")
                Cancel = True
            Else
                QuerySave(Action)
                ' Only an Action of vbCancel keeps the window open; any other value lets the close go
                ' ahead.
                If Action = vbCancel Then Cancel = True
            End If

            eventArgs.Cancel = Cancel

        Catch ex As Exception

            Dim ErrorMessage As String = ex.Message & Environment.NewLine & Environment.NewLine & ex.StackTrace & Environment.NewLine & Environment.NewLine
            MsgBox(ErrorMessage)

        End Try

    End Sub
    Private Sub frmStructure_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed

        Try
            ' Clearing ReturnFromAircraftDemo stops a later Activated from calling cmdDemo_Click
            ' to go back again.
            ReturnFromAircraftDemo = False
            picStructure.Visible = False
            ' frmStartup takes this window's last position before it is shown again, so the window
            ' being reopened does not jump.
            frmStartup.Left = Me.Left
            frmStartup.Top = Me.Top
            frmStartup.Visible = True
            FileClose(9)
            tmrElapsedSet(False)
        Catch ex As Exception
            Dim ErrorMessage As String = ex.Message & Environment.NewLine & Environment.NewLine & ex.StackTrace & Environment.NewLine & Environment.NewLine
            MsgBox(ErrorMessage)
        End Try

    End Sub

End Class

' Handles the structure form's section list and picture box. LoadlstStrFiles fills the list from
' the job's section names. Choosing an entry may ask to save, then switches FEDFAA1.ISect, reloads
' that section's data and redraws. A reentry flag stops the handler's own SelectedIndex writes
' from repeating the switch. MouseUp stores the pointer position, and a double-click on the
' picture replays a mouse-down there. PrintinBox draws centred text in a framed white box, and
' every handler shows errors as the message plus stack trace.
Option Strict Off
Option Explicit On
Imports OblaRo
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmStructure
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the names for sections 1 to NSects and then selects the current section. Setting
    ''' SelectedIndex raises SelectedIndexChanged, so that handler runs as part of loading.
    ''' </summary>
    Private Sub LoadlstStrFiles()
        Dim i As Integer
        Dim ErrMsg As String

        ' Loads the list of all available structures.
        ' =========================================
        Try
            With lstStrFiles
                lstStrFiles.Items.Clear()
                For i = 1 To FEDFAA1.NSects
                    FEDFAA1.SS = FEDFAA1.jobSectName(i)
                    ' Listing stops at the first blank name. For example, with NSects = 5 and name
                    ' 3 blank, only two entries appear.
                    If FEDFAA1.SS = "" Then Exit For
                    lstStrFiles.Items.Add((FEDFAA1.SS))
                Next i

                ' ISect counts from 1 and the list counts from 0, so ISect = 2 selects the second
                ' entry.
                lstStrFiles.SelectedIndex = FEDFAA1.ISect - 1
            End With
        Catch ex As Exception
            ' The error text is the message, a blank line, the stack trace and another blank line,
            ' shown in an OK-only box.
            ErrMsg = ex.Message
            ErrMsg = ErrMsg & Environment.NewLine & Environment.NewLine
            ErrMsg &= ex.StackTrace
            ErrMsg = ErrMsg & Environment.NewLine & Environment.NewLine
            MsgBox(ErrMsg, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub lblStatus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblStatus.Click
        Exit Sub
    End Sub

    Private Sub lstStrFiles_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstStrFiles.SelectedIndexChanged
        ' Select a different structure from the list of available structures.
        ' ==================================================================
        Dim SaveAnswer As Short
        Dim ErrMsg As String

        Try
            modWindows.HMA_CDF_Calc = False
            modWindows.buttonCDFgraph = False

            ' Layer 1 gets a minimum thickness of 5 only when the selected section's codes are 1
            ' and 18; otherwise it gets 4.
            If jobLCode(lstStrFiles.SelectedIndex + 1, 1) = 1 And jobLCode(lstStrFiles.SelectedIndex + 1, 2) = 18 Then
                ThickMin(1) = 5
            Else
                ThickMin(1) = 4
            End If

            FEDFAA1.KeepResults = False
            If lstStrFilesNoRepeat = False Then
                lstStrFilesNoRepeat = True

                ' The save query is asked only in interactive use, and not while the save button
                ' reads "&Interrupt Design".
                If (Not BatchMode) And (cmdSaveStr.Text <> "&Interrupt Design") Then

                    QuerySave(SaveAnswer)
                End If
                ' An answer of vbCancel keeps the current section. SaveAnswer stays 0 when no query was
                ' made, so batch runs and running designs always switch.
                If SaveAnswer <> vbCancel Then

                    ' Converts the zero-based list index back to the one-based section number.
                    FEDFAA1.ISect = lstStrFiles.SelectedIndex + 1

                    ' Section data is loaded first, so the advisory check and the drawing both see
                    ' the new section.
                    FEDFAA1.SetCurrentSectData()
                    CheckAdvisoryRequirements() ' the P-208 note of the section now shown
                    DrawStructure()

                End If
            End If
            ' When the user cancels, ISect is unchanged and the caption still names the previous
            ' section.
            FEDFAA1.frmStructureCaption = "DORRERO - Modify and Design Section " & FEDFAA1.SectName & " in Job " & FEDFAA1.JobName
            Me.Text = FEDFAA1.frmStructureCaption


            ' After a cancel, this puts the list back on the previous section.
            lstStrFiles.SelectedIndex = FEDFAA1.ISect - 1
            lstStrFilesNoRepeat = False
            If FEDFAA1.DesignType = 1 Then
                ' For example, NPLayers = 4 gives IterLayerChosen = 3.
                IterLayerChosen = FEDFAA1.NPLayers - 1
            ElseIf FEDFAA1.DesignType = ePCC Or FEDFAA1.DesignType = 3 Then 'SuPAVE
                IterLayerChosen = 1
            Else
                IterLayerChosen = 1 'This value is for GARMETIXRigid
            End If

            ' This draw runs on every pass, including cancelled switches and nested calls, and
            ' comes after IterLayerChosen is set.
            DrawStructure()
        Catch ex As Exception
            ErrMsg = ex.Message
            ErrMsg = ErrMsg & Environment.NewLine & Environment.NewLine
            ErrMsg &= ex.StackTrace
            ErrMsg = ErrMsg & Environment.NewLine & Environment.NewLine
            MsgBox(ErrMsg, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub lstStrFiles_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstStrFiles.DoubleClick
        Try
            ' A double-click on a list entry does exactly what the modify button does.
            cmdModifyStr_Click(eventSender, eventArgs)
        Catch ex As Exception
            Dim ErrMsg As String = ex.Message
            ErrMsg = ErrMsg & Environment.NewLine & Environment.NewLine
            ErrMsg &= ex.StackTrace
            ErrMsg = ErrMsg & Environment.NewLine & Environment.NewLine
            MsgBox(ErrMsg, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub picStructure_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picStructure.DoubleClick
        Try
            If ModifyingStr Then
                Exit Sub
            End If
            ' Replays a left-button mouse-down at the coordinates saved by the last MouseUp, with
            ' zero clicks and zero wheel delta.
            picStructure_MouseDown(picStructure, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, CInt(MouseX), CInt(MouseY), 0))
        Catch ex As Exception
            Dim ErrMsg As String = ex.Message
            ErrMsg = ErrMsg & Environment.NewLine & Environment.NewLine
            ErrMsg &= ex.StackTrace
            ErrMsg = ErrMsg & Environment.NewLine & Environment.NewLine
            MsgBox(ErrMsg, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub picStructure_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picStructure.MouseUp
        Try
            ' Saved for picStructure_DoubleClick, which gets no coordinates of its own.
            MouseX = e.X
            MouseY = e.Y
        Catch ex As Exception
            Dim ErrMsg As String = ex.Message
            ErrMsg = ErrMsg & Environment.NewLine & Environment.NewLine
            ErrMsg &= ex.StackTrace
            ErrMsg = ErrMsg & Environment.NewLine & Environment.NewLine
            MsgBox(ErrMsg, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub PrintinBox(ByRef S As String, ByRef xL As Short, ByRef yT As Short, ByRef xR As Short, ByRef yB As Short, ByRef gr As System.Drawing.Graphics)
        Dim xPos, yPos As Double
        Dim TextBrush As System.Drawing.SolidBrush
        Dim BoxFont As System.Drawing.Font
        Dim ErrMsg As String

        Try
            BoxFont = New System.Drawing.Font("MS Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
            TextBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
            With picStructure
                ' The box is raised by 7.5% of the font height. For a font height of 20, the top
                ' moves up 1.5 and the height grows by 1.5.
                FEDFAA1.Temp = BoxFont.Height * 0.075
                gr.FillRectangle(System.Drawing.Brushes.White, xL, yT - FEDFAA1.Temp, xR - xL, (yB - yT) + FEDFAA1.Temp)
                gr.DrawRectangle(System.Drawing.Pens.Black, xL, yT - FEDFAA1.Temp, xR - xL, (yB - yT) + FEDFAA1.Temp)
                ' Temp is reused to hold the text width.
                FEDFAA1.Temp = gr.MeasureString(S, BoxFont).Width
                ' Centres the text horizontally. With xL = 100, xR = 300 and a width of 80, xPos
                ' is 160, and the text's top edge sits at yT.
                xPos = (xL + xR - FEDFAA1.Temp) * 0.5
                yPos = yT
                gr.DrawString(S, BoxFont, System.Drawing.Brushes.Black, xPos, yPos)
            End With
            BoxFont.Dispose()
            TextBrush.Dispose()
        Catch ex As Exception
            ErrMsg = ex.Message
            ErrMsg = ErrMsg & Environment.NewLine & Environment.NewLine
            ErrMsg &= ex.StackTrace
            ErrMsg = ErrMsg & Environment.NewLine & Environment.NewLine
            MsgBox(ErrMsg, MsgBoxStyle.OkOnly)
        End Try
    End Sub
End Class

' Runs the structure window's buttons: structure life computation, opening the aircraft window,
' closing the form, help, and switching modify mode on and off. Life runs either one section
' through cmdAddDelete_Click or, in batch mode, walks the section list from the current selection:
' it designs each one, waits for the design to finish, optionally appends timing and thickness
' logs, then saves. Flags in FEDFAA1 (BatchSect, BatchRunning, LifeComputation, DesigningStr,
' PrintResults) carry the run state between these handlers and the design code. Modify mode
' disables the list and the other action buttons until a second click passes CheckStr.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmStructure
	Inherits System.Windows.Forms.Form
	
	Private Sub cmdLife_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLife.Click
		Dim PromptStr As String
		Try
			
			' The logs further down are written only if PrintResults is True when checked after
			' each design, so all three print flags start cleared.
			FEDFAA1.PrintResults = False
			FEDFAA1.PrintResults13 = False
			FEDFAA1.PrintResultsCDF = False
			
			' The current tooltip is kept so the batch path can put it back when the batch ends.
			PromptStr = ToolTip1.GetToolTip(lblStatus)
			ToolTip1.SetToolTip(lblStatus, "Elapsed Time, hh:mm:ss")
			Dim DateStart, DateSectStart As Date
			DateStart = Now
			
			If CDF.BatchMode Then
				' BatchSect is False only for the first section; it becomes True after each save,
				' at the bottom of the loop.
				FEDFAA1.BatchSect = False
				FEDFAA1.BatchRunning = True
				CDF.BatchRunTimeSelected = 0
				Dim i As Short
				Dim OriginalSelIndex As Short = lstStrFiles.SelectedIndex
				' The loop starts at the current selection, so sections above it in the list are
				' not run.
				For i = OriginalSelIndex To lstStrFiles.Items.Count - 1
					DateSectStart = Now 'Do not remove this line. It is used in printing times.
					lstStrFiles.SelectedIndex = i 'Fires frmStructure.SelectIndexChanged unless DesignStr = called directly
					'Below is the portion of cmdAddDelete_Click that calls the design procedure when users clicks Design Structure button.
					cmdAddDelete_Click(eventSender, eventArgs)
					' Spins the message loop until the design started by cmdAddDelete_Click clears
					' DesigningStr, so the section is finished before its results are written and saved
					' and the next one is selected.
					Do : System.Windows.Forms.Application.DoEvents() : Loop While FEDFAA1.DesigningStr = True
					Dim TimeFileNum, ThickFileNum As Integer
					Dim CoverMessage As String
					Dim AC As Short
					If FEDFAA1.PrintResults Then '013.
						TimeFileNum = FreeFile()
						FileOpen(9, "Time" & FEDFAA1.JobName & ".txt", OpenMode.Append)
						PrintLine(9, FEDFAA1.LPad(12, "cmdLife_C   ") & _
								 FEDFAA1.LPad(10, "Aircraft") & _
								 FEDFAA1.LPad(10, "Gear_Load") & _
								 FEDFAA1.LPad(10, "Tire_Load") & _
								 FEDFAA1.LPad(15, "Job") & _
								 FEDFAA1.LPad(9, "Section") & _
								 FEDFAA1.LPad(12, "CDF") & _
								 FEDFAA1.LPad(24, Now))
						For AC = 1 To FEDFAA1.NAC + FEDFAA1.NextraAC
							' One row per aircraft, counting NAC + NextraAC. Tire load is GearLoad
							' / NTires; for example, 100,000 over 4 tires prints as 25,000.
							PrintLine(9, FEDFAA1.LPad(3, CStr(AC)) & _
										FEDFAA1.LPad(19, FILEPROC.CallAC(AC).ACname) & _
										FEDFAA1.LPad(10, VB6.Format(FILEPROC.CallAC(AC).GearLoad, "#,##0,000")) & _
										FEDFAA1.LPad(10, VB6.Format(FILEPROC.CallAC(AC).GearLoad / FILEPROC.CallAC(AC).NTires, "#,##0,000")) & _
										FEDFAA1.LPad(15, FEDFAA1.JobName) & _
										FEDFAA1.LPad(9, FEDFAA1.SectName) & _
										FEDFAA1.LPad(12, VB6.Format(FEDFAA1.gCDF(AC), "##,##0.00000")))
						Next AC
						' Section time in seconds, shown below in minutes; for example, 90 s
						' prints as 1.50 min.
						FEDFAA1.tdiff = DateDiff(DateInterval.Second, DateSectStart, Now)
						PrintLine(9, StrDup(103, "-"))
						' Overlay runs report OverlayLife; all others report LifeStr.
						If FEDFAA1.OverlayRigOnRig Then
							CoverMessage = "  OverlayLife: " & FEDFAA1.LPad(8, VB6.Format(FEDFAA1.OverlayLife, "#,##0.000"))
						Else
							CoverMessage = "  Life: " & FEDFAA1.LPad(8, VB6.Format(FEDFAA1.LifeStr, "#,##0.000"))
						End If
						PrintLine(9, FEDFAA1.LPad(4, "") & " Thickness = " & FEDFAA1.LPad(5, CStr(System.Math.Round(FEDFAA1.Thick(1), 2))) & " LifeStr = " & FEDFAA1.LPad(14, CStr(System.Math.Round(FEDFAA1.LifeStr, 5))) & FEDFAA1.LPad(22, " PCC_CDF =  ") & FEDFAA1.LPad(9, CStr(System.Math.Round(CDFPic, 5))) & FEDFAA1.LPad(12, VB6.Format(FEDFAA1.tdiff / 60, "##,##0.00")) & " min.")
						PrintLine(9, StrDup(103, "^"))
						PrintLine(9, "")
						FileClose(9)
						ThickFileNum = FreeFile()
						FileOpen(ThickFileNum, "Thick" & FEDFAA1.JobName & ".txt", OpenMode.Append)
						PrintLine(ThickFileNum, "Job: " & FEDFAA1.JobName & "   Sect: " & FEDFAA1.LPad(8, FEDFAA1.SectName) & " Thick: " & FEDFAA1.LPad(8, VB6.Format(FEDFAA1.Thick(1), "###.0000")) & "  CDF: " & FEDFAA1.LPad(8, VB6.Format(CDFPic, "##0.000")) & CoverMessage & "  Time: " & FEDFAA1.LPad(8, VB6.Format(FEDFAA1.tdiff / 60, "##0.00")) & " min.  LED13  " & Format(FEDFAA1.LEDFAA13Thick, "###.0000"))
						FileClose(ThickFileNum)
					End If
					' If Designed still holds the same sentinel that cmdModifyStr_Click assigns,
					' the loop stops before saving. The batch total is still logged and the
					' original selection restored.
					If FEDFAA1.Designed = #11/1/1971# Then Exit For
					
					cmdSaveStr_Click(eventSender, eventArgs)
					FEDFAA1.BatchSect = True
				Next i
				If FEDFAA1.PrintResults Then
					'013.
					FileOpen(9, "Time" & FEDFAA1.JobName & ".txt", OpenMode.Append)
					FEDFAA1.tdiff = DateDiff(DateInterval.Second, DateStart, Now)
					' The batch seconds are split into hh:mm:ss; for example, 3725 s gives 1 h,
					' (3725 - 3600) \ 60 = 2 min and 5 s, shown as 01:02:05.
					Dim Hours As Long = FEDFAA1.tdiff \ 3600
					Dim Minutes As Long = (FEDFAA1.tdiff - (Hours * 3600)) \ 60
					Dim Seconds As Long = ((FEDFAA1.tdiff - (Hours * 3600) - (Minutes * 60)) Mod 3600)
					Dim Message As String = FEDFAA1.LPad(6, VB6.Format(Hours, "##,#00")) & ":" & VB6.Format(Minutes, "00") & ":" & VB6.Format(Seconds, "00")
					PrintLine(9, "Batch Execution Time (hh:mm:ss)  " & Message)
					FileClose(9)
					Dim file As Integer = FreeFile()
					FileOpen(file, "Thick" & FEDFAA1.JobName & ".txt", OpenMode.Append)
					PrintLine(file, "")
					PrintLine(file, " Time:" & Message)
					PrintLine(file, "")
					PrintLine(file, "")
					FileClose(file)
				End If
				ToolTip1.SetToolTip(lblStatus, PromptStr)
				ETimeMessage = "ETimeStop"
				'Go back to the original section selected.
				Application.DoEvents()
				lstStrFiles.SelectedIndex = OriginalSelIndex
				FEDFAA1.BatchSect = False
				FEDFAA1.BatchRunning = False
				Beep()
				Exit Sub
			End If
			
			' The single-section path needs at least one aircraft; otherwise it warns and runs
			' nothing.
			If FEDFAA1.NAC = 0 Then
				FEDFAA1.S = "There are no aircraft in" & FEDFAA1.NL
				FEDFAA1.S = FEDFAA1.S & "job " & FEDFAA1.JobName & " section " & FEDFAA1.SectName & "."
				FEDFAA1.Ret = FEDFAA1.MsgBoxDQ(FEDFAA1.S, MsgBoxStyle.OkOnly, "Structure Life")
				Exit Sub
			End If
			
			' LifeComputation is True only for the duration of the design call, then LifeFinished
			' marks that a life run completed.
			FEDFAA1.LifeComputation = True
			
			cmdAddDelete_Click(eventSender, eventArgs)
			
			FEDFAA1.LifeComputation = False
			FEDFAA1.LifeFinished = True
			
			ToolTip1.SetToolTip(lblStatus, "Total Time, secs; Response Computation Time, secs")
			
		Catch ex As Exception
			' As in every handler here, errors are shown with their stack trace in a message box
			' instead of being passed on.
			Dim message As String
			message = ex.Message
			message &= Environment.NewLine & Environment.NewLine
			message &= ex.StackTrace
			message &= Environment.NewLine & Environment.NewLine
			MsgBox(message)
		End Try
	End Sub
	
	Private Sub cmdAircraft_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAircraft.Click
		Try
			tmrElapsedSet(False)
			
			frmLoadFile.DefInstance.Show()
		Catch ex As Exception
			Dim message As String
			message = ex.Message
			message &= Environment.NewLine & Environment.NewLine
			message &= ex.StackTrace
			message &= Environment.NewLine & Environment.NewLine
			MsgBox(message)
		End Try
	End Sub
	
	Private Sub cmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
		Try
			Me.Close()
		Catch ex As Exception
			Dim message As String
			message = ex.Message
			message &= Environment.NewLine & Environment.NewLine
			message &= ex.StackTrace
			message &= Environment.NewLine & Environment.NewLine
			MsgBox(message)
		End Try
	End Sub
	
	Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
		Try
			' Help is reached by sending an F1 keystroke, so the form's usual F1 help handling
			' runs.
			SendKeys.Send("{F1}")
		Catch ex As Exception
			Dim message As String
			message = ex.Message
			message &= Environment.NewLine & Environment.NewLine
			message &= ex.StackTrace
			message &= Environment.NewLine & Environment.NewLine
			MsgBox(message)
		End Try
		
	End Sub
	
	''' <summary>
	''' Holds LCode(1) from when modify mode started, so that ending modify mode can tell whether
	''' the top layer code changed.
	''' </summary>
	Dim FirstLCodeAtModify As Short
	Private Sub cmdModifyStr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdModifyStr.Click
		Dim AbortModify As Boolean
		Try
			modWindows.HMA_CDF_Calc = False
			CheckAdvisoryRequirements()
			
			' Modify mode cannot be toggled while a layer add or delete is in progress.
			If AddingDeletingLayer Then Exit Sub
			
			If JobName = "Samples" Then
				S = "Structures in Job Samples cannot" & NL
				S = S & "be changed. They are included" & NL
				S = S & "only for building new structures." & NL2
				S = S & "Use Copy Section in the Startup" & NL
				S = S & "window to create a new structure."
				Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Structure in Job Samples")
				Exit Sub
			End If
			
			' The same button enters modify mode on the first click and leaves it on the next.
			If Not ModifyingStr Then
				ModifyingStr = True
				Me.Text = "DORRERO - Modifying Section " & SectName & " in Job " & JobName
				' Designed gets a sentinel so a batch life run can tell that this section has not
				' been designed since it was modified.
				Designed = #11/1/1971# 'Next AC not yet designed
				cmdModifyStr.Text = "&End Modify"
				ModifyFileIndex = lstStrFiles.SelectedIndex
				lstStrFiles.Enabled = False
				cmdAddDelete.Text = "&Add/Delete Layer"
				' Save, Back, Aircraft and Life stay disabled while modifying; the else branch
				' turns all four back on.
				cmdSaveStr.Enabled = False
				cmdBack.Enabled = False
				cmdAircraft.Enabled = False
				cmdLife.Enabled = False
				FirstLCodeAtModify = LCode(1)
				lblStatus.Text = "Modifying" & NL & "Structure"
			Else
				' CheckStr sets AbortModify by reference. On True the handler returns while still
				' in modify mode, with the controls still disabled.
				CheckStr(AbortModify) 'Checks to see that concrete is on gravel.
				If AbortModify = True Then 'Run is aborted. Go back and modify the structure, so that concrete is NOT on GRAV.
					Exit Sub
				End If
				cmdModifyStr.Text = cmdModifyStrCaption
				ModifyingStr = False
				Me.Text = frmStructureCaption
				lstStrFiles.Enabled = True
				cmdAddDelete.Text = "&Design Structure"
				cmdSaveStr.Enabled = True
				cmdBack.Enabled = True
				cmdAircraft.Enabled = True
				cmdLife.Enabled = True
				
				' The iteration layer is reset only if the first layer code changed. DesignType 1
				' picks NPLayers - 1 (five layers give 4); every other type picks 1.
				If FirstLCodeAtModify <> LCode(1) Then
					If DesignType = 1 Then 'Rigid Overlay
						IterLayerChosen = NPLayers - 1
						'Rigid Overlay does not work with Multi-iterations.
					ElseIf DesignType = ePCC Or DesignType = 3 Then 'Flexible Bottom Layer
						IterLayerChosen = 1
						'Flexible Bottom Layer does not work with Multi-iterations.
					Else
						IterLayerChosen = 1
					End If
				End If
				' The drawing is refreshed only on leaving modify mode, after the checks and
				' resets above.
				DrawStructure()
				lblStatus.Text = lblStatusCaption
			End If
		Catch ex As Exception
			Dim message As String
			message = ex.Message
			message &= Environment.NewLine & Environment.NewLine
			message &= ex.StackTrace
			message &= Environment.NewLine & Environment.NewLine
			MsgBox(message)
		End Try
	End Sub
	
End Class

' Draws a layered pavement diagram into picStructure, using the layer arrays (Thick, Modulus,
' LCode, RCon) and the design flags. It draws a header of job name, design life and, for
' rigid-on-rigid overlays, SCI and %CDFU boxes. Below that it draws column headings, one
' proportionally scaled coloured box per layer with material, thickness and modulus labels, a
' summary line, and, unless the design is standard, a "Non-Standard" note. Box and label
' coordinates are written to variables declared outside the method, so they persist after the
' call. KeepResults, once set here, keeps later redraws on the results summary.
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmStructure
	Inherits System.Windows.Forms.Form
	
	
	' *******************************************************************************
	'  procedure name: DrawStructure
	'
	'  calls:
	'
	'  called by:   PerformFatigueAnalysis or PerformIterativeDesign
	'               frmStructure_Resize
	'
	'  purpose:     draw the structure
	'
	'  passed variables:
	'       Name        Type    Purpose
	'       ________    ____    _______
	'       none
	'
	'  returns:     none
	'
	'  complete:    yes
	' *******************************************************************************
	Sub DrawStructure()
		
		Dim S1 As String
		Dim S2 As String
		Dim S3 As String
		Dim Index, LC As Short
		Dim MaxIndex As Single
		Dim xMat, xMod, xThick As Single
		Dim xValue, yValue As Double
		Dim MinBoxHeight As Single
		Dim BoxHeight, Space, Width, Width2 As Single
		Dim BkColor As System.Drawing.Color
		Dim PenBrush As System.Drawing.Brush
		Dim FontSize2 As Object
		Dim SubgradeFraction As Single
		Dim LabelHeight As Single
		Dim TotThick, TotThickDraw, TrueThick As Single
		Dim StructureHeight, Scale As Single
		Dim yTemp As Single
		Dim Height As Single
		Dim yStart As Single
		Dim MaxThick As Double
		Dim NoteWidth, JobWidth As Single
		
		'** Create an autoredraw graphics object...
		Dim Gr1 As System.Drawing.Graphics = FEDFAA1.CreateAutoRedrawGraphicsPictureBox(picStructure)
		' Pen, fonts, brushes and the graphics object are all disposed in the Finally block, which
		' also runs after the early Exit Sub for a standard structure.
		Dim Pen1 As New System.Drawing.Pen(System.Drawing.Color.Black, 1)
		Dim LabelFont As New System.Drawing.Font("MS Sans Serif", 10, System.Drawing.FontStyle.Bold)
		Dim StructureFont As New System.Drawing.Font("MS Sans Serif", 8, System.Drawing.FontStyle.Bold)
		Dim FillBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
		' Hatched black-on-pale fill, used instead of the solid layer colour for layers whose
		' LCode is 4.
		Dim CrossBrush As New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.DiagonalCross, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(252, 255, 191))
		Dim sgFormat As New System.Drawing.StringFormat()
		Dim XBuffer As Single = 5
		
		Try
			
			Space = 5
			sgFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft
			
			With picStructure
				' Must run before any DesignType test below, since the subgrade label, summary
				' text and note rules all branch on it.
				Call FEDFAA1.SetDesignType()  'sets the variable DesignType
				
				BkColor = .BackColor
				Gr1.Clear(BkColor)
				PenBrush = Pen1.Brush
				
				'***** arrange picture box coordinates *****
				
				xLeft = 0
				xWidth = .ClientRectangle.Width
				xRight = xLeft + xWidth
				
				yTop = 0
				yHeight = .ClientRectangle.Height
				yBottom = yTop + yHeight
				
				
				' The structure spans 7% to 93.8% of the box width; the left margin holds the
				' "-->" marker for the iterated layer.
				xLeftStr = xLeft + xWidth * 0.07F
				xRightStr = xLeft + xWidth * 0.938F
				xWidthStr = xRightStr - xLeftStr
				
				'***** begin with label *****
				FontSize2 = .Font.Size
				
				LabelHeight = LabelFont.Height
				
				' S2 holds only the job and section text that is drawn. S1 gathers the whole
				' header line and is only measured, so the group of header boxes can be centred as
				' one unit.
				S2 = JobName & "   " & jobSectName(FEDFAA1.ISect)
				S1 = S2
				S1 = S1 & " Des. Life = " & VB6.Format(Life, "0")
				
				If OverlayRigOnRig Then
					S1 = S1 & " SCI = " & VB6.Format(SCIB, "0") & " "
					S1 = S1 & " %CDFU = " & VB6.Format(LifeExistPCC, "0") & " "
				End If
				
				Width = Gr1.MeasureString(S1, LabelFont).Width
				
				'*** Get width of a space
				Space = Gr1.MeasureString("   ", LabelFont).Width
				Width = Width + Space
				
				' Allows for the two extra gaps between the Life, SCI and %CDFU boxes in the
				' overlay case.
				If OverlayRigOnRig Then Width = Width + 2 * Space
				
				' Centre the header if it fits with a space to spare. Otherwise shift it so its
				' right end sits one Space inside the box. For example, with xWidth 600, Width 650
				' and Space 10, xValue = -60 and the text ends at 590.
				If Width + Space <= xWidth Then
					xValue = xLeft + (xWidth - Width) * 0.5
				Else
					xValue = xLeft + (xWidth - Width - Space)
				End If
				
				yValue = LabelFont.Height * 0.3
				
				If OverlayRigOnRig Then
					'*** get width of S2
					JobWidth = Gr1.MeasureString(S2, LabelFont).Width
					' A job name wider than 170 pushes the header left by the excess; a JobWidth
					' of 200 moves it 30 units left.
					If JobWidth > 170 Then
						xValue = xValue - (JobWidth - 170)
					End If
				End If
				
				Gr1.DrawString(S2, LabelFont, FillBrush, xValue, yValue)
				
				' The life box starts XBuffer past the drawn job text. Until it is converted
				' below, xRightLife holds a width, not a right edge, because FillRectangle takes
				' width and height.
				xLeftLife = xValue + XBuffer + Gr1.MeasureString(S2, LabelFont).Width
				
				S2 = " Des. Life = " & VB6.Format(Life, "0") & " "
				yTopLife = yValue
				xRightLife = Gr1.MeasureString(S2, LabelFont).Width + XBuffer
				
				'*** Compute height of rectangle
				yBottomLife = Gr1.MeasureString(S2, LabelFont).Height
				
				Gr1.FillRectangle(Brushes.White, xLeftLife, yTopLife, xRightLife, yBottomLife)
				Gr1.DrawRectangle(Pen1, xLeftLife, yTopLife, xRightLife, yBottomLife)
				Gr1.DrawString(S2, LabelFont, FillBrush, xLeftLife, yTopLife)
				
				' Converts the stored width into the life box's right edge, so the SCI box can
				' start one Space after it.
				xRightLife = xRightLife + xLeftLife
				yBottomLife = yBottomLife
				
				
				' Zeroed so that, when there is no overlay, no stale SCI box coordinates remain
				' from an earlier call.
				xLeftSCIB = 0
				xRightSCIB = 0
				yBottomSCIB = 0
				yTopSCIB = 0
				
				If OverlayRigOnRig Then
					xLeftSCIB = xRightLife + Space
					S2 = " SCI = " & VB6.Format(SCIB, "0") & " "
					xRightSCIB = xLeftSCIB + Gr1.MeasureString(S2, LabelFont).Width
					
					yBottomSCIB = yBottomLife
					yTopSCIB = yTopLife
					
					Gr1.FillRectangle(Brushes.White, xLeftSCIB, yTopSCIB, Gr1.MeasureString(S2, LabelFont).Width, yBottomSCIB)
					Gr1.DrawRectangle(Pen1, xLeftSCIB, yTopSCIB, Gr1.MeasureString(S2, LabelFont).Width, yBottomSCIB)
					Gr1.DrawString(S2, LabelFont, FillBrush, xLeftSCIB, yTopSCIB)
					
					' set the coordinates of the percent consumed undercut standard bars
					xLeftPcntCDFU = 0
					xRightPcntCDFU = 0
					yBottomPcntCDFU = 0
					yTopPcntCDFU = 0
					
					xLeftPcntCDFU = xRightSCIB + Space
					S2 = " %CDFU = " & VB6.Format(LifeExistPCC, "0") & " "
					' The right edge includes XBuffer, to match the width drawn below.
					xRightPcntCDFU = xLeftPcntCDFU + Gr1.MeasureString(S2, LabelFont).Width + XBuffer
					yBottomPcntCDFU = yBottomLife
					yTopPcntCDFU = yTopLife
					
					Gr1.FillRectangle(Brushes.White, xLeftPcntCDFU, yTopPcntCDFU, Gr1.MeasureString(S2, LabelFont).Width + XBuffer, yBottomPcntCDFU)
					Gr1.DrawRectangle(Pen1, xLeftPcntCDFU, yTopPcntCDFU, Gr1.MeasureString(S2, LabelFont).Width + XBuffer, yBottomPcntCDFU)
					Gr1.DrawString(S2, LabelFont, FillBrush, xLeftPcntCDFU, yTopPcntCDFU)
					
				End If
				
				
				'*** Get height of rectangle
				Height = yBottomLife + 5
				
				'*** ************************************************
				'*** labels and boxes for structure layer properties
				
				'*** Labels
				LabelHeight = Gr1.MeasureString(S1, StructureFont).Height
				' The material, thickness and modulus columns are centred at 20%, 50% and 80% of
				' the structure width, and each is nominally 20% wide.
				xMat = xLeftStr + xWidthStr * 0.2
				xThick = xLeftStr + xWidthStr * 0.5
				xMod = xLeftStr + xWidthStr * 0.8
				Width2 = xWidthStr * 0.2
				xLeftThick = xThick - Width2 * 0.5
				xRightThick = xLeftThick + Width2
				xLeftMod = xMod - Width2 * 0.5
				xRightMod = xLeftMod + Width2
				
				yValue = Height + 5
				S1 = "Layer"
				xValue = xMat - (Gr1.MeasureString(S1, StructureFont).Width * 0.5)
				Gr1.DrawString(S1, StructureFont, FillBrush, xValue, yValue)
				
				S1 = "Thickness"
				xValue = xThick - (Gr1.MeasureString(S1, StructureFont).Width * 0.5)
				Gr1.DrawString(S1, StructureFont, FillBrush, xValue, yValue)
				
				S1 = "Modulus or R"
				xValue = xMod - (Gr1.MeasureString(S1, StructureFont).Width * 0.5)
				Gr1.DrawString(S1, StructureFont, FillBrush, xValue, yValue)
				
				yValue = yValue + LabelHeight
				S1 = "Material"
				
				xValue = xMat - (Gr1.MeasureString(S1, StructureFont).Width * 0.5)
				Gr1.DrawString(S1, StructureFont, FillBrush, xValue, yValue)
				
				S1 = "(" & UnitsOut.inchName & ")"
				xValue = xThick - (Gr1.MeasureString(S1, StructureFont).Width * 0.5)
				Gr1.DrawString(S1, StructureFont, FillBrush, xValue, yValue)
				
				S1 = " (" & UnitsOut.psiMPaName & ")"
				xValue = xMod - (Gr1.MeasureString(S1, StructureFont).Width * 0.5)
				Gr1.DrawString(S1, StructureFont, FillBrush, xValue, yValue)
				
				'*** Get size of individual layer(s) on screen
				yStart = yValue + LabelHeight * 0.3
				' Together with the next line this gives StructureHeight = 0.88 × (yHeight −
				' yStart); for example, yHeight 500 and yStart 60 give 387.2.
				yTemp = (yHeight - yStart) * 0.88 / yHeight
				StructureHeight = yHeight * yTemp
				
				'*** Get total thickness of structure above the subgrade, TotThick
				TotThick = 0
				For Index = 1 To NPLayers - 1
					TotThick = TotThick + Thick(Index)
				Next Index
				'*** Determine a thickness to permit drawing of subgrade, Thick(NPLayers)
				'*** If no thickness specified, assume a thickness to draw that is 15% of
				'*** the total thickness, including subgrade
				
				For Index = 1 To NPLayers - 1
					ThickDraw(Index) = Thick(Index)
				Next Index
				
				SubgradeFraction = 0.15
				' First scale in pixels per thickness unit. For layers totalling 16 with
				' StructureHeight 387.2, Scale = 387.2 / (16 × 1.15) ≈ 21.04.
				Scale = StructureHeight / (TotThick * (1 + SubgradeFraction))
				ThickDraw(NPLayers) = SubgradeFraction * TotThick
				
				LabelHeight = Gr1.MeasureString(S1, StructureFont).Height  'This S1 = Smaller text
				MinBoxHeight = 1.5
				
				'*** in case there is a very thin asphalt layer, ensure that it is
				'*** drawn with a minimum thickness, MinBoxHeight
				For Index = 1 To NPLayers
					' With LabelHeight 13 the minimum box is 19.5 pixels. A 0.5-thick layer (about
					' 10.5 px at Scale 21.04) is widened to a drawn thickness of 19.5 / 21.04 ≈
					' 0.93.
					If ThickDraw(Index) * Scale < LabelHeight * MinBoxHeight Then
						ThickDraw(Index) = LabelHeight * MinBoxHeight / Scale
					End If
				Next Index
				
				TotThickDraw = 0
				For Index = 1 To NPLayers - 1
					TotThickDraw = TotThickDraw + ThickDraw(Index)
				Next Index
				' Rescales with the enlarged drawn total so the stack plus the 15% subgrade band
				' still fills StructureHeight exactly.
				Scale = StructureHeight / (TotThickDraw * (1 + SubgradeFraction))
				ThickDraw(NPLayers) = SubgradeFraction * TotThickDraw
				
				'*** loop to draw structural layers *********************************
				yBoxTop(1) = 0.2F * StructureHeight
				yStart = yBoxTop(1)
				yBoxTop(1) = yStart
				
				For Index = 1 To NPLayers
					
					BoxHeight = ThickDraw(Index) * Scale
					' Each box bottom becomes the next box's top, so the boxes stack without gaps;
					' yBoxTop needs an entry at NPLayers + 1.
					yBoxBottom(Index) = yBoxTop(Index) + ThickDraw(Index) * Scale
					
					If Index = ILayer Then
						FillBrush.Color = LFillColor(LCode(Index))
						FillBrush.Color = Color.Gold
					Else
						With Pen1.Brush
							FillBrush.Color = LFillColor(LCode(Index))
						End With
					End If
					
					If LCode(Index) = 4 Then
						Gr1.FillRectangle(CrossBrush, xLeftStr, yBoxTop(Index), xWidthStr, BoxHeight)
					Else
						Gr1.FillRectangle(FillBrush, xLeftStr, yBoxTop(Index), xWidthStr, BoxHeight)
					End If
					
					yCenter(Index) = (yBoxTop(Index) + yBoxBottom(Index)) * 0.5F
					yBoxTop(Index + 1) = yBoxBottom(Index)
				Next Index
				
				Pen1.Width = 2
				' Interface lines are drawn after all the fills so that no later box paints over
				' them; none is drawn above the first layer.
				For Index = 2 To NPLayers
					Gr1.DrawLine(Pen1, xLeftStr, yBoxTop(Index), xRightStr, yBoxTop(Index))
				Next Index
				
				Pen1.Width = 1
				
				FillBrush.Color = Color.Black
				
				'*** Display layer thickness and modulus, for each layer, inside its box
				For Index = 1 To NPLayers
					
					LC = LCode(Index)
					yTemp = yCenter(Index) - LabelHeight * 0.5F
					yValue = yTemp
					
					If Index = CDF.IterLayerChosen Then
						S1 = "-->"
						Width = Gr1.MeasureString(S1, LabelFont).Width
						' The arrow is centred in the left margin between the picture edge and the
						' structure.
						xValue = (xLeft + xLeftStr - Width) * 0.5
						Gr1.DrawString(S1, LabelFont, FillBrush, xValue, yValue)
					End If
					
					S1 = LayerTypePic(LC)
					Temp = Gr1.MeasureString(S1, StructureFont).Width
					' Material boxes are at least the column width (Width2) and grow to fit longer
					' layer names.
					If Temp < Width2 Then Temp = Width2
					xLeftMat(Index) = xMat - (Temp * 0.5F)
					xRightMat(Index) = xMat + (Temp * 0.5F)
					Gr1.FillRectangle(Brushes.White, xLeftMat(Index), yTemp, Temp, StructureFont.Height)
					Gr1.DrawRectangle(Pen1, xLeftMat(Index), yTemp, Temp, StructureFont.Height)
					Gr1.DrawString(S1, StructureFont, FillBrush, xMat - (Gr1.MeasureString(S1, StructureFont).Width * 0.5), yTemp)
					
					' do not display thickness for subgrade if non-standard thickness is permitted
					'        (Check later, since default Subgrade = 12" and if Modulus is high,
					'         CBR is calculated as 0.9.  Should be tested for Gravel only as having a very
					'         high Modulus.)
					
					If Index <> NPLayers Then
						' Non-subgrade layers show thickness converted to output units. The
						' subgrade row instead shows k or CBR, and that branch also stores
						' kSubGrade and CBRSubGrade, zeroing whichever one is unused.
						S1 = VB6.Format(Thick(Index) * UnitsOut.inch, UnitsOut.inchFormat)
					Else
						If DesignType = ePCC Or DesignType = 3 Or OverlayRigOnRig Then
							' For example, a Modulus of 26 gives k = 1 before unit conversion.
							kSubGrade = (Modulus(Index) / 26) ^ (1 / 1.284)
							CBRSubGrade = 0
							S1 = "k = " & VB6.Format(kSubGrade * UnitsOut.pci, UnitsOut.pciFormat)
						Else
							' For example, a Modulus of 15000 gives CBR = 10.0.
							CBRSubGrade = Modulus(Index) / 1500
							kSubGrade = 0
							S1 = "CBR = " & VB6.Format(CBRSubGrade, "0.0")
						End If
					End If
					
					xLeftThick = xThick - Gr1.MeasureString(S1, StructureFont).Width / 2
					
					' The thickness and modulus boxes have a fixed width of 90 and are centred on
					' their columns, while the text is centred separately from its measured width.
					Gr1.FillRectangle(Brushes.White, xThick - 45, yTemp, 90, StructureFont.Height)
					Gr1.DrawRectangle(Pen1, xThick - 45, yTemp, 90, StructureFont.Height)
					Gr1.DrawString(S1, StructureFont, FillBrush, xLeftThick, yTemp)
					
					' A positive RCon is shown in place of the layer's modulus.
					If RCon(Index) > 0 Then
						S1 = VB6.Format(RCon(Index) * UnitsOut.psiMPa, UnitsOut.psiMPaFormat)
					Else
						S1 = VB6.Format(Modulus(Index) * UnitsOut.psiMPa, UnitsOut.psiMPaFormat)
					End If
					
					xLeftMod = xMod - Gr1.MeasureString(S1, StructureFont).Width / 2
					Gr1.FillRectangle(Brushes.White, xMod - 45, yTemp, 90, StructureFont.Height)
					Gr1.DrawRectangle(Pen1, xMod - 45, yTemp, 90, StructureFont.Height)
					Gr1.DrawString(S1, StructureFont, FillBrush, xLeftMod, yTemp)
					
				Next Index
				
				
				TrueThick = TotThick
				' When the subgrade modulus reaches RockModulus, the layer just above the subgrade
				' is left out of the reported total thickness.
				If Modulus(NPLayers) >= RockModulus Then
					TrueThick = TotThick - Thick(NPLayers - 1)
				End If
				
				' Before any results exist, only the total thickness is shown. Otherwise a results
				' summary is built, and KeepResults is set so that later calls, such as resize
				' redraws, rebuild that summary again.
				If Not DesigningStr And Not KeepResults Then
					S1 = "Total thickness to the top of the subgrade, t = "
					S1 = S1 & VB6.Format(TrueThick * UnitsOut.inch, UnitsOut.inchFormat) & " " & UnitsOut.inchName
				Else
					
					S2 = LayerType(LCode(1))
					S3 = LayerType(LCode(2))
					S1 = ""
					
					' The iteration count appears only outside life computation.
					If Not LifeComputation Then S1 = "N = " & VB6.Format(NStrIterations, "0") & ";  "
					
					'*** designtype = 3 is overlay of Rigid on rigid
					If DesignType = 1 Or DesignType = 2 Then
						If ComputingAsphaltCDF Then
							S1 = S1 & "Computing HMA CDF;  "
						ElseIf AsphaltCDFComputed Then
							S1 = S1 & "HMA CDF = " & VB6.Format(CDFASPMAX, "0.00") & ";  "
						End If
					End If
					
					' Display information about sublayering and Subgrade - HMA/PCC CDF Values
					If SubLayers = True And LifeComputation = False Then
						
						If (LayerSwitch = True) Then
							S1 = S1 & "Sublayers;  "
						Else
							S1 = S1 & "No Sublayers;  "
						End If
					End If
					
					If DesignType = 1 Or DesignType = 2 Then
						If LifeComputation = False Then
							S1 = S1 & "Subgrade CDF = " & VB6.Format(CDFPic, "0.00") & ";  "
						Else
							S1 = S1 & "Sub CDF = " & VB6.Format(CDFPic, "0.00") & ";  "
							S1 = S1 & "Str Life (SG) = " & VB6.Format(LifeStr, "0.0") & " yrs;  "
						End If
					End If
					
					If DesignType = ePCC Or DesignType = 3 Then
						If LifeComputation = False Then
							S1 = S1 & "PCC CDF = " & VB6.Format(CDFPic, "0.00") & ";  "
						Else
							S1 = S1 & "%CDFU = " & VB6.Format(PcntCDFU, "0.00") & ";  "
							S1 = S1 & "PCC CDF = " & VB6.Format(CDFPic, "0.00") & ";  "
							S1 = S1 & "Str Life (PCC) = " & VB6.Format(LifeStr, "0.0") & " yrs;  "
						End If
					End If
					
					If OverlayRigOnRig Then
						S1 = S1 & "Str Life = " & VB6.Format(OverlayLife, "0.0") & " yrs;  "
					End If
					
					S1 = S1 & "t = " & VB6.Format(TrueThick * UnitsOut.inch, UnitsOut.inchFormat) & " " & UnitsOut.inchName
					KeepResults = True
				End If
				
				'*** print structural layer identification just outside picture box
				Width = Gr1.MeasureString(S1, StructureFont).Width
				xValue = xLeft + (xWidth - Width) * 0.5
				' The summary is centred horizontally and placed midway between the picture bottom
				' and StructureHeight + yStart, raised by three quarters of a label height.
				yTemp = (yBottom + StructureHeight + yStart) * 0.5
				yValue = yTemp - LabelHeight * 0.75
				Gr1.DrawString(S1, StructureFont, FillBrush, xValue, yValue)
				
				'*** determine if the life is standard, i.e. 20 years,
				'*** especially if design type is asphalt and/or portland cement.
				'*** If the life is a standard life, then display such notice on the Structural Design label;
				'*** otherwise, display it as a non-standard life.  In addition, if
				'*** the thickness was specified it is considered a non-standard life and it is also
				'*** to be displayed as such on the Structural Design label.  DesignSectionTable has the
				'*** standard structure.
				StandardStr = True
				' A flexible design with only two layers is treated as non-standard.
				If DesignType = 1 And NPLayers = 2 Then StandardStr = False
				MaxThick = 0
				UndefinedLayer = False
				
				For Index = 1 To NPLayers
					If LayerType(LCode(Index)) = "Undefined" Then
						UndefinedLayer = True
					End If
					' The strict > keeps the first of equally thick layers. The non-standard note
					' is later drawn across the bottom of this thickest layer.
					If Thick(Index) > MaxThick Then
						MaxThick = Thick(Index)
						MaxIndex = Index
					End If
				Next Index
				
				' Cleared before the design-type note routines run, so a value from an earlier
				' call cannot reach the test below.
				AC_Note320 = False
				AC_Note328 = False
				
				If DesignType = ePCC Then AC_6E_note_328()
				If DesignType = 1 Then AC_6E_note_320()
				
				' A fully standard case (20-year life, no undefined layer, no notes, not design
				' type 12) clears the note coordinates and leaves without drawing a note.
				If Not UndefinedLayer And StandardStr And Not _
					AC_Note320 And Not AC_Note328 And Life = 20 And Not _
					DesignType = 12 And Not P208_60kMoreCase Then
					xLeftStandardStr = 0
					xRightStandardStr = 0
					yTopStandardStr = 0
					yBottomStandardStr = 0
					Exit Sub
				End If
				
				S = "Non-Standard "
				' Examples: an undefined layer with Life 20 gives "Non-Standard Structure"; a
				' standard structure with Life 25 gives "Non-Standard Life"; an undefined layer
				' with Life 25 gives "Non-Standard Structure and Life".
				If Not StandardStr And Not (UndefinedLayer Or _
					AC_Note320 Or AC_Note328) Or DesignType = 12 Then
					S = S & "Structure"
				End If
				
				If UndefinedLayer Or AC_Note320 Or _
					AC_Note328 Or P208_60kMoreCase Then
					' The EndsWith check stops "Structure" from being appended twice when the test
					' above has already added it.
					If Not S.EndsWith("Structure") Then S = S & "Structure"
				End If
				
				If Life <> 20 Then
					If S.EndsWith("Structure") Then S = S & " and "
					S = S & "Life"
				End If
				
				'use Standard Font and measure the length of the test
				NoteWidth = Gr1.MeasureString(S, LabelFont).Width
				' The note box is 5% wider than its text and centred on the structure's midline.
				xLeftStandardStr = xLeftStr + xWidthStr * 0.5 - NoteWidth * 0.5 * 1.05
				xRightStandardStr = xLeftStandardStr + NoteWidth * 1.05
				Temp = LabelFont.Height
				Temp = Temp * 1.075F
				' The box height is 1.075 font heights, with 80% of it above the thickest layer's
				' bottom and 20% below.
				yTopStandardStr = yBoxBottom(MaxIndex) - Temp * 0.8
				yBottomStandardStr = yBoxBottom(MaxIndex) + Temp * 0.2
				Gr1.FillRectangle(Brushes.White, xLeftStandardStr, yTopStandardStr, NoteWidth * 1.05F, Temp)
				Gr1.DrawRectangle(Pen1, xLeftStandardStr, yTopStandardStr, NoteWidth * 1.05F, Temp)
				Gr1.DrawString(S, LabelFont, Brushes.Brown, xLeftStr + xWidthStr * 0.5 - NoteWidth * 0.5, yTopStandardStr)
				
			End With
			
			
		Catch ex As Exception
			' Any drawing error ends the drawing where it happened and shows the message with its
			' stack trace; the Finally block still releases the drawing objects.
			Dim message As String = ex.Message
			message = message & Environment.NewLine & Environment.NewLine
			message = message & ex.StackTrace
			message = message & Environment.NewLine & Environment.NewLine
			MsgBox(message)
		Finally ' also after the standard structure's early exit
			Gr1.Dispose()
			Pen1.Dispose()
			LabelFont.Dispose()
			StructureFont.Dispose()
			FillBrush.Dispose()
			CrossBrush.Dispose()
			sgFormat.Dispose()
		End Try
	End Sub
	
End Class

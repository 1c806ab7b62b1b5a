' Handles mouse presses on the structure picture, which works as an editable diagram of the
' pavement layers. Each press is tested against pixel rectangles held in form-level fields, in a
' fixed order. First comes the standard-structure notice. Then, only while ModifyingStr is set,
' come the layer rows, add/delete mode, the Life, SCI and percent CDFU boxes, and finally the
' type, thickness and modulus columns of the layer that was hit. Accepted values are range-checked
' and written into shared per-layer arrays such as LCode, Thick, Modulus and RCon, then shown
' again through DrawStructure, some after UpdateCurrentSectData. The subgrade is handled as layer
' NPLayers, and its modulus is kept paired with either kSubGrade or CBRSubGrade, with the other
' set to zero.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmStructure
	Inherits System.Windows.Forms.Form

    'added to handle clicks to the layer type and layer thickness

    Private Sub picStructure_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picStructure.MouseDown
      Dim IsControlPt, DisplayOnly As Boolean
      ' Holds the material code of the layer found under the cursor. After a type change it is
      ' reused to hold the new code, so every later range and default lookup uses the layer's
      ' current type.
      Dim OldLayerCode As Short
      Dim AltPress As Long = &H200000
      Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000 'SHIFT key
      Dim Alt As Short = &H10 'ALT key
      Dim x, y As Single
      Dim TmpStr As String

      x = e.X
      y = e.Y 'take the pixel location of the mouse

      ' Static, so the initializer runs only on the first call and the value persists between
      ' presses. It holds the button of the previous press, which the double-click test compares
      ' before the value is overwritten below.
      Static MouseButt As Integer = e.Button

      Try
         IsControlPt = False

         ' A double click is ignored unless the press before it was also the left button.
         If ((MouseButt <> MouseButtons.Left) And (e.Clicks = 2)) Then
            Exit Try 'for double click
         End If
         MouseButt = e.Button

         If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right press copies the rendered diagram to the clipboard and does nothing else.
            Clipboard.SetDataObject(picStructure.Image)
            Exit Try
         End If

         If Not (e.Button = Windows.Forms.MouseButtons.Left) Then
            Exit Try
         End If

         If (e.Clicks = 2) Then
            ' After the modify command runs, handling continues, so a double click is also
            ' processed as a single click at the same point.
            cmdModifyStr_Click(sender, e)
         End If
         TmpStr = ""
         ' Click inside the standard-structure notice: explains why the structure or life is
         ' flagged. Any click here ends handling, whether or not a message is shown.
         If (xLeftStandardStr < x And x < xRightStandardStr) Then '//////////////////////////////////////////////////// single click
            If (yTopStandardStr < y And y < yBottomStandardStr) Then
               S = ""
               SS = "Non-Standard "
               ' Each true flag appends its own note. A dashed rule follows a note only when more
               ' text comes after it, and the undefined-layer rule is also added when AC notes
               ' follow.
               If (UndefinedLayer Or AC_Note320 Or AC_Note328 Or DesignType = 12 Or modWindows.P208_60kMoreCase) Then
                  If UndefinedLayer Then
                     S = NonStandardStr
                     If (AC_Note320 Or AC_Note328 Or Life <> 20) Then S = S & StrDup(63, "-") & NL & NL
                  End If

                  If AC_Note320 Then
                     S = S & Note320
                     If (Life <> 20) Then S = S & StrDup(63, "-") & NL & NL
                  End If
                  If AC_Note328 Then
                     S = S & Note328
                     If (Life <> 20) Then S = S & StrDup(62, "-") & NL & NL
                  End If
                  If modWindows.P208_60kMoreCase Then
                     S = S & "The use of Item P-208, Aggregate Base Course," & NL
                     S = S & "as base course is limited to pavements designed" & NL
                     ' The 60,000 lb limit is converted and formatted in the current output units,
                     ' so the text follows the unit setting.
                     S = S & "for gross loads of " & VB6.Format(60000.0# * UnitsOut.pounds, UnitsOut.poundsFormat) & " " & UnitsOut.poundsName & "." & NL2
                     If (Life <> 20) Then S = S & StrDup(63, "-") & NL & NL
                  End If
                  If DesignType = 12 Then
                     S = S & "Partially bonded overlays on rigid pavements" & NL
                     S = S & "are considered to be non-standard structures" & NL
                     S = S & "by the GARMETIX." & NL
                     If (Life <> 20) Then S = S & StrDup(62, "-") & NL & NL
                  End If
                  ' The title grows with the content. For example, an undefined layer with Life 25
                  ' gives "Non-Standard Structure and Life".
                  SS = SS & "Structure"
                  If Life <> 20 Then
                     S = S
                     SS = SS & " and "
                  End If
               End If

               If Life <> 20 Then
                  S = S & NotDefaultLife
                  SS = SS & "Life"
               End If

               ' The dialog is skipped when StandardStr is False and none of UndefinedLayer,
               ' AC_Note320 or AC_Note328 is set, even if Life or the other flags added text.
               If Not StandardStr And Not (UndefinedLayer Or AC_Note320 Or AC_Note328) Then
                  'nothing to show if structure is standard
               Else
                  Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, SS)
               End If
               Exit Try
            End If 'y in box
         End If 'x in the box

         ' Everything below edits the structure, so clicks outside the notice are ignored unless
         ' modify mode is on.
         If Not (ModifyingStr) Then
            Exit Try
         End If

         '//////////////////////////////////////////////////////////////////////////////////////// for layer case

         ILayer = 0
         For n As Short = 1 To NPLayers
            If (yBoxTop(n) < y And y < yBoxBottom(n)) Then
               ILayer = n
               OldLayerCode = LCode(ILayer)
               ' In add/delete mode a click on the last row (subgrade) does not redraw.
               If (Not AddingDeletingLayer) Or (n < NPLayers) Then DrawStructure()
               Exit For
            End If
         Next
         ' In add/delete mode only rows 1 to NPLayers-1 can be picked; a subgrade hit or a miss
         ' just ends handling. The form position is stored in twips and the selection controls are
         ' hidden before the modal dialog opens, and ILayer is cleared after it closes.
         If AddingDeletingLayer Then
            If (ILayer > 0) And (ILayer < NPLayers) Then
               LayerSelected = True 'let's the add delete dialog now what to do

               LastFormLeft = VB6.PixelsToTwipsX(Me.Left)
               LastFormTop = VB6.PixelsToTwipsY(Me.Top)

               txtSelectLayer.Visible = False
               cmdSelectLayerCancel.Visible = False

               dlgAddDelete.DefInstance.ShowDialog()
               ILayer = 0

            End If
            Exit Try
         End If


         ' Life box: the handler exits only after an accepted entry. A cancelled prompt falls
         ' through to the later box tests.
         If xLeftLife < x And x < xRightLife Then '//////////////////////////////////// Life 
            If yTopLife < y And y < yBottomLife Then
               'Clicked the Life text box to change life
               S = "Enter a new value for life in years."
               S = S & " Life is always a whole number in the range: "
               S = S & VB6.Format(1, "##,##0") & " to " & VB6.Format(50, "#,##0") & "."
               S = S & NL2 & "Click Cancel at any time to retain the old value."

               SS = "Changing Pavement Life"
               If GetInputSingle(S, SS, SVS) Then
                  ' CType rounds the Single to the nearest Short, so 12.6 becomes 13 and 0.4
                  ' becomes 0. The 0 then fails the range test.
                  Life = CType(SVS, Short)
                  If 1 > Life Or Life > 50 Then
                     'Life was out of range
                     Life = 20
                     S = "Pavement life cannot be outside" & NL
                     S = S & " the range " & VB6.Format(1, "0") & " to " & VB6.Format(50, "#,##0") & " years."
                     S = S & NL2 & "Life has been set to " & VB6.Format(20, "0") & " years."
                     Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Changing Pavement Life")
                  End If
                  UpdateCurrentSectData()
                  DrawStructure()
                  Exit Try
               End If
            End If
         End If

         ' SCI box: the allowed range and default depend on the material of layer 1, the existing
         ' surface.
         If xLeftSCIB < x And x < xRightSCIB Then '//////////////////////////////////// SCI or CDF
            If yTopSCIB < y And y < yBottomSCIB Then
               'Clicked the Layer SCIB text box to change SCIB
               Temp1 = SCIBMin(LCode(1))
               Temp2 = SCIBMax(LCode(1))
               S = "Enter a new value for the SCI of the "
               S = S & "existing pavement before overlaying."
               S = S & " The allowable range for " & LayerType(LCode(1))
               S = S & " is " & VB6.Format(Temp1, "##,##0") & " to " & VB6.Format(Temp2, "#,##0") & "."
               S = S & NL2 & "Click Cancel at any time to retain the old value."
               SS = "Changing Existing SCI"
               If GetInputSingle(S, SS, SVS) Then
                  ' The sign is dropped before checking, so entering -80 is treated as 80. Values
                  ' outside the range are replaced by the material default, not the previous SCI.
                  SCIB = Math.Abs(SVS)
                  If (Temp1 > SCIB) Or (SCIB > Temp2) Then
                     SCIB = DefaultSCIB(LCode(1))
                     S = "SCI for the existing pavement must" & NL
                     S = S & "be in the range " & VB6.Format(Temp1, "0") & " to " & VB6.Format(Temp2, "#,##0") & "."
                     S = S & NL2 & "SCI has been set to " & VB6.Format(DefaultSCIB(LCode(1)), "0") & "."
                     Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Changing Existing SCI")
                  End If


                  UpdateCurrentSectData()
                  DrawStructure()
               End If
               ' Runs even when the prompt was cancelled. Any SCI other than exactly 100 forces
               ' percent CDFU to 100, matching the cracked-pavement rule enforced in the CDFU box.
               If (SCIB <> 100) Then LifeExistPCC = 100
               UpdateCurrentSectData()
               DrawStructure()
               Exit Try
            End If
         End If


         If xLeftPcntCDFU < x And x < xRightPcntCDFU Then '//////////////////////////////////// CDF 
            If yTopPcntCDFU < y And y < yBottomPcntCDFU Then
               ' Percent CDFU is editable only when SCIB is exactly 100. Otherwise the user is
               ' told why and the value is forced to 100.
               If SCIB = 100 Then
                  Temp1 = LifeExistPCCMin(LCode(1))
                  Temp2 = LifeExistPCCMax(LCode(1))
                  S = "Enter a value for the percent CDFU of the"
                  S = S & " existing pavement in the range "
                  S = S & VB6.Format(Temp1, "0") & " to " & VB6.Format(Temp2, "#,##0") & " %. "
                  S = S & "Please see the User's Manual for more information."

                  SS = "Setting Percent CDFU"
                  If GetInputSingle(S, SS, SVS) Then
                     ' As with SCI, the entry's sign is dropped and an out-of-range value falls
                     ' back to the default for the layer 1 material.
                     LifeExistPCC = Math.Abs(SVS)
                     If (Temp1 > LifeExistPCC) Or (LifeExistPCC > Temp2) Then
                        LifeExistPCC = DefaultLifeExistPCC(LCode(1))
                        S = "Percent CDFU for the existing pavement" & NL
                        S = S & "must be in the range "
                        S = S & VB6.Format(Temp1, "0") & " to " & VB6.Format(Temp2, "#,##0") & " %."
                        S = S & NL2 & "Percent CDFU has been set to " & VB6.Format(DefaultLifeExistPCC(LCode(1)), "0") & " %."
                        Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Changing Percent CDFU")
                     End If
                  End If
               Else
                  Debug.WriteLine("%CDFU = " & LifeExistPCC)
                  S = "SCI for the existing pavement is less" & NL
                  S = S & "than 100 and the existing pavement" & NL
                  S = S & "is classified as cracked." & NL2
                  S = S & "%CDFU is fixed at 100 for SCI < 100."
                  Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Changing Percent CDFU")
                  LifeExistPCC = 100
               End If

               UpdateCurrentSectData()
               DrawStructure()
               Exit Try
            End If
         End If


         ' The remaining cases edit a specific layer, so a click outside every row stops here.
         If ILayer = 0 Then
            Exit Try 'no layer has been selected for modification
         End If

         ' The iteration layer can be moved only when one above the top layer is already chosen.
         ' The new layer must be interior (neither layer 1 nor the subgrade), and the click must
         ' lie left of the diagram, between xLeft and xLeftStr.
         If CDF.IterLayerChosen > 1 Then
            ' following two if statements allpw the user to change the calculated layer
            If 1 < ILayer And ILayer < NPLayers Then
               ' following statement will allow user to set which layer the algrothm will iterate until they is a design with no overstress in LEAF

               If xLeft < x And x < xLeftStr Then
                  CDF.IterLayerChosen = ILayer
               End If
            End If
         End If

         '//////////////////////////////////////////////////////////////////////////////////////// Type change case
         If (xLeftMat(ILayer) < x) And (x < xRightMat(ILayer)) Then ' mouse is in Layer type text box
            'now click in material box
            'this opens a  menu to modify material type
            LastFormLeft = VB6.PixelsToTwipsX(Me.Left)
            LastFormTop = VB6.PixelsToTwipsY(Me.Top)
            ' The dialog opens modally. A type change is detected afterwards by comparing
            ' LCode(ILayer) with the code saved during the hit-test.
            dlgLayerType.ShowDialog()
            If LCode(ILayer) = OldLayerCode Then 'no change
               'nothing to do
            Else
               OldLayerCode = LCode(ILayer)
               ' Thickness is raised to the new material's minimum if needed but never lowered.
               If Thick(ILayer) < ThickMin(OldLayerCode) Then Thick(ILayer) = ThickMin(OldLayerCode)
               ' A new surface material, or a PCC layer placed second, resets the
               ' existing-pavement SCI and CDFU to that surface's defaults.
               If ILayer = 1 Then
                  SCIB = DefaultSCIB(LCode(1))
                  LifeExistPCC = DefaultLifeExistPCC(LCode(1))
               End If
               S = LayerType(OldLayerCode)
               If (ILayer = 2) And (S = "PCC") Then
                  SCIB = DefaultSCIB(LCode(1))
                  LifeExistPCC = DefaultLifeExistPCC(LCode(1))
               End If
               ' The modulus always resets to the new material's default. Only PCC types get a
               ' nonzero flexural strength, and the modulus branch later treats RCon > 0 as
               ' marking a PCC layer.
               If (S = "PCC") Or (S = "PCC Overlay Unbond") Or (S = "PCC Overlay Part Bond") Or (S = "PCC Overlay on Flex.") Then
                  Modulus(ILayer) = DefaultModulus(OldLayerCode)
                  RCon(ILayer) = DefaultRCON
               Else
                  Modulus(ILayer) = DefaultModulus(OldLayerCode)
                  RCon(ILayer) = 0
               End If
            End If

         ElseIf xLeftThick < x And x < xRightThick Then  '//////////////////////////////////// Thickness
            ' For a layer other than the subgrade, the minimum is shown in display units and a
            ' smaller entry is raised to it. There is no upper limit. The stored value is
            ' converted back by dividing by UnitsOut.inch.
            If (ILayer <> NPLayers) Then 'Thickness change case,  not subgrade 
               S = "Enter the new thickness in " & UnitsOut.inchName & " and click OK or press the Enter key on the keyboard."
               S = S & NL2 & "Click Cancel at any time to retain the old value of thickness."
               Temp = CType(ThickMin(OldLayerCode) * UnitsOut.inch, Single)
               S = S & NL2 & "Minimum allowable thickness is "
               S = S & VB6.Format(Temp, UnitsOut.inchFormat) & " " & UnitsOut.inchName & "."
               SS = LayerType(OldLayerCode) & " Layer Thickness"
               If GetInputSingle(S, SS, SVS) Then
                  If SVS < Temp Then SVS = Temp
                  Thick(ILayer) = CType(SVS / UnitsOut.inch, Single)
               End If
            Else 'subgrade change case
               ' For rigid designs the subgrade is entered as k, related to modulus by E =
               ' 26·k^1.284. The allowed k range is that relation inverted on the material's
               ' modulus limits. For example, k = 200 gives E ≈ 26 × 900 ≈ 23,400.
               If (DesignType = ePCC) Or (DesignType = 3) Or (OverlayRigOnRig) Then
                  'Rigid or overlay for rigid design
                  Temp = CType((ModulusMin(OldLayerCode) / 26) ^ (1 / 1.284) * UnitsOut.pci, Single)
                  Temp1 = CType((ModulusMax(OldLayerCode) / 26) ^ (1 / 1.284) * UnitsOut.pci, Single)
                  S = "Subgrade k value can be set in the range "
                  S = S & VB6.Format(Temp, "0.0") & " to " & VB6.Format(Temp1, UnitsOut.pciFormat) & " " & UnitsOut.pciName & "."
                  S = S & NL2 & "Enter the new value in " & UnitsOut.pciName & " and click OK or press Enter."
                  S = S & NL2 & "Click Cancel at any time to retain the old value."
                  SS = "Subgrade k Value"

                  If GetInputSingle(S, SS, SVS) Then
                     If SVS < Temp Then SVS = Temp
                     If SVS > Temp1 Then SVS = Temp1
                     ' The entry is clamped into range rather than rejected. Storing k zeroes CBR,
                     ' so only one subgrade strength value is nonzero at a time.
                     kSubGrade = CType(SVS / UnitsOut.pci, Single)
                     CBRSubGrade = 0

                     Modulus(ILayer) = CType(26 * (kSubGrade ^ 1.284), Single)

                  End If

               Else
                  'Flexible design
                  Temp = ModulusMin(OldLayerCode) / 1500 'psi to CBR conversion
                  Temp1 = ModulusMax(OldLayerCode) / 1500
                  S = "Subgrade CBR can be set in the range "
                  S = S & VB6.Format(Temp, "0.0") & " to " & VB6.Format(Temp1, "0.0") & " percent." & NL2
                  S = S & "Enter the new value in percent and click OK or press Enter."
                  S = S & NL2 & "Click Cancel at any time to retain the old value."
                  SS = "Subgrade CBR"

                  If GetInputSingle(S, SS, SVS) Then
                     If SVS < Temp Then SVS = Temp
                     If SVS > Temp1 Then SVS = Temp1
                     CBRSubGrade = SVS
                     kSubGrade = 0
                     Modulus(ILayer) = 1500 * CBRSubGrade
                  End If
               End If

            End If 'ILayer <> NPLayers

         '//////////////////////////////////////////////////////////////////////////////////////// Modulus 

         ElseIf (xLeftMod < x And x < xRightMod) Then 'Modulus change case 
            'calculate and display layer modulus unless AC or PCC
            SS = LayerType(OldLayerCode)
            ' The checks run in order, and the first match decides the branch. Only the PCC branch
            ' and the general range branch clear DisplayOnly and go on to prompt for input.
            ' Because RCon is tested before the equal-limits case, a PCC layer always edits
            ' flexural strength, even if its modulus range is fixed.
            DisplayOnly = True
            If (SS = "Asphalt") Or (SS = "AC Overlay") Then
               S = "The modulus of " & SS & " layers is fixed at " & NL
               S = S & VB6.Format(DefaultModulus(OldLayerCode) * UnitsOut.psiMPa, UnitsOut.psiMPaFormat)
               S = S & " " & UnitsOut.psiMPaName & " and cannot be changed."
               Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, SS & " Layer Modulus")
            ElseIf (SS = "Ag Crushed") Or (SS = "Ag Uncrushed") Then
               S = "The modulus value of an aggregate layer is" & NL
               S = S & "set automatically and cannot be adjusted." & NL2
               S = S & "Also, aggregate layers thicker than 8 inches," & NL
               S = S & "for uncrushed, or 10 inches, for crushed, are" & NL
               S = S & "automatically subdivided into thinner layers" & NL2
               S = S & "The displayed modulus value is the average" & NL
               S = S & "of the sublayer modulus values."
               Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, SS & " Layer Modulus")
            ElseIf (RCon(ILayer) > 0) Then
               DisplayOnly = False
               S = "The modulus of PCC layers is fixed at "
               S = S & VB6.Format(DefaultModulus(OldLayerCode) * UnitsOut.psiMPa, UnitsOut.psiMPaFormat)
               S = S & " " & UnitsOut.psiMPaName & "." & NL2
               S = S & "PCC flexural strength (R) can be set in the range "
               S = S & VB6.Format(RCONMin * UnitsOut.psiMPa, UnitsOut.psiMPaFormat) & " to "
               S = S & VB6.Format(RCONMax * UnitsOut.psiMPa, UnitsOut.psiMPaFormat)
               S = S & " " & UnitsOut.psiMPaName & "." & NL2
               S = S & "Enter the new R value in " & UnitsOut.psiMPaName
               S = S & " and click OK or press Enter."
               SS = SS & " Flexural Strength"
            ElseIf ModulusMin(OldLayerCode) = ModulusMax(OldLayerCode) Then
               ' for PCC bonded, PFC, OGFC, Crack and Seat 
               S = "The modulus of " & LayerTypeEx(OldLayerCode) & " layers" & NL
               S = S & "is fixed at " & VB6.Format(DefaultModulus(OldLayerCode) * UnitsOut.psiMPa, UnitsOut.psiMPaFormat)
               S = S & " " & UnitsOut.psiMPaName & " and cannot be changed."
               Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, SS & " Layer Modulus")
            Else
               DisplayOnly = False
               S = SS & " layer modulus values can be set in the range "
               S = S & VB6.Format(ModulusMin(OldLayerCode) * UnitsOut.psiMPa, UnitsOut.psiMPaFormat) & " to "
               S = S & VB6.Format(ModulusMax(OldLayerCode) * UnitsOut.psiMPa, UnitsOut.psiMPaFormat)
               S = S & " " & UnitsOut.psiMPaName & "." & NL2
               S = S & "Enter the new modulus in " & UnitsOut.psiMPaName & " and click OK or press Enter."
               S = S & NL2 & "Click Cancel at any time to retain the old modulus value."
               SS = SS & " Layer Modulus"
            End If

            If Not DisplayOnly Then
               If GetInputSingle(S, SS, SVS) Then
                  ' Temp keeps the sign of the entry while SVS takes its absolute value. Both are
                  ' converted from display units to internal units.
                  Temp = CType(SVS / UnitsOut.psiMPa, Single)
                  SVS = CType(Math.Abs(SVS) / UnitsOut.psiMPa, Single)
                  If RCon(ILayer) > 0 Then
                     If (IsControlPt And (Temp < 0)) Then
                        Temp = Math.Abs(Temp)
                        'now we know the value entered was in psi (not flex strength), check if possible
                        If (ModulusMin(OldLayerCode) <= Temp) And (Temp <= ModulusMax(OldLayerCode)) Then
                           'the value entered was in fact modulus value within range.
                           Modulus(ILayer) = Temp
                        Else
                           S = "The modulus value entered is outside the allowed range." & NL2
                           S = S & "The default value of "
                           S = S & VB6.Format(DefaultModulus(OldLayerCode) * UnitsOut.psiMPa, UnitsOut.psiMPaFormat)
                           S = S & " " & UnitsOut.psiMPaName & " will be selected."
                           Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Incorrect Data Entry")
                           Modulus(ILayer) = DefaultModulus(OldLayerCode)
                        End If
                     Else

                        ' A flexural strength outside RCONMin to RCONMax is replaced by
                        ' DefaultRCON, not by the previous value.
                        If Not ((RCONMin <= SVS) And (SVS <= RCONMax)) Then
                           S = "The value of flexural strength entered is outside the allowed range." & NL2
                           S = S & "The default value of "
                           S = S & VB6.Format(DefaultRCON * UnitsOut.psiMPa, UnitsOut.psiMPaFormat)
                           S = S & " " & UnitsOut.psiMPaName & " will be selected."
                           Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Incorrect Data Entry")
                           SVS = DefaultRCON
                        End If
                        RCon(ILayer) = SVS
                     End If
                  Else
                     ' The range check happens in internal units after conversion. A rejected
                     ' value becomes the material default, not the old modulus.
                     If ModulusMin(OldLayerCode) <= SVS And SVS <= ModulusMax(OldLayerCode) Then
                        Modulus(ILayer) = SVS
                     Else
                        'The value was outside the range
                        S = "The modulus value entered is outside the allowed range." & NL2
                        S = S & "The default value of "
                        S = S & VB6.Format(DefaultModulus(OldLayerCode) * UnitsOut.psiMPa, UnitsOut.psiMPaFormat)
                        S = S & " " & UnitsOut.psiMPaName & " will be selected."
                        Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Incorrect Data Entry")
                        Modulus(ILayer) = DefaultModulus(OldLayerCode)
                     End If
                  End If
                  ' When the subgrade modulus was edited, k or CBR is recomputed from it with the
                  ' same formulas as the subgrade prompt. For example, a flexible subgrade modulus
                  ' of 9,000 gives CBR 6 and k 0.
                  If ILayer = NPLayers Then

                     If (DesignType = ePCC) Or (DesignType = 3) Or (OverlayRigOnRig) Then
                        'Rigid or overlay for rigid design
                        kSubGrade = CType((Modulus(ILayer) / 26) ^ (1 / 1.284), Single)
                        CBRSubGrade = 0
                     Else
                        CBRSubGrade = Modulus(ILayer) / 1500
                        kSubGrade = 0
                     End If
                  End If

               End If
            End If

         End If
         ' Every path that reaches here clears the selection and redraws. The early Exit Try paths
         ' skip this, so the selection may still be set on those paths.
         ILayer = 0
         DrawStructure()
      Catch err As System.Exception
         ' Errors are shown with message and stack trace and are not rethrown. Any fields assigned
         ' before the failure keep their new values.
         Dim sTmp As String
         sTmp = err.Message
         sTmp = sTmp & System.Environment.NewLine & System.Environment.NewLine
         sTmp = sTmp & err.StackTrace
         sTmp = sTmp & System.Environment.NewLine & System.Environment.NewLine

         MsgBox(sTmp)
      End Try
    End Sub
End Class

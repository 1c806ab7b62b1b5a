' Design Structure, Life, Batch and Interrupt Design in the Structure window, on the Samples sections
' written into a job: each structure type through its own design routine, with the result checked
' against the routine's own exit rule, as the status line under the structure shows it.
Public Class DesignTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        StructureWindowTests.CloseStructure()
    End Sub

    <Theory>
    <InlineData("FlexNew", 1)>
    <InlineData("ACOnFlex", 2)>
    <InlineData("PCCOnFlex", 3)>
    <InlineData("RigidNew", 10)>
    <InlineData("Unbonded", 11)>
    <InlineData("PartBond", 12)>
    <InlineData("ACOnRigid", 13)>
    Public Sub DesignMeetsItsExitRuleAndTheLifeIsTheDesignLife(ByVal Sect As String, ByVal Type As Short)
        Dim f As frmStructure = StructureWindowTests.OpenStructure("DesignJob", Sect)
        UI.Run(Sub()
                   f.cmdAddDelete.PerformClick()
                   Assert.Empty(UI.Shown)
                   Assert.Equal(Type, DesignType)
                   Assert.NotEqual(StructureWindowTests.NotDesigned, Designed)
                   ' Overlays on rigid: the structure life (Str Life) within LifeError of the design life;
                   ' the others: the subgrade or PCC CDF within exp(+-CDFExitErr) of 1.
                   If OverlayRigOnRig Then
                       Assert.InRange(OverlayLife, Life - LifeError, Life + LifeError)
                   Else
                       Assert.InRange(CDFPic, Math.Exp(-CDFExitErr), Math.Exp(CDFExitErr))
                   End If

                   ' Life at the designed thickness: the design life again (CDF 1 to within 1 %). The 3-D
                   ' design of new rigid and PCC on flexible leaves out the airplanes under 5 % of the CDF
                   ' (SelectACwithCDF005) and the life counts them all, so that life may be shorter.
                   Dim LeftOut As Double = If(Type = 3 Or Type = 10, 0.05 * NAC, 0)
                   f.cmdLife.PerformClick()
                   Assert.Empty(UI.Shown)
                   If OverlayRigOnRig Then
                       Assert.InRange(OverlayLife, Life - LifeError, Life + LifeError)
                   Else
                       Assert.InRange(LifeStr, Life * 0.98 / (1 + LeftOut), Life * 1.02)
                   End If
                   Assert.Equal("&Save Structure", f.cmdSaveStr.Text)
                   Assert.Equal(frmStructureCaption, f.Text.Trim())
               End Sub)
    End Sub

    <Fact>
    Public Sub P209BaseIsDesignedOnACbr20SubgradeBeforeTheSubbase()
        ' FlexNew: HMA 5 in, P-209 8 in, P-154 12 in, subgrade CBR 6.
        Dim f As frmStructure = StructureWindowTests.OpenStructure("P209Job", "FlexNew")
        UI.Run(Sub()
                   Try
                       ' Without the automatic base design only the chosen layer, the P-154, changes.
                       DesigningP209 = False
                       f.cmdAddDelete.PerformClick()
                       Assert.Equal({8.0!, 9000.0!, 4S}, {Thick(2), Modulus(4), NPLayers})
                       Dim Subbase As Single = Thick(3)
                       UI.Answers.Enqueue(MsgBoxResult.Yes)
                       DesigningP209 = True
                       f.cmdAddDelete.PerformClick()
                       Assert.Equal({"Already Designed"}, StructureWindowTests.Titles())
                       ' The P-209 base comes from its own pass on CBR 20, then the P-154 is designed on the
                       ' real subgrade, with the structure put back.
                       Assert.NotEqual(8.0!, Thick(2))
                       Assert.NotEqual(Subbase, Thick(3))
                       Assert.Equal({9000.0!, 4S, 3S}, {Modulus(4), NPLayers, CDF.IterLayerChosen})
                       Assert.InRange(CDFPic, Math.Exp(-CDFExitErr), Math.Exp(CDFExitErr))
                   Finally
                       DesigningP209 = True
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub FlexibleDesignStopsAtTheMinimumThickness()
        ' FlexP208: light airplanes; the P-154 subbase cannot get thin enough for a CDF of 1.
        Dim f As frmStructure = StructureWindowTests.OpenStructure("MinJob", "FlexP208")
        UI.Run(Sub()
                   f.cmdAddDelete.PerformClick()
                   Assert.Equal({"Flexible Pavement Design"}, StructureWindowTests.Titles())
                   Assert.Equal(ThickMin(8), Thick(3))
                   Assert.True(CDFPic < 1)
                   Assert.NotEqual(StructureWindowTests.NotDesigned, Designed)
               End Sub)
    End Sub

    <Fact>
    Public Sub HmaCdfIsComputedWhenNoHmaCdfIsOffAndARedesignIsAskedFirst()
        Dim f As frmStructure = StructureWindowTests.OpenStructure("HmaJob", "ACOnFlex")
        UI.Run(Sub()
                   ' No HMA CDF is on at start-up.
                   f.cmdAddDelete.PerformClick()
                   Assert.Equal(-1.0!, CDFAsp)
                   Assert.False(AsphaltCDFComputed)
                   Dim First As Date = Designed
                   ' Asked again: No leaves the design as it is.
                   f.cmdAddDelete.PerformClick()
                   Assert.Equal(First, Designed)
                   Try
                       f._chkOptions_3.Checked = False
                       UI.Answers.Enqueue(MsgBoxResult.Yes)
                       f.cmdAddDelete.PerformClick()
                       Assert.True(AsphaltCDFComputed)
                       Assert.Equal(CDFASPMAX, CDFAsp)
                       Assert.True(CDFAsp > 0)
                   Finally
                       f._chkOptions_3.Checked = True
                   End Try
                   Assert.Equal({"Already Designed", "Already Designed"}, StructureWindowTests.Titles())
               End Sub)
    End Sub

    <Fact>
    Public Sub InterruptDesignStopsTheRunAndTheWindowStaysOpenMeanwhile()
        Dim f As frmStructure = StructureWindowTests.OpenStructure("StopJob", "FlexNew")
        UI.Run(Sub()
                   Dim Saved As Single = Thick(3)
                   Dim Running As String = ""
                   ' While the design runs, the user closes the window, then clicks Interrupt Design.
                   Dim T As New Timer With {.Interval = 1}
                   AddHandler T.Tick, Sub()
                                          T.Stop()
                                          Running = f.cmdSaveStr.Text
                                          f.Close()
                                          f.cmdSaveStr.PerformClick()
                                      End Sub
                   T.Start()
                   f.cmdAddDelete.PerformClick()
                   Assert.Equal("&Interrupt Design", Running)
                   Assert.Equal({"Design in Progress"}, StructureWindowTests.Titles())
                   Assert.True(f.Visible)
                   Assert.Equal(StructureWindowTests.NotDesigned, Designed)
                   Assert.Equal(Saved, Thick(3))
                   Assert.False(gUserInterrupted Or DesigningStr)
                   Assert.Equal("&Save Structure", f.cmdSaveStr.Text)
                   Assert.True(f.cmdAddDelete.Enabled And f.lstStrFiles.Enabled And f.cmdBack.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ALifeWhoseCdfDoesNotChangeWithTheYearsEndsWithAMessage()
        ' No departures: the CDF is 0 whatever the life.
        Dim f As frmStructure = StructureWindowTests.OpenStructure("StillJob", "RigidNew", Sub() Array.Clear(jobRepsAnnual, 0, jobRepsAnnual.Length))
        ' The rigid life is clicked from a timer and waited for here, so that a search that never ends fails the test.
        StartupWindowTests.Later(Sub() f.cmdLife.PerformClick())
        Dim Till As Date = Date.Now.AddSeconds(60)
        Do : Threading.Thread.Sleep(100) : Loop Until UI.Shown.Count > 0 Or Date.Now > Till
        Assert.StartsWith("Computing Life: PCC stresses are too low", Assert.Single(UI.Shown))
        UI.WaitFor(Function() Not DesigningStr)
        UI.Shown.Clear()
        UI.Run(Sub()
                   Assert.Equal("&Save Structure", f.cmdSaveStr.Text)
                   ' The flexible life: no NaN life.
                   f.lstStrFiles.SelectedIndex = StructureWindowTests.SectIndex("FlexNew") - 1
                   f.cmdLife.PerformClick()
                   Assert.StartsWith("Computing Life: Subgrade strains are too low", Assert.Single(UI.Shown))
                   Assert.False(Single.IsNaN(LifeStr))
               End Sub)
    End Sub

    <Fact>
    Public Sub BatchDesignsAndSavesEachSectionFromTheSelectedOneOn()
        Dim f As frmStructure = StructureWindowTests.OpenStructure("BatchJob", "RigidNew")
        UI.Run(Sub()
                   Dim RigidNew As Integer = ISect
                   Try
                       f._chkOptions_1.Checked = True
                       Assert.Equal("Ba&tch", f.cmdLife.Text)
                       f.cmdLife.PerformClick()
                   Finally
                       f._chkOptions_1.Checked = False
                   End Try
                   Assert.Empty(UI.Shown)
                   Assert.Equal(RigidNew - 1, f.lstStrFiles.SelectedIndex)
                   ReadJobFileXML()
                   Assert.Equal(StructureWindowTests.NotDesigned, jobDesigned(RigidNew - 1))
                   Assert.NotEqual(StructureWindowTests.NotDesigned, jobDesigned(RigidNew))
                   Assert.NotEqual(StructureWindowTests.NotDesigned, jobDesigned(RigidNew + 1))
                   Assert.Equal(RigidNew + 1, NSects)
                   Assert.Equal(jobThick(RigidNew, 1), Thick(1))
               End Sub)
    End Sub

End Class

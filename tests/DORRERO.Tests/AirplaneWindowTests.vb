Public Class AirplaneWindowTests

    <Fact>
    Public Sub AddingAnHGearAddsItsBellyRemovingRemovesBothAndSamplesIsRefused()
        ' The folder, units and job are shared with the windows of the other tests: restored at the end.
        Dim OldDir = WorkingDir, OldUnits = UnitsOut, OldJob = JobName, OldNSects = NSects, OldISect = ISect
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "AirplaneWindowTests" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        WorkingDir = Dir & Path.DirectorySeparatorChar
        InitACLib() ' the built-in library, whatever an earlier test left in AC()
        JobName = "TestJob" : NSects = 1 : ISect = 1 : SectName = "S1" : jobSectName(1) = "S1"
        Life = 20 : NAC = 0 : jobNAC(1) = 0
        UnitsOut.pounds = 1 : UnitsOut.poundsFormat = "#,###,##0" : UnitsOut.poundsName = "lbs"
        DEMO.DemoState = False
        UI.Shown.Clear()
        Dim F As frmLoadFile = Nothing
        Try
            UI.Run(Sub()
                       frmLoadFile.DefInstance.Dispose()
                       F = frmLoadFile.DefInstance
                       F.Show()
                   End Sub)
            ' The belly gear is offered only with its wing gears ("H").
            Assert.DoesNotContain("A340-600 Belly", F.lstLibrary.Items.Cast(Of String))
            UI.Run(Sub()
                       F.lstLibrary.SelectedItem = "A340-600"
                       F.cmdAdd.PerformClick()
                   End Sub)
            Assert.Equal(2, CInt(NAC))
            Assert.Equal({"A340-600", "A340-600 Belly"}, {ACName(1), ACName(2)})
            Assert.Equal("A340-600 Belly", AC(LibIndex(2)).libACName)
            Assert.Equal(GL(1), GL(2))
            Assert.Equal(RepsAnnual(1), RepsAnnual(2))
            Assert.Equal(2, CInt(jobNAC(1)))
            Assert.Equal("A340-600 Belly", jobACName(1, 2))
            Assert.Equal(2, F.grdDesignAC.Rows.Count)
            Assert.Equal(#11/1/1971#, Designed)
            Assert.True(File.Exists(WorkingDir & "TestJob.JOB.xml"))

            ' Samples is read-only: the refusal message shows and nothing is removed.
            JobName = "Samples"
            UI.Answers.Enqueue(MsgBoxResult.Ok)
            UI.Run(Sub()
                       F.grdDesignAC.CurrentCell = F.grdDesignAC.Rows(1).Cells(0)
                       F.cmdRemove.PerformClick()
                   End Sub)
            Assert.Equal(1, UI.Shown.Count)
            Assert.StartsWith("Airplane in Job Samples", UI.Shown(0))
            Assert.Equal(2, CInt(NAC))

            ' Removing the belly removes its wing gears too.
            JobName = "TestJob"
            UI.Run(Sub() F.cmdRemove.PerformClick())
            Assert.Equal(0, CInt(NAC))
            Assert.Equal(0, CInt(jobNAC(1)))
            Assert.Equal(0, F.grdDesignAC.Rows.Count)
            Assert.Equal(1, UI.Shown.Count)
        Finally
            ' Dispose without Close: the Closed handler would show the structure window.
            If F IsNot Nothing Then UI.Run(Sub() F.Dispose())
            Directory.Delete(Dir, True)
            WorkingDir = OldDir : UnitsOut = OldUnits : JobName = OldJob : NSects = OldNSects : ISect = OldISect
        End Try
    End Sub

End Class

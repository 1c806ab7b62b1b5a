Public Class AirplaneWindowTests

    Private Shared Function LibEntry(ByVal Name As String, ByVal Gear As String) As INITLIBS.ACLibType
        Dim E As New INITLIBS.ACLibType
        E.libACName = Name
        E.libGL = 400000
        E.libMGpcnt = 0.95
        E.libCP = 200
        E.libGear = Gear
        E.libNTires = 4
        E.libTX = New Single() {0, -22, 22, -22, 22}
        E.libTY = New Single() {0, 0, 0, 58, 58}
        Return E
    End Function

    <Fact>
    Public Sub AddingAnHGearAddsItsBellyRemovingRemovesBothAndSamplesIsRefused()
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "AirplaneWindowTests" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        WorkingDir = Dir & Path.DirectorySeparatorChar
        INITLIBS.AC = New INITLIBS.ACLibType() {Nothing, LibEntry("Test H", "H"), LibEntry("Test H Belly", "HB"), LibEntry("Test S", "S")}
        libNAC = 3
        JobName = "TestJob" : NSects = 1 : ISect = 1 : SectName = "S1" : jobSectName(1) = "S1"
        Life = 20 : NAC = 0 : jobNAC(1) = 0
        UnitsOut.pounds = 1 : UnitsOut.poundsFormat = "#,###,##0" : UnitsOut.poundsName = "lbs"
        DEMO.DemoState = False
        UI.Shown.Clear()
        Dim F As frmLoadFile = Nothing
        Try
            UI.Run(Sub()
                       F = frmLoadFile.DefInstance
                       F.Show()
                   End Sub)
            ' The belly gear is not offered alone; the first item is the "H" airplane.
            Assert.Equal(New Object() {"Test H", "Test S"}, F.lstLibrary.Items.Cast(Of Object).ToArray())
            UI.Run(Sub()
                       F.lstLibrary.SelectedIndex = 0
                       F.cmdAdd.PerformClick()
                   End Sub)
            Assert.Equal(2, CInt(NAC))
            Assert.Equal({"Test H", "Test H Belly"}, {ACName(1), ACName(2)})
            Assert.Equal(2, CInt(LibIndex(2)))
            Assert.Equal(GL(1), GL(2))
            Assert.Equal(RepsAnnual(1), RepsAnnual(2))
            Assert.Equal(2, CInt(jobNAC(1)))
            Assert.Equal("Test H Belly", jobACName(1, 2))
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

            ' Removing the belly removes its main gear too.
            JobName = "TestJob"
            UI.Run(Sub() F.cmdRemove.PerformClick())
            Assert.Equal(0, CInt(NAC))
            Assert.Equal(0, CInt(jobNAC(1)))
            Assert.Equal(0, F.grdDesignAC.Rows.Count)
            Assert.Equal(1, UI.Shown.Count)
        Finally
            ' Dispose without Close: the Closed handler would show the structure window.
            If F IsNot Nothing Then UI.Run(Sub() F.Dispose())
            InitACLib()
            Directory.Delete(Dir, True)
        End Try
    End Sub

End Class

' The demonstration (dlgDemo and module DEMO), started by the start-up window's Demonstration button.
Public Class DemoTests

    ''' <summary>The demonstration's first window: Change Delay (answered by the next UI answer), then the part's button.</summary>
    Private Shared Function StartPart(ByVal Part As Func(Of dlgDemo, Button)) As Action(Of Form)
        ' The handler casts its form to dlgDemo, so it must meet a demonstration box. Change Delay
        ' is pressed first and takes the "0" queued in UI.Answers, which is why the organize test
        ' later finds DelayTime equal to 0.
        Return Sub(f)
                   Dim d = DirectCast(f, dlgDemo)
                   d.cmdDelay.PerformClick()
                   Part(d).PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Queues one handler that presses the chosen button on the demonstration box it is given, so
    ''' the Enqueue calls must follow the order in which the demonstration opens its windows.
    ''' </summary>
    Private Shared Sub Press(ByVal Which As Func(Of dlgDemo, Button))
        StartupWindowTests.Dialogs.Enqueue(Sub(f) Which(DirectCast(f, dlgDemo)).PerformClick())
    End Sub

    <Fact>
    Public Sub OrganizeCreatesAJobCopiesASampleSectionIntoItAndDeletesIt()
        Dim st As frmStartup = StartupWindowTests.Start()
        Dim Copied As String() = Nothing
        With StartupWindowTests.Dialogs
            .Enqueue(StartPart(Function(d) d.cmdOrganize))
            Press(Function(d) d.cmdOK)
            .Enqueue(StartupWindowTests.Name(Nothing))
            Press(Function(d) d.cmdOK)
            .Enqueue(StartupWindowTests.Name(Nothing))
            .Enqueue(Sub(f)
                         ' The job's sections are read while this box is still open, because
                         ' DemoJob01 is deleted later in the same run and its job file no longer
                         ' exists afterwards.
                         Copied = StartupWindowTests.JobSections("DemoJob01")
                         DirectCast(f, dlgDemo).cmdOK.PerformClick()
                     End Sub)
            Press(Function(d) d.cmdCancel)
        End With
        ' UI answers are used in order: "0" goes to Change Delay, and Yes goes to the next
        ' question the run asks.
        UI.Answers.Enqueue("0")
        UI.Answers.Enqueue(MsgBoxResult.Yes)
        UI.Run(Sub() st.cmdDemo.PerformClick())
        Assert.Equal({"Demonstration Startup", "Creating a New Job File", "Creating a New Job", "Copying Section Data", "Copying a Section",
                      "Deleting a Job File", "End of Organization Demonstration"}, StartupWindowTests.Captions)
        Assert.Equal(0.0F, DelayTime)
        ' Exactly one line is expected, so the sample section is the only section copied into the
        ' new job.
        Assert.Equal({"ACOnFlex01: 10 1 6 8 2"}, Copied)
        Assert.StartsWith("Deleting a Job: Deleting all data for DemoJob01.", UI.Shown.Single(Function(s) s.StartsWith("Deleting")))
        Assert.False(File.Exists(WorkingDir & "DemoJob01.JOB.xml"))
        Assert.False(DemoState)
        ' The list is read inside UI.Run because it belongs to the startup window, and only
        ' Samples remains once DemoJob01 is gone.
        UI.Run(Sub() Assert.Equal({"Samples"}, StartupWindowTests.Items(st.lstJobs)))
    End Sub

    ''' <summary>
    ''' Cancelling at the Copying Section Data box still removes the job made earlier in the run, as
    ''' the deletion message and the missing job file show.
    ''' </summary>
    <Fact>
    Public Sub OrganizeCancelledAfterItsNewJobRemovesThatJob()
        Dim st As frmStartup = StartupWindowTests.Start()
        With StartupWindowTests.Dialogs
            .Enqueue(StartPart(Function(d) d.cmdOrganize))
            Press(Function(d) d.cmdOK)
            .Enqueue(StartupWindowTests.Name(Nothing))
            Press(Function(d) d.cmdCancel)
        End With
        UI.Answers.Enqueue("0")
        UI.Answers.Enqueue(MsgBoxResult.Yes)
        UI.Run(Sub() st.cmdDemo.PerformClick())
        Assert.Equal({"Demonstration Startup", "Creating a New Job File", "Creating a New Job", "Copying Section Data"}, StartupWindowTests.Captions)
        Assert.Contains(UI.Shown, Function(s) s.StartsWith("Deleting a Job: Deleting all data for DemoJob01."))
        Assert.False(File.Exists(WorkingDir & "DemoJob01.JOB.xml"))
        Assert.False(DemoState)
    End Sub

    <Fact>
    Public Sub StructureAndAirplanePartsOpenTheirWindowsAndCancelReturnsToTheStartupWindow()
        Dim st As frmStartup = StartupWindowTests.Start()
        ' Back holds once the startup window is visible again and neither a structure window nor
        ' an airplane window is visible.
        Dim Back As Func(Of Boolean) = Function() st.Visible AndAlso Not Application.OpenForms.OfType(Of frmStructure)().Any(Function(f) f.Visible) AndAlso
                                                  Not Application.OpenForms.OfType(Of frmLoadFile)().Any(Function(f) f.Visible)
        StartupWindowTests.Dialogs.Enqueue(StartPart(Function(d) d.cmdStructure))
        Press(Function(d) d.cmdCancel)
        UI.Answers.Enqueue("0")
        UI.Run(Sub() st.cmdDemo.PerformClick())
        ' The test polls until both captions are recorded and Back holds before it queues the
        ' airplane part, so the airplane part's handlers cannot meet boxes left over from the
        ' structure part.
        UI.WaitFor(Function() StartupWindowTests.Captions.Count = 2 AndAlso Back())
        StartupWindowTests.Dialogs.Enqueue(StartPart(Function(d) d.cmdAircraft))
        Press(Function(d) d.cmdCancel)
        UI.Answers.Enqueue("0")
        UI.Run(Sub() st.cmdDemo.PerformClick())
        UI.WaitFor(Function() StartupWindowTests.Captions.Count = 4 AndAlso Back())
        ' Captions build up across both runs: each run adds the startup box and then its part's
        ' first box, giving four.
        Assert.Equal({"Demonstration Startup", "Creating or Modifying a Pavement Structure", "Demonstration Startup", "Airplane Data"}, StartupWindowTests.Captions)
        Assert.False(DemoState)
    End Sub

    <Fact>
    Public Sub StructurePartAddsOneLayerAtItsAddDeleteStep()
        Dim st As frmStartup = StartupWindowTests.Start("Apron:3")
        Dim Layers As New Dictionary(Of String, Integer)
        StartupWindowTests.Dialogs.Enqueue(StartPart(Function(d) d.cmdStructure))
        ' Each demonstration box notes the layer count and goes on, up to "Leaving the Modify Mode";
        ' the layer type and Add/Delete dialogs are answered by the demonstration itself.
        For i = 1 To 20
            ' Handlers that are given any form other than a demonstration box return without
            ' pressing anything. Layers keeps NPLayers for each box caption at the moment that box
            ' is handled.
            StartupWindowTests.Dialogs.Enqueue(Sub(f)
                                                   Dim d = TryCast(f, dlgDemo)
                                                   If d Is Nothing Then Return
                                                   Layers(f.Text) = NPLayers
                                                   If f.Text = "Leaving the Modify Mode" Then d.cmdCancel.PerformClick() Else d.cmdOK.PerformClick()
                                               End Sub)
        Next
        ' Delay 0; the aggregate modulus note; No to saving the abandoned structure.
        For Each a In {"0", CObj(MsgBoxResult.OK), MsgBoxResult.No}
            UI.Answers.Enqueue(a)
        Next
        UI.Run(Sub() st.cmdDemo.PerformClick())
        UI.WaitFor(Function() Layers.ContainsKey("Leaving the Modify Mode") AndAlso st.Visible)
        ' The Add/Delete step adds exactly one layer: for example, 3 layers at "Adding or Deleting
        ' a Layer" must become 4 at "Leaving the Modify Mode".
        Assert.Equal(Layers("Adding or Deleting a Layer") + 1, Layers("Leaving the Modify Mode"))
        Assert.DoesNotContain(UI.Shown, Function(x) x.StartsWith("Too Many Layers"))
    End Sub

End Class

Imports System.Reflection
Imports System.Xml
Imports System.Xml.Serialization

' The start-up window (frmStartup) and what it opens directly: the job and section lists, New Job,
' Delete Job, Dup. Section, Copy Section (button and drag and drop), Delete Section, the working
' folder, About; and its name prompt dlgFileName.
Public Class StartupWindowTests
    ''' <summary>
    ''' Private instance members, used to reach the window's event handlers, its Load method and its
    ''' fields.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Actions for the next modal windows that UI does not answer (dlgFileName, dlgDemo,
    ''' AboutBox, the folder browser), one each in order; with none left such a window is left open.</summary>
    Friend Shared ReadOnly Dialogs As New Queue(Of Action(Of Form))
    ''' <summary>Caption of every window given an action from Dialogs.</summary>
    Friend Shared ReadOnly Captions As New List(Of String)
    ''' <summary>
    ''' One timer for the whole run, created on the first Start and not stopped in this class. It
    ''' checks the open windows every 100 ms.
    ''' </summary>
    Private Shared DialogTimer As Timer
    ''' <summary>
    ''' Modal windows that have already had their action and are still visible, so each showing of a
    ''' window gets one action only.
    ''' </summary>
    Private Shared ReadOnly Handled As New List(Of Form)

    ''' <summary>The start-up window, its Load run on a new DORRERO1.xml (English units) pointing at
    ''' a new folder with these jobs: "Name" is an empty job, "Name:n" holds the first n Samples
    ''' sections.</summary>
    Friend Shared Function Start(ParamArray Jobs() As String) As frmStartup
        ' The program is started with the bare job names; the ":n" parts are used only below to
        ' fill those jobs.
        Dim st As frmStartup = UI.StartProgram(Jobs.Select(Function(j) j.Split(":"c)(0)).ToArray())
        UI.Run(Sub()
                   If DialogTimer Is Nothing Then
                       DialogTimer = New Timer With {.Interval = 100}
                       AddHandler DialogTimer.Tick, AddressOf AnswerDialogs
                       DialogTimer.Start()
                   End If
                   Dim ini As clsFEDFAAInit
                   ' The settings file that StartProgram wrote gives the folder to put the jobs
                   ' in.
                   Using r As New StreamReader(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DORRERO1.xml"))
                       ini = CType(New XmlSerializer(GetType(clsFEDFAAInit)).Deserialize(r), clsFEDFAAInit)
                   End Using
                   ' InitSamples loads the Samples sections into the job arrays. Cutting NSects to
                   ' n makes WriteJobFileXML write only the first n of them under the new job's
                   ' name.
                   For Each j In Jobs.Where(Function(x) x.Contains(":"))
                       WorkingDir = ini.WorkingDirectory & "\"
                       InitSamples()
                       NSects = CShort(j.Split(":"c)(1))
                       JobName = j.Split(":"c)(0)
                       WriteJobFileXML()
                   Next
                   ' Load runs again so the job list shows the files just written.
                   Reload(st)
               End Sub)
        ' Clears the boxes, answers, captions and queued actions left over from start-up, so each
        ' test sees only what it causes itself.
        UI.Shown.Clear()
        UI.Answers.Clear()
        Captions.Clear()
        Dialogs.Clear()
        Return st
    End Function

    ''' <summary>Runs the action on the UI thread once the current call has returned, so that a modal
    ''' window it opens can then be driven by later UI.Run calls.</summary>
    Friend Shared Sub Later(ByVal Action As Action)
        ' The timer is created on the UI thread, and its first tick comes after the current UI.Run
        ' call has returned. It stops and disposes itself before the action, because a modal
        ' window opened by the action pumps messages and would otherwise let the timer fire again.
        UI.Run(Sub()
                   Dim T As New Timer With {.Interval = 10}
                   AddHandler T.Tick, Sub()
                                          T.Stop()
                                          T.Dispose()
                                          Action()
                                      End Sub
                   T.Start()
               End Sub)
    End Sub

    ''' <summary>Runs the start-up window's Load again (the program reads DORRERO1.xml there).</summary>
    Friend Shared Sub Reload(ByVal st As frmStartup)
        ' Load is private, so it is invoked directly, with the window as sender, just as the event
        ' would call it.
        GetType(frmStartup).GetMethod("frmStartup_Load", Flags).Invoke(st, {st, EventArgs.Empty})
    End Sub

    Private Shared Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        ' Windows that have been hidden since the last tick can be answered again when they are
        ' shown again.
        Handled.RemoveAll(Function(f) Not f.Visible)
        ' OpenForms is copied first, because an action closes or opens windows and would change
        ' the collection while it is being walked.
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible OrElse Handled.Contains(f) OrElse Dialogs.Count = 0 Then Continue For
            ' Message boxes are skipped here because UI answers them.
            If f.GetType().Name.Contains("MessageBox") Then Continue For
            ' Windows that have both an accept button and a text box are left alone.
            If f.AcceptButton IsNot Nothing AndAlso f.Controls.OfType(Of TextBox)().Any() Then Continue For
            Handled.Add(f)
            ' The same window may be shown again before the next tick.
            Dim Hidden As EventHandler = Nothing
            Hidden = Sub()
                         If f.Visible Then Return
                         Handled.Remove(f)
                         RemoveHandler f.VisibleChanged, Hidden
                     End Sub
            AddHandler f.VisibleChanged, Hidden
            ' The caption is recorded before the action, since the action usually closes the
            ' window. The queued actions are used in the order the windows are found.
            Captions.Add(f.Text)
            Dialogs.Dequeue()(f)
        Next
    End Sub

    ''' <summary>Answers a name prompt with Cancel, or with OK after typing Typed over the suggestion
    ''' (Nothing keeps it). The suggestion goes to Suggested.</summary>
    Friend Shared Function Name(ByVal Typed As String, Optional ByVal Suggested As List(Of String) = Nothing, Optional ByVal Cancel As Boolean = False) As Action(Of Form)
        ' DirectCast throws for any window that is not a name prompt. The suggestion is recorded
        ' before any typing, and Cancel returns before the text is touched.
        Return Sub(f)
                   Dim d = DirectCast(f, dlgFileName)
                   If Suggested IsNot Nothing Then Suggested.Add(d.txtFileName.Text)
                   If Cancel Then d.cmdCancel.PerformClick() : Return
                   If Typed IsNot Nothing Then d.txtFileName.Text = Typed
                   d.cmdOK.PerformClick()
               End Sub
    End Function

    ''' <summary>The job file's sections: name and layer codes, e.g. "PartBond01: 12 5 7 2", or the
    ''' values at the path Values.</summary>
    Friend Shared Function JobSections(ByVal Job As String, Optional ByVal Values As String = "Layer/Code") As String()
        Dim Doc As New XmlDocument()
        ' Reads the file on disk, so the result shows what the program wrote rather than the
        ' in-memory job arrays.
        Doc.Load(WorkingDir & Job & ".JOB.xml")
        ' Each section gives its Name, a colon, and the text of every node at the relative path
        ' Values, each with a leading space. For example, "Airplane[1]/CDF" gives "ACOnFlex2: 2".
        Return Doc.SelectNodes("/JobInfo/Section").Cast(Of XmlNode).Select(
            Function(s) s("Name").InnerText & ":" & String.Concat(s.SelectNodes(Values).Cast(Of XmlNode).Select(Function(c) " " & c.InnerText))).ToArray()
    End Function

    Friend Shared Function Items(ByVal l As ListBox) As String()
        Return l.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray()
    End Function

    Private Shared Sub SelectJob(ByVal st As frmStartup, ByVal Job As String)
        ' A job that is not listed gives index -1, which clears the selection. Setting
        ' SelectedIndex raises the list's selection event, just as a click on the row would.
        st.lstJobs.SelectedIndex = st.lstJobs.Items.IndexOf(Job)
    End Sub

    Friend Shared Sub Raise(ByVal c As Control, ByVal Method As String, ByVal e As EventArgs)
        ' Finds the control's protected On… method for the given event-args type and invokes it.
        ' The control then raises the event to the window's handlers as real input would.
        c.GetType().GetMethod(Method, Flags, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>The boxes shown, in order: each "Title: text" starts as given.</summary>
    Friend Shared Sub AssertShown(ParamArray Starts() As String)
        ' The count is checked first, so an extra or a missing box fails even when the earlier
        ' prefixes match.
        Assert.Equal(Starts.Length, UI.Shown.Count)
        For i = 0 To Starts.Length - 1
            Assert.StartsWith(Starts(i), UI.Shown(i))
        Next
    End Sub

    <Fact>
    Public Sub AFirstStartWritesTheSettingsForTheProgramFolder()
        Dim st As frmStartup = Start()
        Dim ini As String = Path.Combine(Application.StartupPath, "DORRERO1.xml")
        Try
            UI.Run(Sub()
                       ' With the settings file gone, Load takes the first-start path. It writes
                       ' settings for the program folder with English units, as the checks below
                       ' expect.
                       File.Delete(ini)
                       Reload(st)
                       Dim Folder As String = Application.StartupPath & "\"
                       Assert.Equal(Folder, WorkingDir)
                       Assert.Equal(Folder, st.txtWorkingDir.Text)
                       Dim Saved As clsFEDFAAInit
                       Using r As New StreamReader(ini)
                           Saved = CType(New XmlSerializer(GetType(clsFEDFAAInit)).Deserialize(r), clsFEDFAAInit)
                       End Using
                       Assert.Equal(Folder, Saved.WorkingDirectory)
                       Assert.True(Saved.EnglishUnits)
                       Assert.Contains("Samples", Items(st.lstJobs))
                       Assert.Equal("DORRERO - Airport Pavement Design (V 1.204, 8/7/08)", st.Text)
                   End Sub)
        Finally
            ' Runs even when an assert fails, so later tests start from fresh settings and jobs.
            Start()
        End Try
    End Sub

    <Fact>
    Public Sub AStartReadsTheSettingsAndConvertsTheLegacyJobs()
        Dim st As frmStartup = Start()
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "dorrero-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        ' A legacy job with one section, "Taxiway A", with layer codes 1 and 2 and one airplane.
        File.WriteAllLines(Path.Combine(Dir, "Old.JOB"), {"1", """Taxiway A""", "11/1/1971", "0", "100", "100", "2",
                                                          "5", "200000", "0", "1", "0", "15000", "0", "2",
                                                          "1", "20", """B737-800""", "174700", "3000", "0"})
        ' Metric settings pointing at that folder, written before Load reads them.
        Using w As New StreamWriter(Path.Combine(Application.StartupPath, "DORRERO1.xml"))
            Call New XmlSerializer(GetType(clsFEDFAAInit)).Serialize(w, New clsFEDFAAInit With {.WorkingDirectory = Dir, .EnglishUnits = False})
        End Using
        Try
            UI.Run(Sub()
                       Reload(st)
                       Assert.Equal(Dir & "\", WorkingDir)
                       ' EnglishUnits = False shows as a checked conversion box, with millimetres
                       ' as the output unit.
                       Assert.True(st.chkUnitsConversion.Checked)
                       Assert.Equal("mm", UnitsOut.inchName)
                       Assert.Equal({"Old", "Samples"}, Items(st.lstJobs))
                       ' Each section row is its name, a tab, and the description of its design
                       ' type.
                       Assert.Equal({"Taxiway A" & vbTab & "New Flexible"}, Items(st.lstSects))
                   End Sub)
            Assert.False(File.Exists(Path.Combine(Dir, "Old.JOB")))
            Assert.True(File.Exists(Path.Combine(Dir, "old_job_files", "Old.JOB")))
            Assert.Equal({"Taxiway A: 1 2"}, JobSections("Old"))
        Finally
            Start()
        End Try
        ' After the restart in Finally, the output unit is inches again.
        UI.Run(Sub() Assert.Equal("in", UnitsOut.inchName))
    End Sub

    <Fact>
    Public Sub PickingAJobListsItsSectionsWithTheirTypes()
        Dim st As frmStartup = Start("Apron:2", "Empty")
        UI.Run(Sub()
                   Assert.Equal({"Apron", "Empty", "Samples"}, Items(st.lstJobs))
                   ' The first job, Apron, is selected on load, and its two Samples sections are
                   ' listed.
                   Assert.Equal({"ACOnFlex" & vbTab & "AC on Flexible", "ACOnRigid" & vbTab & "AC on Rigid"}, Items(st.lstSects))
                   SelectJob(st, "Samples")
                   Assert.Equal({"AC on Flexible", "AC on Rigid", "New Flexible", "New Flexible", "New Flexible", "Part Bonded on Rigid",
                                 "PCC on Flexible", "New Rigid", "New Rigid", "New Rigid", "Unbonded on Rigid"},
                                Items(st.lstSects).Select(Function(s) s.Split(vbTab)(1)).ToArray())
                   ' Picking a row loads that section into the current-section globals.
                   st.lstSects.SelectedIndex = 5
                   Assert.Equal("PartBond", SectName)
                   Assert.Equal(12, CInt(LCode(1)))
                   SelectJob(st, "Empty")
                   Assert.Empty(st.lstSects.Items)
                   ' Selecting a job with no sections empties the list and sets NSects to 0.
                   Assert.Equal(0, CInt(NSects))
               End Sub)
    End Sub

    <Fact>
    Public Sub ARightClickOnTheFolderBoxChoosesTheWorkingFolder()
        Dim st As frmStartup = Start("Apron")
        Dim Before As String = WorkingDir
        Dim NewDir As String = Path.Combine(Path.GetTempPath(), "dorrero-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(NewDir)
        ' A single right-button press at (5, 5) inside the folder box.
        Dim RightClick As New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)
        ' Cancel keeps the folder.
        Dialogs.Enqueue(Sub(f) f.CancelButton.PerformClick())
        UI.Run(Sub() Raise(st.txtWorkingDir, "OnMouseDown", RightClick))
        Assert.Equal(Before, WorkingDir)
        ' Another folder, picked in the browser's tree.
        Dialogs.Enqueue(Sub(f)
                            ' Single fails unless the browser holds exactly one tree.
                            Dim Tree As TreeView = f.Controls.OfType(Of TreeView)().Single()
                            Tree.SelectedNode = FindFolder(Tree.Nodes, NewDir)
                            f.AcceptButton.PerformClick()
                        End Sub)
        UI.Run(Sub()
                   Raise(st.txtWorkingDir, "OnMouseDown", RightClick)
                   ' Both showings were the folder browser; the first was the cancelled one.
                   Assert.Equal({"Browse For Folder", "Browse For Folder"}, Captions)
                   Assert.Equal(NewDir & "\", WorkingDir)
                   Assert.Equal(NewDir & "\", st.txtWorkingDir.Text)
                   ' The new folder has no job files, so only Samples is listed, and the box below
                   ' says so.
                   Assert.Equal({"Samples"}, Items(st.lstJobs))
               End Sub)
        AssertShown("No Job Files: There are no job files" & NL & "in directory " & NewDir & "\.")
        ' The chosen folder is saved in the settings file.
        Using r As New StreamReader(Path.Combine(Application.StartupPath, "DORRERO1.xml"))
            Assert.Equal(NewDir & "\", CType(New XmlSerializer(GetType(clsFEDFAAInit)).Deserialize(r), clsFEDFAAInit).WorkingDirectory)
        End Using
    End Sub

    ''' <summary>The node of the folder browser's tree for folder Dir, expanding the nodes on the way.</summary>
    Private Shared Function FindFolder(ByVal Nodes As TreeNodeCollection, ByVal Dir As String) As TreeNode
        For Each n As TreeNode In Nodes
            Dim Tag As String = TryCast(n.Tag, String)
            If Tag = Dir Then Return n
            If Tag = "Desktop://" OrElse Tag = "MyComputer://" OrElse (Tag IsNot Nothing AndAlso Tag.StartsWith("/") AndAlso Dir.StartsWith(Tag.TrimEnd("/"c) & "/")) Then
                n.Expand()
                Dim Found As TreeNode = FindFolder(n.Nodes, Dir)
                If Found IsNot Nothing Then Return Found
            End If
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub NewJobWritesAnEmptyJobAndListsIt()
        Dim st As frmStartup = Start()
        Dim Suggested As New List(Of String)
        ' The suggestion is recorded and replaced with "Runway1".
        Dialogs.Enqueue(Name("Runway1", Suggested))
        UI.Run(Sub()
                   st.cmdNewJob.PerformClick()
                   Assert.Equal({"Runway1", "Samples"}, Items(st.lstJobs))
                   Assert.Equal("Runway1", st.lstJobs.SelectedItem)
                   Assert.Empty(st.lstSects.Items)
               End Sub)
        Assert.Equal({"Creating a New Job"}, Captions)
        ' The name prompt for a new job suggests "01".
        Assert.Equal({"01"}, Suggested)
        ' The new job file exists but holds no Section elements.
        Assert.Empty(JobSections("Runway1"))
    End Sub

    <Fact>
    Public Sub DeleteJobAsksWithNoAsTheDefaultThenRemovesTheJobAndItsNotes()
        Dim st As frmStartup = Start("Apron:1")
        File.WriteAllText(WorkingDir & "Apron.NTS", "<JobNotes />")
        UI.Run(Sub()
                   ' No answer is queued, so the first confirmation gets its default, which keeps
                   ' the job, as the next assert shows.
                   st.cmdDeleteJob.PerformClick()
                   Assert.True(File.Exists(WorkingDir & "Apron.JOB.xml"))
                   UI.Answers.Enqueue(MsgBoxResult.Yes)
                   st.cmdDeleteJob.PerformClick()
                   Assert.Equal({"Samples"}, Items(st.lstJobs))
               End Sub)
        ' The second box is the confirmed one. Deleting the job also removes its notes file.
        Assert.StartsWith("Deleting a Job: Deleting all data for Apron.", UI.Shown(1))
        Assert.False(File.Exists(WorkingDir & "Apron.JOB.xml"))
        Assert.False(File.Exists(WorkingDir & "Apron.NTS"))
    End Sub

    <Fact>
    Public Sub DupSectionCopiesTheCurrentSectionUnderTheNewName()
        Dim st As frmStartup = Start("Apron:2")
        Dim Suggested As New List(Of String)
        Dialogs.Enqueue(Name("ACOnFlex2", Suggested))
        UI.Run(Sub()
                   ' Marks the source section, ACOnRigid (slot 2, list row 1), so its results can
                   ' be traced in the copy.
                   jobCDFtable(2, 1) = 2
                   st.lstSects.SelectedIndex = 1
                   st.cmdNewSection.PerformClick()
                   Assert.Equal("ACOnFlex2" & vbTab & "AC on Rigid", st.lstSects.SelectedItem)
               End Sub)
        ' The prompt suggests the source name followed by "01".
        Assert.Equal({"ACOnRigid01"}, Suggested)
        ' The duplicate takes the source's layers but is filed by its new name, between the two
        ' existing sections.
        Assert.Equal({"ACOnFlex: 10 1 6 8 2", "ACOnFlex2: 10 5 7 2", "ACOnRigid: 10 5 7 2"}, JobSections("Apron"))
        ' The new section takes the results of its source, which moves down with its own.
        Assert.Equal({"ACOnFlex2: 2", "ACOnRigid: 2"}, JobSections("Apron", "Airplane[1]/CDF").Skip(1))
        Assert.Contains("<Notes Section=""ACOnFlex2"">No notes.</Notes>", File.ReadAllText(WorkingDir & "Apron.NTS"))
    End Sub

    <Fact>
    Public Sub CopySectionsButtonCopiesThePickedSectionIntoThePickedJob()
        Dim st As frmStartup = Start("Apron", "Full:100")
        ' Both copy prompts keep their suggested names.
        Dialogs.Enqueue(Name(Nothing)) : Dialogs.Enqueue(Name(Nothing))
        UI.Run(Sub()
                   SelectJob(st, "Samples")
                   ' The frame height is kept to check that the layout is restored when copy mode
                   ' ends.
                   Dim Height As Integer = st.Frame2.Height
                   ' Slot 6 is PartBond (list row 5); its CDF of 6 must follow it into the target
                   ' job.
                   jobCDFtable(6, 1) = 6
                   ' The first click enters copy mode: the button caption changes, New Job is
                   ' hidden and the copy label is shown.
                   st.cmdCopySection.PerformClick()
                   Assert.Equal("&End Copy", st.cmdCopySection.Text)
                   Assert.False(st.cmdNewJob.Visible)
                   Assert.True(st.lblCopySect.Visible)
                   ' Picking the source section locks the section list until a target job is
                   ' chosen.
                   st.lstSects.SelectedIndex = 5
                   Assert.False(st.lstSects.Enabled)
                   ' Choosing Apron does the copy, and then the window goes back to the source
                   ' job.
                   SelectJob(st, "Apron")
                   ' Back on the source job, ready for the next section, and without Apron's results.
                   Assert.Equal("Samples", st.lstJobs.SelectedItem)
                   ' The job arrays are reloaded from the source job, so Apron's results are not
                   ' left in memory.
                   Assert.Equal(0.0, jobCDFtable(1, 1))
                   Assert.Equal(11, st.lstSects.Items.Count)
                   Assert.True(st.lstSects.Enabled)
                   Assert.False(st.lstJobs.Enabled)
                   ' A job of 100 sections takes no more.
                   st.lstSects.SelectedIndex = 5
                   SelectJob(st, "Full")
                   ' The copy into Full is refused with the limit box, and the same click ends
                   ' copy mode and restores the layout.
                   st.cmdCopySection.PerformClick()
                   Assert.Equal("&Copy Sections", st.cmdCopySection.Text)
                   Assert.Equal(Height, st.Frame2.Height)
                   Assert.True(st.cmdNewJob.Visible)
                   Assert.True(st.lstJobs.Enabled)
               End Sub)
        Assert.Equal({"Copying a Section", "Copying a Section"}, Captions)
        AssertShown("Copying a Section: The maximum number of sections in a job is  100")
        Assert.Equal(100, JobSections("Full").Length)
        ' Only the copy into Apron went through, under the suggested name PartBond01.
        Assert.Equal({"PartBond01: 12 5 7 2"}, JobSections("Apron"))
        Assert.Equal({"PartBond01: 6"}, JobSections("Apron", "Airplane[1]/CDF"))
    End Sub

    <Fact>
    Public Sub DraggingASectionOntoAJobCopiesThatSection()
        Dim st As frmStartup = Start("Apron")
        Dialogs.Enqueue(Name("Dragged"))
        ' Declared before the lambda so the tick handler can stop its own timer.
        Dim Drop As Timer = Nothing
        UI.Run(Sub()
                   SelectJob(st, "Samples")
                   ' The section list opens on ACOnFlex; PartBond is pressed and dragged onto Apron.
                   Dim Target As Drawing.Rectangle = st.lstJobs.GetItemRectangle(st.lstJobs.Items.IndexOf("Apron"))
                   ' DragEventArgs carries screen coordinates, so the point inside Apron's row is
                   ' converted to screen coordinates.
                   Dim At As Drawing.Point = st.lstJobs.PointToScreen(New Drawing.Point(Target.X + 5, Target.Y + Target.Height \ 2))
                   ' The mouse-down starts a drag that does not return until the drag ends. The
                   ' drop therefore comes from this timer, which ticks while the drag runs.
                   Drop = New Timer With {.Interval = 200}
                   AddHandler Drop.Tick, Sub()
                                             Drop.Stop()
                                             Dim Data As New DataObject(DataFormats.Text, st.lstSects.SelectedItem.ToString())
                                             ' Enter, over and drop are raised in the order a real
                                             ' drag gives them, with Copy both allowed and chosen.
                                             For Each Ev In {"OnDragEnter", "OnDragOver", "OnDragDrop"}
                                                 Raise(st.lstJobs, Ev, New DragEventArgs(Data, 0, At.X, At.Y, DragDropEffects.Copy, DragDropEffects.Copy))
                                             Next
                                             ' Ending the drag lets the mouse-down call return.
                                             EndDrag(st.lstSects)
                                         End Sub
                   Drop.Start()
                   Dim Item As Drawing.Rectangle = st.lstSects.GetItemRectangle(5)
                   Raise(st.lstSects, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, Item.X + 5, Item.Y + Item.Height \ 2, 0))
               End Sub)
        Assert.Equal({"Copying a Section"}, Captions)
        Assert.Equal({"Dragged: 12 5 7 2"}, JobSections("Apron"))
        ' After the drop, the source job is still the selected job.
        UI.Run(Sub() Assert.Equal("Samples", st.lstJobs.SelectedItem))
    End Sub

    ''' <summary>Ends the drag that Mono runs for DoDragDrop, as the release of the mouse button does.</summary>
    Private Shared Sub EndDrag(ByVal c As Control)
        ' XplatUI and Msg are internal to the Forms assembly, so both are looked up by name. The
        ' PostMessage overload is picked by its four parameter types, and the Msg value is built
        ' with Enum.ToObject.
        Dim Forms As Assembly = GetType(Form).Assembly
        Dim MsgType As Type = Forms.GetType("System.Windows.Forms.Msg")
        Forms.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage", BindingFlags.NonPublic Or BindingFlags.Static, Nothing,
            {GetType(IntPtr), MsgType, GetType(IntPtr), GetType(IntPtr)}, Nothing).Invoke(Nothing, {c.Handle, [Enum].ToObject(MsgType, &H202), IntPtr.Zero, IntPtr.Zero})
    End Sub

    <Fact>
    Public Sub DeleteSectionAsksWithNoAsTheDefaultThenRemovesTheSectionAndItsNotes()
        Dim st As frmStartup = Start("Apron:2")
        UI.Run(Sub()
                   jobCDFtable(2, 1) = 2
                   st.lstSects.SelectedIndex = 0
                   ' The unconfirmed first click leaves both sections in place.
                   st.cmdDeleteSect.PerformClick()
                   Assert.Equal(2, st.lstSects.Items.Count)
                   UI.Answers.Enqueue(MsgBoxResult.Yes)
                   st.cmdDeleteSect.PerformClick()
                   Assert.Equal({"ACOnRigid" & vbTab & "AC on Rigid"}, Items(st.lstSects))
                   ' The section that remains is selected.
                   Assert.Equal(0, st.lstSects.SelectedIndex)
               End Sub)
        Assert.StartsWith("Deleting a Section: Deleting section ACOnFlex in job Apron.", UI.Shown(0))
        ' ACOnRigid keeps its own results after moving up into the deleted slot.
        Assert.Equal({"ACOnRigid: 2"}, JobSections("Apron", "Airplane[1]/CDF"))
        ' The deleted section's notes entry is gone from the notes file.
        Assert.DoesNotContain("ACOnFlex", File.ReadAllText(WorkingDir & "Apron.NTS"))
    End Sub

    <Fact>
    Public Sub SamplesCannotBeChanged()
        Dim st As frmStartup = Start("Apron:2")
        ' The lower-case name is refused too, so the reserved-name check ignores case.
        Dialogs.Enqueue(Name("samples"))
        UI.Run(Sub()
                   st.cmdNewJob.PerformClick()
                   SelectJob(st, "Samples")
                   st.cmdDeleteJob.PerformClick()
                   st.cmdNewSection.PerformClick()
                   st.cmdDeleteSect.PerformClick()
                   ' Copying a section of Apron into Samples.
                   SelectJob(st, "Apron")
                   ' Copy mode is entered on Apron, row 1 is picked as the source, and Samples is
                   ' then chosen as the target, which is refused.
                   st.cmdCopySection.PerformClick()
                   st.lstSects.SelectedIndex = 1
                   SelectJob(st, "Samples")
                   st.cmdCopySection.PerformClick()
                   SelectJob(st, "Samples")
                   Assert.Equal(11, st.lstSects.Items.Count)
               End Sub)
        AssertShown("Creating a New Job: Samples is a reserved job name." & NL & "It cannot be reused.",
                    "Deleting a Job: Job Samples is part of the system." & NL & "It cannot be deleted.",
                    "Adding a New Section: Job Samples is part of the system." & NL & "New sections cannot be added.",
                    "Deleting a Section: Job Samples is part of the system." & NL & "Sections cannot be deleted.",
                    "Copying a Section: Job Samples is part of the system." & NL & "No more sections can be added.")
        ' No notes file and no Samples file were written; only Apron's job file exists.
        Assert.Equal({"Apron.JOB.xml"}, Directory.GetFiles(WorkingDir).Select(Function(f) Path.GetFileName(f)).ToArray())
        Assert.Equal({"ACOnFlex: 10 1 6 8 2", "ACOnRigid: 10 5 7 2"}, JobSections("Apron"))
    End Sub

    <Fact>
    Public Sub ANameThatExistsIsRefused()
        Dim st As frmStartup = Start("Apron:2", "Ramp")
        Dialogs.Enqueue(Name("Apron"))
        ' A section name that differs only in case is refused as existing.
        Dialogs.Enqueue(Name("acONRIGID"))
        Dialogs.Enqueue(Name("ACOnFlex"))
        UI.Run(Sub()
                   st.cmdNewJob.PerformClick()
                   SelectJob(st, "Apron")
                   st.cmdNewSection.PerformClick()
                   ' Copying Samples' ACOnFlex into Apron, which has one.
                   SelectJob(st, "Samples")
                   st.cmdCopySection.PerformClick()
                   st.lstSects.SelectedIndex = 0
                   SelectJob(st, "Apron")
                   ' Copying into a job that already has a section of that name is refused the
                   ' same way.
                   st.cmdCopySection.PerformClick()
               End Sub)
        AssertShown("Creating a New Job: Job Apron already exists." & NL2 & "If you want to use the name again," & NL & "first delete the job.",
                    "Inserting a Section: Section acONRIGID already exists." & NL2 & "No action will be taken.",
                    "Inserting a Section: Section ACOnFlex already exists." & NL2 & "No action will be taken.")
        Assert.Equal({"ACOnFlex: 10 1 6 8 2", "ACOnRigid: 10 5 7 2"}, JobSections("Apron"))
        ' No notes file is written for any refused name.
        Assert.False(File.Exists(WorkingDir & "Apron.NTS"))
    End Sub

    <Fact>
    Public Sub AnEmptyNameDoesNothing()
        Dim st As frmStartup = Start("Apron:1")
        ' The new-job prompt is cancelled, the section prompt is answered with empty text, and the
        ' copy prompt is cancelled.
        Dialogs.Enqueue(Name(Nothing, Cancel:=True))
        Dialogs.Enqueue(Name(""))
        Dialogs.Enqueue(Name(Nothing, Cancel:=True))
        UI.Run(Sub()
                   st.cmdNewJob.PerformClick()
                   st.cmdNewSection.PerformClick()
                   SelectJob(st, "Samples")
                   st.cmdCopySection.PerformClick()
                   st.lstSects.SelectedIndex = 0
                   SelectJob(st, "Apron")
                   st.cmdCopySection.PerformClick()
               End Sub)
        Assert.Equal({"Creating a New Job", "Creating a New Section", "Copying a Section"}, Captions)
        ' None of these shows a message box.
        Assert.Empty(UI.Shown)
        Assert.Equal({"Apron.JOB.xml"}, Directory.GetFiles(WorkingDir).Select(Function(f) Path.GetFileName(f)).ToArray())
        Assert.Equal({"ACOnFlex: 10 1 6 8 2"}, JobSections("Apron"))
    End Sub

    <Fact>
    Public Sub AJobWithoutSectionsRefusesTheSectionButtonsAndAFullJobRefusesDup()
        Dim st As frmStartup = Start("Apron:1", "Empty")
        UI.Run(Sub()
                   SelectJob(st, "Empty")
                   ' A press on the empty section list shows no box; the count check in
                   ' AssertShown proves it.
                   Raise(st.lstSects, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                   st.cmdNewSection.PerformClick()
                   st.cmdCopySection.PerformClick()
                   ' The refused copy leaves the window out of copy mode.
                   Assert.False(CBool(GetType(frmStartup).GetField("ButtonCopy", Flags).GetValue(st)))
                   st.cmdDeleteSect.PerformClick()
                   st.cmdStructure.PerformClick()
                   st.cmdNotes.PerformClick()
                   SelectJob(st, "Apron")
                   ' The count is set straight to the limit to reach Dup.'s limit box.
                   NSects = 100
                   st.cmdNewSection.PerformClick()
               End Sub)
        AssertShown("Duplicating a Section: There are no sections" & NL & "to duplicate." & NL2 & "No action will be taken.",
                    "Copying a Section: There are no sections to copy" & NL2 & "Please select a job with sections.",
                    "Deleting a Section: There are no sections" & NL & "to delete." & NL2 & "No action will be taken.",
                    "Structure Button: There are no sections in job Empty.",
                    "Notes Button: There are no sections in job Empty.",
                    "")
        Assert.Contains(": The maximum number of sections in a job is  100" & NL2 & "Delete an old section or create a new job.", UI.Shown(5))
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramAndTheMachineAndOpensAgain()
        Dim st As frmStartup = Start()
        Dim Texts As New List(Of String)
        For i = 1 To 2
            ' Two actions are queued, one for each showing of the About box.
            Dialogs.Enqueue(Sub(f)
                                Dim a = DirectCast(f, AboutBox)
                                Texts.Add(a.lblFEDFAA.Text & " " & a.lblVersion.Text & "|" & a.lblSystemValues.Text)
                                a.Cmd_OK.PerformClick()
                            End Sub)
        Next
        UI.Run(Sub()
                   st.cmdAbout.PerformClick()
                   st.cmdAbout.PerformClick()
               End Sub)
        Assert.Equal({"About DORRERO", "About DORRERO"}, Captions)
        Assert.Equal(2, Texts.Count)
        ' The machine text begins with the full OS name from My.Computer.Info.
        Assert.StartsWith("DORRERO V 1.204|" & My.Computer.Info.OSFullName & NL, Texts(0))
        ' The second showing gives the same program line as the first.
        Assert.Equal(Texts(0).Split("|"c)(0), Texts(1).Split("|"c)(0))
    End Sub

End Class

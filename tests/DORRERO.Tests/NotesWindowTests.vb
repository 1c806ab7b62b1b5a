Imports System.Reflection

' The Notes window (frmNotes), opened by the start-up window's Notes button on a section of a job
' that holds the Samples sections: the notes and their save, Design Info, Copy and Save XML.
Public Class NotesWindowTests

    ''' <summary>Starts the program in a fresh working folder holding job Job, written with the
    ''' Samples sections (Job "Samples": the built-in job), and selects section Sect.</summary>
    Friend Shared Function StartWithJob(ByVal Job As String, ByVal Sect As String) As frmStartup
        Dim st As frmStartup = UI.StartProgram("Empty")
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "dorrero-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        UI.Run(Sub()
                   WorkingDir = Dir & "\"
                   InitSamples() ' Samples may be selected already, with another test's job arrays
                   st.lstJobs.SelectedIndex = st.lstJobs.Items.IndexOf("Samples")
                   If Job <> "Samples" Then
                       JobName = Job
                       WriteJobFileXML()
                       GetType(frmStartup).GetMethod("LoadlstJobs", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(st, Nothing)
                       st.lstJobs.SelectedIndex = st.lstJobs.Items.IndexOf(Job)
                   End If
                   st.lstSects.SelectedIndex = Array.IndexOf(jobSectName, Sect) - 1
               End Sub)
        UI.Shown.Clear()
        Return st
    End Function

    ''' <summary>Calls Act, on the UI thread, with the first modal window other than a message or
    ''' input box that opens (a file or print dialog, a window shown with ShowDialog).</summary>
    Friend Shared Function OnDialog(ByVal Act As Action(Of Form)) As Timer
        Dim T As New Timer With {.Interval = 100}
        AddHandler T.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal AndAlso Not f.GetType().Name.Contains("MessageBox") AndAlso Not f.Controls.OfType(Of TextBox).Any() Then
                                       T.Stop()
                                       Act(f)
                                       Exit For
                                   End If
                               Next
                           End Sub
        T.Start()
        Return T
    End Function

    Private Shared Function OpenNotes(ByVal st As frmStartup) As frmNotes
        st.cmdNotes.PerformClick()
        Return Application.OpenForms.OfType(Of frmNotes)().Last()
    End Function

    <Fact>
    Public Sub NotesAreWrittenOnlyAfterYesAndBackAsksFirst()
        Dim st As frmStartup = StartWithJob("NotesJob", "RigidNew")
        UI.Run(Sub()
                   Dim n As frmNotes = OpenNotes(st)
                   n.cmdNotes.PerformClick()
                   Dim Box As RichTextBox = n.Controls.OfType(Of RichTextBox)().Single(Function(b) b IsNot n.RichTextBox1)
                   Assert.Equal("Notes for Section RigidNew", n.lblNotesText.Text)
                   Assert.Equal("No notes.", Box.Text)

                   ' Save, then No: the saved text comes back and nothing is written.
                   Box.Text = "Joints resealed in 2019."
                   UI.Answers.Enqueue(MsgBoxResult.No)
                   n.cmdSave.PerformClick()
                   Assert.Equal("No notes.", Box.Text)
                   ReadSectNotes()
                   Assert.Equal("No notes.", NotesString)

                   ' Back, then Cancel: the window stays, with the edit.
                   Box.Text = "Joints resealed in 2019."
                   UI.Answers.Enqueue(MsgBoxResult.Cancel)
                   n.cmdBack.PerformClick()
                   Assert.False(n.IsDisposed)
                   Assert.Equal("Joints resealed in 2019.", Box.Text)
                   ' Closed by its title bar, then Cancel: the same.
                   UI.Answers.Enqueue(MsgBoxResult.Cancel)
                   n.Close()
                   Assert.False(n.IsDisposed)
                   Assert.Equal("Joints resealed in 2019.", Box.Text)
                   ' Notes again, then Cancel: the edit is not read over.
                   UI.Answers.Enqueue(MsgBoxResult.Cancel)
                   n.cmdNotes.PerformClick()
                   Assert.Equal("Joints resealed in 2019.", Box.Text)

                   ' Back, then Yes: the notes of the section are written and the start-up window returns.
                   UI.Answers.Enqueue(MsgBoxResult.Yes)
                   n.cmdBack.PerformClick()
                   Assert.True(n.IsDisposed)
                   Assert.True(st.Visible)
                   NotesString = ""
                   ReadSectNotes()
                   Assert.Equal("Joints resealed in 2019.", NotesString)
               End Sub)
        Assert.Equal(5, UI.Shown.Where(Function(s) s.StartsWith("Saving Notes:")).Count())
    End Sub

    <Fact>
    Public Sub DesignInfoWritesTheReportAndCopyTakesTheTextOfEitherView()
        Dim st As frmStartup = StartWithJob("InfoJob", "FlexNew")
        UI.Run(Sub()
                   Dim n As frmNotes = OpenNotes(st)
                   n.cmdListInfo.PerformClick()
                   Assert.Equal("Design Information for Section FlexNew", n.lblNotesText.Text)
                   Dim Html As String = File.ReadAllText(Path.GetFullPath("DorreRo.htm"))
                   Assert.Contains("Section FlexNew in Job InfoJob.", Html)
                   Assert.Contains("The structure is New Flexible.", Html)
                   ' The section copied from Samples has never been designed (date 11/1/1971).
                   Assert.Contains("A design has not been completed for this section.", Html)
                   Assert.Contains(">P-209 Cr Ag</td>", Html)
                   Assert.Contains("Total thickness to the top of the subgrade = 25.00 in", Html)
                   Assert.Contains(">CRJ900</td><td  align=""center"">84,750</td><td  align=""center"">4,000</td>", Html)

                   ' Copy in Design Info: the text of the report, without its markup.
                   n.cmdCopy.PerformClick()
                   Dim T As String = Clipboard.GetText()
                   Assert.Contains("Section FlexNew in Job InfoJob." & NL, T)
                   Assert.Contains("CRJ900" & vbTab & "84,750" & vbTab & "4,000", T)
                   Assert.DoesNotContain("<", T)

                   ' Copy in Notes: the notes.
                   n.cmdNotes.PerformClick()
                   n.cmdCopy.PerformClick()
                   Assert.Equal("No notes.", Clipboard.GetText())
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveXmlWritesTheDesignSummaryUnderADesNameAndAsksBeforeReplacingIt()
        Dim st As frmStartup = StartWithJob("XmlJob", "FlexNew")
        Dim T As Timer = Nothing
        ' The name is typed without ".DES.xml": its last four characters are replaced.
        Dim Typed As String = Path.Combine(WorkingDir.TrimEnd("\"c), "Summary.xml")
        Dim Answer As Action(Of Form) = Sub(f)
                                            f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Typed
                                            CType(f.AcceptButton, Button).PerformClick()
                                        End Sub
        UI.Run(Sub()
                   Dim n As frmNotes = OpenNotes(st)
                   n.cmdListInfo.PerformClick()
                   T = OnDialog(Answer)
                   n.cmdSaveXML.PerformClick()
               End Sub)
        Dim Doc As New System.Xml.XmlDocument
        Doc.Load(WorkingDir & "Summary.DES.xml")
        Assert.Equal("FlexNew", Doc.SelectSingleNode("/Root/Section").InnerText)
        Assert.Equal("XmlJob", Doc.SelectSingleNode("/Root/Job").InnerText)
        Assert.Equal("New Flexible", Doc.SelectSingleNode("/Root/StructureType").InnerText)
        Assert.Equal({"1", "2", "3", "4"}, Doc.SelectNodes("/Root/StructureInfo/LayerNo").Cast(Of System.Xml.XmlNode).Select(Function(x) x.InnerText).ToArray())
        Assert.Equal("25.00", Doc.SelectSingleNode("/Root/TotalThickness").InnerText)
        Assert.Equal({"CRJ900", "Dual Wheel-50", "Single Wheel-30"}, Doc.SelectNodes("/Root/AirplaneInfo/Name").Cast(Of System.Xml.XmlNode).Select(Function(x) x.InnerText).ToArray())
        Assert.Equal(3, Doc.SelectNodes("/Root/AirplaneInfo/SubCDF").Count)

        ' The same name again: the program asks, and No leaves the file as it was.
        File.WriteAllText(WorkingDir & "Summary.DES.xml", "kept")
        UI.Answers.Enqueue(MsgBoxResult.No)
        UI.Run(Sub()
                   T = OnDialog(Answer)
                   Application.OpenForms.OfType(Of frmNotes)().Last().cmdSaveXML.PerformClick()
               End Sub)
        Assert.EndsWith("Yes No", Assert.Single(UI.Shown, Function(x) x.StartsWith("Save As: ")))
        Assert.Single(UI.Shown)
        Assert.Equal("kept", File.ReadAllText(WorkingDir & "Summary.DES.xml"))
    End Sub

End Class

Imports System.Reflection

' The Structure window (frmStructure) and its dialogs dlgLayerType and dlgAddDelete, opened by the
' start-up window's Structure button on a section of a job written with the Samples sections, and
' driven through their own controls and click handlers.
Public Class StructureWindowTests
    Implements IDisposable

    Friend Const NotDesigned As Date = #11/1/1971#

    ''' <summary>After each test the structure window goes, so that a test that makes windows on its
    ''' own thread (frmLoadFile reaches frmStructure.DefInstance) gets a structure window of its own.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseStructure()
    End Sub

    Friend Shared Sub CloseStructure()
        UI.Run(Sub()
                   For Each o As frmStructure In Application.OpenForms.OfType(Of frmStructure)().ToList()
                       o.Dispose()
                   Next
                   frmStructure.DefInstance = Nothing
               End Sub)
        If Folder IsNot Nothing AndAlso Directory.Exists(Folder) Then Directory.Delete(Folder, True)
    End Sub

    ''' <summary>The working folder made by OpenStructure.</summary>
    Private Shared Folder As String

    ''' <summary>Starts the program, writes job Job with the Samples sections (changed first by
    ''' Fixture, when given), selects section Sect and opens the Structure window. Job "Samples" is
    ''' the built-in job.</summary>
    Friend Shared Function OpenStructure(ByVal Job As String, ByVal Sect As String, Optional ByVal Fixture As Action = Nothing) As frmStructure
        Dim st As frmStartup = UI.StartProgram("Other")
        Dim f As frmStructure = Nothing
        UI.Run(Sub()
                   ' A structure window made on another thread is not this program's.
                   frmStructure.DefInstance = Nothing
                   ' The built-in tables as at start-up (other tests replace the airplane library).
                   InitLayers()
                   InitACLib()
                   ' A working folder of this test's own, listed again by the start-up window.
                   Folder = Path.Combine(Path.GetTempPath(), "dorrero-" & Guid.NewGuid().ToString("N"))
                   Directory.CreateDirectory(Folder)
                   WorkingDir = Folder & "\"
                   File.WriteAllText(WorkingDir & "Other.JOB.xml", "<?xml version=""1.0"" encoding=""utf-8""?><JobInfo />")
                   If Job <> "Samples" Then
                       JobName = Job
                       InitSamples()
                       If Fixture IsNot Nothing Then Fixture()
                       WriteJobFileXML()
                   End If
                   GetType(frmStartup).GetMethod("LoadlstJobs", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(st, Nothing)
                   st.lstJobs.SelectedIndex = st.lstJobs.Items.IndexOf(Job)
                   st.lstSects.SelectedIndex = SectIndex(Sect) - 1
                   st.cmdStructure.PerformClick()
                   f = frmStructure.DefInstance
               End Sub)
        UI.WaitFor(Function() f.Visible, 10)
        UI.Shown.Clear()
        Return f
    End Function

    ''' <summary>Index (ISect) of section Name in the job arrays.</summary>
    Friend Shared Function SectIndex(ByVal Name As String) As Integer
        Return Array.IndexOf(jobSectName, Name)
    End Function

    ''' <summary>Private field Name of the window.</summary>
    Friend Shared Function Field(ByVal f As frmStructure, ByVal Name As String) As Object
        Return GetType(frmStructure).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    ''' <summary>A mouse press on the structure picture at (X, Y), through its MouseDown handler.</summary>
    Friend Shared Sub ClickPicture(ByVal f As frmStructure, ByVal X As Single, ByVal Y As Single, Optional ByVal Button As MouseButtons = MouseButtons.Left)
        GetType(frmStructure).GetMethod("picStructure_MouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, _
            New Object() {f.picStructure, New MouseEventArgs(Button, 1, CInt(X), CInt(Y), 0)})
    End Sub

    ''' <summary>A click in a column of layer n as drawn: "mat", "thick", "mod", or "margin" (the strip
    ''' left of the structure where the iteration layer is chosen).</summary>
    Friend Shared Sub ClickLayer(ByVal f As frmStructure, ByVal n As Integer, ByVal Column As String)
        Dim W As Single = f.picStructure.ClientRectangle.Width
        Dim Frac() As Single = {0.035, 0.07 + 0.868 * 0.2, 0.07 + 0.868 * 0.5, 0.07 + 0.868 * 0.8}
        Dim Top As Single() = CType(Field(f, "yBoxTop"), Single())
        Dim Bottom As Single() = CType(Field(f, "yBoxBottom"), Single())
        ClickPicture(f, W * Frac(Array.IndexOf({"margin", "mat", "thick", "mod"}, Column)), (Top(n) + Bottom(n)) / 2)
    End Sub

    ''' <summary>A click in the middle of a box drawn by DrawStructure: "Life", "SCIB", "PcntCDFU"
    ''' or "StandardStr" (the non-standard note).</summary>
    Friend Shared Sub ClickBox(ByVal f As frmStructure, ByVal Box As String)
        ClickPicture(f, (CSng(Field(f, "xLeft" & Box)) + CSng(Field(f, "xRight" & Box))) / 2, (CSng(Field(f, "yTop" & Box)) + CSng(Field(f, "yBottom" & Box))) / 2)
    End Sub

    ''' <summary>Answers the dialogs of type T shown with ShowDialog, on the UI thread: each time one is
    ''' on top, the next of Acts acts on it; with none left it is closed (Cancel). Stop the timer
    ''' when done.</summary>
    Friend Shared Function OnDialog(Of T As Form)(ByVal ParamArray Acts() As Action(Of T)) As Timer
        Dim Left As New Queue(Of Action(Of T))(Acts)
        Dim Tm As New Timer With {.Interval = 100}
        AddHandler Tm.Tick, Sub()
                                Dim Open = Application.OpenForms.Cast(Of Form)().Where(Function(o) o.Modal And o.Visible).ToList()
                                ' A message box raised by the dialog is the Answerer's.
                                If Open.Count <> 1 OrElse Not TypeOf Open(0) Is T Then Exit Sub
                                If Left.Count > 0 Then Left.Dequeue()(CType(Open(0), T)) Else Open(0).Close()
                            End Sub
        Tm.Start()
        Return Tm
    End Function

    ''' <summary>Add/Delete Layer in modify mode: the user picks layer n (0: clicks Cancel instead)
    ''' while the window waits, and Acts answer dlgAddDelete (see OnDialog).</summary>
    Friend Shared Sub AddDelete(ByVal f As frmStructure, ByVal n As Integer, ByVal ParamArray Acts() As Action(Of dlgAddDelete))
        Dim Dlg As Timer = OnDialog(Acts)
        Dim Pick As New Timer With {.Interval = 50}
        AddHandler Pick.Tick, Sub()
                                  Pick.Stop()
                                  If n = 0 Then f.cmdSelectLayerCancel.PerformClick() Else ClickLayer(f, n, "mod")
                              End Sub
        Pick.Start()
        f.cmdAddDelete.PerformClick()
        Dlg.Stop()
    End Sub

    ''' <summary>Set when dlgAddDelete showed OK or Cancel outside its window.</summary>
    Friend Shared DialogCut As Boolean

    ''' <summary>dlgAddDelete: choose Add (0) or Delete (1), then OK.</summary>
    Friend Shared Function AddOrDelete(ByVal Opt As Integer) As Action(Of dlgAddDelete)
        Return Sub(d)
                   If d.cmdOK.Bottom > d.ClientSize.Height Or d.cmdCancel.Bottom > d.ClientSize.Height Then DialogCut = True
                   If Opt = 0 Then d._optAddDelete_0.Checked = True Else d._optAddDelete_1.Checked = True
                   d.cmdOK.PerformClick()
               End Sub
    End Function

    ''' <summary>Titles of the boxes shown since the last clear.</summary>
    Friend Shared Function Titles() As String()
        Return UI.Shown.Select(Function(x) x.Substring(0, x.IndexOf(": "))).ToArray()
    End Function

    <Fact>
    Public Sub SwitchingSectionsAsksToSaveAChangedStructure()
        Dim f As frmStructure = OpenStructure("SwitchJob", "RigidNew")
        UI.Run(Sub()
                   Dim RigidNew As Integer = ISect
                   f.cmdModifyStr.PerformClick()
                   UI.Answers.Enqueue("25")
                   ClickBox(f, "Life")
                   f.cmdModifyStr.PerformClick()
                   Assert.Equal(25S, Life)

                   ' Cancel keeps the section and its change.
                   UI.Shown.Clear()
                   UI.Answers.Enqueue(MsgBoxResult.Cancel)
                   f.lstStrFiles.SelectedIndex = RigidNew
                   Assert.Equal({"Saving Structure Data"}, Titles())
                   Assert.Equal(RigidNew, ISect)
                   Assert.Equal(RigidNew - 1, f.lstStrFiles.SelectedIndex)
                   Assert.Equal(25S, Life)

                   ' No switches to the next section and drops the change.
                   UI.Answers.Enqueue(MsgBoxResult.No)
                   f.lstStrFiles.SelectedIndex = RigidNew
                   Assert.Equal(RigidNew + 1, ISect)
                   Assert.Equal(20S, jobLife(RigidNew))
                   Assert.Equal("DORRERO - Modify and Design Section Unbonded in Job SwitchJob", f.Text.Trim())

                   ' Back without a change: no question. Yes saves the change in the job file.
                   UI.Shown.Clear()
                   f.lstStrFiles.SelectedIndex = RigidNew - 1
                   Assert.Empty(UI.Shown)
                   Assert.Equal(20S, Life)
                   f.cmdModifyStr.PerformClick()
                   UI.Answers.Enqueue("30")
                   ClickBox(f, "Life")
                   f.cmdModifyStr.PerformClick()
                   UI.Answers.Enqueue(MsgBoxResult.Yes)
                   f.lstStrFiles.SelectedIndex = RigidNew
                   Assert.Equal(RigidNew + 1, ISect)
                   ReadJobFileXML()
                   Assert.Equal(30S, jobLife(RigidNew))
               End Sub)
    End Sub

    <Fact>
    Public Sub SamplesCannotBeModifiedDesignedOrGivenALife()
        Dim f As frmStructure = OpenStructure("Samples", "RigidNew")
        UI.Run(Sub()
                   f.cmdModifyStr.PerformClick()
                   Assert.Equal("&Modify Structure", f.cmdModifyStr.Text)
                   f.cmdAddDelete.PerformClick()
                   f.cmdLife.PerformClick()
                   Assert.Equal({"Structure in Job Samples", "Structure in Job Samples", "Structure in Job Samples"}, Titles())
                   Assert.Equal("&Save Structure", f.cmdSaveStr.Text)
                   Assert.Equal(NotDesigned, Designed)
                   Assert.False(File.Exists(WorkingDir & "Samples.JOB.xml"))
               End Sub)
    End Sub

    <Fact>
    Public Sub ModifyModeEditsAreHeldInTheirRanges()
        ' RigidNew: PCC 14 in, P-401/P-403 (rigid, fixed modulus) 5 in, P-209 6 in, subgrade.
        Dim f As frmStructure = OpenStructure("EditJob", "RigidNew")
        UI.Run(Sub()
                   ' Outside modify mode a click on a value does nothing.
                   ClickLayer(f, 1, "thick")
                   Assert.Empty(UI.Shown)

                   f.cmdModifyStr.PerformClick()
                   Assert.Equal("&End Modify", f.cmdModifyStr.Text)
                   Assert.Equal("&Add/Delete Layer", f.cmdAddDelete.Text)
                   Assert.False(f.lstStrFiles.Enabled Or f.cmdSaveStr.Enabled Or f.cmdBack.Enabled Or f.cmdLife.Enabled Or f.cmdAircraft.Enabled)
                   Assert.Equal(NotDesigned, Designed)

                   ' Life: a whole number of years from 1 to 50, else 20.
                   UI.Answers.Enqueue("60") : ClickBox(f, "Life")
                   Assert.Equal(20S, Life)
                   UI.Answers.Enqueue("24.6") : ClickBox(f, "Life")
                   Assert.Equal(25S, Life)
                   ' Thickness: never below the material's minimum (PCC 6 in).
                   UI.Answers.Enqueue("3") : ClickLayer(f, 1, "thick")
                   Assert.Equal(6.0!, Thick(1))
                   ' PCC: the flexural strength R in RCONMin..RCONMax, else the default.
                   UI.Answers.Enqueue("2000") : ClickLayer(f, 1, "mod")
                   Assert.Equal(DefaultRCON, RCon(1))
                   UI.Answers.Enqueue("700") : ClickLayer(f, 1, "mod")
                   Assert.Equal(700.0!, RCon(1))
                   Assert.Equal(4000000.0!, Modulus(1))
                   ' A fixed-modulus layer and an aggregate layer only explain.
                   ClickLayer(f, 2, "mod")
                   ClickLayer(f, 3, "mod")
                   Assert.Equal({400000.0!, 75000.0!}, {Modulus(2), Modulus(3)})
                   ' Subgrade k is held in the range of the subgrade modulus.
                   UI.Answers.Enqueue("1000") : ClickLayer(f, 4, "thick")
                   Assert.InRange(Modulus(4), ModulusMax(2) * 0.999!, ModulusMax(2) * 1.001!)
                   UI.Answers.Enqueue("100") : ClickLayer(f, 4, "thick")
                   Assert.InRange(Modulus(4), 26 * 100 ^ 1.284 * 0.999, 26 * 100 ^ 1.284 * 1.001)
                   Assert.Equal({"Changing Pavement Life", "Changing Pavement Life", "Changing Pavement Life", "PCC Layer Thickness", _
                                 "PCC Flexural Strength", "Incorrect Data Entry", "PCC Flexural Strength", _
                                 "P-401 St (rigid) Layer Modulus", "Ag Crushed Layer Modulus"}, Titles().Take(9).ToArray())

                   f.cmdModifyStr.PerformClick()
                   Assert.Equal("&Modify Structure", f.cmdModifyStr.Text)
                   Assert.Equal("&Design Structure", f.cmdAddDelete.Text)
                   Assert.True(f.lstStrFiles.Enabled And f.cmdSaveStr.Enabled And f.cmdBack.Enabled And f.cmdLife.Enabled And f.cmdAircraft.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub OverlaySciAndPercentCdfuAreHeldInTheirRanges()
        ' Unbonded: PCC overlay, PCC, variable stabilized (rigid) 250,000 psi, subgrade; SCI 80.
        Dim f As frmStructure = OpenStructure("OverlayJob", "Unbonded")
        UI.Run(Sub()
                   f.cmdModifyStr.PerformClick()
                   ' SCI out of range: the material default (100).
                   UI.Answers.Enqueue("150") : ClickBox(f, "SCIB")
                   Assert.Equal(100.0!, SCIB)
                   ' With SCI 100, %CDFU from 0 to 100, else 100.
                   UI.Answers.Enqueue("150") : ClickBox(f, "PcntCDFU")
                   Assert.Equal(100.0!, LifeExistPCC)
                   UI.Answers.Enqueue("40") : ClickBox(f, "PcntCDFU")
                   Assert.Equal(40.0!, LifeExistPCC)
                   ' SCI below 100: %CDFU is 100 and cannot be set.
                   UI.Answers.Enqueue("60") : ClickBox(f, "SCIB")
                   Assert.Equal({60.0!, 100.0!}, {SCIB, LifeExistPCC})
                   ClickBox(f, "PcntCDFU")
                   Assert.Equal(100.0!, LifeExistPCC)
                   ' A variable modulus in its range, else the material default.
                   UI.Answers.Enqueue("300000") : ClickLayer(f, 3, "mod")
                   Assert.Equal(300000.0!, Modulus(3))
                   UI.Answers.Enqueue("900000") : ClickLayer(f, 3, "mod")
                   Assert.Equal(DefaultModulus(7), Modulus(3))
                   Assert.Equal({"Changing Existing SCI", "Changing Existing SCI", "Setting Percent CDFU", "Changing Percent CDFU", _
                                 "Setting Percent CDFU", "Changing Existing SCI", "Changing Percent CDFU", _
                                 "St (Rigid) Layer Modulus", "St (Rigid) Layer Modulus", "Incorrect Data Entry"}, Titles())
               End Sub)
    End Sub

    <Fact>
    Public Sub FlexibleSubgradeCbrAndTheIterationLayer()
        ' FlexNew: HMA 5 in, P-209, P-154, subgrade CBR 6 (9,000 psi); the design iterates layer 3.
        Dim f As frmStructure = OpenStructure("FlexJob", "FlexNew")
        UI.Run(Sub()
                   Assert.Equal(3S, CDF.IterLayerChosen)
                   f.cmdModifyStr.PerformClick()
                   ' The iteration layer moves to an interior layer clicked in the left margin, never to
                   ' the top layer or the subgrade.
                   ClickLayer(f, 2, "margin")
                   Assert.Equal(2S, CDF.IterLayerChosen)
                   ClickLayer(f, 1, "margin")
                   ClickLayer(f, 4, "margin")
                   Assert.Equal(2S, CDF.IterLayerChosen)
                   ' Subgrade CBR is held in the range of the subgrade modulus, E = 1500 CBR.
                   UI.Answers.Enqueue("0.5") : ClickLayer(f, 4, "thick")
                   Assert.Equal(ModulusMin(2), Modulus(4))
                   UI.Answers.Enqueue("10") : ClickLayer(f, 4, "thick")
                   Assert.Equal({15000.0!, 10.0!}, {Modulus(4), CBRSubGrade})
                   ' A subgrade modulus gives its CBR; the HMA modulus is fixed.
                   UI.Answers.Enqueue("21000") : ClickLayer(f, 4, "mod")
                   Assert.Equal(21000.0!, Modulus(4))
                   Assert.Equal(14.0!, CBRSubGrade)
                   ClickLayer(f, 1, "mod")
                   Assert.Equal(200000.0!, Modulus(1))
                   Assert.Equal("Asphalt Layer Modulus", Titles().Last())
               End Sub)
    End Sub

    <Fact>
    Public Sub LayerTypeDialogChangesTheMaterialAndEndModifyRefusesPccOnAggregate()
        Dim f As frmStructure = OpenStructure("TypeJob", "RigidNew")
        Dim Seen As New List(Of Boolean)
        UI.Run(Sub()
                   f.cmdModifyStr.PerformClick()
                   ' The dialog opens on the layer's own type, with OK and Cancel inside it.
                   Dim Pick = Function(k As Short) New Action(Of dlgLayerType)(Sub(d)
                                                                                  Seen.Add(d.optLayerType(LCode(2)).Checked)
                                                                                  Seen.Add(d.cmdOK.Bottom <= d.ClientSize.Height And d.cmdCancel.Bottom <= d.ClientSize.Height)
                                                                                  ' A click on the type, then Enter: OK.
                                                                                  d.optLayerType(k).Focus()
                                                                                  d.optLayerType(k).Checked = True
                                                                                  GetType(Form).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, {Keys.Enter})
                                                                              End Sub)
                   Dim T As Timer = OnDialog(Pick(8S))
                   ' P-154 aggregate under the PCC: its default modulus, no R, the thickness kept (5 >= 4 in).
                   ClickLayer(f, 2, "mat")
                   Assert.Equal({8S, 5.0!, 40000.0!, 0.0!}, {LCode(2), Thick(2), Modulus(2), RCon(2)})
                   f.cmdModifyStr.PerformClick()
                   Assert.Equal({"Checking the Structure"}, Titles())
                   Assert.Equal("&End Modify", f.cmdModifyStr.Text)
                   ' Cancel changes nothing.
                   T.Stop()
                   T = OnDialog(New Action(Of dlgLayerType)(Sub(d)
                                                                d.optLayerType(17).Checked = True
                                                                d.cmdCancel.PerformClick()
                                                            End Sub), Pick(15S))
                   ClickLayer(f, 2, "mat")
                   Assert.Equal(8S, LCode(2))
                   ' P-301 soil cement: the thickness is raised to its 6 in minimum.
                   ClickLayer(f, 2, "mat")
                   T.Stop()
                   Assert.Equal({15S, 6.0!, DefaultModulus(15)}, {LCode(2), Thick(2), Modulus(2)})
                   f.cmdModifyStr.PerformClick()
                   Assert.Equal("&Modify Structure", f.cmdModifyStr.Text)
               End Sub)
        Assert.Equal({True, True, True, True}, Seen.ToArray())
    End Sub

    <Fact>
    Public Sub AddDeleteLayerOnNewRigidKeepsThreeToFiveLayers()
        Dim f As frmStructure = OpenStructure("LayersJob", "RigidNew")
        UI.Run(Sub()
                   f.cmdModifyStr.PerformClick()
                   DialogCut = False
                   ' Add duplicates the chosen layer under itself.
                   AddDelete(f, 2, AddOrDelete(0))
                   Assert.Equal(5S, NPLayers)
                   Assert.Equal({19S, 19S, 6S, 2S}, {LCode(2), LCode(3), LCode(4), LCode(5)})
                   Assert.Equal(Thick(2), Thick(3))
                   Assert.False(AddingDeletingLayer)
                   ' No sixth layer.
                   AddDelete(f, 2, AddOrDelete(0))
                   Assert.Equal(5S, NPLayers)
                   ' Delete removes the chosen layer, down to three layers.
                   AddDelete(f, 3, AddOrDelete(1))
                   AddDelete(f, 2, AddOrDelete(1))
                   Assert.Equal({3S, 5S, 6S, 2S}, {NPLayers, LCode(1), LCode(2), LCode(3)})
                   AddDelete(f, 1, AddOrDelete(1))
                   Assert.Equal(3S, NPLayers)
                   Assert.Equal({"Too Many Layers", "Not Enough Layers"}, Titles())
                   ' Cancel on the prompt ends the selection.
                   AddDelete(f, 0)
                   Assert.Equal(3S, NPLayers)
                   Assert.False(f.txtSelectLayer.Visible)
                   Assert.True(f.cmdModifyStr.Enabled And f.cmdAddDelete.Enabled)
                   Assert.False(DialogCut)
               End Sub)
    End Sub

    <Fact>
    Public Sub AddDeleteLayerOnAnOverlayOnRigidKeepsFourToSixLayers()
        Dim f As frmStructure = OpenStructure("OverlayLayersJob", "Unbonded")
        UI.Run(Sub()
                   f.cmdModifyStr.PerformClick()
                   AddDelete(f, 3, AddOrDelete(1))
                   Assert.Equal(4S, NPLayers)
                   ' A new top layer resets SCI and %CDFU to its defaults.
                   AddDelete(f, 1, AddOrDelete(0))
                   AddDelete(f, 3, AddOrDelete(0))
                   Assert.Equal({6S, 11S, 11S, 5S, 5S}, {NPLayers, LCode(1), LCode(2), LCode(3), LCode(4)})
                   Assert.Equal(DefaultSCIB(11), SCIB)
                   AddDelete(f, 3, AddOrDelete(0))
                   Assert.Equal(6S, NPLayers)
                   Assert.Equal({"Not Enough Layers", "Too Many Layers"}, Titles())
               End Sub)
    End Sub

    <Fact>
    Public Sub TheNoteBoxExplainsANonStandardStructureOrLife()
        ' FlexP208: a P-208 base; its first airplane made heavier than 60,000 lb.
        Dim f As frmStructure = OpenStructure("NoteJob", "PartBond", Sub() jobGL(SectIndex("FlexP208"), 1) = 70000)
        UI.Run(Sub()
                   ClickBox(f, "StandardStr")
                   Assert.Equal({"Non-Standard Structure"}, Titles())
                   Assert.Contains("Partially bonded overlays", S)

                   f.lstStrFiles.SelectedIndex = SectIndex("FlexP208") - 1
                   Assert.Equal(5.0!, ThickMin(1)) ' HMA on P-208: 5 in at least
                   ClickBox(f, "StandardStr")
                   Assert.Contains("Item P-208", S)

                   ' Any life but 20 years.
                   f.lstStrFiles.SelectedIndex = SectIndex("RigidNew") - 1
                   Assert.Equal(0.0!, CSng(Field(f, "xRightStandardStr")))
                   f.cmdModifyStr.PerformClick()
                   UI.Answers.Enqueue("25") : ClickBox(f, "Life")
                   UI.Shown.Clear()
                   ClickBox(f, "StandardStr")
                   Assert.Equal({"Non-Standard Life"}, Titles())
                   Assert.Equal(NotDefaultLife, S)
               End Sub)
    End Sub

    <Fact>
    Public Sub RightClickCopiesThePicture()
        Dim f As frmStructure = OpenStructure("Samples", "RigidNew")
        UI.Run(Sub()
                   ' The image that Mono's X11 clipboard serves to other programs (as PIXMAP or BITMAP);
                   ' Mono does not read its own image back through Clipboard.GetImage.
                   Dim Store As Object = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Clipboard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
                   Dim Served = Function() Store.GetType().GetField("image_source", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Store)
                   Clipboard.SetText("text")
                   Assert.Null(Served())
                   ClickPicture(f, 50, 50, MouseButtons.Right)
                   Assert.Same(f.picStructure.Image, Served())
                   Assert.Empty(UI.Shown)
                   Assert.Equal("&Modify Structure", f.cmdModifyStr.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickOnTheWindowShowsTheHiddenOptions()
        Dim f As frmStructure = OpenStructure("Samples", "RigidNew")
        UI.Run(Sub()
                   Dim Boxes() As CheckBox = {f._chkOptions_0, f._chkOptions_1, f._chkOptions_2, f._chkOptions_3, f._chkOptions_4, f._chkOptions_5, f._chkOptions_6}
                   Dim DoubleClick = Sub() GetType(Form).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {EventArgs.Empty})
                   Assert.False(Boxes.Any(Function(b) b.Visible))
                   DoubleClick()
                   ' 32-bit Julea, Var Poisson and St Line Mdl stay hidden.
                   Assert.Equal({True, True, False, True, False, False, True}, Boxes.Select(Function(b) b.Visible).ToArray())
                   Try
                       f._chkOptions_1.Checked = True
                       Assert.True(BatchMode)
                       Assert.Equal("Ba&tch", f.cmdLife.Text)
                       f._chkOptions_1.Checked = False
                       Assert.Equal("&Life", f.cmdLife.Text)
                       Assert.True(NoACCDF And f._chkOptions_3.Checked)
                       f._chkOptions_3.Checked = False
                       f._chkOptions_0.Checked = True
                       f._chkOptions_6.Checked = Not f._chkOptions_6.Checked
                       Assert.Equal({False, True, f._chkOptions_6.Checked}, {NoACCDF, AlternateSG, NoOutFiles})
                   Finally
                       f._chkOptions_3.Checked = True
                       f._chkOptions_0.Checked = False
                       DoubleClick()
                   End Try
                   Assert.False(Boxes.Any(Function(b) b.Visible))
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveStructureAsksFirstAndBackAsksToSaveAChange()
        Dim f As frmStructure = OpenStructure("SaveJob", "RigidNew")
        UI.Run(Sub()
                   Dim st As frmStartup = Global.DORRERO.My.MyProject.Forms.frmStartup
                   Dim RigidNew As Integer = ISect
                   f.cmdModifyStr.PerformClick()
                   UI.Answers.Enqueue("25") : ClickBox(f, "Life")
                   f.cmdModifyStr.PerformClick()
                   UI.Shown.Clear()
                   ' Save Structure, Cancel: nothing is written.
                   UI.Answers.Enqueue(MsgBoxResult.Cancel)
                   f.cmdSaveStr.PerformClick()
                   ReadJobFileXML()
                   Assert.Equal(20S, jobLife(RigidNew))
                   ' OK: the section is written.
                   UI.Answers.Enqueue(MsgBoxResult.OK)
                   f.cmdSaveStr.PerformClick()
                   ReadJobFileXML()
                   Assert.Equal(25S, jobLife(RigidNew))
                   Assert.Equal(NotDesigned, jobDesigned(RigidNew))
                   Assert.Equal({"Saving a Structure", "Saving a Structure"}, Titles())

                   ' Back: Cancel keeps the window with its change; No closes it and drops the change.
                   f.cmdModifyStr.PerformClick()
                   UI.Answers.Enqueue("30") : ClickBox(f, "Life")
                   f.cmdModifyStr.PerformClick()
                   UI.Shown.Clear()
                   UI.Answers.Enqueue(MsgBoxResult.Cancel)
                   f.cmdBack.PerformClick()
                   Assert.True(f.Visible)
                   Assert.Equal(30S, Life)
                   UI.Answers.Enqueue(MsgBoxResult.No)
                   f.cmdBack.PerformClick()
                   Assert.False(f.Visible)
                   Assert.True(st.Visible)
                   Assert.Equal(25S, Life)
                   Assert.Equal({"Saving Structure Data", "Saving Structure Data"}, Titles())
               End Sub)
    End Sub

    <Fact>
    Public Sub DesignAndLifeAreRefusedWithoutAirplanes()
        Dim f As frmStructure = OpenStructure("NoPlaneJob", "RigidNew", Sub() jobNAC(SectIndex("RigidNew")) = 0)
        UI.Run(Sub()
                   f.cmdAddDelete.PerformClick()
                   f.cmdLife.PerformClick()
                   Assert.Equal({"Designing Structure", "Structure Life"}, Titles())
                   Assert.Equal(NotDesigned, Designed)
                   Assert.False(DesigningStr)
                   Assert.Equal("&Save Structure", f.cmdSaveStr.Text)
                   Assert.True(f.cmdAddDelete.Enabled And f.lstStrFiles.Enabled)
               End Sub)
    End Sub

End Class

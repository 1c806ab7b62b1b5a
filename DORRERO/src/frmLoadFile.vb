Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' The Airplane window: lists the current section's airplanes (ACName(1..NAC)) in grdDesignAC, one
''' row per airplane in order, and edits the list from the library AC(1..libNAC). It swaps places
''' with frmStructure, as frmViewGear does with it, and opens frmViewGear and frmViewCDF.
''' </summary>
Friend Class frmLoadFile
    Inherits System.Windows.Forms.Form
    Private Shared m_vb6FormDefInstance As frmLoadFile
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>Set while the demonstration runs, so the clicks that Activated posts again do not restart it.</summary>
    Dim DemoRunning As Boolean
    ''' <summary>Gross loads when the gear view was opened; frmViewGear may change GL without saving.</summary>
    Dim GLView(80) As Single
    Dim GearViewOpen As Boolean

    ''' <summary>
    ''' When built through DefInstance, the flag makes the new form record itself as the default
    ''' instance. Any other construction does so only for the start-up form type.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the shared form and makes a new one when none exists or the last one was disposed,
    ''' so dlgOptions' Close then Show reopens the window in the new units.
    ''' </summary>
    Public Shared Property DefInstance() As frmLoadFile
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmLoadFile()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmLoadFile)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub frmLoadFile_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim LI As Short
        ' The form opens at frmStructure's position, and VisibleChanged hides frmStructure. Closed moves
        ' frmStructure back to this form's position and shows it, so the two swap in place.
        Me.Left = frmStructure.DefInstance.Left
        Me.Top = frmStructure.DefInstance.Top
        Me.Text = "DORRERO - Airplanes for Section " & SectName & " in Job " & JobName
        lblDesignAC.Text = "Airplanes in Section " & SectName
        ' A belly gear ("HB") is added with its main gear, so it is not offered on its own.
        For LI = 1 To libNAC
            If AC(LI).libGear <> "HB" Then lstLibrary.Items.Add(AC(LI).libACName)
        Next LI
        If lstLibrary.Items.Count > 0 Then lstLibrary.SelectedIndex = 0
        grdDesignACRow = 1
    End Sub

    ''' <summary>
    ''' Runs on the first Show and each time frmViewGear gives the window back: hides frmStructure
    ''' (Closed shows it again), saves a gross load changed in the gear view, refills the grid and
    ''' reselects the row grdDesignACRow (1-based).
    ''' </summary>
    Private Sub frmLoadFile_VisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.VisibleChanged
        Dim IC As Short
        If Not Me.Visible Then Exit Sub
        frmStructure.DefInstance.Visible = False
        If GearViewOpen Then
            GearViewOpen = False
            For IC = 1 To NAC
                If GL(IC) <> GLView(IC) Then
                    If JobName <> "Samples" Then SaveACData()
                    Exit For
                End If
            Next IC
        End If
        LoadGrid(grdDesignACRow)
        cmdCDFGraph.Enabled = buttonCDFgraph
    End Sub

    Private Sub frmLoadFile_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' In demo mode a click is posted to the hidden cmdDemo button.
        If DEMO.DemoState = True Then
            DEMO.ClickButtonPost(Me.cmdDemo.Handle.ToInt32)
        End If
    End Sub

    Private Sub frmLoadFile_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' Showing frmStructure again makes it redraw through its VisibleChanged handler.
        frmStructure.DefInstance.Left = Me.Left
        frmStructure.DefInstance.Top = Me.Top
        frmStructure.DefInstance.Visible = True
    End Sub

    ''' <summary>Fills the grid with airplanes 1..NAC in the output units and selects row SelRow (1-based).</summary>
    Private Sub LoadGrid(ByVal SelRow As Integer)
        Dim IC As Short
        colGrossWt.HeaderText = "Gross Weight (" & UnitsOut.poundsName & ")"
        grdDesignAC.Rows.Clear()
        For IC = 1 To NAC
            grdDesignAC.Rows.Add(ACName(IC), VB6.Format(GL(IC) * UnitsOut.pounds, UnitsOut.poundsFormat), VB6.Format(RepsAnnual(IC), "#,##0"), VB6.Format(RepsInc(IC) * 100, "0.00"))
        Next IC
        If SelRow > NAC Then SelRow = NAC
        If SelRow >= 1 Then grdDesignAC.CurrentCell = grdDesignAC.Rows(SelRow - 1).Cells(0)
    End Sub

    ''' <summary>
    ''' Stores the edited airplane list: the section is no longer designed, the job arrays of ISect
    ''' and Reps follow through UpdateCurrentSectData, and the job file is written (not in the
    ''' demonstration, as Save Structure).
    ''' </summary>
    Private Sub SaveACData()
        Designed = #11/1/1971#
        buttonCDFgraph = False
        cmdCDFGraph.Enabled = False
        UpdateCurrentSectData()
        If DEMO.DemoState Then Exit Sub
        jobDesigned(ISect) = Designed
        WriteJobFileXML()
    End Sub

    ''' <summary>Airplane lists in Job Samples are read-only: shows the same message as frmViewGear.</summary>
    Private Function SamplesRefused() As Boolean
        If JobName = "Samples" Then
            S = "Airplane lists in Job Samples cannot be changed." + NL
            S = S & "They are included only as examples." + NL2
            S = S & "Use Copy Section in the Startup window to create" + NL
            S = S & "a new section which can be modified."
            Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Airplane in Job Samples")
            SamplesRefused = True
        End If
    End Function

    ''' <summary>
    ''' The other half of a split gear: "H" is followed by "&lt;name&gt; Belly" ("HB"), as
    ''' frmViewGear.FindOtherGear pairs them. Returns 0 when there is none.
    ''' </summary>
    Private Function OtherGear(ByVal IC As Short) As Short
        If AC(LibIndex(IC)).libGear = "H" Then
            If IC < NAC AndAlso ACName(IC + 1) = ACName(IC) & " Belly" Then Return IC + 1
        ElseIf AC(LibIndex(IC)).libGear = "HB" Then
            If IC > 1 AndAlso ACName(IC - 1) & " Belly" = ACName(IC) Then Return IC - 1
        End If
    End Function

    ''' <summary>Appends library airplane LI with gross load GrLoad and the library data of the row.</summary>
    Private Sub AddAC(ByVal LI As Short, ByVal GrLoad As Single, ByVal Departures As Single, ByVal Growth As Single)
        NAC = NAC + 1
        ACName(NAC) = AC(LI).libACName
        GL(NAC) = GrLoad
        RepsAnnual(NAC) = Departures
        RepsInc(NAC) = Growth
        SetLibraryData(NAC)
    End Sub

    Private Sub RemoveAC(ByVal IC As Short)
        Dim K As Short
        For K = IC To NAC - 1
            ACName(K) = ACName(K + 1)
            GL(K) = GL(K + 1)
            RepsAnnual(K) = RepsAnnual(K + 1)
            RepsInc(K) = RepsInc(K + 1)
            LibIndex(K) = LibIndex(K + 1)
            MGpcnt(K) = MGpcnt(K + 1)
            WT(K) = WT(K + 1)
            TW(K) = TW(K + 1)
        Next K
        NAC = NAC - 1
    End Sub

    ''' <summary>
    ''' Adds the selected library airplane at the end of the list with its library gross load, 1,000
    ''' annual departures and no growth. An "H" airplane brings its "Belly" entry with the same values.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim LI, LB, NAdd As Short
        If SamplesRefused() Then Exit Sub
        If lstLibrary.SelectedIndex < 0 Then Exit Sub
        LI = LibraryIndex(VB6.GetItemString(lstLibrary, lstLibrary.SelectedIndex))
        NAdd = 1
        If AC(LI).libGear = "H" Then LB = LibraryIndex(AC(LI).libACName & " Belly")
        If LB > 0 Then NAdd = 2
        If NAC + NAdd > 60 Then
            S = "A section can have at most 60 airplanes." + NL2
            S = S & "Remove an airplane before adding another."
            Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Adding an Airplane")
            Exit Sub
        End If
        AddAC(LI, AC(LI).libGL, 1000, 0)
        If LB > 0 Then AddAC(LB, GL(NAC), RepsAnnual(NAC), RepsInc(NAC))
        SaveACData()
        LoadGrid(NAC - NAdd + 1)
    End Sub

    ''' <summary>Removes the selected airplane, and the other half of a split gear with it.</summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim IC, IO As Short
        If SamplesRefused() Then Exit Sub
        If grdDesignAC.CurrentRow Is Nothing Then Exit Sub
        IC = grdDesignAC.CurrentRow.Index + 1
        IO = OtherGear(IC)
        ' The higher index goes first so the lower one still points at its airplane.
        If IO > IC Then RemoveAC(IO)
        RemoveAC(IC)
        If IO > 0 And IO < IC Then
            RemoveAC(IO)
            IC = IO
        End If
        SaveACData()
        LoadGrid(IC)
    End Sub

    ''' <summary>
    ''' Double-click on a value edits it: gross load within 0.6 to 1.25 times the library's, as in
    ''' frmViewGear; annual departures; percent annual growth (RepsInc holds a fraction). Both halves
    ''' of a split gear get the new value.
    ''' </summary>
    Private Sub grdDesignAC_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdDesignAC.CellDoubleClick
        Dim IC, IO, LI As Short
        Dim L1, L2, Value As Single
        If e.RowIndex < 0 Or e.ColumnIndex < 1 Then Exit Sub
        If SamplesRefused() Then Exit Sub
        IC = e.RowIndex + 1
        LI = LibIndex(IC)
        Select Case e.ColumnIndex
            Case 1
                L1 = 0.6F * AC(LI).libGL
                L2 = 1.25F * AC(LI).libGL
                S = "The default value of gross load for this airplane is "
                S = S + VB6.Format((AC(LI).libGL * UnitsOut.pounds), UnitsOut.poundsFormat) + " " + UnitsOut.poundsName + "." + NL2
                S = S + "Enter a new value in the range:" + NL2 + VB6.Format(L1 * UnitsOut.pounds, UnitsOut.poundsFormat) + " to " + VB6.Format(L2 * UnitsOut.pounds, UnitsOut.poundsFormat) + " " + UnitsOut.poundsName + "." + NL2
                S = S + "Click Cancel at any time to retain the old value."
                SS = "Change Airplane Gross Load"
            Case 2
                S = "Enter the number of annual departures of " & ACName(IC) & "." + NL2
                S = S + "Click Cancel at any time to retain the old value."
                SS = "Change Annual Departures"
            Case 3
                S = "Enter the percent annual growth of departures of " & ACName(IC) & "." + NL2
                S = S + "Click Cancel at any time to retain the old value."
                SS = "Change Annual Growth"
        End Select
        If Not GetInputSingle(S, SS, SVS) Then Exit Sub
        IO = OtherGear(IC)
        Select Case e.ColumnIndex
            Case 1
                Value = Math.Abs(SVS) / UnitsOut.pounds
                If Value < L1 Or Value > L2 Then
                    ' Out of range gives the library value, with frmViewGear.GrossLoadRange's message.
                    If Value < L1 Then
                        S = "Gross load cannot be less than " + VB6.Format(0.6F, "0.00")
                    Else
                        S = "Gross load cannot be greater than " + VB6.Format(1.25F, "0.00")
                    End If
                    S = S + " x " + VB6.Format((AC(LI).libGL * UnitsOut.pounds), UnitsOut.poundsFormat) + "." + NL2
                    S = S + "The default value of gross load has been selected."
                    Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly)
                    Value = AC(LI).libGL
                End If
                GL(IC) = Value
                If IO > 0 Then GL(IO) = Value
            Case 2
                RepsAnnual(IC) = Math.Abs(SVS)
                If IO > 0 Then RepsAnnual(IO) = RepsAnnual(IC)
            Case 3
                RepsInc(IC) = SVS / 100
                If IO > 0 Then RepsInc(IO) = RepsInc(IC)
        End Select
        SaveACData()
        LoadGrid(IC)
    End Sub

    ''' <summary>Opens the gear view on the selected row; frmViewGear reads grdDesignAC.CurrentRow.</summary>
    Private Sub cmdViewGear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewGear.Click
        Dim IC As Short
        If grdDesignAC.CurrentRow Is Nothing Then Exit Sub
        For IC = 1 To NAC
            GLView(IC) = GL(IC)
        Next IC
        GearViewOpen = True
        frmViewGear.DefInstance.Show()
        ' frmViewGear's Activated hides this window too; hiding it here does not wait for activation.
        Me.Visible = False
    End Sub

    Private Sub cmdCDFGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCDFGraph.Click
        Dim CDFGraph As New frmViewCDF
        CDFGraph.ShowDialog()
        CDFGraph.Dispose()
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' dlgOptions' OK closes this window and shows a new one in the new units. Where the close of a
    ''' window under a modal dialog is ignored (Mono), the list is redrawn here in the new units.
    ''' </summary>
    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        Try
            dlgOptions.ShowDialog()
        Catch ex As Exception
            Dim ErrStr As String = ex.Message
            ErrStr &= Environment.NewLine & Environment.NewLine
            ErrStr &= ex.StackTrace
            ErrStr &= Environment.NewLine & Environment.NewLine
            MsgBox(ErrStr)
        End Try
        If Me.IsDisposed OrElse grdDesignAC.CurrentRow Is Nothing Then Exit Sub
        LoadGrid(grdDesignAC.CurrentRow.Index + 1)
    End Sub

    ''' <summary>
    ''' The Airplane part of the demonstration, started from Activated. It shows the list and the
    ''' library, opens the gear view of the first airplane (ViewingAircraft is True meanwhile) and
    ''' comes back. At the end, or on Cancel, it sets ReturnFromAircraftDemo and closes, which sends
    ''' frmStructure back to the Startup window.
    ''' </summary>
    Private Sub cmdDemo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDemo.Click
        If DEMO.DemoState = False Or DemoRunning Then Exit Sub
        DemoRunning = True
        Me.Refresh()
        Delay()
        S = NL & "  The Airplane window lists the airplanes of the current" & NL
        S = S & "  section with their gross weights, annual departures" & NL
        S = S & "  and percent annual growth of departures." & NL2
        S = S & "  A value is changed by double-clicking it in the list." & NL2
        S = S & "  Click OK to continue."
        DemoMsg(S, "Airplane Data")
        Me.Refresh()
        If DEMO.DemoState = False Then GoTo EndDemo
        Delay()
        S = NL & "  On the right side of the window is the airplane library." & NL
        S = S & "  An airplane is added to the section by selecting it in" & NL
        S = S & "  the library and clicking the Add button. The selected" & NL
        S = S & "  airplane of the section is deleted by clicking the" & NL
        S = S & "  Remove button. A section can have up to 60 airplanes." & NL2
        S = S & "  Click OK to continue."
        DemoMsg(S, "Adding and Removing Airplanes")
        Me.Refresh()
        If DEMO.DemoState = False Then GoTo EndDemo
        Delay()
        If NAC = 0 Then
            S = "There are no airplanes in the" & NL
            S = S & "section. This part of the" & NL
            S = S & "demonstration will be skipped."
            Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Skip This Step")
        Else
            S = NL & "  Clicking the View Gear button displays the gear" & NL
            S = S & "  layout, gross taxi weight and tire pressure of the" & NL
            S = S & "  selected airplane." & NL2
            S = S & "  Click OK to see the gear of the first airplane."
            DemoMsg(S, "Viewing the Airplane Gear")
            Me.Refresh()
            If DEMO.DemoState = False Then GoTo EndDemo
            grdDesignAC.CurrentCell = grdDesignAC.Rows(0).Cells(0)
            grdDesignAC.Refresh()
            Delay()
            ViewingAircraft = True
            PushButton(cmdViewGear)
            Delay()
            S = NL & "  The gear is drawn to scale with the evaluation points." & NL
            S = S & "  Clicking the gross taxi weight changes it." & NL2
            S = S & "  Click OK to return to the Airplane window."
            DemoMsg(S, "Airplane Gear")
            frmViewGear.DefInstance.Close()
            ViewingAircraft = False
            Me.Refresh()
            If DEMO.DemoState = False Then GoTo EndDemo
            Delay()
        End If
        S = NL & "  The demonstration of airplane data is now complete." & NL2
        S = S & "  After a design the CDF Graph button shows the" & NL
        S = S & "  cumulative damage factor of each airplane across" & NL
        S = S & "  the pavement." & NL2
        S = S & "  Click OK to return to the Startup window."
        DemoMsg(S, "End of Airplane Demonstration")
EndDemo:
        DEMO.DemoState = False
        ReturnFromAircraftDemo = True
        Me.Close()
    End Sub
End Class

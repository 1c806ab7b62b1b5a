' Shows the notes or a generated design report for the selected section of the current job, and
' saves the notes or exports the report as XML. The flag InfoDisplayed records which view is
' showing. cmdSaveXML.Enabled also marks the report view for the copy and print handlers. Every
' change of section or view, and closing the form, first goes through QuerySave, which compares
' the notes box with NotesString and asks whether to save. cmdListInfo_Click rebuilds the HTML in
' Info, the shared structureinfo rows, PaveStruct and TotalThickness, then writes DorreRo.htm and
' shows it. cmdSaveXML_Click and PrintHTMLPage use whatever that last build left behind.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports System.Drawing.Printing

Friend Class frmNotes
    Inherits System.Windows.Forms.Form
    Dim NotesModified As Boolean
    Dim NotesFileName As String
    ''' <summary>
    ''' Info holds the whole HTML report, rebuilt by cmdListInfo_Click and turned into plain text by
    ''' cmdCopy_Click. PInfo only has the total-thickness sentence appended to it.
    ''' </summary>
    Dim Info, PInfo As String
    Dim NFNo As Short
    ''' <summary>
    ''' Set when the user cancels a section change in lstStrFiles_SelectedIndexChanged. Restoring
    ''' SelectedIndex raises that handler again, and the flag makes the nested call skip the save
    ''' prompt.
    ''' </summary>
    Dim lstStrFilesNoRepeat As Boolean
    ''' <summary>
    ''' When True, cmdNotes_Click and cmdListInfo_Click skip the save prompts, label text and
    ''' edit-box messages and only change which control is in front.
    ''' </summary>
    Dim Printing As Boolean
    ''' <summary>
    ''' Both are set while the report is built and are written unchanged into the XML export, so the
    ''' export reflects the last report shown.
    ''' </summary>
    Dim PaveStruct, TotalThickness As String
    ''' <summary>
    ''' Full path of DorreRo.htm as resolved when the report was last written; both the report view
    ''' and PrintHTMLPage navigate to it.
    ''' </summary>
    Dim DorreRoHTMLPath As String

    ''' <summary>
    ''' Created in code rather than in the designer. cmdNotes_Click places it over txtNotes at the
    ''' same size and location, so BringToFront alone decides whether notes or the report is
    ''' visible.
    ''' </summary>
    Private txtNotesNote As New RichTextBox

    ''' <summary>
    ''' All row arrays are Shared, so there is one set of layer rows for the whole class. Index 0
    ''' holds layer 1, and length holds the row count written by the export loop. The instance field
    ''' dummy exists because a Visual Basic Structure must declare at least one instance member.
    ''' </summary>
    Public Structure structureinfo
        Shared length As Short
        Private dummy As Short
        Shared no(100) As String
        Shared type(100) As String
        Shared thickness(100) As String
        Shared modulus(100) As String
        Shared poissonRatio(100) As String
        Shared streagth(100) As String

    End Structure

#Region "DECLARE_DLLS"

    ''' <summary>
    ''' Windows virtual-key codes for Ctrl, C and A, and the key-up flag, passed to keybd_event.
    ''' </summary>
    Const VK_CONTROL As Short = &H11S
    Const VK_C As Short = &H43S
    Const VK_A As Short = &H41S
    Const KEYEVENTF_KEYUP As Short = &H2S

    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
#End Region

#Region "DefInstance"
    ''' <summary>Used to set or load the default instance of Form.
    ''' </summary>
    ''' <value>Form</value>
    ''' <returns>Form</returns>
    Public Shared Property DefInstance() As frmNotes
        Get
            ' Creates the form lazily and again after the previous one was disposed. The flag
            ' tells the constructor that this instance is the default one.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmNotes
                m_InitializingDefInstance = False
            End If
            ' Returns the same instance on every call until it is disposed or replaced through the
            ' setter.
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmNotes)
            m_vb6FormDefInstance = value
        End Set
    End Property
#End Region

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmNotes
    Private Shared m_InitializingDefInstance As Boolean
#End Region

    Public Sub New()
        MyBase.New()
        ' Only the first form can become the default instance: either the one DefInstance is
        ' creating, or the application's start-up form. Any failure of the entry-point lookup is
        ' ignored and just leaves the default unset.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub cmdDemo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    Private Sub frmNotes_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        ' The startup form stays hidden while this form is shown and is made visible again in
        ' frmNotes_FormClosing.
        frmStartup.Visible = False
        ' DemoState is read here only to force an immediate repaint when the form is activated.
        If DemoState Then
            Me.Refresh()
        End If

    End Sub

    Private Sub frmNotes_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Built from the current directory at load time, so the help file is looked for wherever
        ' the process happens to be running.
        HelpProvider1.HelpNamespace = Environment.CurrentDirectory & "\DorreRo.chm"

        ' Opens at the startup form's position. frmNotes_FormClosing copies the position back, so the
        ' two windows take turns in the same place.
        Me.Left = frmStartup.Left
        Me.Top = frmStartup.Top
        cmdSave.Enabled = False

        NotesModified = False

        'Note Text box should not be restored from RTF because Enter and Escape codes seem to be removed.

        If Not InfoDisplayed Then Call ReadSectNotes() : txtNotesNote.Text = NotesString Else txtNotesNote.Text = ""
        Me.Text = "DORRERO - Notes and Information for Job " & JobName

        ' After Items.Clear the selection is -1, so setting it to ISect - 1 raises
        ' lstStrFiles_SelectedIndexChanged. That handler loads the section and opens the matching
        ' view. When ISect is 0 the index stays -1 and no event fires.
        LoadlstStrFiles()

    End Sub

    Private Sub frmNotes_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim YNC As Short

        ' The save prompt is only needed in the notes view. Cancel keeps the form open and skips
        ' handing the position back to the startup form.
        If Not InfoDisplayed Then
            Call QuerySave(YNC)

            If YNC = vbCancel Then eventArgs.Cancel = True : Exit Sub
        End If

        txtNotes.Visible = False

        frmStartup.Left = Me.Left
        frmStartup.Top = Me.Top
        frmStartup.Visible = True

    End Sub

    Private Sub LoadlstStrFiles()
        ' Loads the list of structure names from the current job.

        With lstStrFiles
            .Items.Clear()

            ' The loop declares its own NFNo, leaving the form field alone. It stops at the first
            ' empty section name, so list index n always shows section n + 1.
            For NFNo As Integer = 1 To NSects
                SS = jobSectName(NFNo)
                If SS = "" Then Exit For

                .Items.Add((SS))
            Next NFNo

            ' ISect is 1-based and the list is 0-based. For example, ISect = 3 selects item 2.
            .SelectedIndex = ISect - 1
        End With

    End Sub

    Private Sub lstStrFiles_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstStrFiles.SelectedIndexChanged
        ' Doesn't set the current ISect until after you say ok to lose currently changed data.
        ' Otherwise reads and writes go to wrong section number after you change your mind.
        Dim YNC As Short

        ' When the flag is already set, this is the nested call raised by restoring the index
        ' below, so no second prompt is shown.
        If Not lstStrFilesNoRepeat Then
            If Not InfoDisplayed Then
                Call QuerySave(YNC)
                If YNC = vbCancel Then lstStrFilesNoRepeat = True
            End If
        End If

        ' Putting the old index back re-enters this handler. The nested call finds the flag set,
        ' reassigns the same index (which raises nothing), clears the flag and returns. The outer
        ' call then clears the flag again and returns.
        If lstStrFilesNoRepeat Then
            lstStrFiles.SelectedIndex = ISect - 1
            lstStrFilesNoRepeat = False
            Exit Sub
        End If

        ISect = lstStrFiles.SelectedIndex + 1

        ' Loads the data of the newly chosen section, which the notes and report views then read.
        Call SetCurrentSectData()

        ' Added 5/01/2004 to display Notes when another structure is selected
        If InfoDisplayed Then
            ' The new section is shown in the same kind of view that was open before.
            Call cmdListInfo_Click(eventSender, eventArgs)
        Else
            Call cmdNotes_Click(eventSender, eventArgs)
        End If
    End Sub

    ''' <summary>
    ''' YNC is only assigned when the box differs from NotesString. Callers pass a fresh local, so
    ''' with nothing changed it stays 0, which no caller treats as Cancel.
    ''' </summary>
    Private Sub QuerySave(ByRef YNC As Short)

        If txtNotesNote.Text <> NotesString Then
            S = "The notes for the current section have changed." & NL2
            S = S & "Do you want to save the new data in section" & NL & SectName & " in file " & JobName & ".NTS?" & NL2
            S = S & "All the changes will be lost if not saved."
            ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the edits and
            ' aborts the caller's action.
            YNC = MsgBoxDQ(S, vbYesNoCancel + MsgBoxStyle.DefaultButton3, "Saving Notes")

            If YNC = vbCancel Then Exit Sub

            If YNC = vbYes Then
                ' NotesString is updated before writing, so later QuerySave calls see no
                ' difference and don't ask again.
                NotesString = txtNotesNote.Text
                Call WriteNotesFile(NotesString, 0)
            Else
                ' Answering No reverts the box to the stored notes, so the discarded edits are not
                ' offered again.
                txtNotesNote.Text = NotesString
            End If

        End If

    End Sub

    Private Sub txtNotes_MouseDown(
                ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

        ' MouseButtons.Left is &H100000 and Right is &H200000, so the division gives 1 for left
        ' and 2 for right. Shift likewise becomes 1, 2 or 4 for Shift, Ctrl or Alt.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        ' A right-click copies the whole text of the current view, through cmdCopy_Click.
        If Button = 2 Then cmdCopy_Click(eventSender, eventArgs)

    End Sub

    Private Sub Revisions()


    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Raising F1 lets HelpProvider1 open the help file set in frmNotes_Load.
        SendKeys.Send("{F1}")

    End Sub

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click

        My.Computer.Clipboard.Clear()

        ' cmdSaveXML.Enabled is True only in the report view. There the HTML is flattened to text:
        ' each </td> becomes a tab, each <br> or </tr> becomes a newline, and then the title
        ' element and every remaining tag are removed. For example, <tr><td>1
        ' </td><td>PCC</td></tr> becomes "1 ", tab, "PCC", tab, newline.
        If cmdSaveXML.Enabled Then
            txtNotes.Focus()
        Else
            txtNotesNote.Focus()
        End If
        ' Mono has no keybd_event (user32): the text of the view, notes or report, is put on the clipboard here.
        Clipboard.SetDataObject(If(cmdSaveXML.Enabled, System.Text.RegularExpressions.Regex.Replace(Replace(Replace(Replace(Info, "</td>", vbTab), "<br>", NL), "</tr>", NL), "<title>.*</title>|<[^>]*>", ""), txtNotesNote.Text)) : Exit Sub

        keybd_event(VK_CONTROL, 0&, 0&, 0&)

        System.Windows.Forms.Application.DoEvents()

        keybd_event(VK_A, 1&, 0&, 0&)
        keybd_event(VK_A, 1&, KEYEVENTF_KEYUP, 0&)

        System.Windows.Forms.Application.DoEvents()
        keybd_event(VK_CONTROL, 0&, 0&, 0&)

        System.Windows.Forms.Application.DoEvents()
        keybd_event(VK_C, 1&, 0&, 0&)
        keybd_event(VK_C, 1&, KEYEVENTF_KEYUP, 0&)

        System.Windows.Forms.Application.DoEvents()

        keybd_event(VK_CONTROL, 0&, KEYEVENTF_KEYUP, 0&)

        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Shows the editable notes of the current section. Notes edited in the notes view are first
    ''' offered for saving through QuerySave.
    ''' </summary>
    Private Sub cmdNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNotes.Click
        Dim YNC As Short

        ' Notes changed in the notes view are offered for saving before they are read again.
        If Not InfoDisplayed Then Call QuerySave(YNC) : If YNC = vbCancel Then Exit Sub

        ' Save on and XML export off marks the notes view for cmdCopy_Click and cmdPrint_Click.
        cmdSave.Enabled = True
        cmdSaveXML.Enabled = False


        ' Reloads the notes of the current section into NotesString, after any pending edits have
        ' been saved or discarded.
        Call ReadSectNotes()

        If Not Printing Then
            InfoDisplayed = False  'need to set this before send msg to edit box, because event handler setting is not reliable due to asynchronus programing.
            'Without changing event handler we sould set this to false right when it is set to true. 

            Dim Temp As Integer = SendMessageBynum(txtNotes.Handle.ToInt32, EM_SETREADONLY, 0, 0)

            ' Called from lstStrFiles_SelectedIndexChanged after ISect has changed, so SectName
            ' already names the new section.
            lblNotesText.Text = "Notes for Section " & SectName
            lblNotesText.Refresh()

            'Set tabs in text box

            TabVals(0) = 32
            Temp = SendMessage(txtNotes.Handle.ToInt32, EM_SETTABSTOPS, 0, TabVals(0))

            ' The notes box takes the report control's rectangle, so the two views swap in place.
            txtNotesNote.Width = txtNotes.Width
            txtNotesNote.Height = txtNotes.Height
            txtNotesNote.Location = txtNotes.Location
            ' Refilling from NotesString keeps the box and the stored notes equal, so QuerySave
            ' has nothing to ask until the user types.
            txtNotesNote.Text = NotesString
            Me.Controls.Add(txtNotesNote)
            txtNotesNote.Enabled = True
            txtNotesNote.BringToFront()

        Else

            ' While printing, the report control is simply brought in front of the notes box.
            txtNotes.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the design report for the current section as HTML in Info. It fills structureinfo,
    ''' PaveStruct and TotalThickness for the XML export, writes DorreRo.htm and navigates txtNotes
    ''' to it.
    ''' </summary>
    Private Sub cmdListInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdListInfo.Click
        Dim TLayer As Single, PasstoCov, PasstoCov_HMA As Double
        Dim Temp2 As Integer
        Dim i As Integer
        Dim k As Integer
        Dim YNC As Short
        Dim fname As String
        Dim fs As FileStream
        Dim w As StreamWriter
        Dim Tab As String

        StandardMsgs()
        ' Save off and XML export on marks the report view for cmdCopy_Click and cmdPrint_Click.
        cmdSave.Enabled = False
        cmdSaveXML.Enabled = True

        txtNotes.BringToFront()

        If Not Printing Then
            ' Leaving the notes view needs the same save prompt as any other view change. Cancel
            ' leaves the notes view in place.
            If Not InfoDisplayed Then Call QuerySave(YNC) : If YNC = vbCancel Then Exit Sub

            ' From here on, section changes rebuild this report instead of showing notes, and
            ' closing skips the save prompt.
            InfoDisplayed = True
            lblNotesText.Text = "Design Information for Section " & SectName
            lblNotesText.Refresh()

            Temp2 = SendMessageBynum(txtNotes.Handle.ToInt32, EM_SETREADONLY, -1, 0)

            'Set tabs in text box

            TabVals(0) = 18
            ' Five tab-stop positions, passed to the message below with a count of 5.
            TabVals(1) = 98
            TabVals(2) = 140
            TabVals(3) = 188
            TabVals(4) = 216

            Temp2 = SendMessage(txtNotes.Handle.ToInt32, EM_SETTABSTOPS, 5, TabVals(0))
            Debug.WriteLine("IL = " & CStr(Temp2))

            Tab = vbTab
        End If

        i = ISect

        ' Info is assigned here rather than appended, so each call starts a fresh document.
        Info = "<html><head><title>DorreRo</title></head><body style=" & Chr(34) & "font-size: 8pt; font-family: Arial" & Chr(34) & ">"
        Info = Info & "<b>" & frmStartup.Text & "</b><br><br>"
        Info = Info & "Section " & SectName & " in Job " & JobName & ".<br>Working directory is " & WorkingDir & "<br><br>"
        Debug.WriteLine(frmStartup.Text)

        ' Warning lines appear only when the design life is not 20 years, the structure is not
        ' standard, or the airplane list is not good.
        If Life <> 20 Then Info = Info & NotDefaultLife & "<br>"
        If Not StandardStr Then Info = Info & NonStandardStr & "<br>"
        If Not GoodACList Then Info = Info & BadACList & "<br>"

        S = ""

        ' The asphalt CDF sentence is built only for design types 1 and 2, and only once a design
        ' exists. CDFAsp = -1 means it was not computed; otherwise 0.25, for example, gives "
        ' Asphalt CDF = 0.2500."
        If DesignType = 1 Or DesignType = 2 Then
            ' The date 11/1/1971 marks a section that has never been designed. The same
            ' test is used further down.
            If Designed <> #11/1/1971# Then
                If CDFAsp = -1 Then
                    S = " Asphalt CDF was not computed."
                Else
                    S = " Asphalt CDF = " & VB6.Format(CDFAsp, "0.0000") & "."
                End If
            End If

        End If

        SS = ""

        ' Maps the design type to a structure name. A type not listed leaves SS empty, and the
        ' sentence reads "The structure is ."
        If DesignType = 1 Then
            SS = "New Flexible"
        ElseIf DesignType = 2 Then
            SS = "AC Overlay on Flexible"
        ElseIf DesignType = ePCC Then
            SS = "New Rigid"
        ElseIf DesignType = 11 Then
            SS = "Unbonded PCC Overlay on Rigid"
        ElseIf DesignType = 12 Then
            SS = "Part Bonded PCC Overlay on Rigid"
        ElseIf DesignType = 3 Then
            SS = "PCC Overlay on Flexible"
        ElseIf DesignType = 13 Then
            SS = "AC Overlay on Rigid"
        End If

        PaveStruct = SS

        Info = Info & "The structure is " & SS & "." & S & "<br>"
        S = ""

        ' For rigid-on-rigid overlays the existing pavement's SCI is shown. The CDF-used line is
        ' added only when that SCI equals 100.
        If OverlayRigOnRig Then
            S = "SCI of the existing pavement = " & VB6.Format(SCIB, "0") & ".<br>"
            If SCIB = 100 Then S = S & "Percent CDF used of the existing pavement = " & VB6.Format(LifeExistPCC, "0") & ".<br>"

        End If

        S = S & "Design Life = " & VB6.Format(Life, "0") & " years.<br>"

        If Designed <> #11/1/1971# Then
            S = S & "A design for this section was completed on " & VB6.Format(Designed, "mm/dd/yy") & " at " & VB6.Format(Designed, "hh:mm:ss") & ".<br><br>"
        Else
            S = S & "A design has not been completed for this section.<br><br>"
        End If

        S = S & "<b>Pavement Structure Information by Layer, Top First</b><br><br>"

        Info = Info & S


        Info = Info & "<table border=" & Chr(34) & "1" & Chr(34) & " width=" & Chr(34) & "100%" & Chr(34) & " bordercolorlight=" & Chr(34) & "#C0C0C0" & Chr(34) & " bordercolordark=" & Chr(34) & "#FFFFFF" & Chr(34) & " cellspacing=" & Chr(34) & "0" & Chr(34) & " cellpadding=" & Chr(34) & "0" & Chr(34) & " style=" & Chr(34) & "font-size: 8pt; font-family: Arial" & Chr(34) & ">"

        Info = Info & "  <tr><td  align=" & Chr(34) & "center" & Chr(34) & ">No. </td><td  align=" & Chr(34) & "center" & Chr(34) & ">Type </td><td  align=" & Chr(34) & "center" & Chr(34) & ">Thickness <br>" & UnitsOut.inchName & "</td><td  align=" & Chr(34) & "center" & Chr(34) & ">Modulus <br>" & UnitsOut.psiMPaName & "</td><td  align=" & Chr(34) & "center" & Chr(34) & ">Poisson's <br>Ratio</td><td  align=" & Chr(34) & "center" & Chr(34) & ">Strength<br>R," & UnitsOut.psiMPaName & "</td></tr>"

        For k = 0 To 19
            If Len(LayerTypePic(k)) > TLayer Then TLayer = Len(LayerTypePic(k))
        Next k

        Dim TotalThick As Single = 0
        ' Sets the row count that cmdSaveXML_Click later loops over.
        structureinfo.length = NPLayers

        ' Layers are 1-based in the job arrays but 0-based in structureinfo.
        For k = 1 To NPLayers
            structureinfo.no(k - 1) = k.ToString()
            ' The last layer is left out of the total, which is why the sum is labelled as
            ' thickness to the top of the subgrade. Layers of 5, 8 and a subgrade give 13 before
            ' unit conversion.
            If k < NPLayers Then TotalThick = TotalThick + Thick(k)
            Temp2 = LCode(k)
            S = LayerType(Temp2)
            If S = "PCC" Or S = "PCC Overlay Unbond" Or S = "PCC Overlay Part Bond" Or S = "PCC Overlay on Flex." Then
                S = LayerTypePic(Temp2)
            Else
                S = LayerTypePic(Temp2)
            End If


            structureinfo.type(k - 1) = S

            Info = Info & "<tr><td  align=" & Chr(34) & "center" & Chr(34) & ">" & k.ToString() & " </td><td  align=" & Chr(34) & "center" & Chr(34) & ">" & S & "</td><td  align=" & Chr(34) & "center" & Chr(34) & ">" & VB6.Format(Thick(k) * UnitsOut.inch, UnitsOut.inchFormat) & "</td><td  align=" & Chr(34) & "center" & Chr(34) & ">"
            Info = Info & VB6.Format(Modulus(k) * UnitsOut.psiMPa, UnitsOut.psiMPaFormat) & "</td>"

            structureinfo.thickness(k - 1) = VB6.Format(Thick(k) * UnitsOut.inch, UnitsOut.inchFormat)
            structureinfo.modulus(k - 1) = VB6.Format(Modulus(k) * UnitsOut.psiMPa, UnitsOut.psiMPaFormat)


            ' Each layer starts from its type's default Poisson's ratio. The bottom layer uses the
            ' PCC subgrade default if either of the first two layers has a strength above 0, and
            ' the AC subgrade default otherwise. An "Undefined" bottom layer keeps its type
            ' default.
            Temp = DefaultPoisson(Temp2)

            If k = NPLayers Then
                If RCon(1) > 0 Or RCon(2) > 0 Then
                    Temp = DefaultPoissonSGPCC
                Else
                    Temp = DefaultPoissonSGAC
                End If

                If LayerType(Temp2) = "Undefined" Then Temp = DefaultPoisson(Temp2)
            End If

            structureinfo.poissonRatio(k - 1) = Temp.ToString("0.00")

            ' Strength, modulus and thickness are scaled by the output-unit factors and formatted
            ' the same way for the table and the export, so the two agree.
            structureinfo.streagth(k - 1) = VB6.Format(RCon(k) * UnitsOut.psiMPa, UnitsOut.psiMPaFormat)
            Info = Info & "<td  align=" & Chr(34) & "center" & Chr(34) & ">" & VB6.Format(Temp, "0.00") & "</td><td  align=" & Chr(34) & "center" & Chr(34) & ">" & VB6.Format(RCon(k) * UnitsOut.psiMPa, UnitsOut.psiMPaFormat) & "</td></tr>"
        Next k

        Info = Info & "</table>"

        ' Kept as formatted text for the XML TotalThickness element.
        TotalThickness = VB6.Format(TotalThick * UnitsOut.inch, UnitsOut.inchFormat)
        S = "Total thickness to the top of the subgrade = "
        S = S & VB6.Format(TotalThick * UnitsOut.inch, UnitsOut.inchFormat) & " " & UnitsOut.inchName
        Info = Info & "<br><b>" & S & "</b><br><br><br>"

        PInfo = PInfo & S

        Info = Info & "<b>Airplane Information </b><br><br>"

        Info = Info & "<table border=" & Chr(34) & "1" & Chr(34) & " width=" & Chr(34) & "100%" & Chr(34) & " bordercolorlight=" & Chr(34) & "#C0C0C0" & Chr(34) & " bordercolordark=" & Chr(34) & "#FFFFFF" & Chr(34) & " cellspacing=" & Chr(34) & "0" & Chr(34) & " cellpadding=" & Chr(34) & "0" & Chr(34) & " style=" & Chr(34) & "font-size: 8pt; font-family: Arial" & Chr(34) & ">"

        Info = Info & "<tr><td  align=" & Chr(34) & "center" & Chr(34) & ">No. </td><td  align=" & Chr(34) & "center" & Chr(34) & ">Name</td><td  align=" & Chr(34) & "center" & Chr(34) & ">Gross Wt.<br>" & UnitsOut.poundsName & "</td><td  align=" & Chr(34) & "center" & Chr(34) & ">Annual<br>Departures</td><td  align=" & Chr(34) & "center" & Chr(34) & ">% Annual<br>Growth</td></tr>"

        ' One row per airplane. With NAC = 0 the table holds only its header row.
        For k = 1 To NAC
            Info = Info & "<tr><td  align=" & Chr(34) & "center" & Chr(34) & ">" & VB6.Format(k, "0") & " </td><td  align=" & Chr(34) & "center" & Chr(34) & ">" & ACName(k) & "</td><td  align=" & Chr(34) & "center" & Chr(34) & ">" & VB6.Format(GL(k) * UnitsOut.pounds, UnitsOut.poundsFormat) & "</td><td  align=" & Chr(34) & "center" & Chr(34) & ">"
            Info = Info & VB6.Format(RepsAnnual(k), "#,##0") & "</td><td  align=" & Chr(34) & "center" & Chr(34) & ">"
            Info = Info & VB6.Format(RepsInc(k) * 100, "0.00") & "</td></tr>"
        Next k

        Info = Info & "</table>"

        ' The two CDF tables, and the closing body and html tags, are added only when
        ' ComputeAircraftCDF is set.
        If ComputeAircraftCDF Then ' If no CDF then we never computed AC CDF and hence no need to print this table
            Info = Info & "<br><br><b>Additional Airplane Information</b><br><br>"

            If DesignType = 1 Then
                Info = Info & "Subgrade CDF"
            End If

            Info = Info & "<table border=" & Chr(34) & "1" & Chr(34) & " width=" & Chr(34) & "100%" & Chr(34) & " bordercolorlight=" & Chr(34) & "#C0C0C0" & Chr(34) & " bordercolordark=" & Chr(34) & "#FFFFFF" & Chr(34) & " cellspacing=" & Chr(34) & "0" & Chr(34) & " cellpadding=" & Chr(34) & "0" & Chr(34) & " style=" & Chr(34) & "font-size: 8pt; font-family: Arial" & Chr(34) & ">"

            Info = Info & "<tr><td  align=" & Chr(34) & "center" & Chr(34) & ">No. </td><td  align=" & Chr(34) & "center" & Chr(34) & ">Name</td><td  align=" & Chr(34) & "center" & Chr(34) & ">CDF<br>Contribution</td><td  align=" & Chr(34) & "center" & Chr(34) & ">CDF Max<br>for Airplane</td><td  align=" & Chr(34) & "center" & Chr(34) & ">P/C<br>Ratio</td></tr>"

            For k = 1 To NAC
                Info = Info & "<tr><td  align=" & Chr(34) & "center" & Chr(34) & ">" & VB6.Format(k, "0") & " </td><td  align=" & Chr(34) & "center" & Chr(34) & ">" & ACName(k) & "</td><td  align=" & Chr(34) & "center" & Chr(34) & ">"
                Info = Info & VB6.Format(jobCDFtable(ISect, k), "#,###,##0.00") & "</td><td  align=" & Chr(34) & "center" & Chr(34) & ">"
                Info = Info & VB6.Format(jobCDFacrftMaxtable(ISect, k), "#,###,##0.00") & "</td>"
                ' The P/C ratio is the reciprocal of the absolute value in jobCtoPtable, and a
                ' stored 0 stays 0. For example, 0.5 gives 2.00, while 0.004 gives 250 and is
                ' shown as ">100 ".
                PasstoCov = Math.Abs(jobCtoPtable(ISect, k))
                If PasstoCov <> 0 Then PasstoCov = 1 / PasstoCov

                If PasstoCov > 100 Then
                    S = ">100 "
                Else
                    S = VB6.Format(PasstoCov, "0.00")
                End If

                Info = Info & "<td  align=" & Chr(34) & "center" & Chr(34) & ">" & LPad(9, S) & "</td></tr>"
            Next k
            Info = Info & "</table>"
            'BEGIN HMA CDF Routine
            If Not NoACCDF And (DesignType = 1 Or DesignType = 2) Then
                Info = Info & "<br>HMA CDF"

                Info = Info & "<table border=" & Chr(34) & "1" & Chr(34) & " width=" & Chr(34) & "100%" & Chr(34) & " bordercolorlight=" & Chr(34) & "#C0C0C0" & Chr(34) & " bordercolordark=" & Chr(34) & "#FFFFFF" & Chr(34) & " cellspacing=" & Chr(34) & "0" & Chr(34) & " cellpadding=" & Chr(34) & "0" & Chr(34) & " style=" & Chr(34) & "font-size: 8pt; font-family: Arial" & Chr(34) & ">"

                Info = Info & "<tr><td  align=" & Chr(34) & "center" & Chr(34) & ">No. </td><td  align=" & Chr(34) & "center" & Chr(34) & ">Name</td><td  align=" & Chr(34) & "center" & Chr(34) & ">CDF<br>Contribution</td><td  align=" & Chr(34) & "center" & Chr(34) & ">CDF Max<br>for Airplane</td><td  align=" & Chr(34) & "center" & Chr(34) & ">P/C<br>Ratio</td></tr>"

                For k = 1 To NAC
                    Info = Info & "<tr><td  align=" & Chr(34) & "center" & Chr(34) & ">" & VB6.Format(k, "0") & " </td><td  align=" & Chr(34) & "center" & Chr(34) & ">" & ACName(k) & "</td><td  align=" & Chr(34) & "center" & Chr(34) & ">"
                    Info = Info & VB6.Format(jobCDFtableAC(ISect, k), "#,###,##0.00") & "</td><td  align=" & Chr(34) & "center" & Chr(34) & ">"
                    Info = Info & VB6.Format(jobCDFacrftMaxtableAC(ISect, k), "#,###,##0.00") & "</td>"
                    PasstoCov_HMA = Math.Abs(jobCtoPtableAC(ISect, k))
                    ' Same reciprocal rule as the subgrade table, applied to jobCtoPtableAC.
                    If PasstoCov_HMA <> 0 Then
                        PasstoCov_HMA = 1 / PasstoCov_HMA
                    End If

                    If PasstoCov_HMA > 100 Then
                        S = ">100 "
                    Else
                        S = VB6.Format(PasstoCov_HMA, "0.00")
                    End If

                    Info = Info & "<td  align=" & Chr(34) & "center" & Chr(34) & ">" & LPad(9, S) & "</td></tr>"
                Next k
                Info = Info & "</table>"
            End If
            'END HMA CDF ROUTINE

            Info = Info & "</body></html>"
        End If

        ' A relative name, so the file lands in the current directory. Any existing copy is
        ' deleted before it is created again.
        fname = "DorreRo.htm"

        If File.Exists(fname) Then
            File.Delete(fname)
        End If
        ' Get filename with full path
        DorreRoHTMLPath = Path.GetFullPath(fname)

        ' Create file and streams

        fs = New FileStream(fname, FileMode.Create)
        w = New StreamWriter(fs)

        ' write information and Close StreamWriter
        w.Write(Info)
        ' Closing the writer also closes the FileStream beneath it, so the file is complete before
        ' it is navigated to.
        w.Close()

        ' The report is shown by loading the written file, not by assigning the HTML text to the
        ' control.
        txtNotes.Navigate(DorreRoHTMLPath)
        System.Diagnostics.Debug.WriteLine(txtNotes.DocumentText)


    End Sub
    ''' <summary>
    ''' Prints the saved file through a separate, invisible browser rather than the one on the form.
    ''' PrintDocument runs when its page has loaded.
    ''' </summary>
    Private Sub PrintHTMLPage()
        Dim wBrowser As New WebBrowser
        wBrowser.Navigate(DorreRoHTMLPath)
        AddHandler wBrowser.DocumentCompleted, AddressOf PrintDocument
    End Sub

    Private Sub PrintDocument(ByVal sender As Object, _
        ByVal e As WebBrowserDocumentCompletedEventArgs)
        Dim PrintBrowser As WebBrowser = CType(sender, WebBrowser)
        ' Printing happens only after DocumentCompleted, and the temporary browser is disposed
        ' right after it.
        PrintBrowser.Print()
        PrintBrowser.Dispose()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click

        ' show Design information

        If cmdSaveXML.Enabled Then

            Call PrintHTMLPage()

        End If

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim YNC As Short
        ' QuerySave prompts only when the notes differ from NotesString, so Save with no edits
        ' shows nothing.
        If Not InfoDisplayed Then Call QuerySave(YNC) Else Exit Sub
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Dim YNC As Short

        ' In the report view YNC stays 0, so the form closes without a prompt.
        If Not InfoDisplayed Then Call QuerySave(YNC)
        If YNC = vbCancel Then Exit Sub

        ' Close raises frmNotes_FormClosing, which calls QuerySave again. After a Yes or No here
        ' the box equals NotesString, so no second prompt appears.
        Me.Close()

    End Sub

    Private Sub cmdHelp_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        ' This is the handler actually attached to cmdHelp. It shows help in the same way as
        ' cmdHelp_Click.
        SendKeys.Send("{F1}")

    End Sub

    Private Sub cmdSaveXML_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveXML.Click

        Dim fname As String

        Dim dlg As New SaveFileDialog
        dlg.InitialDirectory = WorkingDir
        dlg.Filter = "XML Files (*.DES.xml)|*.DES.xml"
        dlg.RestoreDirectory = True

        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            fname = dlg.FileName()
            ' A name without ".DES.xml" loses its last four characters before the suffix is added.
            ' For example, "Run1.xml" becomes "Run1.DES.xml". Only this rewritten name gets the
            ' replace-file prompt.
            If InStr(fname, ".DES.xml") = 0 Then
                fname = fname.Substring(0, fname.Length - 4) & ".DES.xml"

                If File.Exists(fname) Then
                    If MsgBox("File " & fname & " already exists. " & NL & "Do you want to replace it?", MsgBoxStyle.YesNo, "Save As") = vbNo Then Exit Sub
                End If

            End If


        Else
            Exit Sub
        End If


        ' The writer creates the chosen file, replacing any existing one, and writes UTF-8.
        Dim xw As System.Xml.XmlTextWriter = New System.Xml.XmlTextWriter(fname, System.Text.Encoding.UTF8())

        xw.WriteStartDocument()

        xw.WriteStartElement("Root")
        xw.WriteElementString("Version", "V 1.204")
        xw.WriteElementString("VerDate", "8/7/08")
        ' The units label follows the startup form's conversion checkbox at export time.
        If frmStartup.chkUnitsConversion.Checked Then
            xw.WriteElementString("Units", "Metric")
        Else

            xw.WriteElementString("Units", "English")

        End If

        xw.WriteElementString("Section", SectName)
        xw.WriteElementString("Job", JobName)
        xw.WriteElementString("StructureType", PaveStruct)
        If HMA_CDF_Calc Then
            xw.WriteElementString("HMACDF_Computed", "True")
        Else : xw.WriteElementString("HMACDF_Computed", "False")
        End If


        xw.WriteElementString("DesignLife", Life.ToString("0"))
        ' The date is written in year-month-day form. The time uses the current culture's long
        ' time pattern.
        xw.WriteElementString("Date", Designed.ToString("yyyy-MM-dd"))
        xw.WriteElementString("Time", Designed.ToString("T"))

        Dim I1 As Short

        ' Rows come from the last report build. If no report has been built in this run, length is
        ' 0 and no StructureInfo elements are written.
        For I1 = 0 To structureinfo.length - 1

            xw.WriteStartElement("StructureInfo")
            xw.WriteElementString("LayerNo", structureinfo.no(I1))
            xw.WriteElementString("Type", structureinfo.type(I1))
            xw.WriteElementString("Thickness", structureinfo.thickness(I1))
            xw.WriteElementString("Modulus", structureinfo.modulus(I1))
            xw.WriteElementString("PoissonRatio", structureinfo.poissonRatio(I1))
            xw.WriteElementString("Strength", structureinfo.streagth(I1))
            xw.WriteEndElement()

        Next

        xw.WriteElementString("TotalThickness", TotalThickness)

        Dim I3 As Short
        Dim P2C, HMAP2C As Double
        Dim P2C_str, HMAP2C_str As String


        ' Airplane values are read again from the job arrays for the current section rather than
        ' from Info.
        For I3 = 1 To NAC
            xw.WriteStartElement("AirplaneInfo")
            xw.WriteElementString("No", I3.ToString())
            xw.WriteElementString("Name", ACName(I3))
            xw.WriteElementString("GrossWt", VB6.Format(GL(I3) * UnitsOut.pounds, UnitsOut.poundsFormat))
            xw.WriteElementString("AnnDepart", VB6.Format(RepsAnnual(I3), "#,##0"))
            xw.WriteElementString("PerAnnGrowth", VB6.Format(RepsInc(I3) * 100, "0.00"))

            ' The SubCDF label element is written only for design types 1 and 2.
            If DesignType = 1 Or DesignType = 2 Then xw.WriteElementString("SubCDF", "Subgrade CDF")
            xw.WriteElementString("CDFCont", VB6.Format(jobCDFtable(ISect, I3), "#,###,##0.00"))
            xw.WriteElementString("CDFMax", VB6.Format(jobCDFacrftMaxtable(ISect, I3), "#,###,##0.00"))
            ' Need to compute P2C = Strength/load

            P2C = Math.Abs(jobCtoPtable(ISect, I3))


            ' Same reciprocal rule as the report. The resulting text, either ">100" or the full
            ' number, is passed through VB6.Format with a two-decimal pattern.
            If P2C <> 0 Then P2C = 1 / P2C
            If P2C > 100 Then
                P2C_str = ">100"

            Else
                P2C_str = P2C.ToString()
            End If

            xw.WriteElementString("PasstoCovRatio", VB6.Format(P2C_str, "##0.00"))

            ' Without an HMA CDF calculation, both HMA CDF elements are written as zero.
            If HMA_CDF_Calc Then
                xw.WriteElementString("HMACDFCont", VB6.Format(jobCDFtableAC(ISect, I3), "#,###,##0.00"))
                xw.WriteElementString("HMACDFMax", VB6.Format(jobCDFacrftMaxtableAC(ISect, I3), "#,###,##0.00"))
            Else
                xw.WriteElementString("HMACDFCont", VB6.Format(0, "#,###,##0.00"))
                xw.WriteElementString("HMACDFMax", VB6.Format(0, "#,###,##0.00"))
            End If

            ' The HMA P/C ratio is written from jobCtoPtableAC whether or not HMA_CDF_Calc is set.
            HMAP2C = Math.Abs(jobCtoPtableAC(ISect, I3))

            If HMAP2C <> 0 Then
                HMAP2C = 1 / HMAP2C
            End If
            If HMAP2C > 100 Then
                HMAP2C_str = ">100"

            Else
                HMAP2C_str = HMAP2C.ToString()
            End If

            xw.WriteElementString("HMAPasstoCovRatio", VB6.Format(HMAP2C_str, "##0.00"))

            xw.WriteEndElement()

        Next
        ' Closes the Root element; Close then flushes and releases the file.
        xw.WriteEndElement()
        xw.WriteEndDocument()
        xw.Close()

    End Sub
End Class

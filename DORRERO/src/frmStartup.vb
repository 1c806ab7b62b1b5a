' Runs the startup window of a pavement design program: jobs from a working directory are listed
' on the left and the sections of the selected job on the right, with buttons to create, delete
' and copy them. Most state lives in module-level globals such as NSects, ISect, JobName,
' WorkingDir and the job arrays, which the handlers read and rewrite; ISect is 1-based and list
' rows are ISect - 1. Load reads or creates the settings file, converts old job files, shows the
' form and then initialises libraries and lists. Copying is a mode: once CopyingaSect is set,
' choosing a job inserts the current section into it.
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmStartup
    Inherits System.Windows.Forms.Form

#Region "Structures"
    '*************************************************************************************************
    Public Structure aircraftinfo
        ''' <summary>
        ''' Every member is Shared, so all aircraftinfo values see the same arrays. Each array has
        ''' upper bound 100, which gives indexes 0 to 100; length is a separate Short kept beside
        ''' them.
        ''' </summary>
        Public Shared length As Short
        Public Shared no(100) As String '101 aircrafts
        Public Shared type(100) As String
        Public Shared thickness(100) As String
        Public Shared modulus(100) As String
        Public Shared poissonRatio(100) As String
        Public Shared streagth(100) As String
        ''' <summary>
        ''' A Visual Basic structure must declare at least one instance member variable, and this
        ''' private field meets that rule because all the data fields are Shared.
        ''' </summary>
        Private dummy As Short
    End Structure 'aircraftinfo
#End Region

#Region "Form and Classes data"
    ''' <summary>
    ''' Backing field for DefInstance: the one form object used by callers that go through
    ''' frmStartup.DefInstance instead of creating their own.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmStartup
    ''' <summary>
    ''' True only while the DefInstance getter is building a replacement, so that Sub New knows the
    ''' new object is to become the default instance.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Creates the default form lazily, both when there is none and when the previous one was
    ''' disposed, so readers always get a live form. The flag is raised around New so that the
    ''' constructor stores itself as the default. Setting Nothing, as the Closed handler does, makes
    ''' the next read build a fresh form.
    ''' </summary>
    Public Shared Property DefInstance() As frmStartup
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmStartup()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmStartup)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private m_IsInitializing As Boolean
    Public Property IsInitializing() As Boolean
        Get
            Return m_IsInitializing
        End Get
        Set(ByVal Value As Boolean)
            m_IsInitializing = Value
        End Set
    End Property

    ''' <summary>
    ''' Set True on every activation and focus event; GotFocus re-selects the current section row in
    ''' lstSects while it is True.
    ''' </summary>
    Private FormDirty As Boolean
    ''' <summary>
    ''' True while the form is in copy-section mode. It switches lstJobs_SelectedIndexChanged and
    ''' lstSects_SelectedIndexChanged into their copy branches and stops a double-click from opening
    ''' the structure window.
    ''' </summary>
    Private CopyingaSect As Boolean
    ''' <summary>
    ''' Zero-based lstSects row of the section last selected, kept equal to ISect - 1 when set. The
    ''' copy handlers restore the selection from it when copy mode ends or a drop completes.
    ''' </summary>
    Private SavelstSectsListIndex As Integer
    ''' <summary>
    ''' Zero-based lstJobs row of the job being worked in. After a copy, the job list is put back on
    ''' this row and that job is reloaded.
    ''' </summary>
    Private SavelstJobsListIndex As Integer
    ''' <summary>
    ''' Section index recorded when a section is picked as the source of a copy.
    ''' </summary>
    Private StartCopySectsIndex As Integer
    ''' <summary>
    ''' Re-entrancy guard for lstJobs_SelectedIndexChanged. Its copy branch assigns
    ''' lstJobs.SelectedIndex, which raises the event again, and while this is True the nested call
    ''' returns early.
    ''' </summary>
    Private lstJobsNoRepeat As Boolean
    Private hInstApp As Short

#End Region

#Region "lstSects"
    ''' <summary>
    ''' True from the start of a section drag until a drop, a mouse-up or a button click clears it.
    ''' While it is True, lstJobs_SelectedIndexChanged ignores selection changes and the command
    ''' buttons only cancel the drag.
    ''' </summary>
    Private DraggingSect As Boolean
    ''' <summary>
    ''' Set after a left press has chosen a section, so that a following mouse move with the left
    ''' button still held starts a drag.
    ''' </summary>
    Private DraggingSectSetup As Boolean
    Private Const DefaultMousePointer As Short = 0
#End Region
    ''' <summary>
    ''' Tracks the Copy Sections button: it is True while the button has put the form into copy
    ''' mode. While True, a press on the section list selects a row without starting a drag.
    ''' </summary>
    Private ButtonCopy As Boolean
    ''' <summary>
    ''' False when the last single click on lstSects landed in empty space below the rows; the
    ''' double-click handler then does not open the structure window.
    ''' </summary>
    Private loadStructure As Boolean

    '*************************************************************************************************
    Public Sub New()
        MyBase.New()
        m_IsInitializing = True
        ' Only a form built while no default exists can become the default instance; every later
        ' one is independent.
        If m_vb6FormDefInstance Is Nothing Then
            ' When the getter is building this object it is adopted directly. Otherwise the first
            ' instance is adopted only if this class declares the program's entry point, that is,
            ' if it is the startup form. The empty Catch swallows failures such as an assembly
            ' without an entry point, which leaves the default unset.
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

    '*************************************************************************************************
    Public Sub SetEnglishUnits(ByVal English As Boolean)
        ' A checked box means metric output, so English units leave it unchecked. Setting Checked
        ' raises the units handler below, which reloads every factor.
        chkUnitsConversion.Checked = Not English
    End Sub

    '*************************************************************************************************
    Public Sub chkUnitsConversion_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUnitsConversion.CheckStateChanged, chkUnitsConversion.CheckedChanged ' Mono raises only CheckedChanged when Checked is set
        Try
            ' CheckState converts to True for Checked (and for Indeterminate), and either of those
            ' selects metric.
            If chkUnitsConversion.CheckState Then
                UnitsOut.Metric = True
                UnitsOut.inch = 25.4
                UnitsOut.inchName = "mm"
                UnitsOut.inchFormat = "#,##0.0"
                ' 645.16 is 25.4 squared, so areas convert consistently with lengths: 1 in^2
                ' becomes 645.16 mm^2.
                UnitsOut.inch2 = 645.16
                UnitsOut.inch2Name = "mm^2"
                UnitsOut.inch2Format = "#,##0.0"
                ' Pounds to metric tonnes: 100,000 lbs × 0.000453592 ≈ 45.359 tonnes, shown with
                ' three decimals by the format.
                UnitsOut.pounds = 0.00045359239506990426  'Convert to Tonnes
                UnitsOut.poundsName = "tonnes"
                UnitsOut.poundsFormat = "#,##0.000"
                ' psiMPa is the same factor divided by 1000, so 200 psi shows as 1,379 kPa or as
                ' 1.38 MPa.
                UnitsOut.psi = 6.894757
                UnitsOut.psiName = "kPa"
                UnitsOut.psiFormat = "#,##0"
                UnitsOut.psiMPa = 0.006894757
                UnitsOut.psiMPaName = "MPa"
                UnitsOut.psiMPaFormat = "#,##0.00"
                ' Factor for the subgrade reaction modulus: 200 pci × 0.27144716 ≈ 54.3 MN/m^3.
                UnitsOut.pci = 0.27144716  'MN/m^3 
                UnitsOut.pciName = "MN/m^3"
                UnitsOut.pciFormat = "#,##0.0"
            Else
                ' In the imperial branch every factor is 1, so stored values print unchanged and
                ' only the unit names and formats differ.
                UnitsOut.Metric = False
                UnitsOut.inch = 1
                UnitsOut.inchName = "in"
                UnitsOut.inchFormat = "#,##0.00"
                UnitsOut.inch2 = 1
                UnitsOut.inch2Name = "in^2"
                UnitsOut.inch2Format = "#,##0.00"
                UnitsOut.pounds = 1
                UnitsOut.poundsName = "lbs"
                UnitsOut.poundsFormat = "#,###,##0"
                UnitsOut.psi = 1
                UnitsOut.psiName = "psi"
                UnitsOut.psiFormat = "#,##0"
                UnitsOut.psiMPa = 1
                UnitsOut.psiMPaName = "psi"
                UnitsOut.psiMPaFormat = "#,##0"
                UnitsOut.pci = 1  'pci 
                UnitsOut.pciName = "pci"
                UnitsOut.pciFormat = "#,##0.0"
            End If
        Catch ex As Exception
            ' As in every handler on this form, an error is reported in a message box with its
            ' message and stack trace, and the form keeps running instead of passing the exception
            ' on.
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub

    '*************************************************************************************************
    Private Sub cmdInitLibs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdInitLibs.Click
        ' Runs the startup sequence for the libraries and lists, and frmStartup_Load calls it
        ' directly once the form is visible. The order matters: the libraries must exist before a
        ' job or section is loaded, and ISect must be 1 before SetCurrentSectData reads the first
        ' section.
        Try
            InitACLib()
            Dim DumpALibrary As Boolean = False
            If DumpALibrary Then
                FileOpen(9, "FEDFAAList.dat", OpenMode.Output)
                PrintLine(9, LPad(24, Now))
                PrintLine(9, "")
                PrintLine(9, LPad(4, "###") & LPad(21, "libACName") & LPad(10, "libGL") & LPad(13, "TireLoad") & _
                  LPad(7, "NTires") & LPad(10, "libMGpcnt") & LPad(10, "libCP") & _
                  LPad(6, "Gear$") & LPad(6, "IGear") & LPad(11, "libTT") & LPad(11, "libB") & LPad(11, "libTS") & _
                  LPad(10, "XX") & LPad(10, "YY") & LPad(10, "NTTrack") & LPad(10, "NEVPTS") & _
                  LPad(10, "TG"))
                Dim i As Integer
                Dim j As Single
                For i = 1 To UBound(AC)
                    If AC(i).libNTires > 0 Then
                        j = AC(i).libGL * AC(i).libMGpcnt / AC(i).libNTires
                    Else
                        j = 0
                    End If
                    Dim xmin, xmax, ymin, ymax As Single
                    xmin = 1000
                    xmax = -1000
                    ymin = 1000
                    ymax = -1000
                    Dim Ndown1 As Integer = 1
                    Dim Ndown2 As Integer = AC(i).libNTires
                    If AC(i).libACName = "A380-800" Or AC(i).libACName = "A380-800F" Then
                        Ndown2 = 10
                        Ndown1 = 5
                    End If
                    If AC(i).libACName = "C-5" Or AC(i).libACName = "C-17A" Then
                        Ndown2 = 6
                    End If
                    If "B747" = Mid(AC(i).libACName, 1, 4) Then
                        Ndown2 = 4
                    End If
                    For k As Integer = Ndown1 To Ndown2
                        If xmin > AC(i).libTX(k) Then xmin = AC(i).libTX(k)
                        If xmax < AC(i).libTX(k) Then xmax = AC(i).libTX(k)
                        If ymin > AC(i).libTY(k) Then ymin = AC(i).libTY(k)
                        If ymax < AC(i).libTY(k) Then ymax = AC(i).libTY(k)
                    Next k
                    Dim xlen As Single = xmax - xmin
                    Dim ylen As Single = ymax - ymin
                    PrintLine(9, LPad(4, CStr(i)) & _
                        LPad(21, AC(i).libACName) & _
                        LPad(10, Format(AC(i).libGL, "#,##0,000")) & _
                        LPad(13, Format(j, "##0,000.000")) & _
                        LPad(7, Format(AC(i).libNTires, "####")) & _
                        LPad(10, Format(AC(i).libMGpcnt, "#,##0.00")) & _
                        LPad(10, Format(AC(i).libCP, "#,##0.00")) & _
                        LPad(6, AC(i).libGear) & _
                        LPad(6, Format(AC(i).libIGear, "###")) & _
                        LPad(11, Format(AC(i).libTT, "##0.000")) & _
                        LPad(11, Format(AC(i).libB, "##0.000")) & _
                        LPad(11, Format(AC(i).libTS, "##0.000")) & _
                        LPad(10, Format(xlen, "##0.00")) & _
                        LPad(10, Format(ylen, "##0.00")) & _
                        LPad(10, Format(AC(i).libNTTrack, "##0.00")) & _
                        LPad(10, Format(AC(i).libNEVPTS, "##0.00")) & _
                        LPad(10, Format(AC(i).libTG, "##0.00")))
                    If AC(i).libACName = "A380-800" Or AC(i).libACName = "A380-800F" Then
                        Ndown2 = 4
                        Ndown1 = 1
                        xmin = 1000
                        xmax = -1000
                        ymin = 1000
                        ymax = -1000

                        For k As Integer = Ndown1 To Ndown2
                            If xmin > AC(i).libTX(k) Then xmin = AC(i).libTX(k)
                            If xmax < AC(i).libTX(k) Then xmax = AC(i).libTX(k)
                            If ymin > AC(i).libTY(k) Then ymin = AC(i).libTY(k)
                            If ymax < AC(i).libTY(k) Then ymax = AC(i).libTY(k)
                        Next k
                        xlen = xmax - xmin
                        ylen = ymax - ymin
                        PrintLine(9, LPad(4, CStr(i)) & _
                        LPad(21, AC(i).libACName) & _
                        LPad(10, Format(AC(i).libGL, "#,##0,000")) & _
                        LPad(13, Format(j, "##0,000.000")) & _
                        LPad(7, Format(AC(i).libNTires, "####")) & _
                        LPad(10, Format(AC(i).libMGpcnt, "#,##0.00")) & _
                        LPad(10, Format(AC(i).libCP, "#,##0.00")) & _
                        LPad(6, "F") & _
                        LPad(6, Format(AC(i).libIGear, "###")) & _
                        LPad(11, Format(AC(i).libTT, "##0.000")) & _
                        LPad(11, Format(AC(i).libB, "##0.000")) & _
                        LPad(11, Format(AC(i).libTS, "##0.000")) & _
                        LPad(10, Format(xlen, "##0.00")) & _
                        LPad(10, Format(ylen, "##0.00")) & _
                        LPad(10, Format(AC(i).libNTTrack, "##0.00")) & _
                        LPad(10, Format(AC(i).libNEVPTS, "##0.00")) & _
                        LPad(10, Format(AC(i).libTG, "##0.00")))
                    End If

                Next i
                FileClose(9)
            End If

            InitLayers()

            ISect = 1
            LoadlstJobs()
            SetCurrentSectData()
            StandardMsgs()
            ' Called directly because the check box may already hold the wanted value, and then no
            ' change event would fire to fill UnitsOut.
            chkUnitsConversion_CheckStateChanged(chkUnitsConversion, New System.EventArgs())
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub


#Region "frmStartup Form Events"
    '*************************************************************************************************
    Private Sub frmStartup_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' List rows are zero-based while ISect is 1-based. The range test skips the selection when
        ' ISect is 0, is -1, or lies past the last row, as can happen after deleting sections.
        If ISect > 0 And ISect <= lstSects.Items.Count Then lstSects.SelectedIndex = ISect - 1
        ' When bSections(ISect) is False, the section list is rebuilt from the job arrays; the
        ' empty Then branch leaves the list as it is.
        If bSections(ISect) Then
        Else
            LoadlstSects()
        End If
        FormDirty = True
    End Sub
    '*************************************************************************************************
    Private Sub frmStartup_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.GotFocus
        If FormDirty Then
            ' Puts the highlight back on the current section when the form regains focus after
            ' another window.
            lstSects.SelectedIndex = ISect - 1
        End If
        FormDirty = True
    End Sub
    '*************************************************************************************************
    Private Sub frmStartup_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Sets fixed defaults for the global design options, reads or creates the settings file,
        ' converts old job files and shows the form. Only after that are the libraries
        ' initialised, so the window is already visible during that slower step.
        Try
            loadStructure = True
            ' Unchecked first, so English units are the default unless the settings file says
            ' otherwise.
            chkUnitsConversion.Checked = False
            CDFExitErr = DefaultCDFExitError
            LifeError = 0.4
            NoACCDF = True
            AlternateSG = False
            DesigningP209 = True
            Nsection = DefaultNSection
            CrackGrowthRate = DefaultCrackRatePropagation
            BatchMode = False
            NoOutFiles = True
            bPartBondonRigid = False
            txtWorkingDir.ReadOnly = True
            txtWorkingDir.BackColor = System.Drawing.Color.White
            ButtonCopy = False
            ' The help file is expected beside the executable; cmdHelp_Click sends F1, which
            ' HelpProvider1 answers from this file.
            HelpProvider1.HelpNamespace = System.Windows.Forms.Application.StartupPath & "\DorreRo.chm"
            NL = Environment.NewLine
            NL2 = NL & NL

            Dim flName As String
            Dim fName As String
            Dim localACLibraryActive As Boolean

            ' Making the executable folder current lets the relative "DORRERO1.xml" below open the
            ' same file that the Exists test checked by full path. The same folder is the fallback
            ' working directory.
            ChDir(System.Windows.Forms.Application.StartupPath)
            ACDATPath = System.Windows.Forms.Application.StartupPath
            If Strings.Right(ACDATPath, 1) <> "\" Then ACDATPath = ACDATPath & "\"
            fName = ACDATPath & "DORRERO1.xml"
            ' The settings file stores the working directory and the units choice. An empty
            ' directory falls back to the current folder, which is the startup folder here, and a
            ' trailing backslash is added so file names can be appended directly.
            If (System.IO.File.Exists(fName)) Then
                Dim reader As System.Xml.Serialization.XmlSerializer = New System.Xml.Serialization.XmlSerializer(GetType(clsFEDFAAInit))
                Using file As System.IO.FileStream = New System.IO.FileStream("DORRERO1.xml", System.IO.FileMode.Open)
                    Dim ini As clsFEDFAAInit = CType(reader.Deserialize(file), clsFEDFAAInit)
                    If ini.WorkingDirectory <> "" Then
                        WorkingDir = ini.WorkingDirectory
                        If Strings.Right(WorkingDir, 1) <> "\" Then WorkingDir = WorkingDir & "\"
                    Else
                        WorkingDir = Environment.CurrentDirectory & "\"
                    End If
                    EnglishUnits = ini.EnglishUnits
                    ' Applies the saved units through the check box, which fires the units
                    ' handler.
                    chkUnitsConversion.Checked = Not EnglishUnits
                End Using
            Else
                ' With no settings file yet, the startup folder and English units become the
                ' defaults, and they are written out so later runs find the file.
                WorkingDir = Environment.CurrentDirectory & "\"
                EnglishUnits = True
                Dim ini As New clsFEDFAAInit()
                ini.WorkingDirectory = WorkingDir
                ini.EnglishUnits = EnglishUnits
                Dim writer As System.Xml.Serialization.XmlSerializer = New System.Xml.Serialization.XmlSerializer(GetType(clsFEDFAAInit))
                Dim file As New System.IO.StreamWriter("DORRERO1.xml")
                writer.Serialize(file, ini)
                file.Close()
            End If

            ' Converts any old *.JOB files before the job list is built from the *.JOB.xml files.
            Call CheckForJobFiles()
            txtWorkingDir.Text = WorkingDir
            lstJobs.AllowDrop = True
            Text = "DORRERO - Airport Pavement Design ("
            Text = Text & "V 1.204, 8/7/08)"
            ' GetProcessesByName includes this process, so an upper bound above 0 means at least
            ' two processes share the name, that is, another copy is already running.
            If UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)) > 0 Then
                NotFirstInstance = True
            End If

            DemoState = False

            ' The designer position is kept in FirstLeft and FirstTop before the form is centred
            ' on the primary screen. For example, a 600-pixel-wide form on a 1280-pixel screen
            ' gets Left = (1280 - 600) / 2 = 340.
            FirstLeft = Me.Left
            FirstTop = Me.Top
            Me.Left = ((Screen.PrimaryScreen.Bounds.Width() - Me.Width) / 2)
            Me.Top = ((Screen.PrimaryScreen.Bounds.Height() - Me.Height) / 2)
            InfoDisplayed = True 'Have been here

            ' Showing the form and pumping messages paints the window before library
            ' initialisation holds the UI thread.
            Me.Show()
            System.Windows.Forms.Application.DoEvents()

            ExternalLibraryActive = True
            ComputeAircraftCDF = True
            AircraftLifeCDFvsDesignLife = True
            ' Runs the same initialisation as the button: it loads the libraries, fills the job
            ' list, selects the first section and applies the units.
            Call cmdInitLibs_Click(cmdInitLibs, New System.EventArgs())
            Me.cmdDemo.Focus()
            lblStatusCaption = "Status"
            ' ACDATPath is reset to the application folder, which is now where the airplane
            ' library files are looked for.
            ACDATPath = My.Application.Info.DirectoryPath
            If Strings.Right(ACDATPath, 1) <> "\" Then ACDATPath = ACDATPath & "\"
            flName = ACDATPath & "FAAairplaneLibrary.xml"
            fName = ACDATPath & "LEDFAAacLibrary.Ext"

            localACLibraryActive = System.IO.File.Exists(flName)
            ' The XML airplane library is written only when it is absent and the .Ext library file
            ' exists. Button1_Click writes it by relative name into the current folder.
            If Not System.IO.File.Exists(flName) Then
                If System.IO.File.Exists(fName) Then
                    Dim mCmd As Short
                    mCmd = libNAC

                    Call Button1_Click(eventSender, eventArgs)
                End If
            End If
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub
#End Region

#Region "frmStartup Mouse Handlers"

    Private Sub frmStartup_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Converts WinForms values into the older numeric codes. MouseButtons.Left is &H100000, so
        ' integer division gives 1, Right gives 2 and Middle gives 4. Modifier keys divide the
        ' same way: Shift gives 1, Control 2 and Alt 4.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        ' A move with no button pressed while the drag flag is still set means the drag ended
        ' without a drop reaching this form, so the flag and cursor are reset.
        If Button = 0 Then
            If DraggingSect Then ResetDraggingSect()
        End If
    End Sub

    '*************************************************************************************************
    Private Sub frmStartup_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        ' Any mouse-up on the form ends a pending section drag.
        If DraggingSect Then ResetDraggingSect()

    End Sub

#End Region 'frmStartup Mouse Handlers

    '*************************************************************************************************
    Private Sub frmStartup_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' Asks WinHelp to close any help window opened for this application before the program
        ' exits.
        S = " "
        Ret = WinHelp(DefInstance.Handle.ToInt32, S, HELP_QUIT, 0)
        ' After the default instance is cleared, End stops the whole application, so closing this
        ' form also closes every other form.
        DefInstance = Nothing
        End
    End Sub

    '*************************************************************************************************
    Private Sub InsertNewSect(ByRef InsertName As String, ByRef DupName As Short) 'InsertName is the name of new section

        ' Inserts the section held in the current-section globals into the job arrays at its
        ' case-insensitive alphabetical position, shifting later sections up by one. On success
        ' ISect points at the new entry. On a duplicate name the count is restored, DupName is set
        ' True (-1) and nothing moves. Callers check the 100-section limit before calling.
        Try
            Dim sIndex As Integer    'Loop to find position to insert new section
            Dim i As Integer
            Dim j As Integer
            DupName = False

            NSects = NSects + 1
            Debug.WriteLine(InsertName)
            ' A sentinel placed in the new last slot sorts after ordinary names, so the search
            ' stops there at the latest, and ISect then means append at the end.
            jobSectName(NSects) = "ZZZZZZZZZZZZ"
            ' Finds the first existing name that is not less than the new one. Example: with
            ' sections "A" and "C", inserting "B" makes NSects 3; "B" is greater than "A" and less
            ' than "C", so ISect = 2.
            For sIndex = 1 To NSects
                If StrComp(InsertName, jobSectName(sIndex), CompareMethod.Text) <= 0 Then
                    If StrComp(InsertName, jobSectName(sIndex), CompareMethod.Text) = 0 Then
                        S = "Section " & InsertName & " already exists." & NL2
                        S = S & "No action will be taken."
                        Debug.WriteLine(InsertName)
                        Debug.WriteLine(S)
                        Ret = MsgBox(S, MsgBoxStyle.OkOnly, "Inserting a Section")
                        Debug.WriteLine(InsertName & S)
                        ' Takes back the increment so the job is left exactly as it was.
                        NSects = NSects - 1
                        DupName = True
                        Exit Sub
                    Else
                        ISect = sIndex
                        Exit For
                    End If
                End If
            Next sIndex
            ' Shifts from the top down so that no entry is overwritten before it is copied; in the
            ' example only section 2 ("C") moves to slot 3. Layer and aircraft rows are copied
            ' only up to each section's own counts.
            For i = NSects - 1 To ISect Step -1
                j = i + 1
                jobSectName(j) = jobSectName(i)
                jobDesigned(j) = jobDesigned(i)
                jobCDFAsp(j) = jobCDFAsp(i)
                jobSCIB(j) = jobSCIB(i)
                jobLifeExistPCC(j) = jobLifeExistPCC(i)
                jobNPLayers(j) = jobNPLayers(i)
                For k As Integer = 1 To jobNPLayers(i)
                    jobThick(j, k) = jobThick(i, k)
                    jobModulus(j, k) = jobModulus(i, k)
                    jobRCon(j, k) = jobRCon(i, k)
                    jobLCode(j, k) = jobLCode(i, k)
                Next k
                jobNAC(j) = jobNAC(i)
                jobLife(j) = jobLife(i)
                For k As Integer = 1 To jobNAC(i)
                    jobACName(j, k) = jobACName(i, k)
                    jobGL(j, k) = jobGL(i, k)
                    jobRepsAnnual(j, k) = jobRepsAnnual(i, k)
                    jobRepsInc(j, k) = jobRepsInc(i, k)
                Next k
                ' Each section's results move with its inputs.
                CopySectResults(i, j)
            Next i
            ' The new entry is filled from the globals that SetCurrentSectData last loaded, so the
            ' insert copies the selected section under the new name.
            jobSectName(ISect) = InsertName
            jobDesigned(ISect) = Designed
            jobCDFAsp(ISect) = CDFAsp
            jobSCIB(ISect) = SCIB
            jobLifeExistPCC(ISect) = LifeExistPCC
            jobNPLayers(ISect) = NPLayers
            For j = 1 To NPLayers
                jobThick(ISect, j) = Thick(j)
                jobModulus(ISect, j) = Modulus(j)
                jobRCon(ISect, j) = RCon(j)
                jobLCode(ISect, j) = LCode(j)
            Next j
            jobNAC(ISect) = NAC
            jobLife(ISect) = Life
            For j = 1 To NAC
                jobACName(ISect, j) = ACName(j)
                jobGL(ISect, j) = GL(j)
                jobRepsAnnual(ISect, j) = RepsAnnual(j)
                jobRepsInc(ISect, j) = RepsInc(j)
            Next j
            ' Index 0 is the source used for the current section's results.
            CopySectResults(0, ISect)
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try

    End Sub

    '*************************************************************************************************
    Private Sub LoadlstJobs()
        'Job names are the *.JOB.xml files in the working directory
        Try
            ' "Samples" is always row 0; that job is built in rather than read from a file.
            lstJobs.Items.Clear()
            lstJobs.Items.Add("Samples")
            ' Dir with a pattern returns the first match, and later Dir() calls without an
            ' argument continue the same search until they return "".
            SS = Dir(WorkingDir & "*.JOB.xml")
            If SS <> "" Then
                ' Drops the 8-character ".JOB.xml" suffix, so "Runway1.JOB.xml" is listed as
                ' "Runway1".
                SS = Strings.Left(SS, Len(SS) - 8)
                lstJobs.Items.Add(SS)
                While True
                    SS = Dir()
                    If SS = "" Then Exit While
                    SS = Strings.Left(SS, Len(SS) - 8)
                    lstJobs.Items.Add(SS)
                End While
            Else
                ' Having no job files is only reported; Samples stays available.
                S = "There are no job files" & NL & "in directory " & WorkingDir & "."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "No Job Files")
            End If
            ' Selecting row 0 raises SelectedIndexChanged, which loads the sample job.
            lstJobs.SelectedIndex = 0
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub

    '*************************************************************************************************
    Private Sub LoadlstSects()
        Dim i As Integer
        Dim sel As Integer


        Try
            lstSects.Items.Clear()
            ' Sets two tab stops, in dialog units, so the section name and design type line up in
            ' columns. This relies on the list box handling LB_SETTABSTOPS.
            TabVals(0) = 1
            TabVals(1) = 70
            sel = SendMessage(lstSects.Handle.ToInt32, LB_SETTABSTOPS, 2, TabVals(0))

            ' ISect serves as the loop variable because SetCurrentSectData reads it; the caller's
            ' value is saved first and restored after the loop.
            i = ISect
            For ISect = 1 To NSects
                SetCurrentSectData()


                ' Names are cut to 12 characters so the type column stays aligned.
                SS = Strings.Left(jobSectName(ISect), 12)
                S = ""


                ' Maps each section's design type to a label; a type not listed here leaves the
                ' label empty.
                If DesignType = 1 Then
                    S = "New Flexible"
                ElseIf DesignType = 2 Then
                    S = "AC on Flexible"
                ElseIf DesignType = ePCC Then
                    S = "New Rigid"
                ElseIf DesignType = 11 Then
                    S = "Unbonded on Rigid"
                ElseIf DesignType = 12 Then
                    S = "Part Bonded on Rigid"
                ElseIf DesignType = 3 Then
                    S = "PCC on Flexible"
                ElseIf DesignType = 13 Then
                    S = "AC on Rigid"
                End If
                SS = SS & vbTab & S
                lstSects.Items.Add(SS)

            Next ISect
            ISect = i
            ' ISect = -1 is the value a click in empty list space can leave, and then no row is
            ' selected.
            If NSects > 0 And ISect <> -1 Then
                lstSects.SelectedIndex = ISect - 1
            End If
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub

    '*************************************************************************************************
    Private Sub Frame1_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
        ' A mouse release over the frame cancels any pending section drag.
        ResetDraggingSect()
    End Sub

    '*************************************************************************************************
    Private Sub Frame2_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
        ResetDraggingSect()
    End Sub


    '*************************************************************************************************
    Private Sub lblJobs_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lblJobs.MouseUp

        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        ' Releasing the mouse over the label cancels a pending section drag as well.
        ResetDraggingSect()
    End Sub

    '*************************************************************************************************
    Private Sub lblSectData_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lblSectData.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        ' Same cancellation for the section-data label.
        ResetDraggingSect()
    End Sub


#Region "lstJobs_..."

    '*************************************************************************************************
    Private Sub lstJobs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstJobs.KeyDown
        ' The Delete key on the job list acts like the Delete Job button, with the same
        ' confirmation.
        If e.KeyValue = Keys.Delete Then 'Delete key
            cmdDeleteJob_Click(sender, e)
        End If
    End Sub
    '*************************************************************************************************
    Private Sub lstJobs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstJobs.SelectedIndexChanged
        Dim selIndex As Short
        Dim DupName As Short
        Dim iJob As Integer
        Dim SaveISect As Integer
        Try
            ' During a drag, DragOver changes the selection to highlight the job under the cursor;
            ' returning here keeps each hover from loading that job.
            If DraggingSect Then Exit Sub

            ' In normal mode, selecting a job loads it and shows its sections, with section 1
            ' current.
            If Not CopyingaSect Then
                SavelstJobsListIndex = CShort(lstJobs.SelectedIndex)
                JobName = VB6.GetItemString(lstJobs, SavelstJobsListIndex)
                ' Samples has no file, so InitSamples builds it in memory; any other name is read
                ' from its XML job file.
                If StrComp(JobName, "Samples", CompareMethod.Text) = 0 Then
                    InitSamples()
                Else
                    Call ReadJobFileXML()
                End If

                ' Each newly loaded job starts at its first section.
                ISect = 1
                If Not selIndex = Nothing Then
                    For iJob = 0 To lstJobs.Items.Count - 1
                        If "Samples" = VB6.GetItemString(lstJobs, iJob) Then
                            lstJobs.SelectedIndex = iJob
                            SavelstJobsListIndex = iJob
                            JobName = "Samples"
                            Call LoadlstSects()
                            GoTo Skip2
                        End If
                    Next
Skip2:
                Else
                    Call LoadlstSects()
                End If

                Exit Sub
            End If


            ' In copy mode the section chosen in lstSects, whose data is already in the
            ' current-section globals, is copied into the job just selected.
            If Not lstJobsNoRepeat Then 'Is no letter in "" then not repeat. Triped by = being run twice
                ' The source section's notes are read before the target job is loaded, so that
                ' they can be written for the new copy.
                Call ReadSectNotes()
                JobName = VB6.GetItemString(lstJobs, lstJobs.SelectedIndex)
                If StrComp(JobName, "Samples", CompareMethod.Text) = 0 Then
                    S = "Job Samples is part of the system." & NL
                    S = S & "No more sections can be added."
                    Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Copying a Section")
                Else
                    ' The dialog offers the source section's name as the default, and an empty
                    ' result cancels the copy.
                    InputFileName = SectName
                    InputFileNameCaption = "Copying a Section"
                    dlgFileNType = "CopySection"
                    LastFormLeft = VB6.PixelsToTwipsX(Me.Left)
                    LastFormTop = VB6.PixelsToTwipsY(Me.Top)
                    dlgFileName.ShowDialog()

                    If InputFileName <> "" Then
                        ' Loads the target job, now named by JobName, so that the insert and the
                        ' write apply to it.
                        Call ReadJobFileXML()
                        If selIndex Then
                            S = "Cannot copy to this job file."
                            Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "File Error")
                        ElseIf NSects = 100 Then ' the section limit, as for a new section
                            Ret = MsgBoxDQ("The maximum number of sections in a job is " & Str(CShort(100)) & NL2 & "No action will be taken.", MsgBoxStyle.OkOnly, "Copying a Section")
                        Else
                            ' DupName stays 0 only when the insert succeeded, and only then are
                            ' the target job and its notes saved.
                            Call InsertNewSect(InputFileName, DupName)
                            If DupName = 0 Then
                                Call WriteJobFileXML()
                                Call WriteNotesFile(NotesString, 1)
                            End If
                        End If
                    End If
                End If
            End If

            ' The rest restores the source job. The guard makes the nested SelectedIndexChanged,
            ' raised by the assignment below, return at once.
            If lstJobsNoRepeat Then Exit Sub
            lstJobsNoRepeat = True
            lstJobs.SelectedIndex = SavelstJobsListIndex
            lstJobsNoRepeat = False
            JobName = VB6.GetItemString(lstJobs, SavelstJobsListIndex)

            If StrComp(JobName, "Samples", CompareMethod.Text) = 0 Then
                InitSamples()
            Else
                ' Reloading the source job resets ISect, so it is saved and restored to keep the
                ' source section current.
                SaveISect = ISect
                Call ReadJobFileXML()
                ISect = SaveISect
            End If

            ' If ISect and the remembered section row disagree, the section handler is run to
            ' bring them back in line.
            If ISect - 1 <> SavelstSectsListIndex Then
                Call lstSects_SelectedIndexChanged(lstSects, New System.EventArgs())
            End If


            Call LoadlstSects()
            System.Windows.Forms.Application.DoEvents()
            ' Returns to choosing a section: the section list is enabled and the job list disabled
            ' until a section is picked, which enables jobs again in
            ' lstSects_SelectedIndexChanged.
            lstSects.Enabled = True
            lstJobs.Enabled = False
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub

    Private Sub lstJobs_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstJobs.Leave
        ' Leaving the job list ends any drag that was still pending.
        ResetDraggingSect()
    End Sub

    '*************************************************************************************************
    Private Sub lstJobs_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstJobs.MouseDown
        ' A new press on the job list is never part of a section drag.
        DraggingSect = False
    End Sub

#End Region

#Region "lstSects_..."
    '*************************************************************************************************
    Private Sub lstSects_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstSects.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)


        ResetDraggingSect()

    End Sub

    '*************************************************************************************************
    Private Sub lstSects_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSects.DoubleClick
        ' Needs a real section under the pointer, and loadStructure is False after a click in
        ' empty space.
        If NSects = 0 Or ISect = -1 Then Exit Sub
        If Not CopyingaSect And loadStructure Then
            cmdStructure_Click(sender, e)
        End If
    End Sub
    '*************************************************************************************************
    Private Sub lstSects_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSects.MouseDown
        ' With no sections a press does nothing, and no drag is prepared.
        If NSects = 0 Then Exit Sub
        Dim OldISect As Integer = ISect
        DraggingSect = False
        DraggingSectSetup = False
        If e.Clicks = 1 Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' IndexFromPoint gives -1 for a click below the last row.
                ISect = lstSects.IndexFromPoint(e.X, e.Y) 'Load current section. ISect Determined here 

                If ISect = -1 Then
                    loadStructure = False
                Else
                    loadStructure = True
                End If

                If ISect = -1 Then 'If it doesn't find item, it returns -1.
                    'I.e When click is at open space in listbox.
                    ISect = OldISect
                End If
                ' ISect is taken from the list's own selection, 1-based, and SavelstSectsListIndex
                ' is its zero-based row.
                If ISect >= 0 Then
                    ISect = lstSects.SelectedIndex + 1
                    SavelstSectsListIndex = ISect - 1
                    ' Outside button copy mode, a press starts a drag at once with the row text as
                    ' payload. DoDragDrop does not return until the drop or cancel, so the globals
                    ' must already hold this section when lstJobs_DragDrop triggers the copy.
                    If Not ButtonCopy Then
                        SectName = jobSectName(ISect)
                        Call SetCurrentSectData() ' Mono raises SelectedIndexChanged after MouseDown, so the drop needs the data now
                        lstSects.DoDragDrop(lstSects.Items(ISect - 1), DragDropEffects.Copy)
                    End If
                    StartCopySectsIndex = ISect
                    Call SetCurrentSectData()

                    ' Lets the MouseMove handler start a drag if the left button is still held
                    ' after this press.
                    DraggingSectSetup = True
                End If

            End If
        Else

            ' A press with more than one click is handled as a double-click.
            Call lstSects_DoubleClick(sender, e)
        End If

    End Sub

    '*************************************************************************************************
    Private Sub lstSects_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstSects.MouseMove
        Dim OldCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        ' Starting a drag moves focus to the job list and changes the cursor. The drop handler
        ' picks the target job by drop position, so the text payload does not choose the target.
        If e.Button = Windows.Forms.MouseButtons.Left And Not CopyingaSect Then
            If DraggingSectSetup Then
                DraggingSect = True
                lstJobs.Focus()

                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

                Me.Cursor = Windows.Forms.Cursors.Hand
                lstSects.DoDragDrop("hallo", DragDropEffects.Copy)
            End If
        End If
    End Sub

    Private Sub lstJobs_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstJobs.DragEnter
        ' Only text payloads are accepted, and both drags from lstSects supply text.
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private sItemDroped As String
    Private Sub lstJobs_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstJobs.DragDrop
        DraggingSect = False
        Me.Cursor = Windows.Forms.Cursors.Default
        sItemDroped = e.Data.GetData(DataFormats.Text).ToString
        ' Drop coordinates are screen-based and must be converted to list coordinates before the
        ' row can be looked up.
        Dim iIndex As Integer = lstJobs.IndexFromPoint(lstJobs.PointToClient(New Point(e.X, e.Y)))
        If iIndex < lstJobs.Items.Count And iIndex > -1 Then
            Debug.WriteLine("Insert into " & VB6.GetItemString(lstJobs, iIndex))
            DraggingSect = False
            ' Copy mode makes the job selection run the copy branch. Setting SelectedIndex to the
            ' row already selected raises no event, so in that case the handler is called
            ' directly.
            CopyingaSect = True
            If iIndex <> lstJobs.SelectedIndex Then
                lstJobs.SelectedIndex = iIndex
            Else : lstJobs_SelectedIndexChanged(lstJobs, New System.EventArgs())
            End If
            ' A drag copy is one-off: copy mode ends right away, both lists become usable again
            ' and the source section is selected again.
            CopyingaSect = False
            lstSects.Enabled = True
            lstSects.SelectedIndex = SavelstSectsListIndex
            lstJobs.Enabled = True

        Else
            Debug.WriteLine("Please try again.")
        End If


    End Sub

    Private Sub lstJobs_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstJobs.DragOver
        ' DraggingSect is set before the selection changes, so the SelectedIndexChanged that
        ' follows returns without loading the hovered job.
        DraggingSect = True
        Dim iIndex As Integer = lstJobs.IndexFromPoint(lstJobs.PointToClient(New Point(e.X, e.Y)))
        If iIndex < lstJobs.Items.Count And iIndex <> lstJobs.SelectedIndex Then
            lstJobs.SelectedIndex = iIndex
        End If
    End Sub
#End Region


#Region "frmStartup Lists and Buttons"
    '*************************************************************************************************
    Private Sub lstSects_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstSects.KeyDown
        ' The Delete key on the section list acts like the Delete Section button.
        If e.KeyValue = Keys.Delete Then 'Delete key
            cmdDeleteSect_Click(sender, e)
        End If

    End Sub

    Private Sub lstSects_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSects.SelectedIndexChanged

        ' With no sections, the list's selection has nothing to map to.
        If NSects = 0 Then Exit Sub

        ' ISect is 1-based, so row 0 is section 1. SetCurrentSectData then loads that section into
        ' the current-section globals that the copy and structure windows use.
        If Not CopyingaSect Then
            SavelstSectsListIndex = lstSects.SelectedIndex
            ISect = SavelstSectsListIndex + 1
            Call SetCurrentSectData()

        Else
            ' In copy mode, once a section is picked the job list becomes active and the section
            ' list inactive, so the user next picks the target job.
            ISect = lstSects.SelectedIndex + 1
            StartCopySectsIndex = ISect - 1

            lstJobs.Enabled = True
            lstSects.Enabled = False

            Call SetCurrentSectData()
            Debug.WriteLine("lstSects_SelectedIndexChanged 2= " & CStr(lstSects.SelectedIndex))
        End If
    End Sub

    '*************************************************************************************************
    Private Sub ResetDraggingSect()
        ' Common cleanup for every way a drag can end or be abandoned: the default cursor comes
        ' back and the flag is cleared.
        Try
            Me.Cursor = Windows.Forms.Cursors.Default
            DraggingSect = False

        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub
    '*************************************************************************************************
    Private Sub txtWorkingDir_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtWorkingDir.MouseDown
        ' Only a right-click opens the folder browser, and txtWorkingDir is read-only, so the path
        ' cannot be typed.
        Try
            Dim fb As New FolderBrowser(Me.Handle)
            Dim fbd As New System.Windows.Forms.FolderBrowserDialog()
            Dim sNewPath As String
            If e.Button = Windows.Forms.MouseButtons.Right Then

                fb.Title = "Select a Working Directory"
                fb.NewUI = True
                fb.ShowStatus = True
                sNewPath = fb.Browse(WorkingDir)
                ' Accepts a non-empty path that differs from the current one. The new directory is
                ' saved to the settings file with the current units, its old job files are
                ' converted, and the job list is rebuilt from it.
                If sNewPath & "\" <> WorkingDir And sNewPath <> "" Then
                    txtWorkingDir.Text = sNewPath & "\"
                    WorkingDir = sNewPath & "\"
                    Dim ini As New clsFEDFAAInit()
                    ini.WorkingDirectory = sNewPath & "\"
                    ini.EnglishUnits = EnglishUnits
                    Dim writer As System.Xml.Serialization.XmlSerializer = New System.Xml.Serialization.XmlSerializer(GetType(clsFEDFAAInit))
                    Dim file As New System.IO.StreamWriter("DORRERO1.xml")
                    writer.Serialize(file, ini)
                    file.Close()

                    CheckForJobFiles()
                    Call LoadlstJobs()
                End If
            End If
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try

    End Sub

    '*************************************************************************************************
    'COMMAND BUTTON PROCESSING ROUTINES
    'Sub cmdExit_Click()
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Try
            ' While a drag is pending, this button and the others below only cancel the drag; a
            ' second click then performs the action.
            If DraggingSect Then
                ResetDraggingSect()
                Exit Sub
            End If
            ' Closing ends the whole application through frmStartup_Closed.
            Me.Close()
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub

    '*************************************************************************************************
    'Sub cmdAbout_Click()
    Private Sub cmdAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbout.Click
        Try
            If DraggingSect Then
                ResetDraggingSect()
                Exit Sub
            End If
            AboutBox.ShowDialog()
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub

    '*************************************************************************************************
    'Sub cmdHelp_Click()
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Try
            If DraggingSect Then
                ResetDraggingSect()
                Exit Sub
            End If

            ' Sends F1 so that HelpProvider1 shows help for the focused control.
            System.Windows.Forms.SendKeys.Send("{F1}")
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub

    '*************************************************************************************************
    'Sub cmdDemo_Click()
    Private Sub cmdDemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDemo.Click
        ' Runs a scripted walkthrough. RunDemo decides whether this form's part runs. Each step
        ' explains itself in a message, then simulates a button press with PushButton. Pressing
        ' Cancel in any DemoMsg clears DemoState, which jumps to cleanup.
        Dim j, k, DemoJobIndex As Short
        Try
            If DraggingSect Then
                ResetDraggingSect()
                Exit Sub
            End If
            LastFormLeft = Me.Left
            LastFormTop = Me.Top
            Call RunDemo()
            ' Goes on only when the demo is active and this form is its current stage.
            If Not DemoFormName = "Organize" Or Not DemoState Then Exit Sub
            S = NL & "  Pavement, airplane, and traffic data is stored in ""Sections""" & NL
            S = S & "  embedded in ""Jobs."" Jobs are MSDOS text files containing" & NL
            S = S & "  up to 100 sections. All job files in the working directory" & NL
            S = S & "  are listed on the left of the window. Job Samples is not an" & NL
            S = S & "  external file and is always available to create new section" & NL
            S = S & "  data." & NL2
            S = S & "  Section data consists of pavement structure properties," & NL
            S = S & "  airplane names and gross loads, and annual departures" & NL
            S = S & "  and growth for each airplane." & NL2
            S = S & "  New, empty, jobs are created by clicking the New Job button." & NL2
            S = S & "  Click OK to see a new job created. A dialog box is displayed" & NL
            S = S & "  requesting entry of a new job name. The name of the new job" & NL
            S = S & "  will be automatically entered in the dialog box."
            Call DemoMsg(S, "Creating a New Job File")
            Me.Refresh()
            If Not DemoState Then GoTo SkipItemDelete
            Delay()
            ' cmdNewJob_Click fills the name dialog with DemoInputFileName while DemoState is
            ' True.
            DemoInputFileName = "DemoJob"
            Call PushButton(cmdNewJob)
            lstJobs.Refresh()
            lstSects.Refresh()
            Me.Refresh()
            Delay()
            S = NL & "  New section data cannot be created from scratch." & NL
            S = S & "  Instead, old sections are moved and renamed" & NL
            S = S & "  using the Copy Section or Dup. Section buttons." & NL2
            S = S & "  The first set of section data must be entered into" & NL
            S = S & "  a new job using the Copy Section button." & NL2
            S = S & "  Click OK to see an existing section copied to the" & NL
            S = S & "  new job. The copy will be done automatically."
            Call DemoMsg(S, "Copying Section Data")
            Me.Refresh()
            If Not DemoState Then GoTo SkipItemDelete
            ' Finds the new job's row from the name the dialog returned, ignoring case, and also
            ' the Samples row; if either is missing the demo ends.
            DemoJobIndex = CShort(-1)
            k = CShort(-1)
            For j = 0 To lstJobs.Items.Count - 1
                Debug.WriteLine(CStr(j) & VB6.GetItemString(lstJobs, j))
                If LCase(VB6.GetItemString(lstJobs, j)) = LCase(InputFileName) Then DemoJobIndex = j
                If VB6.GetItemString(lstJobs, j) = "Samples" Then k = j
            Next j
            If DemoJobIndex = CShort(-1) Or k = CShort(-1) Then
                S = "An error has occurred." & NL & "The demo. will be terminated."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Demo Error")
                DemoState = False
                GoTo SkipItemDelete
            End If
            ' Selecting Samples loads it, and the first Copy click then enters copy mode.
            lstJobs.SelectedIndex = k
            lstJobs.Refresh()
            lstSects.Refresh()
            Delay()
            Call PushButton(cmdCopySection)
            Me.Refresh()
            Delay()
            ' Recovers the selected section's name from its list text: keep 12 characters, then
            ' cut at the tab. For example "Taxiway A", a tab and "New Rigid" give "Taxiway A", a
            ' tab and "Ne", which is cut to "Taxiway A". That becomes the default name for the
            ' copy.
            j = lstSects.SelectedIndex
            S = VB6.GetItemString(lstSects, j)
            S = Trim(Strings.Left(S, 12))
            ITemp = InStr(S, vbTab)
            If ITemp <> 0 Then S = Trim(Strings.Left(S, ITemp - 1))
            DemoInputFileName = S
            lstSects.SelectedIndex = j
            lstJobs.Refresh()
            lstSects.Refresh()
            Delay()
            ' Selecting the new job in copy mode copies the section into it, and the second Copy
            ' click then leaves copy mode.
            lstJobs.SelectedIndex = DemoJobIndex
            lstJobs.Refresh()
            lstSects.Refresh()
            Me.Refresh()
            Delay()
            Call PushButton(cmdCopySection)
            lstJobs.Refresh()
            lstSects.Refresh()
            lstJobs.SelectedIndex = DemoJobIndex
            lstJobs.Refresh()
            lstSects.Refresh()
            Me.Refresh()
            Delay()
            S = NL & "  Clicking the Dup. Section button copies the data" & NL
            S = S & "  from the currently selected section into a new" & NL
            S = S & "  section in the currently selected job. The new" & NL
            S = S & "  section must be given a new name. This function" & NL
            S = S & "  will not be demonstrated." & NL2
            S = S & "  Clicking the Delete Job button deletes" & NL
            S = S & "  the currently selected job file. All data " & NL
            S = S & "  in the file will be lost." & NL2
            S = S & "  Click OK to see the newly created job deleted." & NL
            S = S & "  A message box will be displayed during" & NL
            S = S & "  the deletion process. Click Yes in the message" & NL
            S = S & "  box to complete the deletion."
            Call DemoMsg(S, "Deleting a Job File")
            Me.Refresh()
            If Not DemoState Then GoTo SkipItemDelete
            Delay()
            ' Deletes the demo job; the user confirms in the message box.
            Call PushButton(cmdDeleteJob)
            lstJobs.Refresh()
            lstSects.Refresh()
            Me.Refresh()
            Delay()
            S = NL & "  The demonstration of organizing section data" & NL
            S = S & "  and job files is now complete." & NL2
            S = S & "  See the user's manual for more information on the" & NL
            S = S & "  section and job functions." & NL2
            S = S & "  Click OK to run the Structure window demonstration." & NL2
            S = S & "  Click Cancel to end the demonstration."
            Call DemoMsg(S, "End of Organization Demonstration")
            If DemoState Then
                ' Hands the demo to the structure window and skips the cleanup.
                Call PushButton(cmdStructure)
                Exit Sub
            End If
' Cleanup runs on Cancel too. It looks for the demo job "DemoJob01" (the name the dialog suggests),
' ignoring case.
SkipItemDelete:
            DemoJobIndex = CShort(-1)
            For j = 0 To lstJobs.Items.Count - 1
                If UCase(VB6.GetItemString(lstJobs, j)) = "DEMOJOB01" Then DemoJobIndex = j : Exit For
            Next j
            If Not DemoJobIndex = CShort(-1) Then
                lstJobs.SelectedIndex = DemoJobIndex
                Call cmdDeleteJob_Click(sender, e)
                lstJobs.Refresh()
                lstSects.Refresh()
                Me.Refresh()
            End If
            ' The demo ends here whether it completed or was cancelled.
            DemoState = False
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub

    '*************************************************************************************************
    ' 'Options
    Private Sub cmdOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOptions.Click
        Try
            ' Opens the options dialog modally.
            dlgOptions.ShowDialog()
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub

    '*************************************************************************************************
    'Sub cmdStructure_Click()
    Private Sub cmdStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStructure.Click
        Try
            If DraggingSect Then
                ResetDraggingSect()
                Exit Sub
            End If

            If NSects = 0 Then
                S = "There are no sections in job " & JobName & "."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Structure Button")
                Exit Sub
            End If

            ' The structure window works on the current section, so it needs at least one section.
            frmStructure.DefInstance.Show()
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub

    '*************************************************************************************************
    'Sub cmdNotes_Click()
    Private Sub cmdNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNotes.Click
        Try
            If DraggingSect Then
                ResetDraggingSect()
                Exit Sub
            End If

            If NSects = 0 Then
                S = "There are no sections in job " & JobName & "."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Notes Button")
                Exit Sub
            End If

            ' Each click opens a separate notes window.
            Dim NotesForm As New frmNotes
            NotesForm.Show()
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub

    '*************************************************************************************************
    'Sub cmdDeleteSect_Click()
    Private Sub cmdDeleteSect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteSect.Click
        Dim i As Integer, j As Integer, k As Integer
        ' This local S hides the module-level S for the whole routine, so the marker passed to
        ' WriteNotesFile below is this local value.
        Dim S As String

        Try
            If DraggingSect Then
                ResetDraggingSect()
                Exit Sub
            End If

            If NSects = 0 Then
                S = "There are no sections" & NL
                S = S & "to delete." & NL2
                S = S & "No action will be taken."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Deleting a Section")
            ElseIf JobName = "Samples" Then
                S = "Job Samples is part of the system." & NL
                S = S & "Sections cannot be deleted." & NL2
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Deleting a Section")
            Else 'SectName
                S = "Deleting section " & jobSectName(ISect) & " in job " & JobName & "." & NL2
                S = S & "Do you want to continue?"
                ' No is the default button, so pressing Enter cancels.
                If MsgBoxDQ(S, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Deleting a Section") = MsgBoxResult.No Then
                    Exit Sub
                End If
                '************************BEGIN INNER UPDATES TO JOBSXXXXX ARRAYS
                NSects = NSects - 1

                ' Closes the gap by moving each later section down one slot. Example: with five
                ' sections, deleting 3 makes NSects 4, and sections 4 and 5 move to slots 3 and 4.
                For i = ISect To NSects
                    j = i + 1
                    jobSectName(i) = jobSectName(j)
                    jobDesigned(i) = jobDesigned(j)
                    jobCDFAsp(i) = jobCDFAsp(j)
                    jobSCIB(i) = jobSCIB(j)
                    jobLifeExistPCC(i) = jobLifeExistPCC(j)
                    jobNPLayers(i) = jobNPLayers(j)
                    For k = 1 To jobNPLayers(j)
                        jobThick(i, k) = jobThick(j, k)
                        jobModulus(i, k) = jobModulus(j, k)
                        jobRCon(i, k) = jobRCon(j, k)
                        jobLCode(i, k) = jobLCode(j, k)
                    Next k
                    jobNAC(i) = jobNAC(j)
                    jobLife(i) = jobLife(j)
                    For k = 1 To jobNAC(i)
                        jobACName(i, k) = jobACName(j, k)
                        jobGL(i, k) = jobGL(j, k)
                        jobRepsAnnual(i, k) = jobRepsAnnual(j, k)
                        jobRepsInc(i, k) = jobRepsInc(j, k)
                    Next k
                    CopySectResults(j, i)
                Next i
                S = "NotOldLastSect"
                ' Deleting the last section leaves ISect past the end, so it moves to the new last
                ' one (deleting 5 of 5 gives ISect 4) and the notes marker records that case.
                ' Deleting the only section leaves ISect 0.
                If ISect > NSects Then
                    ISect = NSects
                    S = "OldLastSect"
                End If
                ' Reloads the globals for the section now at ISect before the job is written and
                ' the list refilled.
                Call SetCurrentSectData()

                '**************************BEGIN JOB XXXXX.DAT UPDATE (WRITE)
                Call WriteJobFileXML()
                Call LoadlstSects()
                Call WriteNotesFile(S, CShort(-1))
            End If
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try

    End Sub
    Private Sub cmdCopySection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopySection.Click
        ' Static locals keep the layout saved when copy mode starts, so the next click can restore
        ' it.
        Static SaveHeight As Short
        Static SaveTop As Short
        Static SaveText As String
        Static SaveCopyTop As Short
        Static SaveDeleteTop As Short
        Static NewTop As Short
        Static NewHeight As Short

        Try
            ' ButtonCopy flips on every click; the drag and empty-job checks below set it back. While
            ' it is True, lstSects_MouseDown starts no drag.
            If ButtonCopy Then
                ButtonCopy = False
            Else
                ButtonCopy = True
            End If

            ' A click during a drag only cancels the drag.
            If DraggingSect Then
                ButtonCopy = CopyingaSect ' the click neither enters nor leaves copy mode
                ResetDraggingSect()
                Exit Sub
            End If

            ' Entering copy mode needs sections in the current job. The buttons that could change
            ' jobs or sections are hidden or disabled, and the sections frame shrinks to make room
            ' for the instructions label.
            If Not CopyingaSect Then
                If NSects = 0 Then
                    S = "There are no sections to copy" & NL2
                    S = S & "Please select a job with sections."
                    Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Copying a Section")
                    ButtonCopy = False
                    Exit Sub
                End If

                CopyingaSect = True

                cmdNotes.Enabled = False
                cmdDeleteJob.Visible = False
                cmdDeleteSect.Enabled = False
                cmdDemo.Enabled = False
                cmdExit.Enabled = False
                cmdNewJob.Visible = False
                cmdNewSection.Visible = False
                cmdStructure.Enabled = False
                cmdCopySection.Text = "&End Copy"
                SaveHeight = CShort(Frame2.Height) : SaveTop = CShort(Frame2.Top) : SaveText = Frame2.Text
                ' Frame2 keeps 40% of its height and moves down. Example: with height 300 and top
                ' 20, NewHeight = 120 and NewTop = 300 - 20 - 120 = 160.
                NewHeight = CShort(SaveHeight * 0.4)
                NewTop = SaveHeight - SaveTop - NewHeight
                SaveCopyTop = CShort(cmdCopySection.Top)
                SaveDeleteTop = CShort(cmdDeleteSect.Top)
                Frame2.Text = ""
                Frame2.Top = NewTop : Frame2.Height = NewHeight
                ITemp = CShort(cmdDeleteSect.Top - cmdCopySection.Top)
                cmdCopySection.Top = 20 : cmdDeleteSect.Top = 70

                lblCopySect.Enabled = True

                S = NL & "    Select a section to be" & NL
                S = S & "    copied from the right" & NL
                S = S & "    hand list box." & NL2
                S = S & "    Then select the job to" & NL
                S = S & "    copy it to from the left" & NL
                S = S & "    hand list box." & NL2
                S = S & "    Click End Copy when done" & NL
                S = S & "    or if you make a mistake" & NL
                S = S & "    selecting the section." & NL
                lblCopySect.Text = S
                lblCopySect.Refresh()
                lblCopySect.Visible = True

                ' The job list stays disabled until a section is picked, which enables it in
                ' lstSects_SelectedIndexChanged.
                lstJobs.Enabled = False

            Else
                ' Leaving copy mode restores the saved layout and controls and selects again the
                ' section that was current before.
                Frame2.Text = SaveText
                cmdCopySection.Top = SaveCopyTop
                cmdDeleteSect.Top = SaveDeleteTop
                Frame2.Top = SaveTop : Frame2.Height = SaveHeight
                CopyingaSect = False
                lblCopySect.Visible = False

                cmdNotes.Enabled = True
                cmdDeleteJob.Visible = True
                cmdDeleteSect.Enabled = True
                cmdDemo.Enabled = True
                cmdExit.Enabled = True
                cmdNewJob.Visible = True
                cmdNewSection.Visible = True
                cmdStructure.Enabled = True
                cmdCopySection.Text = "&Copy Sections"

                lstSects.Enabled = True
                lstSects.SelectedIndex = SavelstSectsListIndex
                lstJobs.Enabled = True

            End If
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub

    '*************************************************************************************************
    ' 'New Section Button
    Private Sub cmdNewSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewSection.Click
        Dim DupName As Short

        Try
            If DraggingSect Then
                ResetDraggingSect()
                Exit Sub
            End If

            ' Adding sections is blocked while the demo runs.
            If DemoState Then Exit Sub

            If StrComp(JobName, "Samples", CompareMethod.Text) = 0 Then
                S = "Job Samples is part of the system." & NL
                S = S & "New sections cannot be added."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Adding a New Section")
                Exit Sub
            End If

            ' A new section duplicates the current one, so a job with no sections has nothing to
            ' duplicate.
            If NSects = 0 Then
                S = "There are no sections" & NL
                S = S & "to duplicate." & NL2
                S = S & "No action will be taken."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Duplicating a Section")
                Exit Sub

            End If
            If NSects = 100 Then
                S = "The maximum number of sections in a job is " & Str(CShort(100)) & NL2
                S = S & "Delete an old section or create a new job." & NL2
                S = S & "No action will be taken now."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, InputFileNameCaption)
                Exit Sub
            End If

            ' The name dialog offers the current section's name and sets InputFileName; an empty
            ' result cancels.
            InputFileName = SectName
            InputFileNameCaption = "Creating a New Section"
            dlgFileNType = "NewSection"
            LastFormLeft = VB6.PixelsToTwipsX(Me.Left)
            LastFormTop = CShort(VB6.PixelsToTwipsY(Me.Top))
            dlgFileName.ShowDialog()
            If InputFileName = "" Then Exit Sub

            ' InsertNewSect stores the current section data under the new name in sorted position.
            ' Only when the name was new are the list refreshed and the job and a default note
            ' saved.
            Call InsertNewSect(InputFileName, DupName)
            If DupName Then Exit Sub
            Call LoadlstSects()

            Call WriteJobFileXML()
            Call WriteNotesFile("No notes.", CShort(1))
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try

    End Sub

    '*************************************************************************************************
    ' 'Delete Job
    Private Sub cmdDeleteJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteJob.Click
        Try
            If DraggingSect Then
                ResetDraggingSect()
                Exit Sub
            End If
            ' Only a job with a file in the working directory can be deleted. Samples has none, so
            ' it falls through to the message.
            FileName = WorkingDir & JobName & ".JOB.xml"
            If Dir(FileName, FileAttribute.Normal) <> "" Then
                S = "Deleting all data for " & JobName & "." & NL2
                S = S & "All section and notes data will be deleted." & NL2
                S = S & "Do you want to continue."
                If MsgBoxDQ(S, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Deleting a Job") = MsgBoxResult.Yes Then

                    ' Removes the job file and, if present, its .NTS notes file, then rebuilds the
                    ' list, which selects Samples again.
                    Kill(FileName)
                    FileName = WorkingDir & JobName & ".NTS"
                    If Dir(FileName, FileAttribute.Normal) <> "" Then
                        Kill(FileName)
                    End If
                    Call LoadlstJobs()
                End If
            ElseIf StrComp(JobName, "Samples", CompareMethod.Text) = 0 Then
                S = "Job Samples is part of the system." & NL
                S = S & "It cannot be deleted."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Deleting a Job")
            End If

        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try

    End Sub
    '*************************************************************************************************
    'Sub cmdNewJob_Click()
    Private Sub cmdNewJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewJob.Click
        Dim FileNum As Short
        Dim outp As System.Xml.XmlTextWriter
        Try
            If DraggingSect Then
                ResetDraggingSect()
                Exit Sub
            End If

            ' In the demo the dialog is filled with the scripted name.
            If DemoState Then
                InputFileName = DemoInputFileName
            Else
                InputFileName = ""

            End If
            InputFileNameCaption = "Creating a New Job"
            dlgFileNType = "NewJob"
            LastFormLeft = Me.Left
            LastFormTop = Me.Top
            dlgFileName.ShowDialog()

            If InputFileName = "" Then Exit Sub

            ' Samples is reserved, compared ignoring case, because it names the built-in job in
            ' row 0.
            If StrComp(InputFileName, "Samples", CompareMethod.Text) = 0 Then
                S = "Samples is a reserved job name." & NL
                S = S & "It cannot be reused."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, InputFileNameCaption)
                Exit Sub
            End If
            FileName = WorkingDir & InputFileName & ".JOB.xml"
            ' A new job file holds only an empty JobInfo root element. An existing file of the
            ' same name is never overwritten; the user is told instead.
            If Dir(FileName, FileAttribute.Normal) = "" Then
                FileNum = FreeFile()
                outp = New System.Xml.XmlTextWriter(FileName, System.Text.Encoding.UTF8)
                outp.WriteStartDocument()
                outp.WriteStartElement("JobInfo")
                outp.WriteEndElement()
                outp.WriteEndDocument()
                outp.Close()

                Call LoadlstJobs()


            Else
                S = "Job " & InputFileName & " already exists." & NL2
                S = S & "If you want to use the name again," & NL
                S = S & "first delete the job."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, InputFileNameCaption)
            End If
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try

    End Sub
#End Region

#Region "Button1_Click"
    '*************************************************************************************************
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            Dim selIndex As Integer

            ' Visits every job in turn. Setting SelectedIndex raises SelectedIndexChanged, which
            ' loads that job before the structure window is driven for it; Samples is skipped.
            For selIndex = 0 To lstJobs.Items.Count - 1
                lstJobs.SelectedIndex = selIndex


                If Not (VB6.GetItemString(lstJobs, lstJobs.SelectedIndex) = "Samples") Then
                    frmStructure.DefInstance.Show()
                    ' Ticks the _chkOptions_1 box and calls the structure window's ClickLife and
                    ' then ClickBack for the job's current section.
                    frmStructure.DefInstance._chkOptions_1.Checked = True
                    frmStructure.DefInstance.ClickLife()
                    frmStructure.DefInstance.ClickBack()
                End If
            Next
        Catch ex As Exception
            Dim message As String = ex.Message
            message &= System.Environment.NewLine & System.Environment.NewLine
            message &= ex.StackTrace
            message &= System.Environment.NewLine & System.Environment.NewLine
            MsgBox(message)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim outp As System.Xml.XmlTextWriter

        ' Writes by relative name, so the file goes to the current directory, which
        ' frmStartup_Load set to the startup folder. Only library entries 182 to 195 are written.
        outp = New System.Xml.XmlTextWriter("FAAairplaneLibrary.xml", System.Text.Encoding.UTF8)
        outp.WriteStartDocument()
        outp.WriteStartElement("FAAairplaneLibrary")

        Dim i As Short
        For i = 182 To 195
            outp.WriteStartElement("AirplaneInfo")
            outp.WriteElementString("Name", INITLIBS.AC(i).libACName)
            ' Weights, pressures and lengths are converted with the current UnitsOut factors and
            ' formats, so the file follows the units selected when it is written. The main gear
            ' percentage is written unconverted.
            outp.WriteElementString("GrossWt", VB6.Format(INITLIBS.AC(i).libGL * UnitsOut.pounds, UnitsOut.poundsFormat))
            outp.WriteElementString("MGpcnt", VB6.Format(INITLIBS.AC(i).libMGpcnt, "#0.00"))
            outp.WriteElementString("CP", VB6.Format(INITLIBS.AC(i).libCP * UnitsOut.pci, UnitsOut.pciFormat))
            outp.WriteElementString("Gear", INITLIBS.AC(i).libGear)
            outp.WriteElementString("IGear", INITLIBS.AC(i).libIGear.ToString)
            outp.WriteElementString("TT", VB6.Format(INITLIBS.AC(i).libTT * UnitsOut.inch, UnitsOut.inchFormat))
            outp.WriteElementString("TS", VB6.Format(INITLIBS.AC(i).libTS * UnitsOut.inch, UnitsOut.inchFormat))
            outp.WriteElementString("TG", VB6.Format(INITLIBS.AC(i).libTG * UnitsOut.inch, UnitsOut.inchFormat))
            outp.WriteElementString("B", VB6.Format(INITLIBS.AC(i).libB * UnitsOut.inch, UnitsOut.inchFormat))
            outp.WriteElementString("NTires", INITLIBS.AC(i).libNTires.ToString)
            outp.WriteStartElement("Wheel_Coordinates")
            Dim j As Short
            ' Writes slots 1 to the array's upper bound and skips slot 0. Tire and
            ' evaluation-point coordinates are written as unconverted X and Y pairs.
            For j = 1 To INITLIBS.AC(i).libTX.Length - 1
                outp.WriteElementString("TX", Format(INITLIBS.AC(i).libTX(j), "###0.00"))
                outp.WriteElementString("TY", Format(INITLIBS.AC(i).libTY(j), "###0.00"))
            Next
            outp.WriteEndElement()
            outp.WriteElementString("NEVPTS", INITLIBS.AC(i).libNEVPTS.ToString)
            outp.WriteStartElement("Evaluation_Points")
            For j = 1 To INITLIBS.AC(i).libEVPTX.Length - 1
                outp.WriteElementString("EVPTX", Format(INITLIBS.AC(i).libEVPTX(j), "###0.00"))
                outp.WriteElementString("EVPTY", Format(INITLIBS.AC(i).libEVPTY(j), "###0.00"))
            Next
            outp.WriteEndElement()
            outp.WriteEndElement()
        Next
        outp.WriteEndElement()
        outp.WriteEndDocument()
        outp.Close()
    End Sub
#End Region

#Region "CheckForJobFiles"
    Private Sub CheckForJobFiles()
        Dim old_job_files As String
        Dim new_job_files As String
        Dim fname1 As String
        Dim JobFile As String
        Dim JobFileName As String
        ' Upgrades old text job files in the working directory. Each *.JOB file without a matching
        ' .JOB.xml is converted by ReadJobFileWriteXML and then moved into an old_job_files
        ' subfolder, so later runs do not find it again.
        JobFile = Dir(WorkingDir & "*.JOB")
        If JobFile = "" Then
            Exit Sub
        End If
        ' Drops the 4-character ".JOB", so "Runway1.JOB" gives job name "Runway1" and XML name
        ' "Runway1.JOB.xml". JobName is set before the conversion call.
        JobFileName = Strings.Left(JobFile, Len(JobFile) - 4)
        JobName = JobFileName
        fname1 = JobFileName & ".JOB.xml"
        'Create the folder for the old job files if it does not exist.
        System.IO.Directory.CreateDirectory(WorkingDir & "old_job_files")

        old_job_files = WorkingDir & "old_job_files\" & JobFile

        ' An existing XML file is kept as it is and is not generated again.
        If System.IO.File.Exists(WorkingDir & fname1) Then
        Else
            Call ReadJobFileWriteXML()
        End If
        new_job_files = WorkingDir & JobFile
        ' If a file of that name is already in old_job_files, the move is skipped and the old file
        ' stays in the working directory.
        If System.IO.File.Exists(old_job_files) Then
        Else
            System.IO.File.Move(new_job_files, old_job_files)
        End If
        ' Repeats the same steps for each further match of the same Dir search.
        While True
            JobFile = Dir()
            If JobFile = "" Then Exit While
            JobFileName = Strings.Left(JobFile, Len(JobFile) - 4)
            JobName = JobFileName
            fname1 = JobFileName & ".JOB.xml"

            old_job_files = WorkingDir & "old_job_files\" & JobFile

            If System.IO.File.Exists(WorkingDir & fname1) Then
            Else
                Call ReadJobFileWriteXML()
            End If
            new_job_files = WorkingDir & JobFile
            If System.IO.File.Exists(old_job_files) Then
            Else
                System.IO.File.Move(new_job_files, old_job_files)
            End If
        End While
    End Sub
#End Region

End Class

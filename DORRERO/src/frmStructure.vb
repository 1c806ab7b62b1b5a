Partial Friend Class frmStructure
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Only the first instance can become the shared default instance. Later instances never
    ''' replace it, so code that reaches the form through the default instance keeps seeing the
    ''' first one.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            ' While the shared accessor is building the default instance, this flag is set, so
            ' that instance claims the slot without the entry-point check.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' A library assembly's EntryPoint is Nothing, which would throw here. The empty
                ' Catch leaves the default instance unset instead of failing construction.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        ' If this form is the start-up form, the instance the runtime creates
                        ' becomes the default, so a second copy is not created later.
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. When called from the
        ' finalizer, Disposing is False and they are left alone.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base form is always disposed, whether or not there were components.
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Visual Basic Upgrade Wizard
    Private Shared m_vb6FormDefInstance As frmStructure
    ''' <summary>
    ''' As a shared Boolean this starts False, so ordinary construction goes through the entry-point
    ''' check.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _chkOptions_3 As System.Windows.Forms.CheckBox
    Public WithEvents _chkOptions_2 As System.Windows.Forms.CheckBox
    Public WithEvents _chkOptions_0 As System.Windows.Forms.CheckBox
    Public WithEvents _chkOptions_1 As System.Windows.Forms.CheckBox
    Public WithEvents tmrElapsed As System.Windows.Forms.Timer
    Public WithEvents cmdSelectLayerCancel As System.Windows.Forms.Button
    Public WithEvents txtSelectLayer As System.Windows.Forms.TextBox
    Public WithEvents cmdDemo As System.Windows.Forms.Button
    Public WithEvents lstStrFiles As System.Windows.Forms.ListBox
    Public WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents lblStrFile As System.Windows.Forms.Label
    Public WithEvents chkOptions As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Friend WithEvents picStructure As System.Windows.Forms.PictureBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Public WithEvents _chkOptions_4 As System.Windows.Forms.CheckBox
    Public WithEvents _chkOptions_5 As System.Windows.Forms.CheckBox
    Public WithEvents _chkOptions_6 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdLife As OblaRo.GARMETIXBtn
    Friend WithEvents cmdAircraft As OblaRo.GARMETIXBtn
    Friend WithEvents cmdBack As OblaRo.GARMETIXBtn
    Friend WithEvents cmdHelp As OblaRo.GARMETIXBtn
    Friend WithEvents cmdModifyStr As OblaRo.GARMETIXBtn
    Friend WithEvents cmdAddDelete As OblaRo.GARMETIXBtn
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents cmdSaveStr As OblaRo.GARMETIXBtn
#End Region
#Region "Structure.frm"
    '******************************************************************************
    '*                     VIRTUAL COORDINATE SETUP                               *
    '******************************************************************************

    'Purpose:
    '     Defines the virtual coordinates used when manipulating the structure.

    '******************************************************************************
    '*                     VIRTUAL COORDINATE DICTIONARY                          *
    '******************************************************************************


    '------------------------------------------------------------------------------
    '       Description of structure
    '------------------------------------------------------------------------------
    '                                                  (xLeft, yTop)      (xRight,Ytop)
    '      Center of structure picture box   ------>     +++++++++++++++++
    '                                              |     +++++++++++++++++   Structure
    '       Lower left corner                      |                        Picture Box
    '      of Virtual Structure Box----->---------> +++++++++++++++++
    '                                                +++++++++++++++++
    '                                              (xLeft, yBottom) (xRight, yBottom)


    '------------------------------------------------------------------------------
    '       Scale
    '------------------------------------------------------------------------------
    '           yVirtual
    '
    '           |-----------------| -----------a--- yTop        : dimensions of virtual box
    '           |                 |        xVirtual            : are independent of
    '           |                 |  yVirtual                    number of layers in structure
    '           |                 |        (xLeft, yCenter)    : y center depends on number of layers
    '           .-----------------|------|---------- yCenter
    '           |                 |                              : a constant height will be defined
    '          /|                 |                              : that will separate the materials in the
    '         / |                 a                              : virtual box
    '        /  |                 |     |
    '       /   |                 |     | ThickScaleBar              : For the real structure, each layer
    '      /  |.......+++++.....thick......+++++...........          : could have different thicknesses so
    '         ||.......+++++.....thick......+++++...........          : real lines are drawn at different y's
    '         ||      +++++                 +++++                     : depending on the cumulative real thickness
    '         ||      +++++                 +++++


    Private Const MaxNPLayersP1 As Short = 25
    Private Const TopMargin As Single = 0.2
    Private Const LeftMargin As Single = 0.2
    Private Const BottomMargin As Single = 0.9
    Private Const RightMargin As Single = 0.9


    Dim NM1 As Short 'Will be the number of materials
    Dim ModifyingStr As Boolean
    Dim ModifyFileIndex As Short
    '  when rewinding to beginning of files
    '  reset to true.  Only allows user to
    '  load each file once
    Dim lstStrFilesNoRepeat As Boolean


    Dim xRightStr As Single
    Dim xLeftStr As Single
    Dim xWidthStr As Single


    ''' <summary>
    ''' Bound 24 gives 25 elements, indexes 0 to 24, matching MaxNPLayersP1 = 25.
    ''' </summary>
    Dim ThickDraw(24) As Single

    ''' <summary>
    ''' In VB.NET one As clause types every name in the list, so both of these are Single, not
    ''' Variant as in VB6.
    ''' </summary>
    Dim xWidth, yHeight As Single
    ''' <summary>
    ''' All four edges are Single. The same rule applies to every multi-name Dim below.
    ''' </summary>
    Dim xLeft, yTop, xRight, yBottom As Single
    '****N.B.  yBoxTop has one more element than yBoxBottom to
    '           include the top of the rock
    Dim yCenter(24), yBoxTop(25), yBoxBottom(24) As Single
    ''' <summary>
    ''' Each array has 25 elements, one per possible layer index 0 to 24, the same count as
    ''' yBoxBottom.
    ''' </summary>
    Dim xLeftMat(24), xRightMat(24) As Single
    Dim xLeftThick, xRightThick As Single

    Dim xLeftMod, xRightMod As Single

    'LIFE Box
    Dim xLeftLife, xRightLife, yTopLife, yBottomLife As Single
    'SCIB Box
    Dim xLeftSCIB, xRightSCIB, yTopSCIB, yBottomSCIB As Single
    'PERCNT CDFU Box
    Dim xLeftPcntCDFU, xRightPcntCDFU As Single
    ''' <summary>
    ''' The earlier Dim could not hold these two as well, but they are still Single like the rest of
    ''' the box.
    ''' </summary>
    Dim yTopPcntCDFU, yBottomPcntCDFU As Single

    ' Used to redraw box when returning to str from add/del, modify or options.
    Dim xLeftStandardStr, xRightStandardStr, yTopStandardStr, yBottomStandardStr As Single


    'Used for Mouse commands to add and modify str
    Dim MouseX As Single 'Kept at form level because it is used to draw the resizing lines
    Dim MouseY As Single 'could be passed as arguments instead.

    'on state 0 or 2 ETimeMsgState is written to lblStatus - correct flags at end of Co_ routines
    'if = -1 then new time measured after each next step,
    'use block preveiouly measured block same procedure
    'if state = -1 and ETimeMessage is written
    'so need a routine to test the current state and flag = 0 or 1 and
    Dim ETimeMessage, ETimeMsgState As String
    'added these to record the time for each operaiton, when adding a period when saving str file
    'be careful to convert strings to numbers and visa versa
    Dim StartTime As Double
    ' used for output of elapsed time, ETM as well
    Dim ETime As String
    ''' <summary>
    ''' Single gives about seven significant digits, so very long elapsed millisecond counts lose
    ''' precision.
    ''' </summary>
    Dim ETimemsecs As Single


    ''' <summary>
    ''' Defaults to False, so no layer counts as selected until code sets it.
    ''' </summary>
    Dim LayerSelected As Boolean
#End Region

End Class

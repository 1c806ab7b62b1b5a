' Shows one aircraft at a time from the section list, drawn to scale, together with its gross
' load, percent on gear and tire pressure. Load fills lstAircraft from ACName in 1-based order and
' selects the grid row from frmLoadFile, which fires lstAircraft_SelectedIndexChanged. That
' handler clamps the stored gross load, refreshes the labels and repaints picGear4 through two
' Graphics objects: one transformed into world units for the wheels, and one left in pixels for
' ruler text. Clicking the gross-load label prompts for a new value, applies it to the wing/belly
' partner entry as well, saves it and redraws. Hovering maps the pointer back into the same world
' frame. Print captures the whole form as a bitmap.
Imports System.Math
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Draws the selected aircraft's wheel layout to scale in picGear4 and shows its gross weight,
''' percent on gear and tire pressure. LI, xCenter, TrackBy2, wd2, hd2, yheight and CenterMarkY are
''' set by the drawing code and read by the hover handler, so hover results always belong to the
''' aircraft last drawn.
''' </summary>
Friend Class frmViewGear
    Inherits System.Windows.Forms.Form
    Private Shared m_vb6FormDefInstance As frmViewGear
    Private Shared m_InitializingDefInstance As Boolean
    Dim NM1 As Short
    ''' <summary>
    ''' Set from LibIndex at the start of each redraw; lblTirePressureNumber_Click and every hover
    ''' branch read AC(LI) through it rather than looking the index up again.
    ''' </summary>
    Dim LI As Short
    ''' <summary>
    ''' Written only when the form closes; nothing in this class reads it.
    ''' </summary>
    Dim lstAircraftName As String
    ''' <summary>
    ''' Pixels per world unit in both the drawing matrix and the ruler maths: 50 world units span 36
    ''' pixels.
    ''' </summary>
    Dim GraphScale As Single = 0.72
    ''' <summary>
    ''' Vertical span between the highest and lowest tire y of the drawn aircraft. It places the
    ''' vertical ruler's zero and picks its tick range through ii0.
    ''' </summary>
    Dim yheight As Single
    ''' <summary>
    ''' Half the drawn ellipse height, used by the hover code as the vertical hit tolerance around
    ''' each tire.
    ''' </summary>
    Dim hd2 As Single
    ''' <summary>
    ''' Half the drawn ellipse width, used by the hover code as the horizontal hit tolerance around
    ''' each tire.
    ''' </summary>
    Dim wd2 As Single
    ''' <summary>
    ''' Pixel y of the vertical ruler's zero tick: half of yheight below the drawing origin.
    ''' </summary>
    Dim pos As Single
    ''' <summary>
    ''' Pixel spacing between vertical ruler ticks: 36 in the inch layout and 28.8 in the millimetre
    ''' layout.
    ''' </summary>
    Dim pos2 As Single

    ''' <summary>
    ''' First tick index of the vertical ruler (-4, -5 or -6), chosen from yheight. It also selects
    ''' which set of ruler labels is drawn.
    ''' </summary>
    Dim ii0 As Single
    ''' <summary>
    ''' Tick loop counter, declared as Single so it can step from ii0 directly.
    ''' </summary>
    Dim ii1 As Single

    ''' <summary>
    ''' Mean tire x of the drawn aircraft in the branches that average the tires, and 0 in every
    ''' other branch. The hover code subtracts it the same way the drawing did.
    ''' </summary>
    Dim xCenter As Single
    ''' <summary>
    ''' Sideways offset applied to each tire before it is mirrored. The hover code reads the value
    ''' left by the last redraw, and its libIGear 4 branch overwrites it.
    ''' </summary>
    Dim TrackBy2 As Single
    ''' <summary>
    ''' Mean tire y in the averaging branches, otherwise 0. Only the drawing code uses it.
    ''' </summary>
    Dim yCenter As Single
    ''' <summary>
    ''' World y of the centre mark, kept for the Belly hover test.
    ''' </summary>
    Dim CenterMarkY As Single

    ''' <summary>
    ''' Snapshot of the form taken by cmdPrint_Click and drawn by PrintPage. It is disposed and
    ''' replaced on each print.
    ''' </summary>
    Private Print_image As Image
    ''' <summary>
    ''' Win32 GDI block copy, used to copy the form's on-screen pixels into a memory bitmap for
    ''' printing.
    ''' </summary>
    Private Declare Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal hdcSrc As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Boolean

    ''' <summary>
    ''' Registers this instance as the shared default in two cases. One is when DefInstance itself
    ''' is constructing it (the flag is set). The other is when this form's class declares the
    ''' assembly entry point.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint is Nothing for an assembly with no entry method, and reading
                ' DeclaringType then throws; the empty Catch leaves the default instance unset in
                ' that case.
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
    ''' Lazily rebuilds the default instance when none exists or the old one was disposed, so
    ''' reopening after Close gets a fresh form whose Load refills the list.
    ''' </summary>
    Public Shared Property DefInstance() As frmViewGear
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag tells the constructor to store itself as the default instance before
                ' InitializeComponent runs; it is cleared right after.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmViewGear()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmViewGear)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub cmdDemo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDemo.Click

    End Sub

    ''' <summary>
    ''' Hands control back to frmLoadFile: it reappears at this form's position, just as Load copied
    ''' its position onto this form.
    ''' </summary>
    Private Sub frmViewGear_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed

        picGear4.Visible = False
        lstAircraftName = VB6.GetItemString(lstAircraft, lstAircraft.SelectedIndex)
        ' Stores a 1-based row, the same offset as IC, for use by the load form.
        grdDesignACRow = lstAircraft.SelectedIndex + 1
        frmLoadFile.DefInstance.Left = Me.Left
        frmLoadFile.DefInstance.Top = Me.Top
        frmLoadFile.DefInstance.Visible = True

    End Sub

    ''' <summary>
    ''' Clicking the title behaves exactly like clicking the value, so both open the gross-load
    ''' prompt.
    ''' </summary>
    Private Sub lblGLTitle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblGLTitle.Click
        lblGrossLoad_Click(lblGrossLoad, New System.EventArgs())
    End Sub

    Private Sub lblPercentGLNumber_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblPercentGLNumber.Click
        ' MGpcnt holds a fraction indexed by the 1-based list position; for example, 0.475 × 100
        ' formats as "47.5".
        lblPercentGLNumber.Text = VB6.Format(MGpcnt(lstAircraft.SelectedIndex + 1) * 100, "###.0")
    End Sub

    Private Sub lblTirePressureNumber_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblTirePressureNumber.Click
        Dim lc As Single
        Dim lGL As Single
        Dim I As Integer
        Dim CP As Single
        CP = AC(LibIndex(lstAircraft.SelectedIndex + 1)).libCP
        I = lstAircraft.SelectedIndex + 1
        ' Library per-tire load divided by the library pressure libCP; with it, lc below works out
        ' to libCP × GL(I) / libGL.
        lGL = AC(LI).libGL * AC(LI).libMGpcnt / AC(LI).libNTires / AC(LI).libCP
        ' Scales the library pressure by the ratio of current to library gross load. Example:
        ' libCP 200, libGL 100000 and GL(I) 110000 give lc = 220 before the unit factor. It reads
        ' AC(LI), so it relies on the last redraw having set LI.
        lc = GL(I) * AC(LI).libMGpcnt / AC(LI).libNTires / lGL
        lblTirePressureNumber.Text = VB6.Format(lc * UnitsOut.psi, UnitsOut.psiFormat) + " " + UnitsOut.psiName
    End Sub

    Private Sub lstAircraft_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAircraft.DoubleClick

    End Sub

    ''' <summary>
    ''' Rebuilds everything shown for the selected row: it clamps and displays the gross load,
    ''' updates the two derived labels, draws both rulers and the centre mark, then draws the wheels
    ''' by the first matching gear branch, then the libEVPTX/libEVPTY points. Fields read later by
    ''' the hover handler are written along the way. Any exception ends the drawing and is shown in
    ''' a message box.
    ''' </summary>
    Private Sub lstAircraft_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstAircraft.SelectedIndexChanged
        Try
            ' Sized 0 to 60 and indexed by IC, so only list positions up to 60 can be drawn; a
            ' higher IC throws and ends in the Catch below.
            Dim EllipseWidths(60) As Single
            Dim EllipseHeights(60) As Single
            Dim strFormat As StringFormat
            Dim fntSetFont As New Font("Ariel", 8, FontStyle.Regular)
            Dim brColor As SolidBrush
            Dim penSet As Pen
            Dim GraphicsFig As Graphics
            Dim GraphicsStr As Graphics
            Dim NL1 As Integer
            Dim I, IC As Short
            Dim xtrans As Single
            Dim ytrans As Single
            Dim J As Short
            Dim MatrixF As Drawing2D.Matrix
            'TTX, TTY: temporary gear coordinates
            Dim TTX, TTY As Single
            Dim ETT As Single
            ' IC is the 1-based aircraft position used by GL, ACName, WT and TW, while LI indexes
            ' the library array AC.
            IC = lstAircraft.SelectedIndex + 1
            LI = [LibIndex](IC)
            Dim Temp As Single
            Dim LibGrLoad As Single

            ' The stored gross load is copied out, checked against 0.6 to 1.25 times the library
            ' load, and written back. An out-of-range value is therefore replaced in GL itself,
            ' not just on screen.
            Temp = [GL](IC)
            LibGrLoad = AC(LI).libGL
            ' Receives the stored value before GrossLoadRange can replace it.
            FEDFAA1.Temp = Temp
            GrossLoadRange(Temp, LibGrLoad)
            GL(IC) = Temp
            lblGrossLoad.Text = Format(GL(IC) * UnitsOut.pounds, UnitsOut.poundsFormat) + " " + UnitsOut.poundsName
            ' Both label handlers run after GL(IC) and LI are updated, so the tire pressure is
            ' computed from the clamped load of this aircraft.
            lblPercentGLNumber_Click(lblPercentGLNumber, New System.EventArgs())

            lblTirePressureNumber_Click(lblTirePressureNumber, New System.EventArgs())
            Dim FirstTime As Boolean
            FirstTime = True
            Dim MinY, MaxY As Single
            ' Sentinels of ±10000 assume every tire y lies inside that range. With at least one
            ' tire, the loop replaces both values.
            MinY = 10000
            MaxY = -10000
            For J = 1 To AC(LI).libNTires
                If AC(LI).libTY(J) > MaxY Then MaxY = AC(LI).libTY(J)
                If AC(LI).libTY(J) < MinY Then MinY = AC(LI).libTY(J)
            Next
            ' For example, tire y values from -30 to 40 give yheight = 70, which later selects ii0
            ' = -5.
            yheight = MaxY - MinY
            ' Two Graphics objects on the same picture box: GraphicsFig gets the world transform
            ' below, while GraphicsStr stays in pixel coordinates for text and the vertical ruler.
            GraphicsFig = CreateAutoRedrawGraphicsPictureBox(picGear4)
            GraphicsStr = CreateAutoRedrawGraphicsPictureBox(picGear4)
            penSet = New Pen(Color.Black, 1)
            brColor = New SolidBrush(Color.Black)
            strFormat = New StringFormat
            MatrixF = New Drawing2D.Matrix
            ' Matrix calls prepend by default, so a point is rotated 180°, then scaled by 0.72,
            ' then translated. World (50, 20) lands 36 px left of and 14.4 px above the origin
            ' pixel (Width/2 + 15, Height/2 - 3); positive world x therefore draws to the left and
            ' positive y upward.
            MatrixF.Translate(picGear4.Width / 2 - 3 + 18, picGear4.Height / 2 - 3)
            MatrixF.Scale(GraphScale, GraphScale)
            MatrixF.Rotate(180)
            GraphicsFig.Transform = MatrixF
            strFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft
            GraphicsFig.Clear(picGear4.BackColor)
            GraphicsStr.Clear(picGear4.BackColor)
            ' Mean tire position; only its y part is used, to place the centre mark.
            xtrans = 0 ' Translation so center of gear is at x axis
            ytrans = 0
            For I = 1 To AC(LI).libNTires ' sum gear centers, find average
                xtrans = xtrans + AC(LI).libTX(I)
                ytrans = ytrans + AC(LI).libTY(I)
            Next I
            xtrans = xtrans / AC(LI).libNTires
            ytrans = ytrans / AC(LI).libNTires

            ' For libGear "N" the offset is forced to half the gear height, which makes CenterMarkY
            ' zero and puts the center mark on the origin.
            If AC(LI).libGear = "N" Then ytrans = yheight / 2 'Translate center of gear to y axis
            ' ytrans is the mean tire y, so CenterMarkY is that mean minus half the gear height.
            CenterMarkY = ytrans - yheight / 2

            ' InStr starting at character 4 matches "Belly" anywhere from the fourth character on.
            ' For such names the mark moves up by half of libB.
            If InStr(4, ACName(IC), "Belly", CompareMethod.Text) > 0 Then
                GraphicsFig.DrawLine(Pens.Black, -10, CenterMarkY + AC(LI).libB / 2, 10, CenterMarkY + AC(LI).libB / 2)
                GraphicsFig.DrawLine(Pens.Black, 0, CenterMarkY - 10 + AC(LI).libB / 2, 0, CenterMarkY + 10 + AC(LI).libB / 2)
                GraphicsFig.DrawEllipse(Pens.Black, -5, CenterMarkY + AC(LI).libB / 2 - 5, 10, 10)
            Else
                ' Centre mark: a 20-unit cross with a 10-unit circle at (0, CenterMarkY).
                GraphicsFig.DrawLine(Pens.Black, -10, CenterMarkY, 10, CenterMarkY)
                GraphicsFig.DrawLine(Pens.Black, 0, CenterMarkY - 10, 0, CenterMarkY + 10)
                GraphicsFig.DrawEllipse(Pens.Black, -5, CenterMarkY - 5, 10, 10)
            End If

            ' Unchecked draws the inch layout: ticks every 50 world units to ±250. Checked draws
            ' the millimetre layout: three ticks each side labelled in thousands.
            If frmStartup.chkUnitsConversion.Checked = False Then

                ' Horizontal ruler at world y = -200, which the transform puts 144 px below the
                ' origin. Its labels are fixed pixel strings at y 320, placed independently of the
                ' picture height.
                GraphicsFig.DrawLine(Pens.Black, -280, -200, 280, -200)
                GraphicsStr.DrawString("50       100       150      200     250 [in]", fntSetFont, brColor, 272, 320)
                GraphicsStr.DrawString("-250     -200     -150     -100       -50", fntSetFont, brColor, 50, 320)
                GraphicsStr.DrawString("0", fntSetFont, brColor, 239, 320)

                ' The zero tick runs from -197 to -205, so it crosses the ruler line; the other
                ' ticks run only from -200 to -203.
                GraphicsFig.DrawLine(Pens.Black, 0, -197, 0, -205)
                For NL1 = 1 To 5
                    GraphicsFig.DrawLine(Pens.Black, NL1 * 50, -200, NL1 * 50, -203)
                Next

                For NL1 = 1 To 5
                    GraphicsFig.DrawLine(Pens.Black, -NL1 * 50, -200, -NL1 * 50, -203)
                Next

            Else
                GraphicsFig.DrawLine(Pens.Black, -280, -200, 280, -200)
                GraphicsStr.DrawString("     2000           4000           6000 [mm]", fntSetFont, brColor, 272, 320)
                GraphicsStr.DrawString("  -6000          -4000           -2000", fntSetFont, brColor, 50, 320)
                GraphicsStr.DrawString("0", fntSetFont, brColor, 239, 320)

                GraphicsFig.DrawLine(Pens.Black, 0, -197, 0, -205)
                For NL1 = 1 To 3

                    ' Tick k sits at k × 78.7 world units, rounded by CInt: 79, 157 and 236 for k
                    ' = 1, 2 and 3.
                    GraphicsFig.DrawLine(Pens.Black, CInt(NL1 * 50 * 1.574), -200, CInt(NL1 * 50 * 1.574), -203)
                Next

                For NL1 = 1 To 3

                    GraphicsFig.DrawLine(Pens.Black, CInt(-NL1 * 50 * 1.574), -200, CInt(-NL1 * 50 * 1.574), -203)
                Next
            End If

            ' Taller gear starts the ruler at a more negative index, so more of the positive range
            ' above zero is labelled. For example, yheight 40 gives -4, 100 gives -5 and 200 gives
            ' -6.
            If yheight < 62 Then
                ii0 = -4
            ElseIf yheight < 150 Then
                ii0 = -5
            Else
                ii0 = -6
            End If

            If frmStartup.chkUnitsConversion.Checked = False Then
                ' The ruler zero is half of yheight (scaled) below the origin pixel. Example:
                ' yheight 70 puts it 25.2 px below Height/2 - 3.
                pos = yheight / 2 * (GraphScale) + picGear4.Height / 2 - 3
                pos2 = 50 * GraphScale
                ' Eight short ticks from index ii0 to ii0 + 7; negative indices lie above the zero
                ' tick.
                For ii1 = ii0 To ii0 + 7
                    GraphicsStr.DrawLine(Pens.Black, 31, pos + ii1 * pos2, 33, pos + ii1 * pos2)
                Next
                ' Redraws index 0 as a longer tick spanning pixels 30 to 36, which marks the zero.
                ii1 = 0
                GraphicsStr.DrawLine(Pens.Black, 30, pos + ii1 * pos2, 36, pos + ii1 * pos2)
            Else
                pos = yheight / 2 * (GraphScale) + picGear4.Height / 2 - 3
                ' Millimetre ticks are 0.8 of the inch spacing, so 28.8 px.
                pos2 = 50 * GraphScale * 0.8F
                For ii1 = ii0 To ii0 + 7
                    GraphicsStr.DrawLine(Pens.Black, 31, pos + ii1 * pos2, 33, pos + ii1 * pos2)
                Next
                ii1 = 0
                GraphicsStr.DrawLine(Pens.Black, 30, pos + ii1 * pos2, 36, pos + ii1 * pos2)
            End If

            ' Each branch labels exactly the ticks drawn for its ii0. Labels sit 5 px above their
            ' tick, the unit caption sits 20 px below the lowest tick, and the axis line runs from
            ' 30 px below the lowest tick to the top tick.
            If ii0 = -4 Then
                If frmStartup.chkUnitsConversion.Checked = False Then
                    ' With ii0 = -4, index -4 is labelled 200 and index 3 is labelled -150.
                    GraphicsStr.DrawString("   [in]", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 3 * pos2 + 20)

                    GraphicsStr.DrawString(" -150", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 3 * pos2)
                    GraphicsStr.DrawString(" -100", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 2 * pos2)
                    GraphicsStr.DrawString("   -50", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + pos2)
                    GraphicsStr.DrawString("      0", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5)
                    GraphicsStr.DrawString("    50", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - pos2)
                    GraphicsStr.DrawString("  100", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 2 * pos2)
                    GraphicsStr.DrawString("  150", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 3 * pos2)
                    GraphicsStr.DrawString("  200", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 4 * pos2)
                    GraphicsStr.DrawLine(Pens.Black, 33, CSng(yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 3 * pos2 + 30), 33, CSng(yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 4 * pos2))

                Else

                    ' Millimetre labels add a further 2 px lift, and the zero label sits at -7 to
                    ' match.
                    GraphicsStr.DrawString("  [mm]", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 3 * pos2 + 20)
                    GraphicsStr.DrawString("-3000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 3 * pos2 - 2)
                    GraphicsStr.DrawString("-2000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 2 * pos2 - 2)
                    GraphicsStr.DrawString("-1000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + pos2 - 2)
                    GraphicsStr.DrawString("      0", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 7)
                    GraphicsStr.DrawString(" 1000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - pos2 - 2)
                    GraphicsStr.DrawString(" 2000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 2 * pos2 - 2)
                    GraphicsStr.DrawString(" 3000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 3 * pos2 - 2)
                    GraphicsStr.DrawString(" 4000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 4 * pos2 - 2)
                    GraphicsStr.DrawLine(Pens.Black, 33, CSng(yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 3 * pos2 + 30), 33, CSng(yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 4 * pos2))

                End If

            ElseIf ii0 = -5 Then

                If frmStartup.chkUnitsConversion.Checked = False Then
                    GraphicsStr.DrawString("   [in]", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 2 * pos2 + 20)
                    GraphicsStr.DrawString(" -100", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 2 * pos2)
                    GraphicsStr.DrawString("   -50", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + pos2)
                    GraphicsStr.DrawString("      0", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5)
                    GraphicsStr.DrawString("    50", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - pos2)
                    GraphicsStr.DrawString("  100", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 2 * pos2)
                    GraphicsStr.DrawString("  150", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 3 * pos2)
                    GraphicsStr.DrawString("  200", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 4 * pos2)
                    GraphicsStr.DrawString("  250", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 5 * pos2)
                    GraphicsStr.DrawLine(Pens.Black, 33, CSng(yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 2 * pos2 + 30), 33, CSng(yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 5 * pos2))
                Else
                    GraphicsStr.DrawString("  [mm]", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 2 * pos2 + 20)
                    GraphicsStr.DrawString("-2000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 2 * pos2 - 2)
                    GraphicsStr.DrawString("-1000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 1 * pos2 - 2)
                    GraphicsStr.DrawString("      0", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 7)
                    GraphicsStr.DrawString(" 1000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 1 * pos2 - 2)
                    GraphicsStr.DrawString(" 2000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 2 * pos2 - 2)
                    GraphicsStr.DrawString(" 3000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 3 * pos2 - 2)
                    GraphicsStr.DrawString(" 4000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 4 * pos2 - 2)
                    GraphicsStr.DrawString(" 5000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 5 * pos2 - 2)
                    GraphicsStr.DrawLine(Pens.Black, 33, CSng(yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 2 * pos2 + 30), 33, CSng(yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 5 * pos2))
                End If

            ElseIf ii0 = -6 Then

                If frmStartup.chkUnitsConversion.Checked = False Then
                    GraphicsStr.DrawString("   [in]", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 1 * pos2 + 20)
                    GraphicsStr.DrawString("   -50", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + pos2)
                    GraphicsStr.DrawString("      0", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5)
                    GraphicsStr.DrawString("    50", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - pos2)
                    GraphicsStr.DrawString("  100", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 2 * pos2)
                    GraphicsStr.DrawString("  150", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 3 * pos2)
                    GraphicsStr.DrawString("  200", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 4 * pos2)
                    GraphicsStr.DrawString("  250", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 5 * pos2)
                    GraphicsStr.DrawString("  300", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 6 * pos2)
                    GraphicsStr.DrawLine(Pens.Black, 33, CSng(yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 1 * pos2 + 30), 33, CSng(yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 6 * pos2))
                Else
                    GraphicsStr.DrawString("  [mm]", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 1 * pos2 + 20)
                    GraphicsStr.DrawString("-1000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 1 * pos2 - 2)
                    GraphicsStr.DrawString("      0", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 7)
                    GraphicsStr.DrawString(" 1000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 1 * pos2 - 2)
                    GraphicsStr.DrawString(" 2000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 2 * pos2 - 2)
                    GraphicsStr.DrawString(" 3000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 3 * pos2 - 2)
                    GraphicsStr.DrawString(" 4000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 4 * pos2 - 2)
                    GraphicsStr.DrawString(" 5000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 5 * pos2 - 2)
                    GraphicsStr.DrawString(" 6000", fntSetFont, brColor, 0, yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 6 * pos2 - 2)

                    GraphicsStr.DrawLine(Pens.Black, 33, CSng(yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 + 1 * pos2 + 30), 33, CSng(yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3) - 5 - 6 * pos2))
                End If

            End If

            ' The ellipse width comes from WT and the height from TW, both enlarged by 1.5.
            ' Example: WT 12 and TW 8 give a 18 × 12 ellipse, so wd2 = 9 and hd2 = 6.
            EllipseWidths(IC) = WT(IC) * 1.5
            EllipseHeights(IC) = TW(IC) * 1.5

            xCenter = 0
            yCenter = 0
            wd2 = EllipseWidths(IC) / 2
            hd2 = EllipseHeights(IC) / 2
            Dim HeightPerWidth As Single
            ' EllipseWidths(IC) * HeightPerWidth rebuilds EllipseHeights(IC) as the ellipse
            ' height. When WT(IC) is zero the ratio is infinite and the product is NaN, so CInt
            ' throws and the Catch below shows the message.
            HeightPerWidth = EllipseHeights(IC) / EllipseWidths(IC)
            ' Both offsets start at 0, so the branches that don't set them draw at the origin and
            ' leave the hover tests unshifted.
            TrackBy2 = 0
            Dim Belly As Single = 0

            ' This name ends the drawing after the rulers and center mark, so no wheels or libEVPTX
            ' points are drawn for it.
            If ACName(IC) = "B-52" Then GoTo Drawn

            ' The first matching branch wins. A libACName of C-130 is kept out here even with
            ' libIGear 1 or 2, and the next branch picks up ACName C-130 by name. xCenter and
            ' yCenter stay 0 in this branch.
            If ((AC(LI).libIGear = 2 Or AC(LI).libIGear = 1) And [AC](LI).libACName <> "C-130") Then
                ' Half of libTT is the wheel offset either side of the centre line; libTT 34 puts
                ' wheels at x = ±17.
                ETT = AC(LI).libTT / 2
                ' VB's And binds tighter than Or, so the IL86 name also needs Belly. This case
                ' draws four wheels at x = ±ETT on two rows, y = 0 and y = libB.
                If AC(LI).libGear = "E" Or ((Mid(ACName(IC), 1, 8) = "A340-500" Or Mid(ACName(IC), 1, 8) = "A340-600") And InStr(4, ACName(IC), "Belly", CompareMethod.Text) > 0) Or Mid(ACName(IC), 1, 4) = "IL86" And InStr(4, ACName(IC), "Belly", CompareMethod.Text) > 0 Then

                    GraphicsFig.FillEllipse(brColor, CInt(ETT - wd2), CInt(yCenter + AC(LI).libB - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                    GraphicsFig.FillEllipse(brColor, CInt(ETT - wd2), CInt(yCenter - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                    GraphicsFig.FillEllipse(brColor, CInt(-ETT - wd2), CInt(yCenter + AC(LI).libB - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                    GraphicsFig.FillEllipse(brColor, CInt(-ETT - wd2), CInt(yCenter - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))
                    TrackBy2 = 0
                ElseIf AC(LI).libGear = "A" Then

                    ' A single wheel centred on the origin.
                    GraphicsFig.FillEllipse(brColor, CInt(-wd2), CInt(yCenter - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))
                Else

                    ' Two wheels at x = ±ETT on the row y = 0.
                    GraphicsFig.FillEllipse(brColor, CInt(ETT - wd2), CInt(yCenter - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                    GraphicsFig.FillEllipse(brColor, CInt(-ETT - wd2), CInt(yCenter - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                End If
            ElseIf (AC(LI).libIGear = 3 Or ACName(IC) = "C-5" Or ACName(IC) = "NLA-A" Or ACName(IC) = "C-130") And ACName(IC) <> "IL86" Then

                ' The two sub-branches differ only in the TrackBy2 override for C-5, C-17A and
                ' NLA-A when libB is not zero.
                If AC(LI).libB = 0 Then
                    For J = 1 To AC(LI).libNTires
                        xCenter = xCenter + AC(LI).libTX(J)
                        yCenter = yCenter + AC(LI).libTY(J)
                    Next
                    xCenter = xCenter / AC(LI).libNTires
                    yCenter = yCenter / AC(LI).libNTires
                    ' Each tire is shifted by its offset from the mean minus TrackBy2, then drawn
                    ' again mirrored at -TTX. Example: libTT 30 and libTS 100 give TrackBy2 = 65,
                    ' so a tire 15 right of the mean draws at x = -50 and +50.
                    TrackBy2 = (AC(LI).libTT + AC(LI).libTS) / 2

                    For J = 1 To AC(LI).libNTires
                        TTX = AC(LI).libTX(J) - xCenter - TrackBy2
                        TTY = AC(LI).libTY(J) - yCenter

                        GraphicsFig.FillEllipse(brColor, CInt(TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                        GraphicsFig.FillEllipse(brColor, CInt(-TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                    Next
                Else
                    For J = 1 To AC(LI).libNTires
                        xCenter = xCenter + AC(LI).libTX(J)
                        yCenter = yCenter + AC(LI).libTY(J)
                    Next
                    xCenter = xCenter / AC(LI).libNTires
                    yCenter = yCenter / AC(LI).libNTires
                    TrackBy2 = (AC(LI).libTT + AC(LI).libTS) / 2

                    ' For these names the outer offset adds a full libTT to half of libTS + libTG.
                    If ACName(IC) = "C-5" Or ACName(IC) = "C-17A" Or ACName(IC) = "NLA-A" Then TrackBy2 = (AC(LI).libTS + AC(LI).libTG) / 2 + AC(LI).libTT

                    For J = 1 To AC(LI).libNTires
                        TTX = AC(LI).libTX(J) - xCenter - TrackBy2
                        TTY = AC(LI).libTY(J) - yCenter

                        GraphicsFig.FillEllipse(brColor, CInt(TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                        GraphicsFig.FillEllipse(brColor, CInt(-TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))
                    Next
                End If

            ElseIf AC(LI).libGear = "WFBN" Or AC(LI).libGear = "WFBF" Or ACName(IC) = "+++++" Then ' wing, fixed, belly or new gear

                ' Tires are centred on their mean and drawn once, unmirrored, so the library
                ' coordinates already hold both sides.
                For J = 1 To AC(LI).libNTires
                    xCenter = xCenter + AC(LI).libTX(J)
                    yCenter = yCenter + AC(LI).libTY(J)
                Next
                xCenter = xCenter / AC(LI).libNTires
                yCenter = yCenter / AC(LI).libNTires
                For J = 1 To AC(LI).libNTires
                    TTX = AC(LI).libTX(J) - xCenter
                    TTY = AC(LI).libTY(J) - yCenter

                    GraphicsFig.FillEllipse(brColor, CInt(TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                Next
            ElseIf AC(LI).libIGear = 4 And [ACName](IC) <> "C-5" Then

                For J = 1 To AC(LI).libNTires
                    xCenter = xCenter + AC(LI).libTX(J)
                    yCenter = yCenter + AC(LI).libTY(J)

                Next
                xCenter = xCenter / AC(LI).libNTires
                yCenter = yCenter / AC(LI).libNTires

                ' Two passes, each mirrored, so this branch draws four ellipses per tire: an outer
                ' group at this offset raised by 60.5, and an inner group at (libTT + libTG) / 2
                ' lowered by 60.5.
                TrackBy2 = (AC(LI).libTT + AC(LI).libTS + (AC(LI).libTT + AC(LI).libTG) / 2)
                Belly = 60.5
                For J = 1 To AC(LI).libNTires
                    TTX = AC(LI).libTX(J) - xCenter - TrackBy2
                    TTY = AC(LI).libTY(J) - yCenter + Belly

                    GraphicsFig.FillEllipse(brColor, CInt(TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                    GraphicsFig.FillEllipse(brColor, CInt(-TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                Next
                ' TrackBy2 and Belly keep these inner-group values after the loop, and the
                ' libEVPTX points below use them.
                TrackBy2 = (AC(LI).libTT + AC(LI).libTG) / 2
                Belly = -60.5
                For J = 1 To AC(LI).libNTires
                    TTX = AC(LI).libTX(J) - xCenter - TrackBy2
                    TTY = AC(LI).libTY(J) - yCenter + Belly

                    GraphicsFig.FillEllipse(brColor, CInt(TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                    GraphicsFig.FillEllipse(brColor, CInt(-TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                Next

            ElseIf [ACName](IC) = "IL76T" Then

                ' Same centring and mirroring as the libIGear 3 branch with TrackBy2 = (libTT +
                ' libTS) / 2; the IL86 and An-124/An-225 branches below repeat it unchanged.
                For J = 1 To AC(LI).libNTires
                    xCenter = xCenter + AC(LI).libTX(J)
                    yCenter = yCenter + AC(LI).libTY(J)

                Next
                xCenter = xCenter / AC(LI).libNTires
                yCenter = yCenter / AC(LI).libNTires
                TrackBy2 = (AC(LI).libTT + AC(LI).libTS) / 2
                For J = 1 To AC(LI).libNTires
                    TTX = AC(LI).libTX(J) - xCenter - TrackBy2
                    TTY = AC(LI).libTY(J) - yCenter

                    GraphicsFig.FillEllipse(brColor, CInt(TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                    GraphicsFig.FillEllipse(brColor, CInt(-TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                Next

            ElseIf [ACName](IC) = "IL86" Then
                For J = 1 To AC(LI).libNTires

                    xCenter = xCenter + AC(LI).libTX(J)
                    yCenter = yCenter + AC(LI).libTY(J)

                Next
                xCenter = xCenter / AC(LI).libNTires
                yCenter = yCenter / AC(LI).libNTires
                TrackBy2 = (AC(LI).libTT + AC(LI).libTS) / 2
                For J = 1 To AC(LI).libNTires

                    TTX = AC(LI).libTX(J) - xCenter - TrackBy2
                    TTY = AC(LI).libTY(J) - yCenter

                    GraphicsFig.FillEllipse(brColor, CInt(TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                    GraphicsFig.FillEllipse(brColor, CInt(-TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                Next
            ElseIf ACName(IC) = "An-124" Or ACName(IC) = "An-225" Then

                ' Reached only when no earlier condition matched; if this one also fails, no
                ' wheels are drawn.
                For J = 1 To AC(LI).libNTires
                    xCenter = xCenter + AC(LI).libTX(J)
                    yCenter = yCenter + AC(LI).libTY(J)
                Next
                xCenter = xCenter / AC(LI).libNTires
                yCenter = yCenter / AC(LI).libNTires

                TrackBy2 = (AC(LI).libTT + AC(LI).libTS) / 2
                For J = 1 To AC(LI).libNTires

                    TTX = AC(LI).libTX(J) - xCenter - TrackBy2
                    TTY = AC(LI).libTY(J) - yCenter

                    GraphicsFig.FillEllipse(brColor, CInt(TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))

                    GraphicsFig.FillEllipse(brColor, CInt(-TTX - wd2), CInt(TTY - hd2), CInt(EllipseWidths(IC)), CInt(EllipseWidths(IC) * HeightPerWidth))


                Next

            End If

            ' FirstTime is set True before the drawing and never changed, so these points are
            ' always drawn.
            If FirstTime = True Then
                For I = 1 To AC(LI).libNEVPTS
                    ' The points use the xCenter, TrackBy2 and Belly left by whichever wheel
                    ' branch ran: zeros after the libIGear 1/2 branch, the inner-group values
                    ' after libIGear 4.
                    TTX = AC(LI).libEVPTX(I) - xCenter - TrackBy2
                    TTY = AC(LI).libEVPTY(I) - yCenter + Belly

                    ' Each point is drawn once at the mirrored x, as a 3 × 3 dot whose corner is
                    ' at the point.
                    GraphicsFig.FillEllipse(brColor, CInt(-TTX), CInt(TTY), 3, 3)
                Next
            End If
' The GoTo target for B-52, so the Graphics objects, pen, brush, font, format and matrix are
' released on that path too.
Drawn:
            GraphicsFig.Dispose()
            brColor.Dispose()
            GraphicsStr.Dispose() : penSet.Dispose() : fntSetFont.Dispose() : strFormat.Dispose() : MatrixF.Dispose()

        Catch ex As Exception
            ' Message and stack trace go to one box; the picture keeps whatever was drawn before
            ' the failure.
            Dim ErrStr As String = ex.Message
            ErrStr &= Environment.NewLine & Environment.NewLine
            ErrStr &= ex.StackTrace
            ErrStr &= Environment.NewLine & Environment.NewLine
            MsgBox(ErrStr)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the load form whenever this form is active, so only one of the two is visible. In demo
    ''' mode cmdDemo's handle is passed to DEMO.ClickButtonPost.
    ''' </summary>
    Private Sub frmViewGear_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        frmLoadFile.DefInstance.Visible = False
        If DEMO.DemoState = True Then
            DEMO.ClickButtonPost(Me.cmdDemo.Handle.ToInt32)
        End If
    End Sub

    ''' <summary>
    ''' Replaces, not clamps: a load outside 0.6 to 1.25 times LibGrLoad becomes LibGrLoad itself.
    ''' Values equal to a bound are kept. Example: with LibGrLoad 100000, an entry of 130000 exceeds
    ''' 125000 and comes back as 100000, with a message box.
    ''' </summary>
    Private Sub GrossLoadRange(ByRef CurrentGrLoad As Single, ByRef LibGrLoad As Single)
        Dim RangeLow, RangeHigh As Single
        RangeLow = 0.6F * LibGrLoad
        RangeHigh = 1.25F * LibGrLoad
        If CurrentGrLoad < RangeLow Then
            CurrentGrLoad = LibGrLoad
            ' The label is set here as well as by the caller, so it already shows the default
            ' while the message box is open.
            lblGrossLoad.Text = VB6.Format((LibGrLoad * UnitsOut.pounds), UnitsOut.poundsFormat) + " " + UnitsOut.poundsName
            S = "Gross load cannot be less than "
            S = S + VB6.Format(0.6F, "0.00")
            S = S + " x " + VB6.Format((LibGrLoad * UnitsOut.pounds), UnitsOut.poundsFormat) + "." + NL2
            S = S + "The default value of gross load has been selected."
            Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly)
        ElseIf CurrentGrLoad > RangeHigh Then
            CurrentGrLoad = LibGrLoad
            lblGrossLoad.Text = VB6.Format((LibGrLoad * UnitsOut.pounds), UnitsOut.poundsFormat) + " " + UnitsOut.poundsName
            S = "Gross load cannot be greater than "
            S = S + VB6.Format(1.25F, "0.00")
            S = S + " x " + VB6.Format((LibGrLoad * UnitsOut.pounds), UnitsOut.poundsFormat) + "." + NL2
            S = S + "The default value of gross load has been selected."
            Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly)

        End If
    End Sub

    ''' <summary>
    ''' Finds the partner list entry of a split wing/belly aircraft. It writes IO only on a match,
    ''' so callers must pass IO = 0 to detect failure. Example: a libGear "H" entry named NAME
    ''' expects "NAME Belly" at IC + 1.
    ''' </summary>
    Private Sub FindOtherGear(ByRef IC As Short, ByRef IO As Short)
        Dim OT As Short
        Dim IL2 As Short
        IL2 = LibIndex(IC) 'index to array AC in library (AC IL2)
        S = ACName(IC)
        ' libGear "H" looks forward for the name plus " Belly"; any other gear strips " Belly" and
        ' looks back one entry.
        If AC(IL2).libGear = "H" Then
            S = S + " Belly"
            OT = IC + 1
        Else
            ' This path needs " Belly" in the name: without it InStr gives 0 and Left gets length
            ' -1, which throws.
            S = Microsoft.VisualBasic.Left(S, InStr(S, " Belly") - 1)
            OT = IC - 1
        End If
        ' The partner must match name, current gross load, annual reps and reps increment. The
        ' load test compares values before the caller changes GL(IC), so both entries must still
        ' agree.
        If S = ACName(OT) And GL(OT) = [GL](IC) And OT <= NAC Then 'other gear acname matches & gross weight matches
            If RepsAnnual(OT) = RepsAnnual(IC) And RepsInc(OT) = RepsInc(IC) Then
                IO = OT
            End If
        End If
        ' On failure the message names the partner type being looked for: belly for "H", wing
        ' otherwise.
        If IO = 0 Then 'didn't find other gear
            If AC(IL2).libGear = "H" Then
                S = "belly"
            Else
                S = "wing"
            End If
            S = "Could not find the " + S + " gear."
            Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Changing Airplane Data")
        End If

    End Sub
    ''' <summary>
    ''' Prompts for a new gross load in display units, checks the range, writes it to this entry and
    ''' to its partner when the gear is split, saves the section and redraws. Cancel leaves
    ''' everything unchanged.
    ''' </summary>
    Private Sub lblGrossLoad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblGrossLoad.Click
        Dim IC As Short
        Dim temp As Single
        Dim ILGL As Single
        Dim L1, L2 As Single
        Dim Sgl As Single

        Dim IO As Short
        Dim IL2 As Short
        ' The Samples job is read-only, so the prompt is never shown there.
        If JobName = "Samples" Then
            S = "Airplane lists in Job Samples cannot be changed." + NL
            S = S & "They are included only as examples." + NL2
            S = S & "Use Copy Section in the Startup window to create" + NL
            S = S & "a new section which can be modified."
            Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Airplane in Job Samples")

            Exit Sub
        End If
        IC = lstAircraft.SelectedIndex + 1 '(IC index to aircraft)
        IL2 = LibIndex(IC) 'index to array AC in library (AC IL2)

        temp = [GL](IC)
        ILGL = AC(IL2).libGL

        Sgl = ILGL
        ' The same 0.6 and 1.25 bounds that GrossLoadRange enforces, shown in the prompt so the
        ' user sees the valid range first.
        L1 = 0.6F * Sgl 'bound check
        L2 = 1.25F * Sgl
        S = "The default value of gross load for this airplane is "
        S = S + VB6.Format((ILGL * UnitsOut.pounds), UnitsOut.poundsFormat) + " " + UnitsOut.poundsName + "." + NL2
        S = S + "Enter a new value in the range:" + NL2 + VB6.Format(L1 * UnitsOut.pounds, UnitsOut.poundsFormat) + " to " + VB6.Format(L2 * UnitsOut.pounds, UnitsOut.poundsFormat) + " " + UnitsOut.poundsName + "." + NL2
        S = S + "Click Cancel at any time to retain the old value."
        SS = "Change Airplane Gross Load"
        If GetInputSingle(S, SS, SVS) Then
            ' Abs turns a negative entry positive, and the division converts the entry from
            ' display units back to stored units.
            temp = Math.Abs(SVS) / UnitsOut.pounds 'makes temp positive
            GrossLoadRange(temp, Sgl)

            ' Only "H" and "HB" gear have a partner entry, and it gets the same load so the
            ' matching test in FindOtherGear still holds next time.
            If AC(IL2).libGear = "H" Or AC(IL2).libGear = "HB" Then

                FindOtherGear(IC, IO)

                If IO > 0 Then 'also adjust other gear
                    GL(IO) = temp
                End If
            End If

            ' Written after FindOtherGear, because that search compares the old GL(IC) with the
            ' partner's load.
            GL(IC) = temp
            lblGrossLoad.Text = VB6.Format((GL(IC) * UnitsOut.pounds), UnitsOut.poundsFormat) + " " + UnitsOut.poundsName
            ' Saves the section first, then redraws, which re-runs the range check and refreshes
            ' all three labels.
            UpdateCurrentSectData()
            lstAircraft_SelectedIndexChanged(lstAircraft, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Opens at frmLoadFile's position and fills the list in ACName order, so list index + 1 equals
    ''' IC.
    ''' </summary>
    Private Sub frmViewGear_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim IC As Short

        ' The help file path depends on the current working directory, not on the executable's
        ' folder.
        HelpProvider1.HelpNamespace = System.Environment.CurrentDirectory & "\DorreRo.chm"
        Me.Left = frmLoadFile.DefInstance.Left
        Me.Top = frmLoadFile.DefInstance.Top
        Me.Text = "DORRERO" & " - Airplane Data for Section " & SectName & " in Job " & JobName
        picGear4.Visible = True
        lblAircraft.Text = SectName + " a/c"

        For IC = 1 To NAC
            lstAircraft.Items.Add((ACName(IC)))
        Next IC

        ' Setting SelectedIndex fires SelectedIndexChanged, which draws the first picture. The
        ' grid row index is used directly as the list index, so both must keep the same aircraft
        ' order.
        lstAircraft.SelectedIndex = frmLoadFile.DefInstance.grdDesignAC.CurrentRow.Index
    End Sub


    ''' <summary>
    ''' A left click copies the whole picture, rulers included, to the clipboard.
    ''' </summary>
    Private Sub picGear4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGear4.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Clipboard.SetImage(picGear4.Image)
        End If
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Captures the form's current look into Print_image, then prints it through the chosen
    ''' printer.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        ' DoEvents and Refresh let pending paints finish, so the captured pixels show the current
        ' drawing.
        Application.DoEvents()
        Me.Refresh()
        Application.DoEvents()
        Dim myGraphics As Graphics
        Dim memoryImage As Bitmap
        myGraphics = Me.CreateGraphics()

        memoryImage = New Bitmap(Me.Width, Me.Height, myGraphics)
        Dim memoryGraphics As Graphics = Graphics.FromImage(memoryImage)
        Dim dc1 As IntPtr = myGraphics.GetHdc
        Dim dc2 As IntPtr = memoryGraphics.GetHdc

        ' Copies the client-area pixels from the form's window DC into the bitmap at (0, 0).
        BitBlt(dc2, 0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height, dc1, 0, 0, 13369376)

        ' The old snapshot is released before being replaced; Clone gives an image that outlives
        ' memoryImage, which is disposed below.
        If Print_image IsNot Nothing Then Print_image.Dispose()
        Print_image = memoryImage.Clone
        ' Both DCs are released before their Graphics objects are disposed.
        myGraphics.ReleaseHdc(dc1)
        memoryGraphics.ReleaseHdc(dc2)
        myGraphics.Dispose()
        memoryGraphics.Dispose()
        memoryImage.Dispose()

        Dim dlg As New PrintDialog
        dlg.Document = Me.PrintDocument1

        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Prints one page with the snapshot at the page's top-left corner.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        e.Graphics.DrawImage(Print_image, 0, 0)
    End Sub

    ''' <summary>
    ''' Shows the pointer position in ruler coordinates and, when the pointer is over a black pixel
    ''' inside a tire's hit box, that tire's coordinates in lblCoord. Each gear family repeats the
    ''' offsets its drawing branch used.
    ''' </summary>
    Private Sub picGear4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGear4.MouseMove
        Dim XXout As Double
        Dim Yout As Double
        Dim Xout As Double
        Dim I As Integer
        Dim ColorXY As Color
        Dim Belly As Single
        Dim pos As Integer
        pos = 10
        ' Rounds to tenths of a pixel before converting; e.X and e.Y are whole numbers, so the
        ' values pass through unchanged.
        XXout = Int(e.X * pos + 0.5) / pos
        Yout = Int(e.Y * pos + 0.5) / pos
        XXout = XXout - CSng(picGear4.Width / 2 - 3 + 18)
        ' The y origin is the vertical ruler's zero, so the Y readout matches the ruler labels
        ' rather than the drawing origin.
        Yout = Yout - CSng(picGear4.Height / 2 - 3 + yheight / 2 * (GraphScale))
        Dim Gr2Pic As Single
        Gr2Pic = GraphScale ' Scaling of picBox to window

        ' Example: a pointer 36 px right of the origin pixel reads X = 50 and 36 px above the
        ' ruler zero reads Y = 50, before the unit factor.
        Xout = XXout / Gr2Pic
        Yout = -Yout / Gr2Pic
        lblY1coord.Text = "  Y = " + Format((Yout * UnitsOut.inch), "0.0") + " " + UnitsOut.inchName
        lblX1coord.Text = "  X = " + Format((Xout * UnitsOut.inch), "0.0") + " " + UnitsOut.inchName
        Dim returnVal As Boolean
        Dim GrHt_l As Single
        ' Same value as pos, recomputed for the hit tests.
        GrHt_l = yheight / 2 * (GraphScale) + (picGear4.Height / 2 - 3)
        returnVal = False
        ' Near the right edge the tooltip label flips to the pointer's other side so it stays
        ' inside the form.
        If e.X > 375 Then
            lblCoord.Location = New System.Drawing.Point(e.X + 159 - lblCoord.Width, e.Y - 27)
        Else
            lblCoord.Location = New System.Drawing.Point(e.X + 159, e.Y - 27)
        End If
        Dim Bitmap1 As Bitmap
        Bitmap1 = picGear4.Image
        ' The pixel colour must be exactly black, so a pointer inside a hit box but over the white
        ' background shows nothing.
        ColorXY = Bitmap1.GetPixel(e.X, e.Y)

        ' Gear-letter tests come before the libIGear 4 test, so for example a "B" aircraft uses
        ' the "B" branch even when its libIGear is 4.
        If AC(LI).libGear = "WFBN" Or AC(LI).libGear = "WFBF" Then '( Wing Fixed,  Belly, and New)
            For I = 1 To AC(LI).libNTires
                ' World x of the pointer is (e.X - 245) / 0.72; e.X 281 gives 50. A tire is hit
                ' when both distances are under half the ellipse size.
                If Abs(AC(LI).libTX(I) - (e.X - 245) / GraphScale) < wd2 And Abs(AC(LI).libTY(I) - (GrHt_l - e.Y) / GraphScale) < hd2 Then
                    If ColorXY.ToArgb = Color.Black.ToArgb Then
                        lblCoord.Visible = True
                        lblCoord.Text = "Wheel Coordinates" & NL & "X = " & AC(LI).libTX(I) * UnitsOut.inch & NL & "Y = " & AC(LI).libTY(I) * UnitsOut.inch
                        returnVal = True
                        Exit For
                    End If
                End If
            Next
        ElseIf InStr(4, AC(LI).libACName, "Belly", CompareMethod.Text) > 0 Then
            ' Belly entries compare against tire positions shifted by xCenter, TrackBy2 and half
            ' of libB, and report y raised by libB / 2.
            For I = 1 To AC(LI).libNTires
                If Abs(AC(LI).libTX(I) - xCenter - TrackBy2 - (e.X - 245) / GraphScale) < wd2 And Abs(AC(LI).libTY(I) - (GrHt_l - e.Y) / GraphScale + CenterMarkY) - AC(LI).libB / 2 < hd2 Then
                    If ColorXY.ToArgb = Color.Black.ToArgb Then
                        lblCoord.Visible = True
                        lblCoord.Text = "Wheel Coordinates" & NL & "X = " & AC(LI).libTX(I) * UnitsOut.inch & NL & "Y = " & (AC(LI).libTY(I) + AC(LI).libB / 2) * UnitsOut.inch
                        returnVal = True
                        Exit For
                    End If
                End If
            Next
        ElseIf AC(LI).libGear = "B" Then
            ' Two passes, at +libTT/2 and -libTT/2 from the mean x; the first hit ends its loop,
            ' but the second pass still runs.
            For I = 1 To AC(LI).libNTires
                If Abs(AC(LI).libTX(I) - xCenter - AC(LI).libTT / 2 - (e.X - 245) / GraphScale) < wd2 And Abs(AC(LI).libTY(I) - (GrHt_l - e.Y) / GraphScale) < hd2 Then
                    If ColorXY.ToArgb = Color.Black.ToArgb Then
                        lblCoord.Visible = True
                        lblCoord.Text = "Wheel Coordinates" & NL & "X = " & (AC(LI).libTX(I) - xCenter - AC(LI).libTT / 2) * UnitsOut.inch & NL & "Y = " & AC(LI).libTY(I) * UnitsOut.inch
                        returnVal = True
                        Exit For
                    End If
                End If
            Next
            For I = 1 To AC(LI).libNTires
                If Abs(AC(LI).libTX(I) - xCenter + AC(LI).libTT / 2 - (e.X - 245) / GraphScale) < wd2 And Abs(AC(LI).libTY(I) - (GrHt_l - e.Y) / GraphScale) < hd2 Then
                    If ColorXY.ToArgb = Color.Black.ToArgb Then
                        lblCoord.Visible = True
                        lblCoord.Text = "Wheel Coordinates" & NL & "X = " & (AC(LI).libTX(I) - xCenter + AC(LI).libTT / 2) * UnitsOut.inch & NL & "Y = " & AC(LI).libTY(I) * UnitsOut.inch
                        returnVal = True
                        Exit For
                    End If
                End If
            Next

        ElseIf AC(LI).libGear = "N" Then
            ' The sign of the first tire's y decides whether libB is added to the direct-side
            ' test; the mirrored pass below always adds it.
            If (AC(LI).libTY(1) < 0) Then
                For I = 1 To AC(LI).libNTires
                    If Abs(AC(LI).libTX(I) - xCenter - TrackBy2 - (e.X - 245) / GraphScale) < wd2 And Abs(AC(LI).libTY(I) + AC(LI).libB - (GrHt_l - e.Y) / GraphScale) < hd2 Then
                        If ColorXY.ToArgb = Color.Black.ToArgb Then
                            lblCoord.Visible = True
                            lblCoord.Text = "Wheel Coordinates" & NL & "X = " & (AC(LI).libTX(I) - xCenter - TrackBy2) * UnitsOut.inch & NL & "Y = " & (AC(LI).libTY(I) + AC(LI).libB) * UnitsOut.inch
                            returnVal = True
                            Exit For
                        End If
                    End If
                Next
            Else
                For I = 1 To AC(LI).libNTires
                    If Abs(AC(LI).libTX(I) - xCenter - TrackBy2 - (e.X - 245) / GraphScale) < wd2 And Abs(AC(LI).libTY(I) + 0 * AC(LI).libB - (GrHt_l - e.Y) / GraphScale) < hd2 Then
                        If ColorXY.ToArgb = Color.Black.ToArgb Then
                            lblCoord.Visible = True
                            lblCoord.Text = "Wheel Coordinates" & NL & "X = " & (AC(LI).libTX(I) - xCenter - TrackBy2) * UnitsOut.inch & NL & "Y = " & (AC(LI).libTY(I) + 0 * AC(LI).libB) * UnitsOut.inch
                            returnVal = True
                            Exit For
                        End If
                    End If
                Next
            End If
            If returnVal = False Then
                For I = 1 To AC(LI).libNTires
                    If Abs(-(AC(LI).libTX(I) - xCenter - TrackBy2) - (e.X - 245) / GraphScale) < wd2 And Abs(AC(LI).libTY(I) + AC(LI).libB - (GrHt_l - e.Y) / GraphScale) < hd2 Then
                        If ColorXY.ToArgb = Color.Black.ToArgb Then
                            lblCoord.Visible = True
                            lblCoord.Text = "Wheel Coordinates" & NL & "X = " & -(AC(LI).libTX(I) - xCenter - TrackBy2) * UnitsOut.inch & NL & "Y = " & (AC(LI).libTY(I) + AC(LI).libB) * UnitsOut.inch
                            returnVal = True
                            Exit For
                        End If
                    End If
                Next
            End If

        ElseIf AC(LI).libIGear = 4 Then
            ' Recomputes the outer offset the drawing used, changing the shared TrackBy2. After
            ' this handler it holds the negated inner value until the next redraw.
            TrackBy2 = (AC(LI).libTT + AC(LI).libTS + (AC(LI).libTT + AC(LI).libTG) / 2)
            Belly = 60.5
            For I = 1 To AC(LI).libNTires
                If Abs(AC(LI).libTX(I) - xCenter - TrackBy2 - (e.X - 245) / GraphScale) < wd2 And Abs(AC(LI).libTY(I) + Belly - (GrHt_l - e.Y) / GraphScale) < hd2 Then
                    If ColorXY.ToArgb = Color.Black.ToArgb Then
                        lblCoord.Visible = True
                        lblCoord.Text = "Wheel Coordinates" & NL & "X = " & (AC(LI).libTX(I) - xCenter - TrackBy2) * UnitsOut.inch & NL & "Y = " & (AC(LI).libTY(I) + Belly) * UnitsOut.inch
                        returnVal = True
                        Exit For
                    End If
                End If
            Next
            ' Negating covers the mirrored copy: the drawing placed it at -TTX, which the test
            ' reaches through this sign flip.
            TrackBy2 = -TrackBy2
            For I = 1 To AC(LI).libNTires
                If Abs(AC(LI).libTX(I) - xCenter - TrackBy2 - (e.X - 245) / GraphScale) < wd2 And Abs(AC(LI).libTY(I) + Belly - (GrHt_l - e.Y) / GraphScale) < hd2 Then
                    If ColorXY.ToArgb = Color.Black.ToArgb Then
                        lblCoord.Visible = True
                        lblCoord.Text = "Wheel Coordinates" & NL & "X = " & (AC(LI).libTX(I) - xCenter - TrackBy2) * UnitsOut.inch & NL & "Y = " & (AC(LI).libTY(I) + Belly) * UnitsOut.inch
                        returnVal = True
                        Exit For
                    End If
                End If
            Next
            ' Inner group: offset (libTT + libTG) / 2 and y lowered by 60.5, the same as the
            ' second drawing pass.
            TrackBy2 = (AC(LI).libTT + AC(LI).libTG) / 2
            Belly = -60.5
            For I = 1 To AC(LI).libNTires
                If Abs(AC(LI).libTX(I) - xCenter - TrackBy2 - (e.X - 245) / GraphScale) < wd2 And Abs(AC(LI).libTY(I) + Belly - (GrHt_l - e.Y) / GraphScale) < hd2 Then
                    If ColorXY.ToArgb = Color.Black.ToArgb Then
                        lblCoord.Visible = True
                        lblCoord.Text = "Wheel Coordinates" & NL & "X = " & (AC(LI).libTX(I) - xCenter - TrackBy2) * UnitsOut.inch & NL & "Y = " & (AC(LI).libTY(I) + Belly) * UnitsOut.inch
                        returnVal = True
                        Exit For
                    End If
                End If
            Next
            TrackBy2 = -TrackBy2
            For I = 1 To AC(LI).libNTires
                If Abs(AC(LI).libTX(I) - xCenter - TrackBy2 - (e.X - 245) / GraphScale) < wd2 And Abs(AC(LI).libTY(I) + Belly - (GrHt_l - e.Y) / GraphScale) < hd2 Then
                    If ColorXY.ToArgb = Color.Black.ToArgb Then
                        lblCoord.Visible = True
                        lblCoord.Text = "Wheel Coordinates" & NL & "X = " & (AC(LI).libTX(I) - xCenter - TrackBy2) * UnitsOut.inch & NL & "Y = " & (AC(LI).libTY(I) + Belly) * UnitsOut.inch
                        returnVal = True
                        Exit For
                    End If
                End If
            Next
        Else
            ' Default case: direct tires first, then mirrored ones only if none were hit.
            For I = 1 To AC(LI).libNTires
                If Abs(AC(LI).libTX(I) - xCenter - TrackBy2 - (e.X - 245) / GraphScale) < wd2 And Abs(AC(LI).libTY(I) - (GrHt_l - e.Y) / GraphScale) < hd2 Then
                    If ColorXY.ToArgb = Color.Black.ToArgb Then
                        lblCoord.Visible = True
                        lblCoord.Text = "Wheel Coordinates" & NL & "X = " & (AC(LI).libTX(I) - xCenter - TrackBy2) * UnitsOut.inch & NL & "Y = " & AC(LI).libTY(I) * UnitsOut.inch
                        returnVal = True
                        Exit For
                    End If
                End If
            Next

            If returnVal = False Then
                For I = 1 To AC(LI).libNTires
                    If Abs(-(AC(LI).libTX(I) - xCenter - TrackBy2) - (e.X - 245) / GraphScale) < wd2 And Abs(AC(LI).libTY(I) - (GrHt_l - e.Y) / GraphScale) < hd2 Then
                        If ColorXY.ToArgb = Color.Black.ToArgb Then
                            lblCoord.Visible = True
                            lblCoord.Text = "Wheel Coordinates" & NL & "X = " & -(AC(LI).libTX(I) - xCenter - TrackBy2) * UnitsOut.inch & NL & "Y = " & AC(LI).libTY(I) * UnitsOut.inch
                            returnVal = True
                            Exit For
                        End If
                    End If
                Next

            End If
        End If

        ' Covers every path, so lblCoord hides once the pointer leaves all hit boxes.
        If returnVal = True Then
            lblCoord.Visible = True
        Else
            lblCoord.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' After the options dialog closes, or after its error is shown, the picture is always redrawn
    ''' so any unit change takes effect.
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

        ' Calls the list handler directly to rebuild the labels and drawing for the same
        ' selection.
        lstAircraft_SelectedIndexChanged(sender, e)
        Me.Refresh()
    End Sub
End Class

' An options form that reflects global run settings in its controls on Load and writes each edit
' straight back to those globals. Four numeric settings are edited by clicking their labels: each
' handler builds a prompt from a Low/High field pair, takes a Single through GetInputSingle, and
' swaps any out-of-range entry for a default before storing it. Checkboxes and the unit radio
' buttons update their globals as they change. The OK button must run to persist the units and
' working directory to DORRERO1.xml, and it also closes the form. Option Strict Off permits the
' implicit number-to-text assignments used for label text.
Option Strict Off
Option Explicit On
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Options dialog. Each field is range-checked and written straight into the global settings. Only
''' the units choice is saved to DORRERO1.xml, and that happens on OK.
''' </summary>
Public Class dlgOptions
    ''' <summary>
    ''' Scratch value shared by the four label click handlers: it holds the candidate after
    ''' Math.Abs, may be replaced by a default, and is then copied to the global.
    ''' </summary>
    Dim DataTemp As Single
    ''' <summary>
    ''' Each High/Low pair bounds one label entry and also feeds its prompt and tooltip text; a
    ''' bound value is itself accepted, since the tests use strict greater-than and less-than.
    ''' </summary>
    Dim CDFExitErrorHigh As Single = 0.05
    Dim CDFExitErrorLow As Single = 0.005
    Dim LifeErrorHigh As Single = 0.5
    Dim LifeErrorLow As Single = 0.02
    ''' <summary>
    ''' NSection limits are Singles, but the entry is rounded to a whole number before it is
    ''' compared with them.
    ''' </summary>
    Dim NSectionHigh As Single = 32
    Dim NSectionLow As Single = 4
    Dim CrackRatePropagationHigh As Single = 2
    Dim CrackRatePropagationLow As Single = 0.02

    ''' <summary>
    ''' Mirrors the globals into the controls. Setting the radio buttons here raises their
    ''' CheckedChanged handlers, which refresh the crack rate text and call
    ''' frmStartup.SetEnglishUnits.
    ''' </summary>
    Private Sub dlgOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If EnglishUnits = False Then
            rbEnglish.Checked = False
            rbMetric.Checked = True
        Else
            rbEnglish.Checked = True
            rbMetric.Checked = False
        End If

        S = "Click to enter number from " & Format(CDFExitErrorLow, "0.000") & " to " & Format(CDFExitErrorHigh, "0.00") & "."
        ToolTip1.SetToolTip(labelCDFExitError, S)
        S = "Click to enter number from " & Format(LifeErrorLow, "0.00") & " to " & Format(LifeErrorHigh, "0.00") & "."
        ToolTip1.SetToolTip(labelLifeError, S)
        S = "Click to enter integer number from " & Format(NSectionLow, "0") & " to " & Format(NSectionHigh, "0") & "."
        ToolTip1.SetToolTip(labelNSection, S)
        ' Limits are stored in one unit and multiplied by UnitsOut.inch for display; with a factor
        ' of 1 this tooltip reads "0.02 to 2.00".
        S = "Click to enter number from " & Format(CrackRatePropagationLow * UnitsOut.inch, "0.00") & " to " & Format(CrackRatePropagationHigh * UnitsOut.inch, "0.00") & "."
        ToolTip1.SetToolTip(labelCrackRatePropagation, S)

        ' Assigning Checked in code does not raise the checkboxes' Click handlers below, so
        ' loading does not write these globals back.
        If NoACCDF = True Then
            chbNoACCDF.Checked = True
        Else
            chbNoACCDF.Checked = False
        End If

        If AlternateSG = False Then
            chbAlternateSubgrade.Checked = False
        Else
            chbAlternateSubgrade.Checked = True
        End If
        If DesigningP209 = False Then
            chbP209Design.Checked = False
        Else
            chbP209Design.Checked = True
        End If
        If BatchMode = False Then
            chbBatchMode.Checked = False
        Else
            chbBatchMode.Checked = True
        End If
        If NoOutFiles = True Then
            chbNoOutFile.Checked = True
        Else
            chbNoOutFile.Checked = False
        End If
        If bPartBondonRigid = False Then
            chbPartBondEnabled.Checked = False
        Else
            chbPartBondEnabled.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Resets each setting in two places, the control and its global, because the handlers below
    ''' only sync them on user clicks. Checking rbEnglish also raises the CheckedChanged handlers,
    ''' which tell frmStartup about the units.
    ''' </summary>
    Private Sub btnRestoreDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreDefault.Click
        rbEnglish.Checked = True
        My.Forms.frmStartup.chkUnitsConversion.Checked = False
        ' Under Option Strict Off the default converts to plain text here, so the label can differ
        ' from the "0.000" form the click handler writes.
        labelCDFExitError.Text = DefaultCDFExitError
        CDFExitErr = DefaultCDFExitError
        ' 0.4 is also the fallback in labelLifeError_Click. Keep them equal. The label shows "0.4" here but
        ' "0.40" after an edit.
        labelLifeError.Text = 0.4
        LifeError = 0.4
        chbNoACCDF.Checked = True
        NoACCDF = True
        chbAlternateSubgrade.Checked = False
        AlternateSG = False
        chbP209Design.Checked = True
        DesigningP209 = True
        labelNSection.Text = DefaultNSection
        Nsection = DefaultNSection
        labelCrackRatePropagation.Text = DefaultCrackRatePropagation
        CrackGrowthRate = DefaultCrackRatePropagation
        chbBatchMode.Checked = False
        BatchMode = False
        chbNoOutFile.Checked = True
        NoOutFiles = True
        EnglishUnits = True
    End Sub

    ''' <summary>
    ''' The only place the units choice reaches disk: the existing DORRERO1.xml is read whole, two
    ''' fields are changed, and the object is written back over the same file.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim r As System.IO.StreamWriter
        ' One serializer for clsFEDFAAInit serves both the read and the write, so the file keeps
        ' the same element layout.
        Dim serializer As New XmlSerializer(GetType(clsFEDFAAInit))
        Dim DORREROOpen As clsFEDFAAInit
        ' This is a relative path opened with FileMode.Open, so it resolves against the current
        ' directory and throws if the file is absent. The stream is closed, also when the file
        ' cannot be read, before the StreamWriter below reopens the same file for writing.
        Using filestream As New FileStream("DORRERO1.xml", FileMode.Open)
            Dim readerSettings As New XmlReaderSettings()
            ' With DTDs ignored and no resolver, reading never fetches external documents.
            readerSettings.DtdProcessing = DtdProcessing.Ignore
            readerSettings.XmlResolver = Nothing
            DORREROOpen = CType(serializer.Deserialize(XmlReader.Create(filestream, readerSettings)), clsFEDFAAInit)
        End Using

        If DORREROOpen.WorkingDirectory <> "" Then
            WorkingDir = DORREROOpen.WorkingDirectory
        Else
            WorkingDir = System.Environment.CurrentDirectory
        End If
        DORREROOpen.EnglishUnits = EnglishUnits

        DORREROOpen.WorkingDirectory = WorkingDir
        DORREROOpen.EnglishUnits = EnglishUnits
        ' This StreamWriter constructor overwrites the file rather than appending, and the
        ' relative name resolves against the current directory, as the read did.
        r = New StreamWriter("DORRERO1.xml")
        serializer.Serialize(r, DORREROOpen)
        r.Close()

        ' frmLoadFile is closed and shown again only when it is already visible; a hidden one is
        ' left alone.
        If frmLoadFile.DefInstance.Visible Then
            frmLoadFile.DefInstance.Close()
            frmLoadFile.DefInstance.Show()
        End If

        Me.Close()
    End Sub

    Private Sub panelOptions_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelOptions.Paint

    End Sub

    ''' <summary>
    ''' Nothing changes when GetInputSingle returns False. Otherwise a negative entry is made
    ''' positive by Math.Abs, and an entry out of range is replaced by DefaultCDFExitError, not
    ''' clamped: 0.08 gives the default and a message.
    ''' </summary>
    Private Sub labelCDFExitError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelCDFExitError.Click
        S = "Enter a new value for cdf tolerance in the range:"
        S = S & NL2 & Format(CDFExitErrorLow, "#0.000")
        S = S & " to " & Format(CDFExitErrorHigh, "#0.00")
        S = S & NL2 & "Click Cancel at any time to retain the old value."
        SS = "Changing CDF Tolerance"
        If GetInputSingle(S, SS, SVS) Then

            DataTemp = Math.Abs(SVS)
            If DataTemp > CDFExitErrorHigh Then
                DataTemp = DefaultCDFExitError
                S = "CDF tolerance cannot be greater than "
                S = S & VB6.Format(CDFExitErrorHigh, "0.00") & "." & NL2
                S = S & "CDF tolerance has been set to the" & NL
                S = S & "default value of " & Format(DefaultCDFExitError, "0.000") & "."
                Ret = MsgBoxDQ(S, vbOKOnly, SS)
            End If

            ' This test runs after the upper test, so a value already replaced by the default is
            ' checked again against the lower bound.
            If DataTemp < CDFExitErrorLow Then
                DataTemp = DefaultCDFExitError
                S = "CDF tolerance cannot be smaller than "
                S = S & VB6.Format(CDFExitErrorLow, "0.000") & "." & NL2
                S = S & "CDF tolerance has been set to the" & NL
                S = S & "default value of " & Format(DefaultCDFExitError, "0.000") & "."
                Ret = MsgBoxDQ(S, vbOKOnly, SS)
            End If

            CDFExitErr = DataTemp
            ' The stored global and the label both come from DataTemp, so the label always shows
            ' what was accepted, to three decimals.
            labelCDFExitError.Text = Format(CDFExitErr, "0.000")
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the CDF handler, but the fallback is the literal 0.4: an entry of 0.01 is below
    ''' 0.02, so LifeError becomes 0.4 and the label shows "0.40".
    ''' </summary>
    Private Sub labelLifeError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelLifeError.Click
        S = "Enter a new value for life tolerance in the range:"
        S = S & NL2 & Format(LifeErrorLow, "#0.00")
        S = S & " to " & Format(LifeErrorHigh, "#0.00")
        S = S & NL2 & "Click Cancel at any time to retain the old value."
        SS = "Changing Life Tolerance"
        If GetInputSingle(S, SS, SVS) Then

            DataTemp = Math.Abs(SVS)
            If DataTemp > LifeErrorHigh Then
                DataTemp = 0.4
                S = "Life tolerance cannot be greater than "
                S = S & VB6.Format(LifeErrorHigh, "0.00") & "." & NL2
                S = S & "Life tolerance has been set to the" & NL
                S = S & "default value of " & Format(0.4F, "0.00") & "."
                Ret = MsgBoxDQ(S, vbOKOnly, SS)
            End If

            If DataTemp < LifeErrorLow Then
                DataTemp = 0.4
                S = "Life tolerance cannot be smaller than "
                S = S & VB6.Format(LifeErrorLow, "0.00") & "." & NL2
                S = S & "Life tolerance has been set to the" & NL
                S = S & "default value of " & Format(0.4F, "0.00") & "."
                Ret = MsgBoxDQ(S, vbOKOnly, SS)
            End If

            LifeError = DataTemp
            labelLifeError.Text = Format(LifeError, "0.00")
        End If
    End Sub

    ''' <summary>
    ''' Rounding happens before the range test and uses Math.Round's round-half-to-even: 4.5 becomes
    ''' 4 and passes, 3.5 also becomes 4, while 3.4 becomes 3 and is replaced by DefaultNSection.
    ''' </summary>
    Private Sub labelNSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelNSection.Click
        S = "Enter a new value for NSection parameter in the range:"
        S = S & NL2 & Format(NSectionLow, "#0")
        S = S & " to " & Format(NSectionHigh, "#0")
        S = S & NL2 & "Click Cancel at any time to retain the old value."
        SS = "Changing NSection Parameter"
        If GetInputSingle(S, SS, SVS) Then

            DataTemp = Math.Abs(SVS)
            DataTemp = CInt(Math.Round(DataTemp, 0))
            If DataTemp > NSectionHigh Then
                DataTemp = DefaultNSection
                S = "NSection parameter cannot be greater than "
                S = S & VB6.Format(NSectionHigh, "#0") & "." & NL2
                S = S & "NSection parameter has been set to the" & NL
                S = S & "default value of " & Format(DefaultNSection, "#0") & "."
                Ret = MsgBoxDQ(S, vbOKOnly, SS)
            End If

            If DataTemp < NSectionLow Then
                DataTemp = DefaultNSection
                S = "NSection parameter cannot be smaller than "
                S = S & VB6.Format(NSectionLow, "#0") & "." & NL2
                S = S & "NSection parameter has been set to the" & NL
                S = S & "default value of " & Format(DefaultNSection, "#0") & "."
                Ret = MsgBoxDQ(S, vbOKOnly, SS)
            End If

            ' DataTemp is whole at this point, either rounded or the default, so CShort only
            ' narrows the type.
            Nsection = CShort(DataTemp)
            labelNSection.Text = Format(DataTemp, "#0")
        End If
    End Sub

    ''' <summary>
    ''' The prompt shows the limits in display units, and the unit name and "/year" are added to the
    ''' upper bound only.
    ''' </summary>
    Private Sub labelCrackRatePropagation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelCrackRatePropagation.Click
        S = "Enter a new value for crack rate propagation in the range:"
        S = S & NL2 & Format(CrackRatePropagationLow * UnitsOut.inch, "#0.00")
        S = S & " to " & Format(CrackRatePropagationHigh * UnitsOut.inch, "#0.00 " & UnitsOut.inchName & "/year")
        S = S & "." & NL2 & "Click Cancel at any time to retain the old value."
        SS = "Changing Crack Rate Propagation"
        If GetInputSingle(S, SS, SVS) Then

            ' The entry is in display units and is divided back to the stored unit before the
            ' test. The limits CrackRatePropagationHigh and Low are in that stored unit and are only scaled when shown.
            DataTemp = Math.Abs(SVS) / UnitsOut.inch
            If DataTemp > CrackRatePropagationHigh Then
                DataTemp = DefaultCrackRatePropagation
                S = "Crack rate propagation cannot be greater than "
                S = S & VB6.Format(CrackRatePropagationHigh * UnitsOut.inch, "0.00") & "." & NL2
                S = S & "Crack rate propagation has been set to the" & NL
                S = S & "default value of " & Format(DefaultCrackRatePropagation * UnitsOut.inch, "0.00") & "."
                Ret = MsgBoxDQ(S, vbOKOnly, SS)
            End If

            If DataTemp < CrackRatePropagationLow Then
                DataTemp = DefaultCrackRatePropagation
                S = "Crack rate propagation cannot be smaller than "
                S = S & VB6.Format(CrackRatePropagationLow * UnitsOut.inch, "0.00") & "." & NL2
                S = S & "Crack rate propagation has been set to the" & NL
                S = S & "default value of " & Format(DefaultCrackRatePropagation * UnitsOut.inch, "0.00") & "."
                Ret = MsgBoxDQ(S, vbOKOnly, SS)
            End If

            CrackGrowthRate = DataTemp
            ' The stored rate is multiplied back to display units, so the label shows the entry as
            ' typed unless it was replaced by the default.
            labelCrackRatePropagation.Text = Format(CrackGrowthRate * UnitsOut.inch, "0.00")
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking, so the units are taken from
    ''' rbMetric.Checked, not from the event. The label and tooltip are computed before
    ''' SetEnglishUnits is called.
    ''' </summary>
    Private Sub rbMetric_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMetric.CheckedChanged
        txtCrackGrowth.Text = "Crack Rate Propagation" & NL & "(mm/year)"
        labelCrackRatePropagation.Text = Format(CrackGrowthRate * UnitsOut.inch, "0.00")
        S = "Click to enter number from " & Format(CrackRatePropagationLow * UnitsOut.inch, "0.00") & " to " & Format(CrackRatePropagationHigh * UnitsOut.inch, "0.00") & "."
        ToolTip1.SetToolTip(labelCrackRatePropagation, S)
        If rbMetric.Checked = True Then
            EnglishUnits = False
            My.Forms.frmStartup.SetEnglishUnits(EnglishUnits)
        Else
            EnglishUnits = True
            My.Forms.frmStartup.SetEnglishUnits(EnglishUnits)
        End If
    End Sub

    ''' <summary>
    ''' Only refreshes the heading, label and tooltip. EnglishUnits is set by rbMetric's handler,
    ''' which also fires whenever this pair toggles.
    ''' </summary>
    Private Sub rbEnglish_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEnglish.CheckedChanged
        txtCrackGrowth.Text = "Crack Rate Propagation" & NL & "(inch/year)"
        labelCrackRatePropagation.Text = Format(CrackGrowthRate * UnitsOut.inch, "0.00")
        S = "Click to enter number from " & Format(CrackRatePropagationLow * UnitsOut.inch, "0.00") & " to " & Format(CrackRatePropagationHigh * UnitsOut.inch, "0.00") & "."
        ToolTip1.SetToolTip(labelCrackRatePropagation, S)
    End Sub

    ''' <summary>
    ''' For a user click the checkbox has already toggled when Click is raised, so Checked here is
    ''' the new state. As with the other flags, the global changes at once and nothing in this form
    ''' undoes it.
    ''' </summary>
    Private Sub chbNoOutFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbNoOutFile.Click
        If chbNoOutFile.Checked = True Then
            NoOutFiles = True
        Else
            NoOutFiles = False
        End If
    End Sub

    ''' <summary>
    ''' BatchMode is global, so a click here takes effect for other code without pressing OK.
    ''' </summary>
    Private Sub chbBatchMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbBatchMode.Click
        If chbBatchMode.Checked = False Then
            BatchMode = False
        Else
            BatchMode = True
        End If
    End Sub

    ''' <summary>
    ''' DesigningP209 follows the box directly; Restore Default sets it back to True.
    ''' </summary>
    Private Sub chbP209Design_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbP209Design.Click
        If chbP209Design.Checked = True Then
            DesigningP209 = True
        Else
            DesigningP209 = False
        End If
    End Sub

    ''' <summary>
    ''' NoACCDF follows the box directly; Restore Default sets it back to True.
    ''' </summary>
    Private Sub chbNoACCDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbNoACCDF.Click
        If chbNoACCDF.Checked = True Then
            NoACCDF = True
        Else
            NoACCDF = False
        End If
    End Sub

    ''' <summary>
    ''' AlternateSG follows the box directly; Restore Default sets it back to False.
    ''' </summary>
    Private Sub chbAlternateSubgrade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbAlternateSubgrade.Click
        If chbAlternateSubgrade.Checked = False Then
            AlternateSG = False
        Else
            AlternateSG = True
        End If
    End Sub

    ''' <summary>
    ''' bPartBondonRigid is loaded from the global on Load and written back here on each user click.
    ''' </summary>
    Private Sub chbPartBondEnabled_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbPartBondEnabled.Click
        If chbPartBondEnabled.Checked = False Then
            bPartBondonRigid = False
        Else
            bPartBondonRigid = True
        End If
    End Sub
End Class

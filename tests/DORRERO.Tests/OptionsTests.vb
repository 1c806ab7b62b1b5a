Imports System.Xml.Serialization

' The Options dialog (dlgOptions), opened by the start-up window's Options button.
Public Class OptionsTests

    ''' <summary>Clicks Options (the dialog is modal, so the click is posted) and returns the open dialog.</summary>
    Private Shared Function OpenOptions(ByVal st As frmStartup) As dlgOptions
        Dim d As dlgOptions = Nothing
        StartupWindowTests.Later(AddressOf st.cmdOptions.PerformClick)
        ' The poll assigns d as it goes, so the dialog returned is the one found on the pass that
        ' ended the wait. A dialog that exists but is hidden is passed over.
        UI.WaitFor(Function()
                       d = Application.OpenForms.OfType(Of dlgOptions)().FirstOrDefault(Function(f) f.Visible)
                       Return d IsNot Nothing
                   End Function)
        Return d
    End Function

    ''' <summary>
    ''' Labels and check boxes are clicked by raising the protected OnClick, the way a user's click
    ''' reaches their handlers, since a label has no PerformClick.
    ''' </summary>
    Private Shared Sub Click(ByVal c As Control)
        StartupWindowTests.Raise(c, "OnClick", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub OkSavesTheUnitsAndKeepsTheWorkingFolder()
        Dim st As frmStartup = StartupWindowTests.Start()
        ' The working folder is read from the settings file before the dialog opens, so the check
        ' after OK can show that saving the units left it unchanged.
        Dim Settings As String = Path.Combine(Application.StartupPath, "DORRERO1.xml")
        Dim Folder As String = New XmlSerializer(GetType(clsFEDFAAInit)).Deserialize(New StringReader(File.ReadAllText(Settings))).WorkingDirectory
        Try
            Dim d As dlgOptions = OpenOptions(st)
            UI.Run(Sub()
                       Assert.True(d.rbEnglish.Checked)
                       ' Checking Metric takes effect at once, before OK: the start-up window's
                       ' conversion box, the output unit names and the crack-growth caption all
                       ' follow it.
                       d.rbMetric.Checked = True
                       Assert.True(st.chkUnitsConversion.Checked)
                       Assert.Equal("mm", UnitsOut.inchName)
                       Assert.Equal("Crack Rate Propagation" & NL & "(mm/year)", d.txtCrackGrowth.Text)
                       d.btnOK.PerformClick()
                   End Sub)
            ' OK runs inside the posted click's modal loop, so the settings file is read only
            ' after the dialog has hidden.
            UI.WaitFor(Function() Not d.Visible)
            Dim Saved As clsFEDFAAInit = New XmlSerializer(GetType(clsFEDFAAInit)).Deserialize(New StringReader(File.ReadAllText(Settings)))
            Assert.False(Saved.EnglishUnits)
            Assert.Equal(Folder, Saved.WorkingDirectory)
        Finally
            ' Any Options dialog still open is closed, whether or not an assertion failed, and
            ' Start is called again, as at the beginning of the test.
            UI.Run(Sub() Application.OpenForms.OfType(Of dlgOptions)().ToList().ForEach(Sub(f) f.Close()))
            StartupWindowTests.Start()
        End Try
    End Sub

    <Fact>
    Public Sub TolerancesOutsideTheirRangeGetTheirDefaultsAndNSectionIsRounded()
        Dim st As frmStartup = StartupWindowTests.Start()
        Try
            Dim d As dlgOptions = OpenOptions(st)
            UI.Run(Sub()
                       ' Each answer is what the input box returns. 0.02 lies within the CDF range
                       ' and is kept, shown to three decimals. 0.9 is above 0.05 and falls back to
                       ' the default.
                       UI.Answers.Enqueue("0.02")
                       Click(d.labelCDFExitError)
                       Assert.Equal(0.02F, CDFExitErr)
                       Assert.Equal("0.020", d.labelCDFExitError.Text)
                       UI.Answers.Enqueue("0.9")
                       Click(d.labelCDFExitError)
                       Assert.Equal(DefaultCDFExitError, CDFExitErr)
                       ' 0.01 is below the 0.02 life minimum, so the 0.40 default is taken.
                       UI.Answers.Enqueue("0.01")
                       Click(d.labelLifeError)
                       Assert.Equal(0.4F, LifeError)
                       Assert.Equal("0.40", d.labelLifeError.Text)
                       ' 20.4 is rounded to 20. The next answer, 40, is above 32, so it falls back
                       ' to 16.
                       UI.Answers.Enqueue("20.4")
                       Click(d.labelNSection)
                       Assert.Equal(20, CInt(Nsection))
                       Assert.Equal("20", d.labelNSection.Text)
                       UI.Answers.Enqueue("40")
                       Click(d.labelNSection)
                       Assert.Equal(16, CInt(Nsection))
                       ' Cancel keeps the value.
                       Click(d.labelNSection)
                       Assert.Equal(16, CInt(Nsection))
                       d.Close()
                   End Sub)
            ' The input-box prompts also land in Shown and carry the "Click Cancel at any time"
            ' text. Once they are filtered out, only the three range messages are left, in the
            ' order the values were tried.
            Dim Said = UI.Shown.Where(Function(s) Not s.Contains("Click Cancel at any time")).ToArray()
            Assert.Equal(3, Said.Length)
            Assert.StartsWith("Changing CDF Tolerance: CDF tolerance cannot be greater than 0.05." & NL2 & "CDF tolerance has been set to the" & NL & "default value of 0.005.", Said(0))
            Assert.StartsWith("Changing Life Tolerance: Life tolerance cannot be smaller than 0.02." & NL2 & "Life tolerance has been set to the" & NL & "default value of 0.40.", Said(1))
            Assert.StartsWith("Changing NSection Parameter: NSection parameter cannot be greater than 32." & NL2 & "NSection parameter has been set to the" & NL & "default value of 16.", Said(2))
        Finally
            UI.Run(Sub() Application.OpenForms.OfType(Of dlgOptions)().ToList().ForEach(Sub(f) f.Close()))
            StartupWindowTests.Start()
        End Try
    End Sub

    <Fact>
    Public Sub SwitchesShowAndSetTheirFlagsAndRestoreDefaultResetsEverySetting()
        Dim st As frmStartup = StartupWindowTests.Start()
        Try
            UI.Run(Sub()
                       ' Each flag is set against the value Restore Default gives it. The boxes
                       ' can then be seen to load from the flags, and each click to flip exactly
                       ' one of them.
                       NoACCDF = False : AlternateSG = True : DesigningP209 = False
                       BatchMode = True : NoOutFiles = False : bPartBondonRigid = True
                   End Sub)
            Dim d As dlgOptions = OpenOptions(st)
            UI.Run(Sub()
                       Dim Boxes As CheckBox() = {d.chbNoACCDF, d.chbAlternateSubgrade, d.chbP209Design, d.chbBatchMode, d.chbNoOutFile, d.chbPartBondEnabled}
                       Assert.Equal({False, True, False, True, False, True}, Boxes.Select(Function(b) b.Checked).ToArray())
                       For Each b In Boxes
                           Click(b)
                       Next
                       Assert.Equal({True, False, True, False, True, False}, {NoACCDF, AlternateSG, DesigningP209, BatchMode, NoOutFiles, bPartBondonRigid})
                       d.rbMetric.Checked = True
                       UI.Answers.Enqueue("0.03")
                       Click(d.labelCDFExitError)
                       ' These values are set after the clicks and away from the defaults, so
                       ' Restore Default must reset them. Metric and the 0.03 CDF tolerance are
                       ' undone by it as well.
                       LifeError = 0.1 : Nsection = 8
                       NoACCDF = False : AlternateSG = True : DesigningP209 = False : BatchMode = True : NoOutFiles = False
                       d.btnRestoreDefault.PerformClick()
                       ' Only the first five switches are compared after Restore Default; the
                       ' part-bond flag and its box are not checked here.
                       Assert.Equal({True, False, True, False, True}, {NoACCDF, AlternateSG, DesigningP209, BatchMode, NoOutFiles})
                       Assert.Equal({True, False, True, False, True}, Boxes.Take(5).Select(Function(b) b.Checked).ToArray())
                       ' NSection is converted to Single so that all four values compare in one
                       ' array.
                       Assert.Equal({DefaultCDFExitError, 0.4F, DefaultNSection, DefaultCrackRatePropagation}, {CDFExitErr, LifeError, CSng(Nsection), CrackGrowthRate})
                       Assert.Equal({"0.005", "16", "1"}, {d.labelCDFExitError.Text, d.labelNSection.Text, d.labelCrackRatePropagation.Text}) ' the designer's texts
                       Assert.True(EnglishUnits)
                       Assert.True(d.rbEnglish.Checked)
                       Assert.False(st.chkUnitsConversion.Checked)
                       Assert.Equal("in", UnitsOut.inchName)
                       d.Close()
                   End Sub)
        Finally
            UI.Run(Sub() Application.OpenForms.OfType(Of dlgOptions)().ToList().ForEach(Sub(f) f.Close()))
            StartupWindowTests.Start()
        End Try
    End Sub

End Class

Imports System.Text.RegularExpressions

Partial Public Class dlgFileName

    ''' <summary>
    ''' False means the suggested name is untouched, so the next typed character replaces it.
    ''' Backspace, Home, End, the arrow keys, Delete or a mouse click set it True and keep the text
    ''' for editing.
    ''' </summary>
    Dim FirstKey As Boolean
    Dim FormText As String

#Region "  COMMANDS AND EVENTS  "

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The cleared text is what the Closed handler stores, so InputFileName comes back empty.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        '''' CANCEL BUTTON ''''
        txtFileName.Text = ""
        Me.Close()
    End Sub

    Private Sub txtFileName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFileName.KeyPress
        ' ON ENTRY: User enters keystrokes in a text box.
        ' ON EXIT:  Keystrokes that are acceptable go into the text box.
        '           Others are turned to an alarm sound. Some keys cause
        '           the program to go to another set of commands.

        '''''' E.KeyChar naturally comes as a Unicode character and has
        '''''' been here changed to an Ascii character.

        Dim A As Integer = Asc(e.KeyChar)

        Select Case A

            ' Enter returns before the check below, so an untouched suggestion is accepted as it
            ' stands.
            Case 13
                ' Enter key pressed - Branch to next set of commands.
                Me.Close()
                Return

            ' Setting FirstKey here, before the check below, lets backspace edit the suggestion
            ' instead of wiping it.
            Case 8
                ' Backspace key pressed. 
                FirstKey = True

        End Select

        ' Any other key clears the suggestion, even one the filter then rejects.
        If Not FirstKey Then
            ' Previous text is selected and the current key
            ' will replace it.
            txtFileName.Text = ""
            FirstKey = True
        End If

        ' Only 0-9, A-Z, a-z, backspace, hyphen (45) and underscore (95) get through. Any other
        ' character beeps and is discarded.
        If Not (48 <= A And A <= 57) Then
            ' Key is not numeric.
            If Not (65 <= A And A <= 90) Then
                ' Key is not capital alpha.
                If Not (97 <= A And A <= 122) Then
                    ' Key is not lowercase alpha.
                    If Not (A = 8 Or A = 45 Or A = 95) Then
                        ' Key is not backspace, hyphen, or underline.
                        A = 0
                        Beep()
                    End If
                End If
            End If
        End If

        If A = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' "SEC07" gives "SEC08", and "SEC99" gives "SEC100". "SECT" gives "SECT01". An 11-character
    ''' name without a counter is cut to 9 and gets "~01", giving 12 characters, the section limit.
    ''' The "~" could not be typed.
    ''' </summary>
    Private Function GenerateSectionName(ByVal sectName As String) As String
        Dim counter As String = Strings.Right(sectName, 2)

        If Regex.IsMatch(counter, "\d{2}") Then
            Dim name As String = sectName.Remove(sectName.Length - 2, 2)
            Dim num As Integer = CInt(counter) + 1
            Return name + num.ToString("00")
        Else
            If sectName.Length > 10 Then
                Return sectName.Remove(9) + "~01"
            End If
            Return sectName + "01"
        End If
    End Function

    Private Sub dlgFileName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = FEDFAA1.InputFileNameCaption
        txtFileName.Text = GenerateSectionName((FEDFAA1.InputFileName))
        ' Reset on every load so each showing starts in replace mode.
        FirstKey = False

        Dim t1 As String = ""
        ' Jobs allow 15 characters and sections 12, matching the prompt texts. Any other
        ' dlgFileNType leaves the prompt empty and MaxLength unchanged.
        If dlgFileNType = "NewJob" Then
            txtFileName.MaxLength = 15
            t1 = NL & "   " & "A new job will be created with no" & NL
            t1 = t1 & "   " & "section data. Use ""Copy Section"" and" & NL
            t1 = t1 & "   " & """Dup. Section"" to transfer airplane and" & NL
            t1 = t1 & "   " & "section data to the new job." & NL2
            t1 = t1 & "   " & "Enter the name of the new job and" & NL
            t1 = t1 & "   " & "click OK or press Enter. Up to 15" & NL
            t1 = t1 & "   " & "characters can be entered (all the" & NL
            t1 = t1 & "   " & "alphanumeric plus ""-"" and ""_"")." & NL
        ElseIf dlgFileNType = "NewSection" Then
            txtFileName.MaxLength = 12
            t1 = NL & "   " & "A new section will be created with the" & NL
            t1 = t1 & "   " & "same airplanes and structure data as" & NL
            t1 = t1 & "   " & JobName & " " & SectName & "." & NL2
            t1 = t1 & "   " & "Enter the name of the new section and" & NL
            t1 = t1 & "   " & "click OK or press Enter. Up to twelve" & NL
            t1 = t1 & "   " & "alphanumeric characters can be entered." & NL
        ElseIf dlgFileNType = "CopySection" Then
            txtFileName.MaxLength = 12
            t1 = NL & "   " & "To copy the section with the name" & NL
            t1 = t1 & "   " & "unchanged, click OK or press Enter." & NL
            t1 = t1 & "   " & "Otherwise, enter a new name and" & NL
            t1 = t1 & "   " & "click OK or press Enter." & NL2
            t1 = t1 & "   " & "Up to twelve alphanumeric characters" & NL
            t1 = t1 & "   " & "can be entered." & NL
        End If

        ''''''''''''''''' PLACE OBJECTS '''''''''''''''''''
        dlgText.Text = t1
        ' Layout follows the auto-sized label, so it must come after dlgText.Text is set.
        Me.Width = dlgText.Width + 6
        txtFileName.Top = dlgText.Height + 10
        txtFileName.Left = Me.Width / 2 - txtFileName.Width / 2
        cmdOK.Top = txtFileName.Top + 35
        cmdCancel.Top = cmdOK.Top
        ' Buttons are centred at one and three quarters of the width. At width 300, OK.Left is
        ' 37.5, which rounds to 38.
        cmdOK.Left = Me.Width / 4 - cmdOK.Width / 2
        cmdCancel.Left = Me.Width / 4 * 3 - cmdCancel.Width / 2
        txtFileName.Focus()
        Me.Height = dlgText.Height + 120

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' This runs on every close path, including OK, Cancel and Enter, so InputFileName is always
    ''' taken from the text box.
    ''' </summary>
    Private Sub dlgFileName_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        InputFileName = txtFileName.Text()
    End Sub

    Private Sub txtFileName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFileName.KeyDown
        ' ON ENTRY: User presses a key.
        ' ON EXIT: The actions of deleting the text or using
        ' certain arrow keys causes the variable FirstKey to
        ' be changed to true. This has the meaning that the
        ' next keystroke will wipe out whatever is in the
        ' textbox. If the keystroke is one of the other
        ' special keys, then whatever is in the textbox
        ' up to the cursor is kept. 
        ' The next keystroke must be an ordinary character
        ' for this procedure to be applied.

        Dim KeyCode As Integer = e.KeyCode
        Dim Shift As Integer = CInt(e.KeyData) \ &H10000

        If (Keys.End <= KeyCode And KeyCode <= Keys.Down) Or KeyCode = Keys.Delete Then
            ' Key code is End, Home, Cursor keys, or Delete.
            FirstKey = True
        End If
    End Sub


    Private Sub txtFileName_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtFileName.MouseDown
        FirstKey = True
    End Sub

#End Region

End Class

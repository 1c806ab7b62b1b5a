''' <summary>
''' Shows the demo text and caption held in shared variables and returns the user's choice through
''' shared state: a view button sets DemoFormName and sets DemoState to True, Cancel sets DemoState
''' to False, and OK closes without changing either. Load lays the form out in one of two modes
''' chosen by DemoStart. In start mode there is a row of view buttons above a row of OK, Cancel and
''' Delay buttons. Otherwise only the lower row is shown. The Delay button edits DelayTime, which is
''' kept in milliseconds.
''' </summary>
Public Class dlgDemo

#Region "  COMMANDS AND EVENTS  "

    Private Sub cmdOrganize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOrganize.Click
        DemoFormName = "Organize"
        DemoState = True
        Me.Close()
    End Sub

    Private Sub cmdStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStructure.Click
        DemoFormName = "Structure"
        DemoState = True
        Me.Close()
    End Sub

    Private Sub cmdAircraft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAircraft.Click
        DemoFormName = "Aircraft"
        DemoState = True
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        '''' OK BUTTON ''''
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        '''' CANCEL BUTTON ''''
        DemoState = False
        Me.Close()
    End Sub

    Private Sub cmdDelay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelay.Click
        ' ON ENTRY: User wants to change animation delay time.
        ' ON EXIT: "DelayTime" has been adjusted appropriately.

        S = "The current delay time" & NL
        ' DelayTime is in milliseconds but is shown in seconds with one decimal, so 1500 displays
        ' as "1.5".
        S = S & "is " & Format(DelayTime / 1000, "0.0") & " seconds." & NL2
        S = S & "Enter the new delay time in seconds."
        SS = "Change Delay"
        ' DelayTime changes only when GetInputSingle returns True. A negative entry is made
        ' positive, so entering -2.5 or 2.5 stores 2500 milliseconds.
        If GetInputSingle(S, SS, SVS) Then DelayTime = Math.Abs(SVS) * 1000
    End Sub

    Private Sub dlgDemo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        '''' USER IS LEAVING CURRENT VIEW ''''
        Dim X As Integer = Me.Location.X
        Dim Y As Integer = Me.Location.Y

        ' The form is repainted before it goes away when in start mode, or when the Aircraft view
        ' was chosen while ViewingAircraft is False.
        If DemoStart Or (DemoFormName = "Aircraft" And Not ViewingAircraft) Then

            Me.BackColor = Me.BackColor
            Me.Refresh()
        End If
    End Sub

    Private Sub dlgDemo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '''' DEMO TEXT IS BEING DISPLAYED ''''

        Dim X As Integer = Me.Location.X
        Dim Y As Integer = Me.Location.Y
        Dim HorGap, VerGap, BottomGap As Integer

        ' Start mode shows and enables the view buttons and disables OK. Otherwise the view
        ' buttons are hidden, leaving OK, Cancel and Delay.
        If DemoStart Then
            cmdAircraft.Visible = True
            cmdStructure.Visible = True
            cmdOrganize.Visible = True
            cmdAircraft.Enabled = True
            cmdStructure.Enabled = True
            cmdOK.Enabled = False
            cmdCancel.Focus()
        Else
            cmdAircraft.Visible = False
            cmdStructure.Visible = False
            cmdOrganize.Visible = False
            cmdStructure.Enabled = False
            cmdOK.Enabled = True
            cmdCancel.Enabled = True
            cmdDelay.Enabled = True
        End If

        FormText.Text = DemoText
        Me.Text = DemoCaption

        VerGap = 15     ' Vertical Gap Before Button
        HorGap = 10     ' Horizontal Gap Between Buttons
        BottomGap = 50  ' Added to buttons to account for title

        If DemoStart Then
            ' The three view buttons share one row just below the text box. For example, with
            ' FormText.Top 10 and Height 200, that row sits at 225, and the lower row sits at 225
            ' plus the button height plus 15.
            cmdAircraft.Top = FormText.Top + FormText.Height + VerGap
            cmdStructure.Top = FormText.Top + FormText.Height + VerGap
            cmdOrganize.Top = FormText.Top + FormText.Height + VerGap
            cmdOK.Top = cmdAircraft.Top + cmdAircraft.Height + VerGap
            cmdCancel.Top = cmdAircraft.Top + cmdAircraft.Height + VerGap
            cmdDelay.Top = cmdAircraft.Top + cmdAircraft.Height + VerGap
            ' BottomGap leaves room for the title bar below the last button row.
            Me.Height = cmdOK.Top + cmdOK.Height + BottomGap
            Me.Width = FormText.Width + 6
            ' Structure is centred. Organize sits to its left and Aircraft to its right, each
            ' HorGap away. Aircraft is also shifted by half the width difference between Delay and
            ' Aircraft.
            cmdStructure.Left = CInt(Me.Width / 2 - cmdStructure.Width / 2)
            cmdAircraft.Left = CInt(cmdStructure.Left + cmdStructure.Width + HorGap + (cmdDelay.Width - cmdAircraft.Width) / 2)
            cmdOrganize.Left = cmdStructure.Left - cmdOrganize.Width - HorGap
            cmdCancel.Left = CInt(Me.Width / 2 - cmdCancel.Width / 2)
            cmdOK.Left = cmdCancel.Left - cmdCancel.Width - HorGap
            cmdDelay.Left = cmdCancel.Left + cmdCancel.Width + HorGap
        Else
            cmdOK.Top = FormText.Top + FormText.Height + VerGap
            cmdCancel.Top = FormText.Top + FormText.Height + VerGap
            cmdDelay.Top = FormText.Top + FormText.Height + VerGap
            Me.Height = cmdOK.Top + cmdOK.Height + BottomGap
            Me.Width = FormText.Width + 12
            ' Without the view buttons, the single row is centred and then moved 12 pixels left,
            ' matching the extra 12 added to the width.
            cmdCancel.Left = CInt(CSng(Me.Width / 2 - cmdCancel.Width / 2)) - 12
            cmdOK.Left = cmdCancel.Left - cmdCancel.Width - HorGap
            cmdDelay.Left = cmdCancel.Left + cmdCancel.Width + HorGap
        End If

        Me.Refresh()
    End Sub

#End Region

End Class

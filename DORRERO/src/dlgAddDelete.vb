' A dialog that either duplicates the selected layer or deletes it, working directly on the shared
' layer arrays, and then closes. The option buttons set Iopt, and cmdOK_Click reads it. For Add,
' it shifts Thick, Modulus, RCon and LCode up by one from ILayer; for Delete, it shifts them down
' onto ILayer. Either way, the layer-count limits are checked first. Both edits reset Designed and
' CDFAsp. Activation always reselects Add, and in demo mode it triggers cmdDemo. Closing the form
' clears AddingDeletingLayer.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class dlgAddDelete
	Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As dlgAddDelete
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As dlgAddDelete
		Get
			' A disposed form cannot be shown again, so once the dialog is closed the next access
			' builds a fresh instance.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New dlgAddDelete()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As dlgAddDelete)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
	
	''' <summary>
	''' Holds 0 for Add and 1 for Delete. It is set by the option buttons or a double click, and
	''' activation resets it to 0.
	''' </summary>
	Private Iopt As Short
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	Private Sub cmdDemo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDemo.Click
		' Outside demo mode this button does nothing.
		If Not DemoState Then Exit Sub

        Delay()
		optAddDelete(0).Checked = True

        Delay()
        cmdOK.PerformClick()

        frmStructure.DefInstance.Refresh()
		
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		
		Dim iL, JZP2 As Short
		
		If Iopt = 0 Then 'Add a layer

            ' The add limits are checked in order. PCC designs stop at 5 layers, rig-on-rig
            ' overlays stop at 6, and everything else stops at MAXLAYERS.
            If DesignType = ePCC And NPLayers = 5 Then
                SS = VB6.Format(MAXLAYERS, "0")
                S = "The maximum number of layers allowed"
                S = S & NL & "in a structure is 5."
                S = S & NL2 & "This structure already has 5 layers."
                S = S & NL & "No more can be added."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Too Many Layers")
                Exit Sub
            ElseIf OverlayRigOnRig And NPLayers = 6 Then
                SS = VB6.Format(MAXLAYERS, "0")
                S = "The maximum number of layers allowed"
                S = S & NL & "in a structure is 6."
                S = S & NL2 & "This structure already has 6 layers."
                S = S & NL & "No more can be added."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Too Many Layers")
                Exit Sub

            ElseIf NPLayers = MAXLAYERS Then
                SS = VB6.Format(MAXLAYERS, "0")
                S = "The maximum number of layers allowed in a structure is " & SS & "."
                S = S & NL & "This structure already has " & SS & " layers."
                S = S & NL & "No more can be added."
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Too Many Layers")
                Exit Sub
            End If

            Designed = #11/1/1971#
            CDFAsp = 0.0!
            ' The loop copies from the top down, so each slot is read before it is overwritten.
            ' With NPLayers=4 and ILayer=2, it copies 4→5, 3→4 and 2→3, which leaves slots 2 and 3
            ' identical. The new layer is therefore a copy of the selected one.
            For iL = NPLayers To ILayer Step -1
                JZP2 = iL + 1
                Thick(JZP2) = Thick(iL)
                Modulus(JZP2) = Modulus(iL)
                RCon(JZP2) = RCon(iL)
                LCode(JZP2) = LCode(iL)
            Next iL
            ' After the shift, LCode(2) holds the copied code of the old layer 1.
            If ILayer = 1 Then
                SCIB = DefaultSCIB(LCode(2))
                LifeExistPCC = DefaultLifeExistPCC(LCode(2))
            End If

            NPLayers = NPLayers + 1

        ElseIf Iopt = 1 Then 'delete a layer
            ' These minimum checks are independent of each other. A PCC design needs 3 layers, a
            ' rig-on-rig overlay needs 4, and every structure needs 2.
            If DesignType = ePCC Then
                If NPLayers <= 3 Then
                    S = "The stucture cannot have less than three layers"
                    Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Not Enough Layers")
                    Exit Sub
                End If
            End If
            If OverlayRigOnRig Then
                If NPLayers <= 4 Then
                    S = "The stucture cannot have less than four layers"
                    Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Not Enough Layers")
                    Exit Sub
                End If
            End If
            If NPLayers <= 2 Then
                S = "The stucture cannot have less than two layers"
                Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, "Not Enough Layers")
                Exit Sub
            End If
            Designed = #11/1/1971#
            CDFAsp = 0.0!
            ' This runs before the shift, so LCode(2) is still the layer that is about to become
            ' layer 1.
            If ILayer = 1 Then
                SCIB = DefaultSCIB(LCode(2))
                LifeExistPCC = DefaultLifeExistPCC(LCode(2))
            End If
            ' The loop copies upward, pulling each slot from the one above it. With NPLayers=4 and
            ' ILayer=2, it copies 3→2, 4→3 and 5→4, so it also reads slot NPLayers+1. The count
            ' then drops to 3.
            For iL = ILayer To NPLayers
                JZP2 = iL + 1
                Thick(iL) = Thick(JZP2)
                Modulus(iL) = Modulus(JZP2)
                RCon(iL) = RCon(JZP2)
                LCode(iL) = LCode(JZP2)
            Next iL
            NPLayers = NPLayers - 1

        End If
        Me.Close()
		
	End Sub
	
	Private Sub dlgAddDelete_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

		' Every activation starts with Add selected and both choices enabled.
		optAddDelete(0).Checked = True
		optAddDelete(0).Enabled = True
		optAddDelete(1).Checked = False
		optAddDelete(1).Enabled = True
		
		Iopt = 0
        Me.Refresh()
		Dim H, y1 As Single
        H = VB6.PixelsToTwipsX(optAddDelete(0).Left)
        y1 = 50.0!
		
		If Not DemoState Then Exit Sub
		' In demo mode, ClickButtonPost clicks cmdDemo through its window handle, and that
		' button's handler selects Add and presses OK.
		ClickButtonPost(Me.cmdDemo.Handle.ToInt32)
		
	End Sub
	
	Private Sub dlgAddDelete_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The two help texts are drawn once into the picture boxes through graphics objects from
        ' CreateAutoRedrawGraphicsPictureBox. Each graphics object and the font are disposed after
        ' drawing.
        Dim G As Graphics = CreateAutoRedrawGraphicsPictureBox(PictureBox1)
        Dim G2 As Graphics = CreateAutoRedrawGraphicsPictureBox(PictureBox2)
        Dim TextFont As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)



        S = NL & "A new layer is added by" & NL
        S = S & "duplicating an existing layer." & NL
        S = S & "Add a new layer identical to the" & NL
        S = S & "selected layer by clicking OK" & NL
        S = S & "when the Add button is selected." & NL
        S = S & "" & NL
        G.DrawString(S, TextFont, Brushes.Black, 0.0!, 0.0!)
        G.Dispose()


        Dim X2 As Integer = VB6.PixelsToTwipsX(optAddDelete(1).Left)


        S = NL & "Delete the selected layer by" & NL
        S = S & "clicking OK when the Delete" & NL
        S = S & "button is selected."
        G2.DrawString(S, TextFont, Brushes.Black, 0.0!, 0.0!)
        G2.Dispose()
        TextFont.Dispose()


        ' This moves the form right by its width divided by 1.3; for example, a width of 390
        ' shifts it by 300.
        Me.Left = Me.Left + (Me.Width) / 1.3
        ' The new height is 2*(cmdOK.Bottom+3) minus the current height. For example, with a
        ' Bottom of 197 and a height of 180, the result is 400-180=220.
        Me.ClientSize = New Size(Me.ClientSize.Width, 2 * (cmdOK.Bottom + 3) - Me.ClientSize.Height) ' under Mono it comes out shorter than designed, OK cut off; OK, anchored to no edge, moves down half as much
    End Sub

    Private Sub dlgAddDelete_Closed(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        AddingDeletingLayer = False
    End Sub

    Private Sub optAddDelete_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optAddDelete.CheckedChanged
        ' CheckedChanged also fires on the button being unchecked. Only the newly checked button
        ' updates Iopt, using its index in the control array.
        If eventSender.Checked Then
            Iopt = optAddDelete.GetIndex(eventSender)
        End If
    End Sub
	''' <summary>
	''' A double click selects the option and commits it at once through the OK handler.
	''' </summary>
	Private Sub optAddDelete_DblClick(ByRef Index As Short)
		
		Iopt = Index
		cmdOK_Click(cmdOK, New System.EventArgs())
		
	End Sub
	
End Class

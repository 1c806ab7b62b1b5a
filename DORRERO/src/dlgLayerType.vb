Option Strict Off
Option Explicit On
Friend Class dlgLayerType
	Inherits System.Windows.Forms.Form
	
#Region "Upgrade Support "
	''' <summary>
	''' Cached form instance that DefInstance hands out; it is rebuilt on the next read once it is
	''' missing or disposed.
	''' </summary>
	Private Shared m_vb6FormDefInstance As dlgLayerType
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As dlgLayerType
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New dlgLayerType()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region 
	
	''' <summary>
	''' Index of the chosen option button, from 0 to 19. CheckedChanged, the demo routine and
	''' DblClick write it, and cmdOK_Click stores it as the layer code.
	''' </summary>
	Dim Iopt As Short 'option choice
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		
		Me.Close()
		
	End Sub
	
	Private Sub cmdDemo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDemo.Click
		
		Dim I As Short
		
		If Not DEMO.DemoState Then Exit Sub
		Me.Refresh()
		DEMO.Delay()
		
		' Starts from the option that is currently checked, so the next step can tell whether the
		' previous pick was the aggregate type.
		For I = 0 To 19
			If optLayerType(I).Checked Then
				Iopt = I
				Exit For
			End If
		Next I
		
		'Set the next layer to be a stabilized layer
        S = "Aggregate subbase"
		If LayerTypeEx(Iopt) = S Then S = "Stabilized subbase"
		
		' Index 6 is the fallback when no entry in LayerTypeEx matches the target name. For
		' example, if the checked entry is "Aggregate subbase", the search looks for "Stabilized
		' subbase" instead.
		Iopt = 6
		For I = 0 To 19
			If LayerTypeEx(I) = S Then
				Iopt = I
				Exit For
			End If
		Next I
		
		optLayerType(Iopt).Checked = True
		
		DEMO.Delay()
		DEMO.PushButton(cmdOK)
		
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		
		LCode(ILayer) = Iopt
		
        ' LCode has just been updated, so the test sees the new choice. When the section's codes
        ' are 1 and 18 and layer 2 is not code 6, layer 1 gets a minimum of 5 and its thickness is
        ' raised to that value.
        If jobLCode(ISect, 1) = 1 And jobLCode(ISect, 2) = 18 And Not LCode(2) = 6 Then
            ThickMin(1) = 5.0#
            If Thick(1) < 5 Then Thick(1) = 5.0#
        ElseIf LCode(2) = 6 Then
            ThickMin(1) = 4.0#
        End If
		
		Me.Close()
		
	End Sub
	
	Private Sub dlgLayerType_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		If Not DEMO.DemoState Then Exit Sub
		
        ' Posts a click to the demo button so the scripted choice runs after the dialog is on
        ' screen.
        DEMO.ClickButtonPost(cmdDemo.Handle.ToInt32)
		
	End Sub
	
    Private Sub dlgLayerType_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim I As Short
        ' Moves the form right by its width divided by 1.3, so a width of 390 shifts it by 300.
        Me.Left = CInt(Me.Left + Me.Width / 1.3)
        Me.ClientSize = New Size(Me.ClientSize.Width, cmdOK.Bottom + 8) ' under Mono it comes out shorter than designed, OK cut off

        For I = 0 To 19
            optLayerType(I).Text = LayerTypeList(I)
        Next I

        I = LCode(ILayer)

        ' Checking this button fires CheckedChanged, which sets Iopt to the layer's current code.
        optLayerType(I).Checked = True

        If Not bPartBondonRigid Then
            ' Option 12 can be chosen only when bPartBondonRigid is set.
            _optLayerType_12.Enabled = False
        Else
            _optLayerType_12.Enabled = True
        End If

    End Sub

	Private Sub OptLayerType_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optLayerType.CheckedChanged
		If eventSender.Checked Then
			Iopt = optLayerType.GetIndex(eventSender)
		End If
	End Sub
    ''' <summary>
    ''' Treats the given index as the selection and commits it in the same way as pressing OK.
    ''' </summary>
    Private Sub OptLayerType_DblClick(ByRef Index As Short)
        Iopt = Index
        cmdOK_Click(cmdOK, New System.EventArgs())

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked


        Dim ss As String

        ss = "AC 150/5320-6E Note"
        S = "§311. BASE COURSE." + NL + NL
        S = S + "The use of Item P-208, Aggregate Base Course," + NL
        S = S + "as base course is limited to pavements designed" + NL
        S = S + "for gross loads of 60,000 lbs. (27 000 kg) or less." + NL
        MsgBox(S, MsgBoxStyle.OkOnly, ss)


    End Sub

End Class

''' <summary>
''' Runs a self-playing demonstration of the program and supplies Win32 helpers for it: flags and
''' text shared with the demo dialog and forms, message constants and structures, and routines that
''' fake mouse clicks, wait, flush the message queue and open the help file. RunDemo sets a default
''' 2000 ms delay on its first run and shows the startup text through DemoMsg, which flushes pending
''' input before opening dlgDemo modally. When the dialog closes and DemoState is still set,
''' DemoFormName selects which window opens next. PushButton and Delay pace the scripted clicks
''' using the shared DelayTime.
''' </summary>
Module DEMO
    ' demo version of DORRERO. The program will automatically startup and run through pavement design and
    '   online help for operator enjoyment.
    Public DemoState As Boolean ' flag that tells whether or not in demo mode
    Public DemoStrucStartFlag As Boolean ' flag that indicates when structure window has just opened. Prevents error
    '   when layers loaded.
    Public DemoStart As Boolean ' true only if this is the first screen of the demo

    ''' <summary>
    ''' Set by RunDemo only for the Aircraft choice; the Aircraft and Structure choices both open
    ''' the structure window, so this flag is what tells them apart.
    ''' </summary>
    Public DemoAircraft As Boolean
    Public ReturnFromAircraftDemo As Boolean
    ''' <summary>
    ''' DemoText and DemoCaption hold the text and caption most recently passed to DemoMsg, assigned
    ''' just before dlgDemo is shown.
    ''' </summary>
    Public DemoText As String
    ''' <summary>
    ''' RunDemo compares this against "Aircraft", "Structure" and "Organize" after the startup
    ''' dialog closes; any other value opens no window.
    ''' </summary>
    Public DemoFormName As String
    Public DemoCaption As String
    Public DemoInputFileName As String
    ''' <summary>
    ''' Lets RunDemo apply the 2000 ms default only on its first call, so a delay changed afterwards
    ''' survives later runs.
    ''' </summary>
    Dim DelayTimeSet As Boolean
    ''' <summary>
    ''' Milliseconds, compared in Delay against elapsed GetTickCount ticks.
    ''' </summary>
    Public DelayTime As Single ' time delay in demo
    Public DelayFlag As Short

    Public Const BM_GETCHECK As Short = &HF0s
    Public Const BM_GETSTATE As Short = &HF2s
    Public Const BM_SETCHECK As Short = &HF1s
    Public Const BM_SETSTATE As Integer = &HF3
    Public Const BM_SETSTYLE As Short = &HF4s
    Public Const EM_SETREADONLY As Short = &HCFs
    Public Const EM_SETTABSTOPS As Short = &HCBs
    Public Const LB_SETTABSTOPS As Short = 402
    Public Const WM_PAINT As Short = &HFs
    Public Const WM_MOUSEMOVE As Short = &H200s
    Public Const WM_LBUTTONDOWN As Short = &H201s
    Public Const WM_LBUTTONUP As Short = &H202s
    Public Const WM_LBUTTONDBLCLK As Short = &H203s
    Public Const PM_NOREMOVE As Short = &H0s
    Public Const PM_REMOVE As Short = &H1s
    Public Const PM_NOYIELD As Short = &H2s
    Public Const QS_KEY As Short = &H1s
    Public Const QS_MOUSEMOVE As Short = &H2s
    Public Const QS_MOUSEBUTTON As Short = &H4s
    ''' <summary>
    ''' Combines the two mouse flags, &amp;H2 Or &amp;H4, giving &amp;H6.
    ''' </summary>
    Public Const QS_MOUSE As Short = QS_MOUSEMOVE Or QS_MOUSEBUTTON
    Public Const QS_POSTMESSAGE As Short = &H8s
    Public Const QS_TIMER As Short = &H10s
    Public Const QS_PAINT As Short = &H20s
    Public Const QS_SENDMESSAGE As Short = &H40s
    Public Const HWND_TOPMOST As Integer = -1
    Public Const SWP_NOSIZE As Short = 1

    Public Const SWP_NOMOVE As Short = 2
    Public Const HELP_CONTEXT As Short = 1
    Public Const HELP_QUIT As Short = 2
    Public Const HELP_INDEX As Short = 3
    Public Const HELP_HELPONHELP As Short = 4
    Public Const HELP_SETINDEX As Short = 5
    Public Const HELP_KEY As Short = &H101S
    Public Const HELP_MULTIKEY As Short = &H201S
    Public TabVals(10) As Integer
    Public Structure POINTAPI
        Dim X As Integer
        Dim Y As Integer
    End Structure

    ''' <summary>
    ''' Receives each message that ClearMsgQueue removes with PeekMessage.
    ''' </summary>
    Public Structure MSG
        Dim hwnd As Integer
        Dim message As Short
        Dim wParam As Integer
        Dim lParam As Integer
        Dim time As Integer
        Dim pt As POINTAPI
    End Structure

    Structure MULTIKEYHELP
        Dim mkSize As Integer
        ''' <summary>
        ''' Both strings are marshalled inline at fixed lengths of 1 and 253 characters.
        ''' </summary>
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=1)> Public mkKeylist As String
        <VBFixedString(253), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=253)> Public szKeyphrase As String
    End Structure
    Public Sub ClearMsgQueue() 'should be used before any message box is shown, especially if Doevents is called
        Dim QueueMsg As MSG
        Do
            Ret = PeekMessage(QueueMsg, 0, 0, 0, PM_REMOVE Or PM_NOYIELD)
            ' Stops when the queue is empty (Ret = 0) or right after a paint message has been
            ' removed, so that paint message is consumed as well.
            If Ret = 0& Or QueueMsg.message = WM_PAINT Then Exit Do
        Loop

    End Sub
    ''' <summary>
    ''' Queues button down and up, then returns without waiting for the target window to handle
    ''' them, unlike SendClick.
    ''' </summary>
    Public Sub ClickButtonPost(ByVal Handle As Integer)
        Ret = PostMessageBynum(Handle, WM_LBUTTONDOWN, 0, 0)
        Ret = PostMessageBynum(Handle, WM_LBUTTONUP, 0, 0)
    End Sub
    ''' <summary>
    ''' Busy-waits without processing messages, so the UI stays frozen for the whole wait; with
    ''' DelayTime 2000 it spins until at least 2000 ticks have elapsed.
    ''' </summary>
    Public Sub Delay() 'Based on DelayTime in milliseconds
        Dim Current As Integer, Last As Integer
        Last = GetTickCount
        Do
            Current = GetTickCount - Last
            If Current >= DelayTime Then Exit Do
        Loop
    End Sub
    Public Sub DemoMsg(ByVal DemoTextt As String, ByVal DemoCaptionn As String)
        ' Clears queued input first so stray clicks or keys do not reach the modal dialog.
        ClearMsgQueue()

        DemoText = DemoTextt
        DemoCaption = DemoCaptionn
        dlgDemo.ShowDialog()
    End Sub
    ''' <summary>
    ''' A topic of -1 opens the help index; any other value is used as a context id, with the
    ''' startup form as the owner window.
    ''' </summary>
    Public Sub GetHelp(ByRef HelpTopic As Short)
        S = ACDATPath & "FEDFAA.HLP"
        If HelpTopic = -1 Then
            Ret = WinHelp(frmStartup.DefInstance.Handle.ToInt32, S, HELP_INDEX, HelpTopic)
        Else
            Ret = WinHelp(frmStartup.DefInstance.Handle.ToInt32, S, HELP_CONTEXT, HelpTopic)
        End If
    End Sub
    ''' <summary>
    ''' Sends button down, repaints so the pressed look is visible, holds it for DelayTime, then
    ''' sends button up; both sends are synchronous.
    ''' </summary>
    Public Sub PushButton(ByVal btn As Button)
        SendMessage(btn.Handle, WM_LBUTTONDOWN, 0, 0)
        btn.Refresh()
        Delay()
        SendMessage(btn.Handle, WM_LBUTTONUP, 1, 0)
    End Sub
    Public Sub RunDemo()
        If DelayTimeSet = False Then
            DelayTimeSet = True
            DelayTime = 2000
        End If
        ' DemoStart is true only while the startup dialog is open and is cleared as soon as it
        ' closes.
        DemoStart = True
        S = NL & "  The startup window provides functions for:" & NL2
        S = S & "        1. Organizing data files." & NL
        S = S & "        2. Transferring control to the Structure window for modification" & NL
        S = S & "            and design of pavement structures. (Control is transferred to" & NL
        S = S & "            the Airplane window from the Structure window.)" & NL
        S = S & "        3. Transferring control to the Notes window for viewing and adding" & NL
        S = S & "            notations to the ""section"" data." & NL2
        S = S & "  All of the functions are initiated by clicking a button or clicking an item in a" & NL
        S = S & "  list. (Clicking an object is done by placing the mouse pointer within the object" & NL
        S = S & "  and pressing the left mouse button. A double click is exactly the same except" & NL
        S = S & "  that the left mouse button is pressed twice in fairly rapid succession.)" & NL2
        S = S & "  Click the Organize, Structure, or Airplane button for a demonstration of the" & NL
        S = S & "  respective section. Click the Cancel button to close the demonstration. All" & NL
        S = S & "  Cancel buttons in the demonstration text boxes will close the demonstration" & NL
        S = S & "  when clicked. Click the Change Delay button to change the delay between" & NL
        S = S & "  sections of the demonstration."
        DemoMsg(S, "Demonstration Startup")
        DemoStart = False

        ' The dialog may have cleared DemoState, for example through Cancel, in which case nothing
        ' further opens; the Organize branch takes no action.
        If DemoState Then
            'do the organize section here, in the startup window
            If DemoFormName = "Aircraft" Then
                DemoAircraft = True
                frmStructure.DefInstance.Show()
            ElseIf DemoFormName = "Structure" Then
                frmStructure.DefInstance.Show()
            ElseIf DemoFormName = "Organize" Then

            End If
        End If
    End Sub
    ''' <summary>
    ''' Synchronous counterpart of ClickButtonPost: each message is handled before the next is sent.
    ''' </summary>
    Public Sub SendClick(hwnd As Integer)
        Ret = SendMessageBynum(hwnd, WM_LBUTTONDOWN, 0, 0)
        Ret = SendMessageBynum(hwnd, WM_LBUTTONUP, 0, 0)
    End Sub
    Public Sub ReleaseButton(ByVal hwnd As Integer)
    End Sub
End Module

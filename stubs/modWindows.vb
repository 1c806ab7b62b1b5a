' Managed stand-ins for the Windows API functions (winmm, kernel32, user32) that the module
' modWindows once declared, under the same names and call forms, plus the two structure types
' AboutBox.vb names. No Windows DLL is called: Mono has none of these entry points. This file is
' a part of DORRERO's own module modWindows (DORRERO.vbproj compiles it); the module's variables
' are declared in another part.
Imports System.Reflection

Partial Module modWindows

    Public Structure SYSTEM_INFO
        Public dwOemID As Integer
    End Structure

    Public Structure TMemoryStatus
        Public dwLength As Integer
    End Structure

    ''' <summary>Millisecond clock (wraps like the original).</summary>
    Public Function timeGetTime() As Integer
        Return Environment.TickCount
    End Function

    Public Function GetTickCount() As Integer
        Return Environment.TickCount
    End Function

    ''' <summary>Always 0, "no message left": a code-driven demo queues no input to throw away,
    ''' and WinForms gives no way to remove queued messages without handling them.</summary>
    Public Function PeekMessage(ByRef lpMsg As DEMO.MSG, ByVal hWnd As Integer, ByVal wMsgFilterMin As Integer,
                                ByVal wMsgFilterMax As Integer, ByVal wRemoveMsg As Integer) As Integer
        Return 0
    End Function

    ''' <summary>LB_SETTABSTOPS on a ListBox: wParam stops in dialog units, lParam the first
    ''' element of DEMO.TabVals (the rest are read from that array). Button clicks as in
    ''' SendMessageBynum. Anything else returns 0.</summary>
    Public Function SendMessage(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
        Dim lb As ListBox = TryCast(Control.FromHandle(New IntPtr(hWnd)), ListBox)
        If wMsg = DEMO.LB_SETTABSTOPS AndAlso lb IsNot Nothing Then
            ' Horizontal dialog unit = average character width / 4, from the list's own font.
            Dim avg As Double = TextRenderer.MeasureText("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz", lb.Font).Width / 52.0
            lb.CustomTabOffsets.Clear()
            For i As Integer = 0 To wParam - 1
                lb.CustomTabOffsets.Add(CInt(If(i = 0, lParam, DEMO.TabVals(i)) * avg / 4))
            Next
            lb.UseCustomTabOffsets = wParam > 0
            lb.Invalidate()
            Return 1
        End If
        Return SendMessageBynum(hWnd, wMsg, wParam, lParam)
    End Function

    ''' <summary>EM_SETREADONLY on a TextBoxBase sets ReadOnly (wParam <> 0). WM_LBUTTONDOWN on a
    ''' button gives it the focus, WM_LBUTTONUP clicks it at once. Anything else returns 0.</summary>
    Public Function SendMessageBynum(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim c As Control = Control.FromHandle(New IntPtr(hWnd))
        If wMsg = DEMO.EM_SETREADONLY AndAlso TypeOf c Is TextBoxBase Then
            DirectCast(c, TextBoxBase).ReadOnly = wParam <> 0
            Return 1
        End If
        If Not TypeOf c Is ButtonBase OrElse Not c.Enabled Then Return 0
        If wMsg = DEMO.WM_LBUTTONDOWN Then c.Focus()
        If wMsg = DEMO.WM_LBUTTONUP Then ClickControl(c)
        Return 0
    End Function

    ''' <summary>A posted WM_LBUTTONUP becomes one asynchronous click, run by the message loop
    ''' after the caller returns; it reaches a hidden button too. WM_LBUTTONDOWN alone does
    ''' nothing. Returns nonzero when the window is a control of this program.</summary>
    Public Function PostMessageBynum(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim c As Control = Control.FromHandle(New IntPtr(hWnd))
        If c Is Nothing Then Return 0
        If wMsg = DEMO.WM_LBUTTONUP Then c.BeginInvoke(New Action(Sub() ClickControl(c)))
        Return 1
    End Function

    ' Control.OnClick is protected; PerformClick does nothing on a hidden button.
    Private Sub ClickControl(ByVal c As Control)
        c.GetType().GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing,
                              {GetType(EventArgs)}, Nothing).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>No WinHelp here: returns 0.</summary>
    Public Function WinHelp(ByVal hWnd As Integer, ByVal lpHelpFile As String, ByVal wCommand As Integer, ByVal dwData As Integer) As Integer
        Return 0
    End Function

    Private ReadOnly Atoms As New Dictionary(Of String, Short)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>Records the name (e.g. the program's stop signal) for this process and returns
    ''' its nonzero atom.</summary>
    Public Function GlobalAddAtom(ByVal lpString As String) As Short
        SyncLock Atoms
            If Not Atoms.ContainsKey(lpString) Then Atoms(lpString) = CShort(Atoms.Count + 1)
            Return Atoms(lpString)
        End SyncLock
    End Function

End Module

Imports System.Threading

''' <summary>
''' Runs the program's windows on one UI thread with its own message loop, as the program does,
''' and answers the message and input boxes that the windows raise, recording their texts.
''' </summary>
Friend Module UI
    Private Host As Form
    Private WithEvents Answerer As System.Windows.Forms.Timer
    ''' <summary>Answers for the next boxes, in order: a MsgBoxResult, or a String for an input box.
    ''' With none left a message box gets its default button and an input box is cancelled.</summary>
    Public ReadOnly Answers As New Queue(Of Object)
    ''' <summary>"Title: text" of every box shown.</summary>
    Public ReadOnly Shown As New List(Of String)

    ''' <summary>Runs the action on the UI thread and rethrows what it throws.</summary>
    Public Sub Run(ByVal action As Action)
        If Host Is Nothing Then Start()
        Dim err As Exception = Nothing
        Host.Invoke(Sub()
                        Try
                            action()
                        Catch ex As Exception
                            err = ex
                        End Try
                    End Sub)
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    ''' <summary>Lets the UI thread work until the condition holds, or fails after the timeout.</summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 60)
        Dim till = Date.Now.AddSeconds(seconds)
        Dim ok As Boolean
        Do
            Thread.Sleep(50)
            Host.Invoke(Sub() ok = condition())
        Loop Until ok Or Date.Now > till
        Assert.True(ok, "timed out")
    End Sub

    ''' <summary>The start-up window in a fresh working folder holding the given job files.</summary>
    Public Function StartProgram(ParamArray jobs() As String) As frmStartup
        Dim dir = Path.Combine(Path.GetTempPath(), "dorrero-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        For Each j In jobs
            File.WriteAllText(Path.Combine(dir, j & ".JOB.xml"), "<?xml version=""1.0"" encoding=""utf-8""?><JobInfo />")
        Next
        Dim ini As New clsFEDFAAInit With {.WorkingDirectory = dir, .EnglishUnits = True}
        Using w As New StreamWriter(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DORRERO1.xml"))
            Call New System.Xml.Serialization.XmlSerializer(GetType(clsFEDFAAInit)).Serialize(w, ini)
        End Using
        Dim f As frmStartup = Nothing
        Run(Sub()
                For Each o In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot Host).ToList()
                    If Not TypeOf o Is frmStartup Then o.Dispose()
                Next
                f = Global.DORRERO.My.MyProject.Forms.frmStartup
                If f.Visible Then f.Hide()
                f.Show()
            End Sub)
        Return f
    End Function

    Private Sub Start()
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                Host = New Form With {.ShowInTaskbar = False, .Opacity = 0}
                                Answerer = New System.Windows.Forms.Timer With {.Interval = 100}
                                Answerer.Start()
                                AddHandler Application.Idle, Sub() ready.Set() ' once the loop runs: Mono raises Load before Invoke can reach this thread
                                Application.Run(Host)
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
    End Sub

    Private Sub Answerer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Answerer.Tick
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal Or f.InvokeRequired Then Continue For ' boxes of this thread only
            Dim isMsg = f.GetType().Name.Contains("MessageBox")
            Dim box = f.Controls.OfType(Of TextBox)().FirstOrDefault()
            If Not isMsg And (box Is Nothing Or f.AcceptButton Is Nothing) Then Continue For
            ' Mono draws a message box's text, which it keeps in a field; its default button has the focus.
            Dim Said = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Shown.Add(f.Text & ": " & String.Join(" ", If(Said Is Nothing, {}, {CStr(Said.GetValue(f))}).Concat(f.Controls.Cast(Of Control).Select(Function(c) c.Text))))
            Dim a = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
            Dim Pressed As Button = If(TryCast(f.ActiveControl, Button), TryCast(f.AcceptButton, Button))
            If isMsg And a Is Nothing And Pressed IsNot Nothing Then
                Pressed.PerformClick()
            ElseIf isMsg Then
                f.DialogResult = If(a Is Nothing, DialogResult.OK, CType(CInt(a), DialogResult))
            ElseIf a Is Nothing Then
                f.CancelButton.PerformClick()
            Else
                box.Text = CStr(a)
                f.AcceptButton.PerformClick()
            End If
        Next
    End Sub
End Module

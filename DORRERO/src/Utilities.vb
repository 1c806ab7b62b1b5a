' General helpers of every window: padded text, message and input boxes, and persistent drawing in a
' PictureBox.
Partial Module FEDFAA1

    ''' <summary>Right-justifies Text in a field Length characters wide. Longer text is returned whole.</summary>
    Public Function LPad(ByVal Length As Integer, ByVal Text As String) As String
        If Len(Text) >= Length Then Return Text
        Return Space(Length - Len(Text)) & Text
    End Function

    ''' <summary>MsgBox after the pending input is removed from the message queue, so that clicks queued
    ''' during DoEvents cannot answer the box.</summary>
    Public Function MsgBoxDQ(ByVal Prompt As String, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal Title As String = Nothing) As MsgBoxResult
        ClearMsgQueue()
        Return MsgBox(Prompt, Buttons, Title)
    End Function

    ''' <summary>Asks for a number in an input box. Returns True with the number (sign kept) in Value on OK;
    ''' False on Cancel or an empty entry. A non-numeric entry is refused and the box shown again.</summary>
    Public Function GetInputSingle(ByVal Prompt As String, ByVal Title As String, ByRef Value As Single) As Boolean
        Dim Entry As String
        Do
            ClearMsgQueue()
            Entry = Trim(InputBox(Prompt, Title))
            If Entry = "" Then Return False
            If IsNumeric(Entry) Then
                Value = CSng(CDbl(Entry))
                Return True
            End If
            S = """" & Entry & """ is not a number." & NL2 & "Enter a number, or click Cancel to retain the old value."
            Ret = MsgBoxDQ(S, MsgBoxStyle.OkOnly, Title)
        Loop
    End Function

    ''' <summary>Emulates VB6 AutoRedraw: returns a Graphics drawing into pb.Image, a Bitmap of the box's client
    ''' size that is reused while its size fits, so that the drawing persists and can be copied. The caller
    ''' disposes the Graphics.</summary>
    Public Function CreateAutoRedrawGraphicsPictureBox(ByVal pb As PictureBox) As Graphics
        Dim W As Integer = Math.Max(1, pb.ClientSize.Width)
        Dim H As Integer = Math.Max(1, pb.ClientSize.Height)
        Dim Bmp As Bitmap = TryCast(pb.Image, Bitmap)
        If Bmp Is Nothing OrElse Bmp.Width <> W OrElse Bmp.Height <> H Then
            Bmp = New Bitmap(W, H)
            pb.Image = Bmp
        End If
        pb.Invalidate()
        Return Graphics.FromImage(Bmp)
    End Function

End Module

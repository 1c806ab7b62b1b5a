' Stand-in for Microsoft.VisualBasic's InputBox, under its name and the call form that the program uses,
' InputBox(Prompt, Title). Mono's own shows the prompt on a fixed strip without wrapping, so the end of a
' long prompt is lost. This one shows the whole prompt, wrapped, above the entry box, with OK and Cancel,
' and returns what InputBox returns: the text, or "" on Cancel. A module of the global namespace, it is
' found before the imported Microsoft.VisualBasic.

Public Module Interaction

    Public Function InputBox(ByVal Prompt As String, ByVal Title As String) As String
        Using Box As New Form With {.Text = Title, .FormBorderStyle = FormBorderStyle.FixedDialog, .MaximizeBox = False,
                                    .MinimizeBox = False, .ShowInTaskbar = False, .StartPosition = FormStartPosition.CenterScreen}
            Dim Said As New Label With {.Text = Prompt, .Location = New Point(9, 9)}
            Said.Size = TextRenderer.MeasureText(Prompt, Said.Font, New Size(300, 0), TextFormatFlags.WordBreak)
            Dim OK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(320, 9)}
            Dim Cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(320, 38)}
            Dim Entry As New TextBox With {.Location = New Point(9, Math.Max(Said.Bottom, Cancel.Bottom) + 12), .Width = OK.Right - 9}
            Box.Controls.AddRange({Said, Entry, OK, Cancel})
            Box.ClientSize = New Size(OK.Right + 9, Entry.Bottom + 12)
            Box.AcceptButton = OK
            Box.CancelButton = Cancel
            Return If(Box.ShowDialog() = DialogResult.OK, Entry.Text, "")
        End Using
    End Function

End Module

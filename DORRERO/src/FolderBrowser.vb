''' <summary>Folder picker for the working folder, on FolderBrowserDialog. Browse returns the chosen folder
''' without a trailing "\", or "" on Cancel.</summary>
Public Class FolderBrowser
    Public Title As String
    Public NewUI As Boolean
    Public ShowStatus As Boolean
    Private Owner As IWin32Window

    Public Sub New(ByVal ownerHandle As IntPtr)
        Owner = Control.FromHandle(ownerHandle)
    End Sub

    Public Function Browse(ByVal startPath As String) As String
        Using fbd As New FolderBrowserDialog()
            fbd.Description = Title
            fbd.ShowNewFolderButton = NewUI
            fbd.SelectedPath = (startPath & "").TrimEnd("\"c)
            If fbd.ShowDialog(Owner) = DialogResult.OK Then Return fbd.SelectedPath.TrimEnd("\"c)
        End Using
        Return ""
    End Function
End Class

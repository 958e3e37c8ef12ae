''' <summary>
''' Shows the dialog for a file job and returns the chosen full path, or "Cancel" when the user
''' cancels. A path queued in Answers is handed back in place of showing the dialog.
''' </summary>
Public Class FileAccessClass

    Public Enum FileJob
        Open = 1
        SaveAs = 2
        Directory = 3
    End Enum

    Public Shared Answers As New Queue(Of String)

    Public Shared Function FileString(ByVal OpenSave As FileJob, ByVal Title As String, ByVal Extension As String) As String
        If Answers.Count > 0 Then Return Answers.Dequeue()
        Select Case OpenSave
            Case FileJob.Open
                Dim ofRawData As New OpenFileDialog
                ofRawData.Title = Title
                ofRawData.Filter = Extension
                If ofRawData.ShowDialog() = DialogResult.OK Then Return ofRawData.FileName
            Case FileJob.SaveAs
                Dim sfRawData As New SaveFileDialog
                sfRawData.Title = Title
                sfRawData.Filter = Extension
                sfRawData.AddExtension = True
                If sfRawData.ShowDialog() = DialogResult.OK Then Return sfRawData.FileName
            Case FileJob.Directory
                Dim fbRawData As New FolderBrowserDialog
                fbRawData.Description = Title
                If fbRawData.ShowDialog() = DialogResult.OK Then Return fbRawData.SelectedPath
        End Select
        Return "Cancel"
    End Function

End Class

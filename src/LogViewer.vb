Imports System.Windows
Public Class LogViewer

    Private Sub LogViewer_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles MyBase.Closing
        DataGridView1.Rows.Clear()
    End Sub

    Private Sub LogViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Opens the Application log on the local machine ("."); the source argument is used only
        ' for writing, so reading Entries still returns every source's entries and the Source test
        ' below does the filtering.
        Dim l As EventLog = New EventLog("Application", ".", "ElriLix")
        Dim r As EventLogEntry
        Dim i As Integer, message(2) As String
        ' Walks from the highest index down so the most recently written entries are added first,
        ' with the time in the first column and the message text in the second.
        For i = l.Entries.Count - 1 To 0 Step -1
            r = l.Entries.Item(i)
            If r.Source = "ElriLix" Then
                message(0) = r.TimeGenerated
                message(1) = r.Message
                DataGridView1.Rows.Add(message)
            End If
        Next
        l.Dispose()
    End Sub


End Class

''' <summary>
''' A dialog that edits two URL lists, an exclude list and an only list, kept in the collections
''' excluded_urls and count_only_urls, which are declared outside this class. On load each
''' collection is copied into its list box. The add, delete and clear buttons change only the list
''' boxes, and they keep each box's Delete and Clear buttons enabled just while that box has items.
''' OK overwrites both collections with the list box contents and closes. Cancel closes without
''' writing, so edits made in the dialog are dropped.
''' </summary>
Public Class Filters


    Private Sub BAdd_exclude_Click(sender As Object, e As EventArgs) Handles BAdd_exclude.Click
        ' Text is added as typed, with no trimming or duplicate check, so an empty text box adds
        ' an empty entry.
        Me.LBox_exclude.Items.Add(TUrl_exclude.Text)
        TUrl_exclude.Text = ""
        BDelete_exclude.Enabled = True
        BClear_exclude.Enabled = True
    End Sub

    Private Sub BDelete_exclude_Click(sender As Object, e As EventArgs) Handles BDelete_exclude.Click
        ' SelectedIndex is -1 when nothing is selected, and then the click removes nothing.
        If Me.LBox_exclude.SelectedIndex >= 0 Then
            Me.LBox_exclude.Items.RemoveAt(Me.LBox_exclude.SelectedIndex)
        End If
        If Me.LBox_exclude.Items.Count = 0 Then
            BDelete_exclude.Enabled = False
            BClear_exclude.Enabled = False
        End If

    End Sub

    Private Sub BOk_Click(sender As Object, e As EventArgs) Handles BOk.Click
        ' Clearing first makes the collection match the list box, in its order and duplicates
        ' included.
        excluded_urls.Clear()
        For i = 0 To Me.LBox_exclude.Items.Count - 1
            excluded_urls.Add(LBox_exclude.Items.Item(i).ToString)
        Next
        count_only_urls.Clear()
        For i = 0 To LBox_only.Items.Count - 1
            count_only_urls.Add(LBox_only.Items.Item(i).ToString)
        Next i
        Me.Close()
    End Sub

    Private Sub BCancel_Click(sender As Object, e As EventArgs) Handles BCancel.Click
        Me.Close()
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub BClear_exclude_Click(sender As Object, e As EventArgs) Handles BClear_exclude.Click
        LBox_exclude.Items.Clear()
        BDelete_exclude.Enabled = False
        BClear_exclude.Enabled = False
    End Sub

    Private Sub Filters_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LBox_exclude.Items.Clear()
        ' With an empty collection, Delete and Clear start disabled until an entry is added.
        If (excluded_urls.Count > 0) Then
            For i = 0 To excluded_urls.Count - 1
                LBox_exclude.Items.Add(excluded_urls.Item(i))
            Next
            BDelete_exclude.Enabled = True
            BClear_exclude.Enabled = True
        Else
            BDelete_exclude.Enabled = False
            BClear_exclude.Enabled = False
        End If
        LBox_only.Items.Clear()
        If (count_only_urls.Count > 0) Then
            For i = 0 To count_only_urls.Count - 1
                LBox_only.Items.Add(count_only_urls.Item(i))
            Next
            BDelete_only.Enabled = True
            BClear_only.Enabled = True
        Else
            BDelete_only.Enabled = False
            BClear_only.Enabled = False

        End If
    End Sub

    Private Sub TableLayoutPanel1_Paint(sender As Object, e As PaintEventArgs) Handles TableLayoutPanel1.Paint

    End Sub

    Private Sub BAdd_only_Click(sender As Object, e As EventArgs) Handles BAdd_only.Click
        Me.LBox_only.Items.Add(TUrl_only.Text)
        TUrl_only.Text = ""
        BDelete_only.Enabled = True
        BClear_only.Enabled = True
    End Sub

    Private Sub BDelete_only_Click(sender As Object, e As EventArgs) Handles BDelete_only.Click
        ' Same selection guard as the exclude list.
        If Me.LBox_only.SelectedIndex >= 0 Then
            Me.LBox_only.Items.RemoveAt(Me.LBox_only.SelectedIndex)
        End If
        If Me.LBox_only.Items.Count = 0 Then
            BDelete_only.Enabled = False
            BClear_only.Enabled = False
        End If

    End Sub

    Private Sub BClear_only_Click(sender As Object, e As EventArgs) Handles BClear_only.Click
        ' This empties only the list box; count_only_urls keeps its entries until OK is pressed.
        LBox_only.Items.Clear()
        BDelete_only.Enabled = False
        BClear_only.Enabled = False

    End Sub
End Class

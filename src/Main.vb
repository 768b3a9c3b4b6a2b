Public Class Main
    Public cells As New Hashtable 'the segments already counted, see uniqueCells
    Public vstop As Boolean
    Dim spider As New spider
    Dim hide0, showerr, not_count_num As Integer

    ''' <summary>
    ''' Crawls the site from the start url: a grid row a page with its word counts, then a row a
    ''' linked file. Row 0 holds the totals.
    ''' </summary>
    Private Sub BStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BStart.Click
        Dim url As String
        vstop = False
        Grid.Rows.Clear()
        Grid.Rows.Add("TOTAL", "", 0, 0, 0, 0, 0, 0)
        Settings.load_configurations(spider, hide0, showerr, not_count_num)
        spider.set_excluded_list = excluded_urls
        spider.set_count_only_list = count_only_urls
        If spider(TUrl.Text) = 0 Then
            MsgBox("Please enter the URL of the site to count.")
            Return
        End If
        initialize_cells()
        BStart.Enabled = False
        While Not vstop AndAlso spider.CrawlNext = 1
            If spider.LastHtml <> "" Then
                add_row(spider.LastURL, spider.LastHtmlTitle, spider.LastHtmlDescription, spider.LastHtmlKeywords, spider.LastHtmlAltText, spider.LastHtmlText)
            ElseIf showerr <> 1 Then
                Grid.Rows.Add(Grid.Rows.Count, spider.LastURL, "Error")
            End If
            show_status()
        End While
        While Not vstop AndAlso spider.NumUnspideredFiles > 0
            url = spider.getunspideredfile(0)
            Try
                add_row(url, "", "", "", "", file_text(url))
            Catch ex As Exception
                utils.writelog(ex.Message + vbCrLf + ex.StackTrace)
                If showerr <> 1 Then Grid.Rows.Add(Grid.Rows.Count, url, "Error")
            End Try
            If spider.file_spidered(0) = 0 Then Exit While
            show_status()
        End While
        BStart.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds the row of a page with the word counts of its title, description, keywords, alt text
    ''' and body, and their total, and adds them into the totals row. With hide0 = 1 a page of 0
    ''' words gets no row.
    ''' </summary>
    Private Sub add_row(ByVal url As String, ByVal ParamArray parts() As String)
        Dim row(7) As Object
        row(0) = Grid.Rows.Count
        row(1) = url
        row(7) = 0
        For i = 0 To 4
            row(i + 2) = countwords(parts(i), not_count_num)
            row(7) += row(i + 2)
        Next
        If hide0 = 1 And row(7) = 0 Then Return
        Grid.Rows.Add(row)
        For i = 2 To 7
            Grid.Rows(0).Cells(i).Value += row(i)
        Next
    End Sub

    ''' <summary>
    ''' Downloads a linked file and returns its text: txt as it is, rtf through a RichTextBox, pdf
    ''' with PdfPig.
    ''' </summary>
    Private Function file_text(ByVal url As String) As String
        Dim wc As New CookieAwareWebClient
        Select Case LCase(utils.getextension(url))
            Case "pdf"
                Dim text As New System.Text.StringBuilder
                Using pdf As UglyToad.PdfPig.PdfDocument = UglyToad.PdfPig.PdfDocument.Open(wc.DownloadData(url))
                    For Each page As UglyToad.PdfPig.Content.Page In pdf.GetPages()
                        text.AppendLine(String.Join(" ", page.GetWords().Select(Function(w) w.Text)))
                    Next
                End Using
                Return text.ToString
            Case "rtf"
                Using box As New RichTextBox
                    box.Rtf = wc.DownloadString(url)
                    Return box.Text
                End Using
            Case Else
                Return wc.DownloadString(url)
        End Select
    End Function

    Private Sub show_status()
        LStatus.Text = "Spidered: " & spider.NumSpidered & "   Unspidered: " & spider.NumUnspidered & "   Failed: " & spider.NumFailed & "   Outbound links: " & spider.NumOutboundLinks & "   Files spidered: " & spider.NumSpideredFiles & "   Files unspidered: " & spider.NumUnspideredFiles
        LStatus.Refresh()
    End Sub

    Private Sub BStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BStop.Click
        vstop = True
        spider.stopspider()
    End Sub

    Private Sub BSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BSave.Click
        SaveFileDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Writes the grid with the separator of the chosen file type: tab for text, comma for CSV.
    ''' </summary>
    Private Sub SaveFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk
        CreateFile(If(SaveFileDialog1.FilterIndex = 2, ",", vbTab), True, True)
    End Sub

    Private Sub BSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BSettings.Click
        Settings.ShowDialog()
    End Sub

    Private Sub BFilters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BFilters.Click
        Filters.ShowDialog()
    End Sub

    Private Sub BLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BLog.Click
        LogViewer.ShowDialog()
    End Sub

    Private Sub BRegistration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BRegistration.Click
        Enter_reg_code.ShowDialog()
    End Sub
End Class

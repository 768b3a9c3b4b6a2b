' Text helpers for word counting and report output. remove_scripts, remove_style and
' remove_style_none take markup by reference and overwrite it. countwords tokenizes text, first
' passing it through convert_string2 unless Main.CRaw is checked, so it shares the repeated-text
' set in Main.cells. CreateFile writes Main.Grid to the stream from Main.SaveFileDialog1.
Imports mshtml

Module utils
    ' The url patterns of the Filters dialog, handed to the spider at each start.
    Public excluded_urls As New List(Of String), count_only_urls As New List(Of String)
    ''' <summary>
    ''' Turns commas, hyphens, periods, tabs and line breaks into spaces, then counts the non-empty
    ''' tokens; "Price: 10-20 units" gives 4 in mode 0 and 2 in mode 1, and any other mode gives 0.
    ''' </summary>
    Function countwords(ByVal str As String, ByVal not_count_numeric As Integer)

        Dim i As Integer
        Dim words() As String
        Dim cont As Integer = 0
        If Main.CRaw.Checked = False Then str = convert_string2(str)

        str = Replace(str, ",", " ")
        str = Replace(str, "-", " ")


        str = Replace(str, ".", " ")
        str = Replace(str, vbTab, " ")
        str = Replace(str, vbLf, " ")
        str = Replace(str, vbCr, " ")

        words = Split(str, " ")
        For i = 0 To UBound(words)
            ' 0 = words and numbers
            ' 1 = only words
            If Not String.IsNullOrEmpty(words(i)) Then
                If (not_count_numeric = 0 Or (not_count_numeric = 1 And Not IsNumeric(words(i)))) Then
                    cont = cont + 1
                End If
            End If
            Application.DoEvents()
        Next
        Return cont
    End Function
    ''' <summary>
    ''' Steps InStr forward to the last period and returns what follows it: for "a.tar.gz" the loop
    ''' stops at 6, giving "gz". A name with no period comes back whole, and one that ends in a
    ''' period gives "".
    ''' </summary>
    Function getextension(ByVal filename As String) As String
        Dim no As Integer = 0
        Dim last As Integer = 0
        Do
            last = no
            no = InStr(no + 1, filename, ".")
        Loop Until no = 0
        Return Mid(filename, last + 1)
    End Function
    ''' <summary>
    ''' Writes one line per grid row from column 1 on, with a separator after each cell, so column 0
    ''' is left out. Row 0 holds the totals: it is kept in last and written after "TOTAL" at the
    ''' end, with no line break. The dialog must already have a chosen file, because its OpenFile
    ''' supplies the stream.
    ''' </summary>
    Sub CreateFile(ByVal separator As String, ByVal save As Boolean, ByVal all As Boolean)
        Dim row, cline As String
        Dim i, j As Integer

        Dim sw As New System.IO.StreamWriter(Main.SaveFileDialog1.OpenFile)
        Dim last As String = ""
        ' A tab separator gives a fixed-width layout: the URL column is 80 characters wide ("URL"
        ' plus 77 spaces), and dashed rules frame the rows.
        If separator = vbTab Then
            cline = "URL" & StrDup(77, " ") & separator & "Title" & separator & "Descr." & separator & "Key." & separator & "Alt." & separator & "Body" & separator & "Total"
        Else
            cline = "URL" & separator & "Title" & separator & "Description" & separator & "Keywords" & separator & "Alt Text" & separator & "Body" & separator & "Total"
        End If
        sw.WriteLine(cline)
        If separator = vbTab Then
            sw.WriteLine("-------------------------------------------------------------------------------------------------------------------------------------")
        End If

        For i = 0 To Main.Grid.Rows.Count - 1
            row = ""
            For j = 1 To Main.Grid.Columns.Count - 1
                If i = 0 Then
                    If j = 1 And separator = vbTab Then
                        last = last & Main.Grid.Rows(i).Cells(j).Value & StrDup(80 - Len(Main.Grid.Rows(i).Cells(j).Value), " ") & separator
                    Else
                        last = last & Main.Grid.Rows(i).Cells(j).Value & separator
                    End If
                Else
                    If j = 1 And separator = vbTab Then
                        ' URLs are cut at 80 characters and padded with spaces, so a 14-character
                        ' URL gets 66 spaces.
                        row = row & Mid(Main.Grid.Rows(i).Cells(j).Value, 1, 80) & StrDup(80 - Len(Mid(Main.Grid.Rows(i).Cells(j).Value, 1, 80)), " ") & separator
                    Else
                        row = row & Main.Grid.Rows(i).Cells(j).Value & separator
                    End If
                End If
            Next
            sw.WriteLine(row)
        Next
        If separator = vbTab Then
            sw.WriteLine("-------------------------------------------------------------------------------------------------------------------------------------")
        End If
        sw.Write("TOTAL" & last)
        sw.Close()
    End Sub 'CreateFile
    ''' <summary>
    ''' True when every character is an ASCII letter or digit, so it is also True for an empty
    ''' string.
    ''' </summary>
    Function isalphanumeric(ByVal str As String) As Boolean
        Dim Reg As New System.Text.RegularExpressions.Regex("[^a-zA-Z0-9]")
        Return Not Reg.IsMatch(str)
    End Function
    ''' <summary>
    ''' Searches a lowercased copy so that tags match in any case. It removes from "&lt;script"
    ''' through the 9-character "&lt;/script&gt;" and rescans until none is left; Replace drops
    ''' every identical copy of a block at once.
    ''' </summary>
    Sub remove_scripts(ByRef htmlstr As String)
        Dim str As String = htmlstr
        Dim no As Integer
        Dim final As Integer
        Dim substr As String
        no = InStr(str.ToLower, "<script")
        Do Until no = 0
            final = InStr(no, str.ToLower, "</script>")
            ' A script left open runs to the end of the text.
            If final = 0 Then substr = Mid(str, no) Else substr = Mid(str, no, final - no + 9)
            str = Replace(str, substr, "")
            no = InStr(str.ToLower, "<script")
        Loop
        htmlstr = str
    End Sub
    ''' <summary>
    ''' Uses the same scheme as remove_scripts, with "&lt;style" and the 8-character
    ''' "&lt;/style&gt;".
    ''' </summary>
    Sub remove_style(ByRef htmlstr As String)
        Dim str As String = htmlstr
        Dim no As Integer
        Dim final As Integer
        Dim substr As String

        no = InStr(str.ToLower, "<style")
        Do Until no = 0
            final = InStr(no, str.ToLower, "</style>")
            If final = 0 Then substr = Mid(str, no) Else substr = Mid(str, no, final - no + 8)
            str = Replace(str, substr, "")
            no = InStr(str.ToLower, "<style")
        Loop
        htmlstr = str
    End Sub
    ''' <summary>
    ''' Loads the markup into an MSHTML document and returns its re-serialized outerHTML, minus the
    ''' outerHTML of each element whose inline display style begins with "none". The result is
    ''' therefore the parser's normalized markup, not the input text.
    ''' </summary>
    Sub remove_style_none(ByRef htmlstr As String)
        Dim objHTML As IHTMLDocument2
        objHTML = New HTMLDocument
        objHTML.open("about:blank")
        objHTML.write(htmlstr)
        Dim objDOC As IHTMLDocument3 = objHTML
        Dim he As IHTMLElement
        Dim str As String = objDOC.documentElement.outerHTML
        Dim all As IHTMLElementCollection = objHTML.all
        For Each he In all
            If InStr(he.style.display, "none") = 1 Then
                str = Replace(str, he.outerHTML, "")
            End If
        Next
        htmlstr = str
        objHTML.close()
    End Sub
    ''' <summary>
    ''' Writes a warning to the Windows event log, and any exception from the log is swallowed.
    ''' </summary>
    Sub writelog(ByVal msg As String)
        Try
            EventLog.WriteEntry("ElriLix", msg, EventLogEntryType.Warning)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Converts pixels to twips at 1440 per inch, using Main's horizontal DPI; 100 pixels at 96 DPI
    ''' gives 1500.
    ''' </summary>
    Public Function TwipsInPixels(ByVal intPixels As Integer) As Integer
        Dim intTwips As Integer
        Dim g As Graphics = Main.CreateGraphics()
        intTwips = CInt(intPixels * 1440 / g.DpiX)
        g.Dispose()
        Return intTwips
    End Function

End Module

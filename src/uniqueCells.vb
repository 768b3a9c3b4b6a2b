''' <summary>
''' Keeps a set of normalized text pieces in Main.cells so that repeated text can be dropped.
''' check_cell makes a key by stripping spaces, tabs, line breaks and "&amp;nbsp;" and records new
''' keys, and convert_string2 blanks each piece that was already seen. The set keeps growing until
''' initialize_cells clears it.
''' </summary>
Module uniqueCells
    Sub initialize_cells()
        Main.cells.Clear()
    End Sub
    Sub add_cell(ByVal str As String)
        Main.cells.Add(str, Nothing)
    End Sub
    Function find_cell(ByVal str As String) As Boolean
        find_cell = Main.cells.Contains(str)
    End Function
    ''' <summary>
    ''' True means drop the piece: its key is already recorded, or nothing is left after stripping.
    ''' False is returned for empty input or for a new key, which gets recorded.
    ''' </summary>
    Function check_cell(ByVal vstr As String) As Boolean
        If vstr = "" Then
            Return False
        End If

        Dim stb As New System.Text.StringBuilder(vstr)
        stb.Replace("&nbsp;", "")
        stb.Replace(" ", "")
        stb.Replace(vbTab, "")
        stb.Replace(vbLf, "")
        stb.Replace(vbCr, "")
        If stb.Length > 0 Then
            If find_cell(stb.ToString) Then
                Return True
            Else
                add_cell(stb.ToString)
                Return False
            End If
        Else
            Return True
        End If

    End Function
    Function convert_string2(ByVal str As String) As String
        If str = "" Then Return ""
        Dim stb As New System.Text.StringBuilder(str)
        stb.Replace(vbTab, ".")
        stb.Replace(vbLf, ".")
        stb.Replace(vbCr, ".")

        str = Replace(str, ",", ".")
        str = Replace(str, "-", ".")
        stb.Append(".", 1)
        Dim vec() As String
        ' A trailing period was appended, so "Home\nAbout\nHome" splits into Home, About, Home and
        ' "" and comes back as "Home About  ", with the second Home blanked; setting Main.vstop
        ' makes it return "" partway through.
        vec = Split(stb.ToString, ".")
        Dim i As Integer
        For i = 0 To vec.Length - 1
            If vec(i).Length > 0 Then
                If check_cell(vec(i)) = True Then
                    vec(i) = " "
                Else
                    vec(i) = vec(i) & " "
                End If
            End If
            Application.DoEvents()
            If Main.vstop Then Return ""
        Next
        stb.Replace(".", "")
        Return String.Concat(vec)
    End Function
End Module

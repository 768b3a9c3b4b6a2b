Imports System.Reflection

Public Class DialogTests
    ''' <summary>
    ''' A timer polls the open forms every 50 ms. While the welcome splash is visible it records the
    ''' splash's title and version text. Once Main is visible after that, it closes Main, which ends
    ''' My.Application.Run so that the asserts can run.
    ''' </summary>
    <Fact>
    Public Sub Start_shows_the_splash_screen_then_the_main_window()
        run_on_ui(Sub()
            Dim splash As String = Nothing
            Dim timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                           If TypeOf f Is WindowsApplication1.welcome AndAlso f.Visible Then
                                               splash = CType(f, WindowsApplication1.welcome).ApplicationTitle.Text & " " & CType(f, WindowsApplication1.welcome).Version.Text
                                           ElseIf TypeOf f Is WindowsApplication1.Main AndAlso f.Visible AndAlso splash IsNot Nothing Then
                                               f.Close()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            WindowsApplication1.My.Application.Run(New String() {})
            timer.Dispose()
            ' The version label must read "Version" followed by the assembly version.
            Assert.Equal(WindowsApplication1.My.Application.Info.Title & " Version " & WindowsApplication1.My.Application.Info.Version.ToString, splash)
            ' 150 is 10 × 15, the number of twips in one pixel at 96 dots an inch (1440 / 96).
            Assert.Equal(150, WindowsApplication1.utils.TwipsInPixels(10))
        End Sub)
    End Sub

    ''' <summary>
    ''' The OK click must save the settings, since the test reloads them from storage before reading
    ''' them. C0words maps to Hide_0_words and Crtf to Count_rtf, and the unchecked Cpdf gives
    ''' Count_pdf 0. Index 1 of ComboBox1 gives reg_method "GET", the value for which
    ''' Enter_reg_code.send uses register_get and unregister_get.
    ''' </summary>
    <Fact>
    Public Sub Settings_choices_are_saved_and_come_back()
        run_on_ui(Sub()
            Dim settings As WindowsApplication1.Settings = WindowsApplication1.My.Forms.Settings
            settings.Show()
            settings.C0words.Checked = True
            settings.Crtf.Checked = True
            settings.ComboBox1.SelectedIndex = 1
            settings.BOk.PerformClick()
            WindowsApplication1.My.Settings.Reload()
            Assert.Equal("1 0 1 GET", String.Join(" ", WindowsApplication1.My.Settings.Hide_0_words, WindowsApplication1.My.Settings.Count_pdf, WindowsApplication1.My.Settings.Count_rtf, WindowsApplication1.My.Settings.reg_method))
            ' A reopened dialog must show the saved values.
            settings = WindowsApplication1.My.Forms.Settings
            settings.Show()
            Assert.True(settings.C0words.Checked And settings.Crtf.Checked And Not settings.Cpdf.Checked)
            Assert.Equal("GET", settings.ComboBox1.Text)
            settings.BCancel.PerformClick()
            ' reg_method is emptied in memory only. OK must still save without any message box,
            ' and the unchecked C0words must come back as "0" after Reload.
            WindowsApplication1.My.Settings.reg_method = ""
            settings = WindowsApplication1.My.Forms.Settings
            settings.Show()
            settings.C0words.Checked = False
            Assert.Equal(0, count_messages(Sub() settings.BOk.PerformClick()))
            WindowsApplication1.My.Settings.Reload()
            Assert.Equal("0", WindowsApplication1.My.Settings.Hide_0_words)
        End Sub)
    End Sub

    ''' <summary>
    ''' FileOk is raised by reflection through the protected OnFileOk, so no dialog is shown.
    ''' FilterIndex 1 makes SaveFileDialog1_FileOk write tab-separated text, and 2 makes it write
    ''' comma-separated text.
    ''' </summary>
    <Fact>
    Public Sub Save_writes_the_grid_as_tab_separated_text_and_as_csv()
        run_on_ui(Sub()
            Dim main As WindowsApplication1.Main = WindowsApplication1.My.Forms.Main
            Using site As TestSite = shop_site()
                crawl(site)
                Dim index As String = site.Url & "index.html"
                For Each type As Integer In {1, 2}
                    main.SaveFileDialog1.FileName = Path.GetTempFileName()
                    main.SaveFileDialog1.FilterIndex = type
                    GetType(FileDialog).GetMethod("OnFileOk", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main.SaveFileDialog1, {New ComponentModel.CancelEventArgs})
                    Dim lines As String() = File.ReadAllLines(main.SaveFileDialog1.FileName)
                    File.Delete(main.SaveFileDialog1.FileName)
                    If type = 1 Then
                        ' In the text form, the URL column is padded with spaces to 80 characters
                        ' ("URL" plus 77), and the headers are short. Each data line ends with a
                        ' separator, and the totals line, row 0 of the grid, comes last with
                        ' "TOTAL" and 80 spaces.
                        Assert.Equal("URL" & Space(77) & vbTab & "Title" & vbTab & "Descr." & vbTab & "Key." & vbTab & "Alt." & vbTab & "Body" & vbTab & "Total", lines(0))
                        Assert.Contains(index & Space(80 - index.Length) & vbTab & "2" & vbTab & "4" & vbTab & "2" & vbTab & "2" & vbTab & "13" & vbTab & "23" & vbTab, lines)
                        Assert.Equal("TOTAL" & Space(80) & vbTab & "4" & vbTab & "4" & vbTab & "2" & vbTab & "2" & vbTab & "26" & vbTab & "38" & vbTab, lines.Last)
                    Else
                        ' The CSV form has full column names and no padding, with the same
                        ' trailing comma and the totals line last.
                        Assert.Equal("URL,Title,Description,Keywords,Alt Text,Body,Total", lines(0))
                        Assert.Contains(index & ",2,4,2,2,13,23,", lines)
                        Assert.Equal("TOTAL,4,4,2,2,26,38,", lines.Last)
                    End If
                Next
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub Log_viewer_lists_what_writelog_wrote()
        run_on_ui(Sub()
            ' A GUID makes the message unique, so finding it in the viewer's second column proves
            ' this writelog call reached the log the viewer reads.
            Dim message As String = "probe " & Guid.NewGuid.ToString
            WindowsApplication1.utils.writelog(message)
            Dim viewer As WindowsApplication1.LogViewer = WindowsApplication1.My.Forms.LogViewer
            viewer.Show()
            Assert.Contains(message, viewer.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))
        End Sub)
    End Sub

    <Fact>
    Public Sub Registration_refuses_a_serial_that_fails_the_check()
        run_on_ui(Sub()
            ' The test checks that no file exists at this registration path after the refused
            ' serial.
            Dim reg_file As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "/ZalvaTia/elrilix.rst"
            Dim dialog As WindowsApplication1.Enter_reg_code = WindowsApplication1.My.Forms.Enter_reg_code
            dialog.Show()
            ' is_registered must find no registration when the dialog loads.
            Assert.Equal("This copy is not registered.", dialog.LInfo.Text)
            For Each box As TextBox In {dialog.TSerial1, dialog.TSerial2, dialog.TSerial3, dialog.TSerial4, dialog.TSerial5}
                ' Five groups of "00000" must fail validate_serial, so send stops before
                ' contacting the server and create_registration_file never runs.
                box.Text = "00000"
            Next
            dialog.BRegister.PerformClick()
            Assert.Equal("The serial number is not valid.", dialog.LInfo.Text)
            Assert.False(File.Exists(reg_file))
        End Sub)
    End Sub
End Class

Imports WindowsApplication1

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helpers
    ''' <summary>
    ''' A shop of five pages: index (title, description, keywords, alt text and links of each
    ''' kind), about (a segment of index repeated, and numbers), products/list (a table), numbers
    ''' (numbers only) and a link to a page that is not there.
    ''' </summary>
    Function shop_site() As TestSite
        Dim site As New TestSite
        site.Pages("/index.html") = "<html><head><title>Home Page</title>" &
            "<meta name=""description"" content=""A small test site""><meta name=""keywords"" content=""test, site""></head>" &
            "<body><!-- Hidden note --><script>var words = 'not counted';</script><div style=""display: none"">Hidden words here</div><h1>Welcome</h1><p>Our shop sells fine tea.</p><img src=""logo.png"" alt=""Shop logo"">" &
            "<a href=""about.html"">About us</a> <a href=""/products/list.html"">Products</a> <a href=""http://example.invalid/"">Elsewhere</a>" &
            " <a href=""mailto:shop@example.invalid"">Mail</a> <a href=""numbers.html"">Numbers</a> <a href=""missing.html"">Old</a></body></html>"
        site.Pages("/about.html") = "<html><head><title>About</title></head><body><p>Our shop sells fine tea.</p>" &
            "<p>We opened in 1999 with 3 shops.</p><a href=""index.html"">Home</a></body></html>"
        site.Pages("/products/list.html") = "<html><head><title>Products</title></head><body>" &
            "<table><tr><td>Green</td><td>Black</td></tr></table><a href=""../about.html"">Back</a></body></html>"
        site.Pages("/numbers.html") = "<html><body><p>1999 2024</p></body></html>"
        Return site
    End Function

    ''' <summary>
    ''' Puts every setting back to its default and empties the filters.
    ''' </summary>
    Sub reset_settings()
        WindowsApplication1.My.Settings.Hide_0_words = "0"
        WindowsApplication1.My.Settings.Show_errors = "0"
        WindowsApplication1.My.Settings.Not_count_numeric = "0"
        WindowsApplication1.My.Settings.Count_pdf = "0"
        WindowsApplication1.My.Settings.Count_txt = "0"
        WindowsApplication1.My.Settings.Count_rtf = "0"
        WindowsApplication1.My.Settings.reg_method = "POST"
        excluded_urls.Clear()
        count_only_urls.Clear()
    End Sub

    ''' <summary>
    ''' Crawls the site from the page through the Start button of this thread's main window.
    ''' </summary>
    Function crawl(ByVal site As TestSite, Optional ByVal page As String = "index.html") As DataGridView
        WindowsApplication1.My.Forms.Main.Show()
        WindowsApplication1.My.Forms.Main.TUrl.Text = site.Url & page
        WindowsApplication1.My.Forms.Main.BStart.PerformClick()
        Return WindowsApplication1.My.Forms.Main.Grid
    End Function

    ''' <summary>
    ''' The row of a url as text: its cells from Title to Total joined by spaces, or Nothing.
    ''' </summary>
    Function row_of(ByVal grid As DataGridView, ByVal url As String) As String
        For Each r As DataGridViewRow In grid.Rows
            If CStr(r.Cells(1).Value) = url Then Return String.Join(" ", Enumerable.Range(2, 6).Select(Function(i) r.Cells(i).Value))
        Next
        Return Nothing
    End Function

    Function totals(ByVal grid As DataGridView) As String
        Return String.Join(" ", Enumerable.Range(2, 6).Select(Function(i) grid.Rows(0).Cells(i).Value))
    End Function
End Module

Module Messages
    ''' <summary>
    ''' Runs the action and closes each message box that it opens; returns how many opened.
    ''' </summary>
    Function count_messages(ByVal action As Action) As Integer
        Dim count As Integer = 0
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           count += 1
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return count
    End Function
End Module

Module UI
    Private ReadOnly work As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly ui_thread As Threading.Thread = start_ui_thread()

    Private Function start_ui_thread() As Threading.Thread
        Dim t As New Threading.Thread(Sub()
                                          For Each action As Action In work.GetConsumingEnumerable()
                                              action()
                                          Next
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Runs a test on the one thread that shows every form of the tests, as the program has one,
    ''' after the settings are put back to their defaults, and closes the forms it opened.
    ''' </summary>
    Sub run_on_ui(ByVal test As Action)
        Dim failure As Exception = Nothing
        Dim done As New Threading.ManualResetEvent(False)
        work.Add(Sub()
                     Try
                         reset_settings()
                         test()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                             f.Close() 'the next test gets new forms, a new spider among them
                         Next
                     End Try
                     done.Set()
                 End Sub)
        done.WaitOne()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub
End Module

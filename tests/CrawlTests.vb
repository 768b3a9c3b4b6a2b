Imports WindowsApplication1

Public Class CrawlTests
    ''' <summary>
    ''' The expected strings list the counts of title, description, keywords, alt text and body,
    ''' then their total, in the column order that add_row fills.
    ''' </summary>
    <Fact>
    Public Sub Counts_each_page_of_the_site_and_the_totals()
        run_on_ui(Sub()
            Using site As TestSite = shop_site()
                Dim grid As DataGridView = crawl(site)
                ' The total is the sum of the five counts: 2 + 4 + 2 + 2 + 13 = 23.
                Assert.Equal("2 4 2 2 13 23", row_of(grid, site.Url & "index.html"))
                Assert.Equal("1 0 0 0 8 9", row_of(grid, site.Url & "about.html"))
                Assert.Equal("1 0 0 0 3 4", row_of(grid, site.Url & "products/list.html"))
                Assert.Equal("0 0 0 0 2 2", row_of(grid, site.Url & "numbers.html"))
                ' A page that yields no HTML gets a row whose third cell holds "Error" and no
                ' counts. BStart_Click adds that row only while showerr is not 1.
                Assert.Equal("Error", row_of(grid, site.Url & "missing.html").Split(" "c)(0))
                ' There are six rows: the totals row, the four pages and the error row.
                Assert.Equal(6, grid.Rows.Count)
                ' Row 0 sums the page rows column by column, and only add_row adds into it, so the
                ' error row adds nothing. Titles give 2 + 1 + 1 + 0 = 4, bodies 13 + 8 + 3 + 2 =
                ' 26, and totals 23 + 9 + 4 + 2 = 38.
                Assert.Equal("4 4 2 2 26 38", totals(grid))
                ' show_status writes these counters after each page, and the one failure is the
                ' missing page.
                Assert.StartsWith("Spidered: 4   Unspidered: 0   Failed: 1", WindowsApplication1.My.Forms.Main.LStatus.Text)
            End Using
            Using site As New TestSite
                ' The script element is never closed, so the expected 3 words hold only if nothing
                ' after its opening tag is read as body text.
                site.Pages("/index.html") = "<html><body><p>Script left open</p><script>var a = 1;</body></html>"
                Dim grid As DataGridView = crawl(site)
                Assert.Equal("0 0 0 0 3 3", row_of(grid, site.Url & "index.html"))
                ' A fresh spider is driven by hand to check the calls BStart_Click relies on.
                ' Setting the start URL returns 1 and leaves it in the unspidered list. One
                ' CrawlNext then returns 1 and moves the URL to the spidered list.
                Dim spider As New WindowsApplication1.spider
                Assert.Equal(1, spider(site.Url & "index.html"))
                Assert.Equal(site.Url & "index.html", spider.getunspideredurl(0))
                Assert.Equal(1, spider.CrawlNext)
                Assert.Equal(site.Url & "index.html", spider.getspideredurl(0))
            End Using
            ' remove_style must drop an unclosed style element through to the end of the string.
            ' The test reads the same variable afterwards, so the argument is passed by reference.
            Dim html As String = "<p>Style left open</p><style>p { color: red }"
            WindowsApplication1.utils.remove_style(html)
            Assert.Equal("<p>Style left open</p>", html)
        End Sub)
    End Sub

    ''' <summary>
    ''' The start URL is a redirect, so the first page row must hold the URL it leads to, not /go.
    ''' The frameset page has no body, and its frames, the image map's area and the iframe must each
    ''' be followed for the expected rows to appear.
    ''' </summary>
    <Fact>
    Public Sub Follows_a_redirect_frames_an_image_map_and_an_iframe()
        run_on_ui(Sub()
            Using site As New TestSite
                site.Redirects("/go") = "/frames.html"
                site.Pages("/frames.html") = "<html><head><title>Frames</title></head><frameset cols=""50%,50%""><frame src=""left.html""><frame src=""right.html""></frameset></html>"
                site.Pages("/left.html") = "<html><body><p>Left side</p><img src=""map.png"" usemap=""#m""><map name=""m""><area href=""mapped.html""></map><iframe src=""inner.html""></iframe></body></html>"
                site.Pages("/right.html") = "<html><body><p>Right side</p></body></html>"
                site.Pages("/mapped.html") = "<html><body><p>Reached by the map</p></body></html>"
                site.Pages("/inner.html") = "<html><body><p>Inside the iframe</p></body></html>"
                Dim grid As DataGridView = crawl(site, "go")
                Assert.Equal(site.Url & "frames.html", grid.Rows(1).Cells(1).Value)
                Assert.Equal("0 0 0 0 2 2", row_of(grid, site.Url & "right.html"))
                Assert.Equal("0 0 0 0 4 4", row_of(grid, site.Url & "mapped.html"))
                Assert.Equal("0 0 0 0 3 3", row_of(grid, site.Url & "inner.html"))
                ' There are six rows: the totals row and the pages frames, left, right, mapped and
                ' inner, so map.png gets none.
                Assert.Equal(6, grid.Rows.Count)
                WindowsApplication1.My.Forms.Main.TUrl.Text = site.Url.Substring(7) & "go"
                WindowsApplication1.My.Forms.Main.BStart.PerformClick()
                Assert.Equal(site.Url & "frames.html", grid.Rows(1).Cells(1).Value)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub Settings_choices_hide_zero_word_pages_and_errors_and_skip_numbers()
        run_on_ui(Sub()
            WindowsApplication1.My.Settings.Hide_0_words = "1"
            WindowsApplication1.My.Settings.Show_errors = "1"
            WindowsApplication1.My.Settings.Not_count_numeric = "1"
            Using site As TestSite = shop_site()
                Dim grid As DataGridView = crawl(site)
                ' With all three settings on, two numeric words drop out of about.html's body (8
                ' to 6). numbers.html counts 0 words, so add_row leaves it out, and the error row
                ' for missing.html is not added.
                Assert.Equal("1 0 0 0 6 7", row_of(grid, site.Url & "about.html"))
                Assert.Null(row_of(grid, site.Url & "numbers.html"))
                Assert.Null(row_of(grid, site.Url & "missing.html"))
                ' Four rows remain: the totals, index, about and products/list.
                Assert.Equal(4, grid.Rows.Count)
            End Using
        End Sub)
    End Sub

    ''' <summary>
    ''' With CRaw checked, a segment already counted on an earlier page is counted again.
    ''' About.html's body goes from 8 to 13 and the totals from 26 to 31 and from 38 to 43, while
    ''' the other pages stay unchanged.
    ''' </summary>
    <Fact>
    Public Sub Raw_count_counts_a_repeated_segment_again()
        run_on_ui(Sub()
            WindowsApplication1.My.Forms.Main.CRaw.Checked = True
            Using site As TestSite = shop_site()
                Dim grid As DataGridView = crawl(site)
                Assert.Equal("1 0 0 0 13 14", row_of(grid, site.Url & "about.html"))
                Assert.Equal("4 4 2 2 31 43", totals(grid))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub Filters_keep_pages_out_or_count_only_the_ones_that_match()
        run_on_ui(Sub()
            Dim filters As WindowsApplication1.Filters = WindowsApplication1.My.Forms.Filters
            filters.Show()
            For Each b As Button In {filters.BOk, filters.BCancel}
                ' OK and Cancel must each lie fully inside the dialog's client area. Going through
                ' screen coordinates puts both rectangles in one coordinate space.
                Assert.True(filters.ClientRectangle.Contains(filters.RectangleToClient(b.RectangleToScreen(b.ClientRectangle))), b.Text & " lies outside the dialog")
            Next
            filters.TUrl_exclude.Text = "*products*"
            filters.BAdd_exclude.PerformClick()
            filters.BOk.PerformClick()
            ' The form is fetched again from My.Forms, which gives a new instance once the last
            ' one has been closed and disposed.
            filters = WindowsApplication1.My.Forms.Filters
            filters.Show()
            filters.BClear_exclude.PerformClick()
            ' Cancel must discard the Clear just made, so excluded_urls still holds the pattern
            ' added with OK.
            filters.BCancel.PerformClick()
            Assert.Equal({"*products*"}, excluded_urls)
            Using site As TestSite = shop_site()
                Dim grid As DataGridView = crawl(site)
                Assert.Null(row_of(grid, site.Url & "products/list.html"))
                ' Five rows remain: the six of a full crawl less the excluded products/list.html.
                Assert.Equal(5, grid.Rows.Count)
            End Using
            filters = WindowsApplication1.My.Forms.Filters
            filters.Show()
            filters.BClear_exclude.PerformClick()
            filters.TUrl_only.Text = "*about*"
            filters.BAdd_only.PerformClick()
            filters.BOk.PerformClick()
            Using site As TestSite = shop_site()
                Dim grid As DataGridView = crawl(site)
                Assert.NotNull(row_of(grid, site.Url & "about.html"))
                ' The count-only pattern leaves three rows, about.html among them, where a full
                ' crawl gives six.
                Assert.Equal(3, grid.Rows.Count)
            End Using
            filters = WindowsApplication1.My.Forms.Filters
            filters.Show()
            filters.BClear_only.PerformClick()
            ' The pattern ends in the query string, so only the link with part=2 is kept out.
            ' Three rows remain: the totals, the start page and the link with part=1.
            filters.TUrl_exclude.Text = "*b.html?part=2"
            filters.BAdd_exclude.PerformClick()
            filters.BOk.PerformClick()
            Using site As New TestSite
                site.Pages("/index.html") = "<html><body><a href=""b.html?part=1"">One</a> <a href=""b.html?part=2"">Two</a></body></html>"
                site.Pages("/b.html") = "<html><body><p>Part</p></body></html>"
                Dim grid As DataGridView = crawl(site)
                Assert.Null(row_of(grid, site.Url & "b.html?part=2"))
                Assert.Equal(3, grid.Rows.Count)
            End Using
        End Sub)
    End Sub

    ''' <summary>
    ''' The expected counts come from each page's title and body text: 1 + 3 and 2 + 2. So the
    ''' cookie index.html sets must go with the request for members.html, and packed.html's gzip
    ''' body must be decompressed. CookieAwareWebClient does both, with one CookieContainer shared
    ''' across its requests and automatic GZip and Deflate decompression.
    ''' </summary>
    <Fact>
    Public Sub A_cookie_goes_with_the_next_requests_and_a_gzip_page_is_read()
        run_on_ui(Sub()
            Using site As New TestSite
                site.Pages("/index.html") = "<html><body><p>Start</p><a href=""members.html"">Members</a> <a href=""packed.html"">Packed</a></body></html>"
                site.Pages("/members.html") = "<html><head><title>Members</title></head><body><p>Only for members</p></body></html>"
                site.Pages("/packed.html") = "<html><head><title>Packed page</title></head><body><p>Sent compressed</p></body></html>"
                site.SetsCookie = "/index.html"
                site.NeedsCookie = "/members.html"
                site.Gzipped.Add("/packed.html")
                Dim grid As DataGridView = crawl(site)
                Assert.Equal("1 0 0 0 3 4", row_of(grid, site.Url & "members.html"))
                Assert.Equal("2 0 0 0 2 4", row_of(grid, site.Url & "packed.html"))
            End Using
        End Sub)
    End Sub

    ''' <summary>
    ''' A timer checks every 50 ms whether the held about.html has been requested, then clicks Stop.
    ''' Stop sets vstop and stops the spider, so both loops of BStart_Click end and Start is enabled
    ''' again.
    ''' </summary>
    <Fact>
    Public Sub Stop_ends_the_crawl_and_keeps_what_was_counted()
        run_on_ui(Sub()
            Dim main As WindowsApplication1.Main = WindowsApplication1.My.Forms.Main
            Dim timer As New Timer With {.Interval = 50}
            Using site As TestSite = shop_site()
                site.Held = "/about.html"
                AddHandler timer.Tick, Sub() If site.HeldRequested Then main.BStop.PerformClick()
                timer.Start()
                Dim grid As DataGridView = crawl(site)
                timer.Dispose()
                Assert.Equal("2 4 2 2 13 23", row_of(grid, site.Url & "index.html"))
                ' Only the start page was counted before the stop, so the grid holds its row and
                ' the totals row, and the totals equal its counts.
                Assert.Equal(2, grid.Rows.Count)
                Assert.Equal("2 4 2 2 13 23", totals(grid))
                Assert.True(main.BStart.Enabled)
                site.Held = Nothing
                ' The new Start clears the grid and crawls again. about.html must get the same
                ' counts as in an uninterrupted crawl, so nothing from the stopped run may be
                ' treated as already counted.
                main.BStart.PerformClick()
                Assert.Equal("1 0 0 0 8 9", row_of(grid, site.Url & "about.html"))
                Assert.Equal(6, grid.Rows.Count)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub Start_refuses_an_empty_url()
        run_on_ui(Sub()
            Dim main As WindowsApplication1.Main = WindowsApplication1.My.Forms.Main
            main.Show()
            main.TUrl.Text = ""
            ' BStart_Click adds the totals row before it checks the URL. After the one message
            ' box, the grid therefore holds just that row.
            Assert.Equal(1, count_messages(Sub() main.BStart.PerformClick()))
            Assert.Equal(1, main.Grid.Rows.Count)
        End Sub)
    End Sub
End Class

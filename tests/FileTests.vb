Imports UglyToad.PdfPig

''' <summary>
''' Checks that linked text, rich text and PDF files are counted only while their file type is
''' switched on, by crawling a TestSite through the main form and reading the grid rows.
''' </summary>
Public Class FileTests
    ''' <summary>
    ''' Builds a real one-page A4 PDF that holds the text in 12-point Helvetica, so the crawler has
    ''' to pull the words out of PDF bytes.
    ''' </summary>
    Private Function pdf(ByVal text As String) As Byte()
        Dim builder As New Writer.PdfDocumentBuilder
        Dim font As Writer.PdfDocumentBuilder.AddedFont = builder.AddStandard14Font(Fonts.Standard14Fonts.Standard14Font.Helvetica)
        builder.AddPage(Content.PageSize.A4).AddText(text, 12, New Core.PdfPoint(25, 700), font)
        Return builder.Build()
    End Function

    <Fact>
    Public Sub Linked_files_of_the_enabled_types_are_counted()
        run_on_ui(Sub()
            WindowsApplication1.My.Settings.Count_pdf = "1"
            WindowsApplication1.My.Settings.Count_txt = "1"
            WindowsApplication1.My.Settings.Count_rtf = "1"
            Using site As New TestSite
                site.Pages("/index.html") = "<html><body><p>Files</p><a href=""doc.txt"">T</a> <a href=""doc.rtf"">R</a> <a href=""doc.pdf"">P</a></body></html>"
                site.Pages("/doc.txt") = "Plain text file words"
                site.Pages("/doc.rtf") = "{\rtf1\ansi{\fonttbl\f0\fswiss Helvetica;}\f0\pard Rich text file here.\par}"
                site.Pages("/doc.pdf") = pdf("Portable document words")
                Dim grid As DataGridView = crawl(site)
                ' Only the last two cells carry words: four each for the text body and the rich
                ' text body, whose font table adds none, and three for the PDF text.
                Assert.Equal("0 0 0 0 4 4", row_of(grid, site.Url & "doc.txt"))
                Assert.Equal("0 0 0 0 4 4", row_of(grid, site.Url & "doc.rtf"))
                Assert.Equal("0 0 0 0 3 3", row_of(grid, site.Url & "doc.pdf"))
                Assert.Equal(5, grid.Rows.Count)

                WindowsApplication1.My.Settings.Count_txt = "0"
                grid = crawl(site)
                Assert.Null(row_of(grid, site.Url & "doc.txt"))
                Assert.Equal(4, grid.Rows.Count)
                Assert.Equal(0, New WindowsApplication1.spider().file_spidered(0))
            End Using
        End Sub)
    End Sub
End Class

' Crawls one web site breadth-first from a start url, keeping every url it meets in one of six
' lists. Initialize resolves the start url's redirects, sets Domain and queues the url. Each
' CrawlNext downloads the head of the page queue while pumping the message loop, loads the html
' into a reused MSHTML document, and lets crawl1 harvest a, area, frame and iframe links from it.
' CanonizeURL1 and the url splitting helpers make each link absolute against LastURL; the pattern
' lists, the domain test and the extension then sort it. The LastHtml properties read that same
' document, and the caller repeats CrawlNext until it returns 0.
Imports System.Threading.Thread
Imports System.Web
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.IO
Imports System.Net
Imports System.Uri
Imports System.IO.Path
Imports System.Net.WebRequestMethods
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes

Public Class spider
	''' <summary>
	''' The six url lists share one rule: a url moves from one list to another instead of being
	''' copied, and crawl1 checks all six before recording a link, so each canonized url is held
	''' once. unspidered_list works as a first-in, first-out queue, because CrawlNext always takes
	''' index 0 and crawl1 appends to the end.
	''' </summary>
	Dim spidered_list As New Generic.List(Of String)
	Dim unspidered_list As New Generic.List(Of String)
	''' <summary>
	''' Files of the types enabled by set_txt, set_pdf and set_rtf; nothing here downloads them, and
	''' they move to spidered_file_list only through file_spidered.
	''' </summary>
	Dim spidered_file_list As New Generic.List(Of String)
	Dim unspidered_file_list As New Generic.List(Of String)
	''' <summary>
	''' Links that passed the filters but whose host does not start with Domain; they are recorded,
	''' never fetched.
	''' </summary>
	Dim outbound_list As New Generic.List(Of String)
	''' <summary>
	''' Urls that gave an empty body, were not judged html, or raised an error while being
	''' processed.
	''' </summary>
	Dim failed_list As New Generic.List(Of String)
	''' <summary>
	''' Set by stopspider and cleared only by Initialize. The wait loop in CrawlNext polls it while
	''' pumping messages, so a stop requested from a UI event ends the current wait; until the next
	''' Initialize every CrawlNext returns 0.
	''' </summary>
	Dim stop_spider As Boolean
	''' <summary>
	''' Whether links ending in txt, pdf or rtf go to unspidered_file_list; when a flag is off,
	''' crawl1 drops links of that type instead of queuing them as pages.
	''' </summary>
	Dim v_txt As Boolean
	Dim v_pdf As Boolean
	Dim v_rtf As Boolean
	Dim excluded_list As New List(Of String) 'url patterns to exclude from spidering
	Dim count_only_list As New List(Of String) 'url patterns to count only (but do not spider)
	''' <summary>
	''' LastHtml doubles as a state flag: while it is empty, CanonizeURL1 treats links as absolute;
	''' once a page is loaded, it resolves them against LastURL.
	''' </summary>
	Public Domain As String, LastHtml As String 'The domain to be crawled and the html of the last page spidered
	Public LastURL As String 'Last url spidered
	Dim objMSHTML As mshtml.HTMLDocument 'the object used to process the html
	''' <summary>
	''' One MSHTML document reused for every page: CrawlNext rewrites it, crawl1 and the LastHtml
	''' properties read it, and ObjDocument3 is the same object seen through IHTMLDocument3.
	''' </summary>
	Dim ObjDocument As mshtml.IHTMLDocument2 = New mshtml.HTMLDocumentClass
	Dim ips As IPersistStreamInit
	Dim HTMLTagCollection As mshtml.IHTMLElementCollection
	Dim ObjDocument3 As mshtml.IHTMLDocument3
	''' <summary>
	''' One web client serves every download; CrawlNext attaches its completion handler only for the
	''' length of its own wait.
	''' </summary>
	Dim wc As New CookieAwareWebClient
	Dim wcstr As String	'String containing the html of the url currently being processed
	''' <summary>
	''' got_response and wcstr are the hand-off between get_html_async and CrawlNext: the handler
	''' fills wcstr and raises the flag, and CrawlNext lowers the flag before each download.
	''' </summary>
	Dim got_response As Boolean 'will be true or false depending on whether the webclient is busy getting a page or not
	Dim vstr As String
	Dim vstart As Integer
	Dim vend As Integer

	Public ReadOnly Property NumSpidered() As Integer
		Get
			Return Me.spidered_list.Count
		End Get
	End Property
	Public ReadOnly Property NumUnspidered() As Integer
		Get
			Return Me.unspidered_list.Count
		End Get
	End Property
	Public ReadOnly Property NumFailed() As Integer
		Get
			Return Me.failed_list.Count
		End Get
	End Property
	Public ReadOnly Property NumUnspideredFiles() As Integer
		Get
			Return Me.unspidered_file_list.Count
		End Get
	End Property
	Public ReadOnly Property NumSpideredFiles() As Integer
		Get
			Return Me.spidered_file_list.Count
		End Get
	End Property
	Public ReadOnly Property NumOutboundLinks() As Integer
		Get
			Return Me.outbound_list.Count
		End Get
	End Property
	''' <summary>
	''' The title and the other LastHtml properties read whatever CrawlNext last wrote into the
	''' document, which may be a page that was then sent to failed_list; on any error they return an
	''' empty string.
	''' </summary>
	Public ReadOnly Property LastHtmlTitle() As String
		Get
			Dim str As String
			Try
				str = Me.ObjDocument.title 'This seems reliable at getting the parent head/title
			Catch ex As Exception
				str = ""
			End Try
			Return str
		End Get
	End Property
	Public ReadOnly Property LastHtmlDescription() As String
		Get
			'note: a page could have many "meta" tags
			Dim HTMLTagCollection As mshtml.IHTMLElementCollection
			Dim OneTag As mshtml.IHTMLMetaElement
			' Returns the content of the first meta tag whose name is description in any letter
			' case; later matches are ignored.
			Try
				HTMLTagCollection = Me.ObjDocument3.getElementsByTagName("meta")
				For Each OneTag In HTMLTagCollection
					If LCase(OneTag.name) = "description" Then Return OneTag.content
				Next
				Return ""
			Catch ex As Exception
				Return ""
			End Try
		End Get
	End Property
	Public ReadOnly Property LastHtmlKeywords() As String
		Get
			'note: a page could have many "meta" tags
			Dim HTMLTagCollection As mshtml.IHTMLElementCollection
			Dim OneTag As mshtml.IHTMLMetaElement
			' Same search as LastHtmlDescription, on the name keywords.
			Try
				HTMLTagCollection = Me.ObjDocument3.getElementsByTagName("meta")
				For Each OneTag In HTMLTagCollection
					If LCase(OneTag.name) = "keywords" Then Return OneTag.content
				Next
				Return ""
			Catch ex As Exception
				Return ""
			End Try
		End Get
	End Property
	Public ReadOnly Property LastHtmlText() As String
		Get
			' An empty string also comes back when the document has no body yet, since reading
			' innerText then raises.
			Try
				Return Me.ObjDocument.body.innerText
			Catch ex As Exception
				Return ""
			End Try
		End Get
	End Property
	''' <summary>
	''' Joins the alt text of every img, each preceded by a dot: images with alt Logo and Map give
	''' ".Logo.Map".
	''' </summary>
	Public ReadOnly Property LastHtmlAltText() As String
		Get
			Try
				Dim img As mshtml.IHTMLImgElement
				Dim imgcollection As mshtml.IHTMLElementCollection
				Dim str As String = ""
				imgcollection = Me.ObjDocument3.getElementsByTagName("img")
				For Each img In imgcollection
					If Not IsNothing(img.alt) Then str &= "." & img.alt
				Next
				Return str
			Catch ex As Exception
				Return ""
			End Try
		End Get
	End Property


	''' <summary>
	''' Default property used as a reset: it clears all six lists, resolves the start url's
	''' redirects, derives Domain and queues the url, returning 1. An empty url returns 0 with the
	''' lists left untouched. LastHtml must be emptied before getRedirection runs, because it
	''' canonizes through CanonizeURL1, which reads LastHtml.Length and would otherwise resolve
	''' against the previous crawl's LastURL.
	''' </summary>
	Default Public ReadOnly Property Initialize(ByVal url As String) As Integer
		Get
			objMSHTML = New mshtml.HTMLDocumentClass

			If url.Length = 0 Then Return 0
			Me.spidered_list.Clear()
			Me.unspidered_list.Clear()
			Me.spidered_file_list.Clear()
			Me.unspidered_file_list.Clear()
			Me.outbound_list.Clear()
			Me.failed_list.Clear()

			Domain = ""
			LastHtml = ""
			LastURL = ""

			Dim posicion As Integer
			url = getRedirection(url)
			If InStr(url, "http://") > 0 Then Domain = Mid(url, 8) Else If InStr(url, "https://") > 0 Then Domain = Mid(url, 9) Else Domain = url
			posicion = InStr(Domain, "/")
			If posicion > 0 Then Domain = Mid(Domain, 1, posicion - 1)

			unspidered_list.Add(CanonizeURL1(url))
			stop_spider = False
			If wc.IsBusy Then wc.CancelAsync()
			' The cancel completes through the message loop, and the client takes no new download
			' until it has.
			While wc.IsBusy
				Application.DoEvents()
			End While
			Return 1
		End Get
	End Property

	ReadOnly Property getunspideredurl(ByVal i As Integer) As String
		Get
			' Index accessors return an empty string for an index past the end instead of
			' throwing.
			If Me.unspidered_list.Count > i Then Return unspidered_list(i) Else Return ""
		End Get
	End Property
	ReadOnly Property getspideredurl(ByVal i As Integer) As String
		Get
			If Me.spidered_list.Count > i Then Return spidered_list(i) Else Return ""
		End Get
	End Property
	ReadOnly Property getunspideredfile(ByVal i As Integer) As String
		Get
			If Me.unspidered_file_list.Count < i + 1 Then Return "" Else Return unspidered_file_list(i)
		End Get
	End Property
	ReadOnly Property GetOutboundLink(ByVal i As Integer) As String
		Get
			If Me.outbound_list.Count < i + 1 Then Return "" Else Return outbound_list(i)
		End Get
	End Property
	''' <summary>
	''' Processes the head of unspidered_list and returns 1 whatever the outcome for that url. A
	''' return of 0 means the queue is empty or a stop was requested; after a stop the url stays at
	''' the head. The url ends in spidered_list when the loaded body is judged html; otherwise, or
	''' on any error, it ends in failed_list.
	''' </summary>
	ReadOnly Property CrawlNext() As Integer
		Get
			Dim uri As Uri
			Dim url As String = ""
			Try
				If Me.unspidered_list.Count > 0 Then
					url = unspidered_list(0)
					uri = New Uri(unspidered_list(0))
					' Lowered before the download so that the wait below ends only on this
					' request's completion.
					Me.got_response = False
					AddHandler wc.DownloadStringCompleted, AddressOf get_html_async
					wc.Headers.Clear()
					wc.Headers.Add("user-agent", "TransAbacus/" & My.Application.Info.Version.ToString)
					wc.Headers.Add("accept-encoding", "gzip,deflate")

					' Uses the system proxy settings, authenticating with the current user's
					' default credentials.
					wc.Proxy = WebRequest.DefaultWebProxy
					wc.Proxy.Credentials = CredentialCache.DefaultCredentials

					wc.DownloadStringAsync(uri)
					' Keeps the thread responsive by pumping messages until the handler reports a
					' result. A stop ends the wait at once, leaving wcstr with the previous page's
					' html.
					While (wc.IsBusy = True Or Me.got_response = False) And Me.stop_spider = False
						Application.DoEvents()
					End While
					RemoveHandler wc.DownloadStringCompleted, AddressOf get_html_async
					utils.remove_scripts(wcstr)
					utils.remove_style_none(wcstr)
					utils.remove_style(wcstr)

					' The document is closed, cleared and reopened at about:blank before each
					' write, because write adds to an open document; without this the new page
					' would be mixed with the old one.
					Me.ObjDocument.close()
					'I have to clear the document object.
					Me.ObjDocument.clear()
					Me.ObjDocument.open("about:blank", System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
					Dim params(0) As Object
					params(0) = wcstr
					' write takes its markup as a parameter array, hence the one-element Object
					' array.
					Me.ObjDocument.write(params)
					Me.ObjDocument3 = Me.ObjDocument
					' The check comes after the write, so on a stop the document holds the stale
					' wcstr while the url stays queued.
					If Me.stop_spider Then Return 0
					Me.LastHtml = Me.ObjDocument.body.innerHTML
					If Me.LastHtml <> "" Then
						If ishtml(Me.LastHtml) Then
							' LastURL must be this page's url before crawl1 runs, since
							' CanonizeURL1 resolves every harvested link against it.
							Me.LastURL = unspidered_list(0)
							spidered_list.Add(unspidered_list(0))
							unspidered_list.RemoveAt(0)
							crawl1()
							Return 1
						Else    'this means it was not html such as a pdf, xml or something like that
							Me.LastURL = unspidered_list(0)
							failed_list.Add(unspidered_list(0))
							unspidered_list.RemoveAt(0)
							Me.LastHtml = ""
							Return 1
						End If
					Else    'this means it was an unknown or empty url. We can delete this, though, if we want to continue.
						Me.LastURL = unspidered_list(0)
						failed_list.Add(unspidered_list(0))
						unspidered_list.RemoveAt(0)
						Return 1
					End If
				Else 'There are no more unspidered webpages to spider
					Return 0
				End If
			Catch ex As Exception
				' Any error moves the url being processed to failed_list, so the same url is not
				' retried forever. When crawl1 fails, that url has already moved to spidered_list.
				RemoveHandler wc.DownloadStringCompleted, AddressOf get_html_async
				LastURL = url
				If Not unspidered_list.Remove(url) Then spidered_list.Remove(url)
				failed_list.Add(url)
				' The next CrawlNext assigns LastHtml again before anything calls CanonizeURL1.
				LastHtml = Nothing
				utils.writelog(ex.Message + vbCrLf & ex.StackTrace)
				Return 1
			End Try
		End Get
	End Property
	''' <summary>
	''' Moves the file at index i from the pending to the done file list and returns 1; an index
	''' past the end returns 0 and changes nothing. After a move, the indexes of later files shift
	''' down by one.
	''' </summary>
	ReadOnly Property file_spidered(ByVal i As Integer) As Integer
		Get
			If Not unspidered_file_list.Count < i + 1 Then
				spidered_file_list.Add(unspidered_file_list(i))
				unspidered_file_list.RemoveAt(i)
				Return 1
			End If
			Return 0
		End Get
	End Property

	WriteOnly Property set_txt() As Boolean
		Set(ByVal value As Boolean)
			Me.v_txt = value
		End Set
	End Property
	WriteOnly Property set_pdf() As Boolean
		Set(ByVal value As Boolean)
			Me.v_pdf = value
		End Set
	End Property
	WriteOnly Property set_rtf() As Boolean
		Set(ByVal value As Boolean)
			Me.v_rtf = value
		End Set
	End Property
	''' <summary>
	''' Turns each wildcard pattern into an unanchored regex. Regex.Escape quotes every special
	''' character, then the escaped star becomes .*, so *.site.com/private* becomes
	''' .*\.site\.com/private.* and matches anywhere in a url. Previous patterns are discarded.
	''' </summary>
	WriteOnly Property set_excluded_list() As List(Of String)
		Set(ByVal value As List(Of String))
			Dim i As Integer, d As String
			excluded_list.Clear()
			For i = 0 To value.Count - 1
				d = value(i)
				d = Regex.Escape(d).Replace("\*", ".*")
				excluded_list.Add(d)
			Next i
		End Set
	End Property
	''' <summary>
	''' Built the same way as the exclusion patterns. crawl1 keeps a link only if it matches at
	''' least one of these, so an empty list lets every link through.
	''' </summary>
	WriteOnly Property set_count_only_list() As List(Of String)
		Set(ByVal value As List(Of String))
			Dim i As Integer, d As String
			count_only_list.Clear()
			For i = 0 To value.Count - 1
				d = value(i)
				d = Regex.Escape(d).Replace("\*", ".*")
				count_only_list.Add(d)
			Next i
		End Set
	End Property
	''' <summary>
	''' Only sets the flag; the effect comes when the wait loop in CrawlNext next polls it.
	''' </summary>
	Public Sub stopspider()
		Me.stop_spider = True
	End Sub

	Private Function getextension(ByVal filename As String) As String
		Dim posicion1 As Integer = 0
		Dim posicion2 As Integer = 0
		Do
			posicion2 = posicion1
			posicion1 = InStr(posicion1 + 1, filename, ".")	' Sea la posicion actual, la encontrada
		Loop Until posicion1 = 0 ' Hasta que no haya coincidencia
		getextension = Mid(filename, posicion2 + 1).ToLower
	End Function

	''' <summary>
	''' Harvests links from the loaded page in four passes: a, area, frame and iframe. Each link is
	''' canonized against LastURL, &amp;amp; becomes &amp;, mailto links (and javascript links for a
	''' and area) are rejected, and urls already in any list are skipped. The count-only and
	''' exclusion patterns apply next. In-domain links go to the file queue when their type is
	''' enabled, to the page queue when the extension is neither ignorable nor txt, pdf or rtf, and
	''' nowhere otherwise; foreign links go to outbound_list.
	''' </summary>
	Private Sub crawl1()
		Dim hreflink As String	'The url of each hit along the parsing of the html
		Dim already_contained As Boolean

		Dim HTMLTagCollection As mshtml.IHTMLElementCollection
		Dim OneTag As mshtml.IHTMLAnchorElement
		Dim ext As String

		HTMLTagCollection = Me.ObjDocument3.getElementsByTagName("a")
		For Each OneTag In HTMLTagCollection
			Try
				hreflink = OneTag.href()
			Catch ex As Exception
			End Try
			hreflink = CanonizeURL1(hreflink)
			' Entity decoding follows canonizing, so the lists hold urls with plain ampersands.
			hreflink = Replace(hreflink, "&amp;", "&")
			already_contained = False
			' The first filter, not mailto or javascript, runs before the duplicate checks.
			' Links that fail it are not recorded in any list.
			If InStr(hreflink, "mailto:") = 0 And InStr(hreflink, "javascript:") = 0 Then
				'first: a little speedup
				already_contained = unspidered_list.Contains(hreflink)
				If Not already_contained Then
					already_contained = spidered_list.Contains(hreflink)
					If Not already_contained Then
						already_contained = outbound_list.Contains(hreflink)
						If Not already_contained Then
							already_contained = spidered_file_list.Contains(hreflink) Or unspidered_file_list.Contains(hreflink) Or failed_list.Contains(hreflink)
						End If
					End If
				End If
				If Not already_contained Then
					' The pattern tests run before the domain test, so they also decide which
					' foreign links reach outbound_list.
					If count_only_list.Count = 0 Or in_count_only_list(hreflink) Then
						If Not in_excluded_list(hreflink) Then
							If this_domain(hreflink) Then
								ext = getextension(hreflink)
								' Files of an enabled type are queued for the caller; with the
								' flag off, the second test below drops them rather than treating
								' them as pages.
								If (StrComp(ext, "rtf") = 0 And Me.v_rtf) Or (StrComp(ext, "txt") = 0 And Me.v_txt) Or (StrComp(ext, "pdf") = 0 And Me.v_pdf) Then
									unspidered_file_list.Add(hreflink)
								Else
									If Not ignorable(ext) And Not (StrComp(ext, "rtf") = 0 Or StrComp(ext, "pdf") = 0 Or StrComp(ext, "txt") = 0) Then unspidered_list.Add(hreflink)
								End If
							Else
								outbound_list.Add(hreflink)
							End If
						End If
					End If
				End If
			End If
		Next

		'It also supports areas
		HTMLTagCollection = Me.ObjDocument3.getElementsByTagName("area")
		Dim OneAreaTag As mshtml.IHTMLAreaElement
		For Each OneAreaTag In HTMLTagCollection
			hreflink = OneAreaTag.href
			hreflink = CanonizeURL1(hreflink)

			hreflink = Replace(hreflink, "&amp;", "&")
			already_contained = False
			If InStr(hreflink, "mailto:") = 0 And InStr(hreflink, "javascript:") = 0 Then
				'first: a little speedup
				already_contained = unspidered_list.Contains(hreflink)
				If Not already_contained Then
					already_contained = spidered_list.Contains(hreflink)
					If Not already_contained Then
						already_contained = outbound_list.Contains(hreflink)
						If Not already_contained Then
							already_contained = spidered_file_list.Contains(hreflink) Or unspidered_file_list.Contains(hreflink) Or failed_list.Contains(hreflink)
						End If
					End If
				End If
				If Not already_contained Then
					If count_only_list.Count = 0 Or in_count_only_list(hreflink) Then
						If Not in_excluded_list(hreflink) Then
							If this_domain(hreflink) Then
								ext = getextension(hreflink)
								If (StrComp(ext, "rtf") = 0 And Me.v_rtf) Or (StrComp(ext, "txt") = 0 And Me.v_txt) Or (StrComp(ext, "pdf") = 0 And Me.v_pdf) Then
									unspidered_file_list.Add(hreflink)
								Else
									If Not ignorable(ext) And Not (StrComp(ext, "rtf") = 0 Or StrComp(ext, "pdf") = 0 Or StrComp(ext, "txt") = 0) Then unspidered_list.Add(hreflink)
								End If
							Else
								outbound_list.Add(hreflink)
							End If
						End If
					End If
				End If
			End If
		Next

		'It also looks for anchor frames
		HTMLTagCollection = Me.ObjDocument3.getElementsByTagName("frame")
		Dim OneFrame As mshtml.IHTMLFrameBase
		For Each OneFrame In HTMLTagCollection
			hreflink = OneFrame.src
			hreflink = CanonizeURL1(hreflink)
			hreflink = Replace(hreflink, "&amp;", "&")

			already_contained = False
			' Frame and iframe sources are checked only for mailto, not for javascript.
			If InStr(hreflink, "mailto:") = 0 Then
				'first: a little speedup
				already_contained = unspidered_list.Contains(hreflink)
				If Not already_contained Then
					already_contained = spidered_list.Contains(hreflink)
					If Not already_contained Then
						already_contained = outbound_list.Contains(hreflink)
						If Not already_contained Then
							already_contained = spidered_file_list.Contains(hreflink) Or unspidered_file_list.Contains(hreflink) Or failed_list.Contains(hreflink)
						End If
					End If
				End If
				If Not already_contained Then
					If count_only_list.Count = 0 Or in_count_only_list(hreflink) Then
						If Not in_excluded_list(hreflink) Then
							If this_domain(hreflink) Then
								ext = getextension(hreflink)
								If (StrComp(ext, "rtf") = 0 And Me.v_rtf) Or (StrComp(ext, "txt") = 0 And Me.v_txt) Or (StrComp(ext, "pdf") = 0 And Me.v_pdf) Then
									unspidered_file_list.Add(hreflink)
								Else
									If Not ignorable(ext) And Not (StrComp(ext, "rtf") = 0 Or StrComp(ext, "pdf") = 0 Or StrComp(ext, "txt") = 0) Then unspidered_list.Add(hreflink)
								End If
							Else
								outbound_list.Add(hreflink)
							End If
						End If
					End If
				End If
			End If
		Next

		'It also looks for iFrames
		HTMLTagCollection = Me.ObjDocument3.getElementsByTagName("iframe")
		Dim OneIFrame As mshtml.IHTMLFrameBase
		For Each OneIFrame In HTMLTagCollection
			hreflink = OneIFrame.src
			hreflink = CanonizeURL1(hreflink)
			hreflink = Replace(hreflink, "&amp;", "&")

			already_contained = False
			If InStr(hreflink, "mailto:") = 0 Then
				'first: a little speedup
				already_contained = unspidered_list.Contains(hreflink)
				If Not already_contained Then
					already_contained = spidered_list.Contains(hreflink)
					If Not already_contained Then
						already_contained = outbound_list.Contains(hreflink)
						If Not already_contained Then
							already_contained = spidered_file_list.Contains(hreflink) Or unspidered_file_list.Contains(hreflink) Or failed_list.Contains(hreflink)
						End If
					End If
				End If
				If Not already_contained Then
					If count_only_list.Count = 0 Or in_count_only_list(hreflink) Then
						If Not in_excluded_list(hreflink) Then
							If this_domain(hreflink) Then
								ext = getextension(hreflink)
								If (StrComp(ext, "rtf") = 0 And Me.v_rtf) Or (StrComp(ext, "txt") = 0 And Me.v_txt) Or (StrComp(ext, "pdf") = 0 And Me.v_pdf) Then
									unspidered_file_list.Add(hreflink)
								Else
									If Not ignorable(ext) And Not (StrComp(ext, "rtf") = 0 Or StrComp(ext, "pdf") = 0 Or StrComp(ext, "txt") = 0) Then unspidered_list.Add(hreflink)
								End If
							Else
								outbound_list.Add(hreflink)
							End If
						End If
					End If
				End If
			End If
		Next
	End Sub
	''' <summary>
	''' True for archive, media, image, executable and several other extensions; crawl1 neither
	''' queues nor records in-domain links that carry them.
	''' </summary>
	Function ignorable(ByVal ext As String) As Boolean
		ext = ext.ToLower
		If StrComp(ext, "zip") = 0 Or StrComp(ext, "rar") = 0 Or StrComp(ext, "avi") = 0 Or StrComp(ext, "flv") = 0 _
			Or StrComp(ext, "mov") = 0 Or StrComp(ext, "mp4") = 0 Or StrComp(ext, "mp3") = 0 Or StrComp(ext, "mpg") = 0 _
			Or StrComp(ext, "rm") = 0 Or StrComp(ext, "swf") = 0 Or StrComp(ext, "wmv") = 0 Or StrComp(ext, "jpg") = 0 _
			Or StrComp(ext, "gif") = 0 Or StrComp(ext, "exe") = 0 Or StrComp(ext, "msi") = 0 Or StrComp(ext, "rar") = 0 _
			Or StrComp(ext, "tar") = 0 Or StrComp(ext, "gz") = 0 Or StrComp(ext, "ppt") = 0 Or StrComp(ext, "bz2") = 0 _
			Or StrComp(ext, "igs") = 0 Or StrComp(ext, "dwg") = 0 Or StrComp(ext, "psf") = 0 Or StrComp(ext, "stp") = 0 _
			Or StrComp(ext, "tif") = 0 Or StrComp(ext, "png") = 0 Or StrComp(ext, "doc") = 0 Or StrComp(ext, "docx") = 0 Then
			Return True
		Else
			Return False
		End If
	End Function
	''' <summary>
	''' Judges the loaded document rather than the string: it counts as html when the body exposes
	''' text, or when its markup contains &lt;frame, since a frameset page can have no text.
	''' </summary>
	Function ishtml(ByVal str As String) As Boolean
		Return Not IsNothing(Me.ObjDocument.body.innerText) Or InStr(LCase(Me.ObjDocument.body.innerHTML), "<frame") > 0
	End Function
	''' <summary>
	''' e.Result throws when the download failed. got_response is still set so the wait loop in
	''' CrawlNext ends, and an empty wcstr then lands the url in failed_list. The download that
	''' Initialize cancels after a stop can complete during the next wait, and is ignored.
	''' </summary>
	Private Sub get_html_async(ByVal sender As Object, ByVal e As System.Net.DownloadStringCompletedEventArgs)
		' A cancelled download leaves got_response unchanged, so a waiting CrawlNext keeps waiting
		' for its own request.
		If e.Cancelled Then Return
		Try
			Me.wcstr = e.Result
			Me.got_response = True
		Catch ex As Exception
			Me.wcstr = ""
			Me.got_response = True
			utils.writelog(ex.Message + vbCrLf & ex.StackTrace)
		End Try
	End Sub
	Function CanonizeURL1(ByVal url As String) As String
		Dim posicion As Integer
		Dim p As String = ""
		posicion = InStr(url, "about:blank")
		If posicion = 1 Then url = Mid(url, 12)
		posicion = InStr(url, "about:")
		If posicion = 1 Then url = Mid(url, 7)
		If Me.LastHtml.Length = 0 Then
			If StrComp(Mid(url, 1, 5), "http:") <> 0 And StrComp(Mid(url, 1, 6), "https:") <> 0 Then
				url = "http://" & url
				p = url
			Else
				p = url
			End If
		Else
			p = relative_to_absolute(LastURL, url)
		End If
		p = Replace(p, "|", "%7C")
		Return p
	End Function
	Function relative_to_absolute(ByVal base As String, ByVal reference As String) As String
		'Transforms a relative url into an absolute url
		'Source: https://www.ietf.org/rfc/rfc3986 Section 5.2
		If reference = "" Then Return base
		Dim base_scheme As String
		Dim base_authority As String
		Dim base_path As String
		Dim base_query As String
		Dim base_fragment As String
		Dim ref_scheme As String
		Dim ref_authority As String
		Dim ref_path As String
		Dim ref_query As String
		Dim ref_fragment As String
		Dim t_scheme, t_authority, t_path, t_query, t_fragmento, t_url As String
		obtengo_componentes_url(base, base_scheme, base_authority, base_path, base_query, base_fragment)
		obtengo_componentes_url(reference, ref_scheme, ref_authority, ref_path, ref_query, ref_fragment)
		If ref_scheme.Length > 0 Then
			t_scheme = ref_scheme
			t_authority = ref_authority
			t_path = remove_dot_segments(ref_path)
			t_query = ref_query
		Else
			If ref_authority.Length > 0 Then
				t_authority = ref_authority
				t_path = remove_dot_segments(ref_path)
				t_query = ref_query
			Else
				If ref_path.Length = 0 Then
					t_path = base_path
					If ref_query.Length > 0 Then
						t_query = ref_query
					Else
						t_query = base_query
					End If
				Else
					If InStr(ref_path, "/") = 1 Then
						t_path = remove_dot_segments(ref_path)
					Else
						t_path = merge(base_path, ref_path)
						t_path = remove_dot_segments(t_path)
					End If
					t_query = ref_query
				End If
				t_authority = base_authority
			End If
			t_scheme = base_scheme
		End If
		t_fragmento = ref_fragment
		t_url = ""
		If t_authority <> "" Then
			If InStr(t_authority, "www.") <> 1 And InStr(base_authority, "www.") = 1 Then
				t_authority = "www." & t_authority
			End If
		End If
		If t_scheme <> "" Then
			t_url = t_scheme & ":"
		Else
			t_url = "http:"
		End If
		If t_authority <> "" Then t_url &= "//" & t_authority
		If InStr(t_path, "/") <> 1 Then
			t_url &= "/" & t_path
		Else
			t_url &= t_path
		End If
		If t_query.Length > 0 Then t_url &= "?" & t_query
		Return t_url
	End Function
	''' <summary>
	''' relative_to_absolute passes it bare paths, which it re-parses only to reach the path part.
	''' It keeps the base path up to and including its last slash and appends the reference:
	''' /dir/page.html and a.html give /dir/a.html. A base path with no slash, such as an empty one,
	''' returns the reference alone.
	''' </summary>
	Function merge(ByVal base As String, ByVal ref As String) As String
		Dim base_scheme As String
		Dim base_authority As String
		Dim base_path As String
		Dim base_query As String
		Dim base_fragment As String
		Dim ref_scheme As String
		Dim ref_authority As String
		Dim ref_path As String
		Dim ref_query As String
		Dim ref_fragment As String
		obtengo_componentes_url(base, base_scheme, base_authority, base_path, base_query, base_fragment)
		obtengo_componentes_url(ref, ref_scheme, ref_authority, ref_path, ref_query, ref_fragment)
		If base_authority.Length > 0 And base_path.Length = 0 Then
			Return "/" & ref_path
		Else
			Dim posicion As Integer = InStrRev(base_path, "/")
			If posicion = 0 Then
				Return ref_path
			Else
				Return Mid(base_path, 1, posicion) & ref_path
			End If
		End If
	End Function
	''' <summary>
	''' Consumes the input one segment at a time: leading ../ and ./ are dropped, /./ collapses to
	''' /, and /../ collapses to / while removing the last segment already written out. Other
	''' segments move to the output up to the next slash. Tracing /dir/../img/x.html: /dir goes out,
	''' /../ removes it, then /img and /x.html go out, giving /img/x.html. A .. above the root finds
	''' no slash in the output and removes nothing.
	''' </summary>
	Function remove_dot_segments(ByVal path As String)
		Dim input_buffer As String
		input_buffer = path
		Dim output_buffer As String
		Dim posicion As Integer
		While input_buffer.Length > 0
			If InStr(input_buffer, "../") = 1 Or InStr(input_buffer, "./") = 1 Then
				If InStr(input_buffer, "../") = 1 Then
					input_buffer = input_buffer.Remove(0, 3)
				Else
					input_buffer = input_buffer.Remove(0, 2)
				End If
			ElseIf InStr(input_buffer, "/./") = 1 Or input_buffer = "/." Then
				If InStr(input_buffer, "/./") = 1 Then
					input_buffer = input_buffer.Remove(0, 3)
				Else
					input_buffer = input_buffer.Remove(0, 2)
				End If
				input_buffer = "/" & input_buffer
			ElseIf InStr(input_buffer, "/../") = 1 Or input_buffer = "/.." Then
				If InStr(input_buffer, "/../") = 1 Then
					input_buffer = input_buffer.Remove(0, 4)
				Else
					input_buffer = input_buffer.Remove(0, 3)
				End If
				input_buffer = "/" & input_buffer
				posicion = InStrRev(output_buffer, "/")
				If posicion > 0 Then output_buffer = output_buffer.Remove(posicion - 1, output_buffer.Length - posicion + 1)
			ElseIf input_buffer = "." Or input_buffer = ".." Then
				If InStr(input_buffer, ".") = 1 Then
					input_buffer = input_buffer.Remove(0, 1)
				Else
					input_buffer = input_buffer.Remove(0, 2)
				End If
				posicion = InStrRev(output_buffer, "/")
			Else
				posicion = InStr(2, input_buffer, "/")
				If posicion > 0 Then
					output_buffer &= Mid(input_buffer, 1, posicion - 1)
					input_buffer = input_buffer.Remove(0, posicion - 1)
				Else
					output_buffer &= input_buffer
					input_buffer = ""
				End If
			End If
		End While
		Return output_buffer
	End Function
	Sub obtengo_componentes_url(ByVal url As String, ByRef scheme As String, ByRef authority As String, ByRef path As String, ByRef query As String, ByRef fragment As String)
		scheme = ""
		authority = ""
		path = ""
		query = ""
		fragment = ""
		Dim posicion As Integer = InStr(url, ":")
		If posicion > 0 AndAlso Regex.IsMatch(Mid(url, 1, posicion - 1), "^[A-Za-z][A-Za-z0-9+.-]*$") Then
			scheme = Mid(url, 1, posicion - 1)
			url = Mid(url, posicion + 1)
		End If
		posicion = InStr(url, "//")
		If posicion = 1 Then
			url = Mid(url, posicion + 2)
			posicion = InStr(url, "/")
			If posicion > 0 Then
				authority = Mid(url, 1, posicion - 1)
				url = Mid(url, posicion)
			Else
				authority = url
				url = ""
			End If
		Else 'this is for cases like www.google.ca
			posicion = InStr(url, "www")
			If posicion = 1 Then
				posicion = InStr(url, "/")
				If posicion > 0 Then
					authority = Mid(url, 1, posicion - 1)
					url = Mid(url, posicion)
				Else
					authority = url
					url = ""
				End If
			End If
		End If
		Dim query_pos As Integer = InStr(url, "?")
		Dim fragment_pos As Integer = InStr(url, "#")
		If query_pos = 0 And fragment_pos = 0 Then
			path = url
		ElseIf query_pos <> 0 And fragment_pos = 0 Then
			path = Mid(url, 1, query_pos - 1)
			query = Mid(url, query_pos + 1)
		ElseIf query_pos <> 0 And fragment_pos <> 0 Then
			If query_pos < fragment_pos Then
				path = Mid(url, 1, query_pos - 1)
				query = Mid(url, query_pos + 1, fragment_pos - query_pos - 1)
				fragment = Mid(url, fragment_pos + 1)
			Else
				' The "?" lies inside the fragment, so there is no query.
				path = Mid(url, 1, fragment_pos - 1)
				fragment = Mid(url, fragment_pos + 1)
			End If
		ElseIf query_pos = 0 And fragment_pos <> 0 Then
			path = Mid(url, 1, fragment_pos - 1)
			fragment = Mid(url, fragment_pos + 1)
		End If
	End Sub

	Private Function this_domain(ByVal url As String) As Boolean
		Dim posicion As Integer = InStr(url, "://")
		If posicion > 0 Then
			Dim url_dominio As String = Mid(url, posicion + 3)
			If InStr(url_dominio, Domain) = 1 Then Return True
		End If
		Return False
	End Function
	''' <summary>
	''' True when any pattern matches anywhere in the url; in_count_only_list below works the same
	''' way on its own patterns.
	''' </summary>
	Private Function in_excluded_list(ByVal url As String) As Boolean
		Dim i As Integer
		For i = 0 To excluded_list.Count - 1
			If Regex.IsMatch(url, excluded_list(i)) Then Return True
		Next i
		Return False
	End Function
	Private Function in_count_only_list(ByVal url As String) As Boolean
		Dim i As Integer
		For i = 0 To count_only_list.Count - 1
			If Regex.IsMatch(url, count_only_list(i)) Then Return True
		Next i
		Return False
	End Function
	''' <summary>
	''' Follows up to 8 redirects with HEAD requests, handling each hop itself instead of letting
	''' the request follow it. A 301, 302, 303 or 307 replaces the url with the Location header,
	''' resolved against the current url when it lacks ://. A 200, any other status, an empty
	''' Location or any error ends the chase and returns the latest location. HttpWebRequest raises
	''' WebException for error statuses, so a 404 at the first hop returns the url unchanged.
	''' </summary>
	Function getRedirection(ByVal url As String) As String
		Dim maxRedirects = 8, count = maxRedirects
		Dim response As HttpWebResponse = Nothing
		Dim location = url
		While count > 0
			Try
				Dim request = CType(WebRequest.Create(New Uri(Me.CanonizeURL1(url))), HttpWebRequest)
				request.Method = "HEAD"
				request.AllowAutoRedirect = False
				' ServicePointManager.SecurityProtocol is process-wide, so this also sets the TLS
				' versions for the web client's later downloads.
				System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls Or System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls12
				response = CType(request.GetResponse(), HttpWebResponse)
				Select Case response.StatusCode
					Case HttpStatusCode.OK
						Return location
					Case HttpStatusCode.MovedPermanently, HttpStatusCode.Found, HttpStatusCode.SeeOther, HttpStatusCode.TemporaryRedirect
						location = response.Headers.Get("Location")
						If location = "" Then Return url
						If location.IndexOf("://", StringComparison.Ordinal) = -1 Then
							Dim uri As New Uri(New Uri(Me.CanonizeURL1(url)), location)
							location = uri.ToString()
						End If
					Case HttpStatusCode.NotModified, HttpStatusCode.Unused
						'NotModified = 304,	Summary: Indicates that the client's cached copy is up to date. The contents of the resource are not transferred.
						'Unused = 306, Summary: Indicates that the requested resource is not available.
						Return location
					Case Else
						Return location
				End Select
				' Reached only for redirect statuses; the next hop requests the new location.
				url = location
			Catch ex1 As System.Net.WebException
				Return location
			Catch ex2 As Exception
				Return location
			Finally
				' The Finally block also runs on every Return inside the Try, so the response is
				' closed and one of the 8 hops is used up whichever way the hop ends.
				If response IsNot Nothing Then response.Close()
				count -= 1
			End Try
		End While
		' Reached after 8 redirects; the last Location is returned without being requested.
		Return location
	End Function


	''' <summary>
	''' COM result codes, typed for the PreserveSig methods of IPersistStreamInit below.
	''' </summary>
	Public Enum HRESULT As Integer
		S_OK = 0
		S_FALSE = 1
		E_NOTIMPL = &H80004001
		E_INVALIDARG = &H80070057
		E_NOINTERFACE = &H80004002
		E_FAIL = &H80004005
		E_UNEXPECTED = &H8000FFFF
	End Enum

	''' <summary>
	''' Managed declaration of a COM interface: the Guid attribute gives its interface identifier,
	''' and InterfaceIsIUnknown lays it out as a plain IUnknown vtable.
	''' </summary>
	<ComImport(), Guid("0000010c-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), ComVisible(True)> _
	Public Interface IPersist
		Sub GetClassID(ByRef pClassID As Guid)
	End Interface

	<ComImport(), Guid("7FD52380-4E07-101B-AE2D-08002B2EC713"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown), ComVisible(True)> _
	Public Interface IPersistStreamInit
		Inherits IPersist
		''' <summary>
		''' Shadows redeclares the inherited method so that it keeps its vtable slot ahead of the
		''' derived interface's own methods, as COM interop requires.
		''' </summary>
		Shadows Sub GetClassID(ByRef pClassID As Guid)
		''' <summary>
		''' PreserveSig hands back the COM result as the return value instead of turning failures
		''' into exceptions.
		''' </summary>
		<PreserveSig()> _
		Function IsDirty() As Integer

		<PreserveSig()> _
		Function Load(ByVal pstm As IStream) As HRESULT
		<PreserveSig()> _
		Function Save(ByVal pstm As IStream, <MarshalAs(UnmanagedType.Bool)> ByVal fClearDirty As Boolean) As HRESULT
		<PreserveSig()> _
		Function GetSizeMax(<[In](), Out(), MarshalAs(UnmanagedType.U8)> ByRef pcbSize As Long) As HRESULT
		<PreserveSig()> _
		Function InitNew() As HRESULT
	End Interface

End Class

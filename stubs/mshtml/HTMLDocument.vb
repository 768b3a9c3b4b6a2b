' Stand-in for the COM interop library mshtml (Internet Explorer's HTML engine), which does not
' exist off Windows: an HTML document that parses what is written to it with HtmlAgilityPack.
Imports System.Text.RegularExpressions
Imports HtmlAgilityPack

Public Class HTMLDocument
    Implements IHTMLDocument2, IHTMLDocument3

    Private ReadOnly markup As New System.Text.StringBuilder
    Private doc As New HtmlAgilityPack.HtmlDocument

    ''' <summary>
    ''' Starts a new, empty document. The arguments are accepted and not used.
    ''' </summary>
    Public Function open(ByVal url As String, Optional ByVal name As Object = Nothing, Optional ByVal features As Object = Nothing, Optional ByVal replace As Object = Nothing) As Object Implements IHTMLDocument2.open
        markup.Clear()
        doc = New HtmlAgilityPack.HtmlDocument
        Return Me
    End Function

    ''' <summary>
    ''' Adds the given text to the markup and parses the whole of it again.
    ''' </summary>
    Public Sub write(ParamArray ByVal psarray() As Object) Implements IHTMLDocument2.write
        For Each text As Object In psarray
            markup.Append(text)
        Next
        doc = New HtmlAgilityPack.HtmlDocument
        doc.LoadHtml(markup.ToString)
    End Sub

    ''' <summary>
    ''' The markup stays readable after close, until the next open.
    ''' </summary>
    Public Sub close() Implements IHTMLDocument2.close
    End Sub

    ''' <summary>
    ''' Does nothing, as in the library it stands in for.
    ''' </summary>
    Public Sub clear() Implements IHTMLDocument2.clear
    End Sub

    Public ReadOnly Property title() As String Implements IHTMLDocument2.title
        Get
            Dim node As HtmlNode = doc.DocumentNode.SelectSingleNode("//title")
            If node Is Nothing Then Return ""
            Return If(New HTMLElementClass(node).innerText, "")
        End Get
    End Property

    ''' <summary>
    ''' The body element, or the whole document where there is none (a frameset page).
    ''' </summary>
    Public ReadOnly Property body() As IHTMLElement Implements IHTMLDocument2.body
        Get
            Return New HTMLElementClass(If(doc.DocumentNode.SelectSingleNode("//body"), doc.DocumentNode))
        End Get
    End Property

    Public ReadOnly Property all() As IHTMLElementCollection Implements IHTMLDocument2.all
        Get
            Return New HTMLElementCollection(doc.DocumentNode.Descendants.Where(Function(n) n.NodeType = HtmlNodeType.Element))
        End Get
    End Property

    Public Function getElementsByTagName(ByVal v As String) As IHTMLElementCollection Implements IHTMLDocument3.getElementsByTagName
        Return New HTMLElementCollection(doc.DocumentNode.Descendants(v.ToLower))
    End Function

    Public ReadOnly Property documentElement() As IHTMLElement Implements IHTMLDocument3.documentElement
        Get
            Return New HTMLElementClass(If(doc.DocumentNode.Element("html"), doc.DocumentNode))
        End Get
    End Property
End Class

Public Class HTMLDocumentClass
    Inherits HTMLDocument
End Class

Friend Class HTMLElementCollection
    Implements IHTMLElementCollection

    Private ReadOnly nodes As IEnumerable(Of HtmlNode)

    Public Sub New(ByVal nodes As IEnumerable(Of HtmlNode))
        Me.nodes = nodes
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return nodes.Select(Function(n) New HTMLElementClass(n)).GetEnumerator()
    End Function
End Class

''' <summary>
''' One element, seen through whichever element interface its caller declares.
''' </summary>
Friend Class HTMLElementClass
    Implements IHTMLElement, IHTMLStyle, IHTMLMetaElement, IHTMLImgElement, IHTMLAnchorElement, IHTMLAreaElement, IHTMLFrameBase

    ' Elements after which the text a reader sees breaks to a new line.
    Private Shared ReadOnly blocks As String() = {"address", "blockquote", "br", "caption", "dd", "div", "dl", "dt", "form", "h1", "h2", "h3", "h4", "h5", "h6", "hr", "li", "ol", "p", "pre", "table", "td", "th", "tr", "ul"}
    Private ReadOnly node As HtmlNode

    Public Sub New(ByVal node As HtmlNode)
        Me.node = node
    End Sub

    ''' <summary>
    ''' The text a reader sees, entities decoded, or Nothing where there is no text at all.
    ''' </summary>
    Public ReadOnly Property innerText() As String Implements IHTMLElement.innerText
        Get
            Dim text As New System.Text.StringBuilder
            append_text(node, text)
            Dim str As String = text.ToString.Trim(" "c, vbCr, vbLf)
            If str = "" Then Return Nothing
            Return str
        End Get
    End Property

    Private Shared Sub append_text(ByVal parent As HtmlNode, ByVal text As System.Text.StringBuilder)
        For Each child As HtmlNode In parent.ChildNodes
            If child.NodeType = HtmlNodeType.Text Then
                text.Append(HtmlEntity.DeEntitize(Regex.Replace(child.InnerHtml, "[ \t\r\n\f]+", " ")))
            ElseIf child.NodeType = HtmlNodeType.Element Then
                append_text(child, text)
                If blocks.Contains(child.Name) Then text.Append(vbCrLf)
            End If
        Next
    End Sub

    Public ReadOnly Property innerHTML() As String Implements IHTMLElement.innerHTML
        Get
            Return node.InnerHtml
        End Get
    End Property

    Public ReadOnly Property outerHTML() As String Implements IHTMLElement.outerHTML
        Get
            Return node.OuterHtml
        End Get
    End Property

    Public ReadOnly Property style() As IHTMLStyle Implements IHTMLElement.style
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The display value of the inline style attribute, "" where it has none.
    ''' </summary>
    Public ReadOnly Property display() As String Implements IHTMLStyle.display
        Get
            Dim m As Match = Regex.Match(attribute("style"), "(?:^|;)\s*display\s*:\s*([^;]*)", RegexOptions.IgnoreCase)
            Return m.Groups(1).Value.Trim.ToLower
        End Get
    End Property

    Public ReadOnly Property name() As String Implements IHTMLMetaElement.name
        Get
            Return attribute("name")
        End Get
    End Property

    Public ReadOnly Property content() As String Implements IHTMLMetaElement.content
        Get
            Return attribute("content")
        End Get
    End Property

    Public ReadOnly Property alt() As String Implements IHTMLImgElement.alt
        Get
            If node.Attributes("alt") Is Nothing Then Return Nothing
            Return attribute("alt")
        End Get
    End Property

    Public ReadOnly Property href() As String Implements IHTMLAnchorElement.href, IHTMLAreaElement.href
        Get
            Return attribute("href")
        End Get
    End Property

    Public ReadOnly Property src() As String Implements IHTMLFrameBase.src
        Get
            Return attribute("src")
        End Get
    End Property

    ''' <summary>
    ''' The attribute's value as written, entities decoded; "" where it is missing.
    ''' </summary>
    Private Function attribute(ByVal attribute_name As String) As String
        Return HtmlEntity.DeEntitize(node.GetAttributeValue(attribute_name, ""))
    End Function
End Class

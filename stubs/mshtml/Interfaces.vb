' Stand-in for the COM interop library mshtml (Internet Explorer's HTML engine), which does not
' exist off Windows: the interfaces of it that spider.vb and utils.vb call, and only those members.

Public Interface IHTMLDocument2
    Function open(ByVal url As String, Optional ByVal name As Object = Nothing, Optional ByVal features As Object = Nothing, Optional ByVal replace As Object = Nothing) As Object
    Sub write(ParamArray ByVal psarray() As Object)
    Sub close()
    Sub clear()
    ReadOnly Property title() As String
    ReadOnly Property body() As IHTMLElement
    ReadOnly Property all() As IHTMLElementCollection
End Interface

Public Interface IHTMLDocument3
    Function getElementsByTagName(ByVal v As String) As IHTMLElementCollection
    ReadOnly Property documentElement() As IHTMLElement
End Interface

Public Interface IHTMLElementCollection
    Inherits IEnumerable
End Interface

''' <summary>
''' Every property here is read-only, while in mshtml innerText, innerHTML and outerHTML of
''' IHTMLElement can also be set.
''' </summary>
Public Interface IHTMLElement
    ReadOnly Property innerText() As String
    ReadOnly Property innerHTML() As String
    ReadOnly Property outerHTML() As String
    ReadOnly Property style() As IHTMLStyle
End Interface

Public Interface IHTMLStyle
    ReadOnly Property display() As String
End Interface

Public Interface IHTMLMetaElement
    ReadOnly Property name() As String
    ReadOnly Property content() As String
End Interface

Public Interface IHTMLImgElement
    ReadOnly Property alt() As String
End Interface

Public Interface IHTMLAnchorElement
    ReadOnly Property href() As String
End Interface

Public Interface IHTMLAreaElement
    ReadOnly Property href() As String
End Interface

Public Interface IHTMLFrameBase
    ReadOnly Property src() As String
End Interface

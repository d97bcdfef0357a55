Imports System.Runtime.InteropServices
Imports HtmlAgilityPack

' Stand-in for the htmlfile document of Internet Explorer, which is COM and not here: designMode,
' write and getElementsByTagName(name)(index).innerText. HtmlAgilityPack parses the text.

<ProgId("htmlfile")>
Public Class HtmlFile

    Private ReadOnly _document As New HtmlDocument()
    Private _text As String = String.Empty

    Public Property designMode As String = "Off"

    Public Sub write(text As String)
        _text &= text
        _document.LoadHtml(_text)
    End Sub

    Public Function getElementsByTagName(name As String) As HtmlElements
        Return New HtmlElements(_document.DocumentNode.Descendants(name.ToLowerInvariant()).ToList())
    End Function

End Class

''' <summary>The elements of one tag in document order; Nothing past the last.</summary>
Public Class HtmlElements

    Private ReadOnly _nodes As List(Of HtmlNode)

    Friend Sub New(nodes As List(Of HtmlNode))
        _nodes = nodes
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As HtmlElement
        Get
            Return If(index < _nodes.Count, New HtmlElement(_nodes(index)), Nothing)
        End Get
    End Property

End Class

Public Class HtmlElement

    Private ReadOnly _node As HtmlNode

    Friend Sub New(node As HtmlNode)
        _node = node
    End Sub

    Public ReadOnly Property innerText As String
        Get
            Return HtmlEntity.DeEntitize(_node.InnerText)
        End Get
    End Property

End Class

' Stand-in browser engine for Mono's WebBrowser: the fetched page as a document of elements, parsed by
' HtmlAgilityPack; elements are not laid out, so sizes and scrolling are left at zero.
Imports System.IO
Imports HtmlAgilityPack

Public Class Node
    Implements INode

    ''' <summary>
    ''' Attributes, ChildNodes, Parent and the other tree links of a Node are never set here, so
    ''' they stay Nothing even on a parsed element, whereas a browser DOM fills them from the page.
    ''' </summary>
    Public ReadOnly Property Attributes As IAttributeCollection Implements INode.Attributes
    Public ReadOnly Property ChildNodes As INodeList Implements INode.ChildNodes
    Public ReadOnly Property FirstChild As INode Implements INode.FirstChild
    Public ReadOnly Property LastChild As INode Implements INode.LastChild
    Public ReadOnly Property LocalName As String Implements INode.LocalName
    Public ReadOnly Property [Next] As INode Implements INode.Next
    Public ReadOnly Property Owner As IDocument Implements INode.Owner
    Public ReadOnly Property Parent As INode Implements INode.Parent
    Public ReadOnly Property Previous As INode Implements INode.Previous
    Public ReadOnly Property Type As NodeType Implements INode.Type
    Public Property Value As String Implements INode.Value
    Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject

    ''' <summary>
    ''' In this stub, this method and the three tree-editing methods below change nothing and return
    ''' Nothing, whereas a browser DOM inserts, replaces, removes or appends the node and returns
    ''' it.
    ''' </summary>
    Public Function InsertBefore(newChild As INode, refChild As INode) As INode Implements INode.InsertBefore
        Return Nothing
    End Function
    Public Function ReplaceChild(newChild As INode, oldChild As INode) As INode Implements INode.ReplaceChild
        Return Nothing
    End Function
    Public Function RemoveChild(child As INode) As INode Implements INode.RemoveChild
        Return Nothing
    End Function
    Public Function AppendChild(child As INode) As INode Implements INode.AppendChild
        Return Nothing
    End Function
    Public Sub FireEvent(eventName As String) Implements INode.FireEvent
    End Sub
    Public Overrides Function GetHashCode() As Integer Implements INode.GetHashCode
        Return MyBase.GetHashCode()
    End Function
    Public Overrides Function Equals(obj As Object) As Boolean Implements INode.Equals
        Return MyBase.Equals(obj)
    End Function
    ''' <summary>
    ''' Handlers passed to this stub are dropped, and none of the events below is ever raised,
    ''' whereas a browser DOM calls attached handlers when the event fires.
    ''' </summary>
    Public Sub AttachEventHandler(eventName As String, handler As EventHandler) Implements INode.AttachEventHandler
    End Sub
    Public Sub DetachEventHandler(eventName As String, handler As EventHandler) Implements INode.DetachEventHandler
    End Sub
    Public Sub AttachEventHandler(eventName As String, handler As [Delegate]) Implements INode.AttachEventHandler
    End Sub
    Public Sub DetachEventHandler(eventName As String, handler As [Delegate]) Implements INode.DetachEventHandler
    End Sub

    Public Event Click As NodeEventHandler Implements INode.Click
    Public Event DoubleClick As NodeEventHandler Implements INode.DoubleClick
    Public Event KeyDown As NodeEventHandler Implements INode.KeyDown
    Public Event KeyPress As NodeEventHandler Implements INode.KeyPress
    Public Event KeyUp As NodeEventHandler Implements INode.KeyUp
    Public Event MouseDown As NodeEventHandler Implements INode.MouseDown
    Public Event MouseEnter As NodeEventHandler Implements INode.MouseEnter
    Public Event MouseLeave As NodeEventHandler Implements INode.MouseLeave
    Public Event MouseMove As NodeEventHandler Implements INode.MouseMove
    Public Event MouseOver As NodeEventHandler Implements INode.MouseOver
    Public Event MouseUp As NodeEventHandler Implements INode.MouseUp
    Public Event OnFocus As NodeEventHandler Implements INode.OnFocus
    Public Event OnBlur As NodeEventHandler Implements INode.OnBlur
End Class

Public Class Document
    Inherits Node
    Implements IDocument

    Public Sub New(html As String)
        Dim page As New HtmlDocument()
        page.OptionOutputOriginalCase = True
        page.LoadHtml(html)
        DocumentElement = New Element(page.DocumentNode)
    End Sub

    Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
    Public ReadOnly Property Active As IElement Implements IDocument.Active
    Public Property ActiveLinkColor As String Implements IDocument.ActiveLinkColor
    Public ReadOnly Property Anchors As IElementCollection Implements IDocument.Anchors
    Public ReadOnly Property Applets As IElementCollection Implements IDocument.Applets
    Public Property Background As String Implements IDocument.Background
    Public Property BackColor As String Implements IDocument.BackColor
    ''' <summary>
    ''' Body, Url, Title and the other document properties are never filled from the parsed page
    ''' here, so they stay Nothing, whereas a browser gives the page's values.
    ''' </summary>
    Public ReadOnly Property Body As IElement Implements IDocument.Body
    Public Property Charset As String Implements IDocument.Charset
    Public Property Cookie As String Implements IDocument.Cookie
    Public ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
    Public ReadOnly Property Domain As String Implements IDocument.Domain
    Public Property ForeColor As String Implements IDocument.ForeColor
    Public ReadOnly Property Forms As IElementCollection Implements IDocument.Forms
    Public ReadOnly Property Images As IElementCollection Implements IDocument.Images
    Public ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
    Public Property LinkColor As String Implements IDocument.LinkColor
    Public ReadOnly Property Links As IElementCollection Implements IDocument.Links
    Public ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
    Public Property Title As String Implements IDocument.Title
    Public ReadOnly Property Url As String Implements IDocument.Url
    Public Property VisitedLinkColor As String Implements IDocument.VisitedLinkColor
    Public ReadOnly Property Window As IWindow Implements IDocument.Window

    Public Function GetElementsByTagName(tagName As String) As IElementCollection Implements IDocument.GetElementsByTagName
        Return DocumentElement.GetElementsByTagName(tagName)
    End Function
    Public Function CreateAttribute(name As String) As IAttribute Implements IDocument.CreateAttribute
        Return Nothing
    End Function
    Public Function CreateElement(tagName As String) As IElement Implements IDocument.CreateElement
        Return Nothing
    End Function
    ''' <summary>
    ''' In this stub the lookup always gives Nothing, even when the page has an element with that
    ''' id, whereas a browser DOM returns that element.
    ''' </summary>
    Public Function GetElementById(id As String) As IElement Implements IDocument.GetElementById
        Return Nothing
    End Function
    Public Function GetElement(x As Integer, y As Integer) As IElement Implements IDocument.GetElement
        Return Nothing
    End Function
    Public Sub Write(text As String) Implements IDocument.Write
    End Sub
    ''' <summary>
    ''' No script is run here and Nothing comes back, whereas a browser engine runs the script in
    ''' the page.
    ''' </summary>
    Public Function InvokeScript(script As String) As String Implements IDocument.InvokeScript
        Return Nothing
    End Function
    Public Function DocumentHashCode() As Integer Implements IDocument.GetHashCode
        Return GetHashCode()
    End Function

    Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped
End Class

Public Class Element
    Inherits Node
    Implements IElement

    Private ReadOnly html As HtmlNode

    Public Sub New(node As HtmlNode)
        html = node
        InnerText = node.InnerText
        OuterText = node.InnerText
        OuterHTML = node.OuterHtml
    End Sub

    Public Property InnerText As String Implements IElement.InnerText
    Public Property OuterText As String Implements IElement.OuterText
    ''' <summary>
    ''' InnerHTML is never set by the constructor and stays Nothing, whereas a browser gives the
    ''' markup inside the element.
    ''' </summary>
    Public Property InnerHTML As String Implements IElement.InnerHTML
    Public Property OuterHTML As String Implements IElement.OuterHTML
    Public ReadOnly Property All As IElementCollection Implements IElement.All
    Public ReadOnly Property Children As IElementCollection Implements IElement.Children
    Public ReadOnly Property ClientWidth As Integer Implements IElement.ClientWidth
    Public ReadOnly Property ClientHeight As Integer Implements IElement.ClientHeight
    Public ReadOnly Property ScrollHeight As Integer Implements IElement.ScrollHeight
    Public ReadOnly Property ScrollWidth As Integer Implements IElement.ScrollWidth
    Public Property ScrollLeft As Integer Implements IElement.ScrollLeft
    Public Property ScrollTop As Integer Implements IElement.ScrollTop
    Public ReadOnly Property OffsetHeight As Integer Implements IElement.OffsetHeight
    Public ReadOnly Property OffsetWidth As Integer Implements IElement.OffsetWidth
    Public ReadOnly Property OffsetLeft As Integer Implements IElement.OffsetLeft
    Public ReadOnly Property OffsetTop As Integer Implements IElement.OffsetTop
    Public ReadOnly Property OffsetParent As IElement Implements IElement.OffsetParent
    Public Property Style As String Implements IElement.Style
    Public Property TabIndex As Integer Implements IElement.TabIndex
    ''' <summary>
    ''' TagName is never set and stays Nothing, whereas a browser DOM gives the element's tag name.
    ''' </summary>
    Public ReadOnly Property TagName As String Implements IElement.TagName
    Public Property Disabled As Boolean Implements IElement.Disabled
    Public ReadOnly Property ContentStream As Stream Implements IElement.ContentStream

    Public Function GetElementsByTagName(tagName As String) As IElementCollection Implements IElement.GetElementsByTagName
        Return New ElementCollection(html.Descendants(tagName))
    End Function
    Public Overloads Function AppendChild(child As IElement) As IElement Implements IElement.AppendChild
        Return Nothing
    End Function
    Public Sub Blur() Implements IElement.Blur
    End Sub
    Public Sub Focus() Implements IElement.Focus
    End Sub
    ''' <summary>
    ''' HasAttribute always gives False and GetAttribute always gives Nothing in this stub, whatever
    ''' the markup holds, whereas a browser reads the attribute from the element.
    ''' </summary>
    Public Function HasAttribute(name As String) As Boolean Implements IElement.HasAttribute
        Return False
    End Function
    Public Function GetAttribute(name As String) As String Implements IElement.GetAttribute
        Return Nothing
    End Function
    Public Sub SetAttribute(name As String, value As String) Implements IElement.SetAttribute
    End Sub
    Public Sub ScrollIntoView(alignWithTop As Boolean) Implements IElement.ScrollIntoView
    End Sub
    Public Function ElementHashCode() As Integer Implements IElement.GetHashCode
        Return GetHashCode()
    End Function
End Class

Public Class ElementCollection
    Inherits ArrayList
    Implements IElementCollection

    Public Sub New(nodes As IEnumerable(Of HtmlNode))
        For Each node As HtmlNode In nodes
            Add(New Element(node))
        Next
    End Sub

    Public Property ElementItem(index As Integer) As IElement Implements IElementCollection.Item
        Get
            Return CType(Item(index), IElement)
        End Get
        Set(value As IElement)
            Item(index) = value
        End Set
    End Property
    Public Property NodeItem(index As Integer) As INode Implements INodeList.Item
        Get
            Return CType(Item(index), INode)
        End Get
        Set(value As INode)
            Item(index) = value
        End Set
    End Property
    Public Function ElementsHashCode() As Integer Implements IElementCollection.GetHashCode, INodeList.GetHashCode
        Return GetHashCode()
    End Function
End Class

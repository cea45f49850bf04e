' Stand-in for the DOM of a page that the engine stand-in (Browser) has loaded: one class is both the
' document and each of its elements, over HtmlAgilityPack's nodes.
Imports HtmlAgilityPack
Imports Mono.WebBrowser.DOM

''' <summary>
''' Stands in for Mono.WebBrowser's page and element objects as thin wrappers over HtmlAgilityPack
''' nodes: only lookup by id or tag, attributes, inner text and a form submit do anything, and all
''' the other members are empty, so they return Nothing, zero or False where a real DOM gives real
''' values (TagName, Body and Title among them).
''' </summary>
Public Class Element
    Implements IDocument, IElement

    Private ReadOnly browser As Browser
    Private ReadOnly node As HtmlNode
    Private ReadOnly page As Element

    ' The page at url.
    Public Sub New(browser As Browser, url As String, html As String)
        Dim document As New HtmlDocument()
        document.LoadHtml(html)
        Me.browser = browser
        Me.Url = url
        node = document.DocumentNode
        page = Me
    End Sub

    Private Sub New(page As Element, node As HtmlNode)
        Me.page = page
        Me.node = node
    End Sub

    Public ReadOnly Property Url As String Implements IDocument.Url

    Public ReadOnly Property Owner As IDocument Implements INode.Owner
        Get
            Return page
        End Get
    End Property

    Public Function GetElementById(id As String) As IElement Implements IDocument.GetElementById
        Dim found As HtmlNode = node.OwnerDocument.GetElementbyId(id)
        Return If(found Is Nothing, Nothing, New Element(page, found))
    End Function

    Public Function GetElementsByTagName(name As String) As IElementCollection Implements IDocument.GetElementsByTagName, IElement.GetElementsByTagName
        Dim list As New Elements()
        For Each found As HtmlNode In node.Descendants(name)
            list.Add(New Element(page, found))
        Next
        Return list
    End Function

    Public ReadOnly Property Forms As IElementCollection Implements IDocument.Forms
        Get
            Return GetElementsByTagName("form")
        End Get
    End Property

    ' "" for a missing attribute.
    Public Function GetAttribute(name As String) As String Implements IElement.GetAttribute
        Return node.GetAttributeValue(name, "")
    End Function

    Public Sub SetAttribute(name As String, value As String) Implements IElement.SetAttribute
        node.SetAttributeValue(name, value)
    End Sub

    ''' <summary>
    ''' Setting InnerText is ignored here; a real DOM element replaces its content with the text.
    ''' </summary>
    Public Property InnerText As String Implements IElement.InnerText
        Get
            Return node.InnerText
        End Get
        Set(value As String)
        End Set
    End Property

    ' Mono's HtmlElement.InvokeMember("submit") hands the form's document "eval ('submit()');": the
    ' page's form is posted to its action with its named inputs.
    Public Function InvokeScript(script As String) As String Implements IDocument.InvokeScript
        ' Any other script is not run and yields Nothing, unlike a real engine, which runs it.
        If script = "eval ('submit()');" Then
            Dim form As HtmlNode = node.Descendants("form").First()
            Dim fields = From input In form.Descendants("input") Where input.GetAttributeValue("name", "") <> ""
                         Select input.GetAttributeValue("name", "") & "=" & Uri.EscapeDataString(input.GetAttributeValue("value", ""))
            browser.Open(New Uri(New Uri(Url), form.GetAttributeValue("action", "")).ToString(), String.Join("&", fields))
        End If
        Return Nothing
    End Function

    Public Overrides Function GetHashCode() As Integer Implements IDocument.GetHashCode, IElement.GetHashCode, INode.GetHashCode
        Return node.GetHashCode()
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean Implements INode.Equals
        Return MyBase.Equals(obj)
    End Function

    Public Function CreateAttribute(name As String) As IAttribute Implements IDocument.CreateAttribute : End Function
    Public Function CreateElement(tagName As String) As IElement Implements IDocument.CreateElement : End Function
    Public Function GetElement(x As Integer, y As Integer) As IElement Implements IDocument.GetElement : End Function
    Public Sub Write(text As String) Implements IDocument.Write : End Sub
    Public Property Active As IElement Implements IDocument.Active
    Public Property ActiveLinkColor As String Implements IDocument.ActiveLinkColor
    Public Property Anchors As IElementCollection Implements IDocument.Anchors
    Public Property Applets As IElementCollection Implements IDocument.Applets
    Public Property BackColor As String Implements IDocument.BackColor
    Public Property Background As String Implements IDocument.Background
    Public Property Body As IElement Implements IDocument.Body
    Public Property Charset As String Implements IDocument.Charset
    Public Property Cookie As String Implements IDocument.Cookie
    Public Property DocType As IDocumentType Implements IDocument.DocType
    Public Property DocumentElement As IElement Implements IDocument.DocumentElement
    Public Property Domain As String Implements IDocument.Domain
    Public Property ForeColor As String Implements IDocument.ForeColor
    Public Property Images As IElementCollection Implements IDocument.Images
    Public Property Implementation As IDOMImplementation Implements IDocument.Implementation
    Public Property LinkColor As String Implements IDocument.LinkColor
    Public Property Links As IElementCollection Implements IDocument.Links
    Public Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
    Public Property Title As String Implements IDocument.Title
    Public Property VisitedLinkColor As String Implements IDocument.VisitedLinkColor
    Public Property Window As IWindow Implements IDocument.Window
    Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped

    Public Function AppendChild(child As IElement) As IElement Implements IElement.AppendChild : End Function
    Public Sub Blur() Implements IElement.Blur : End Sub
    Public Sub Focus() Implements IElement.Focus : End Sub
    Public Function HasAttribute(name As String) As Boolean Implements IElement.HasAttribute : End Function
    Public Sub ScrollIntoView(alignWithTop As Boolean) Implements IElement.ScrollIntoView : End Sub
    Public Property All As IElementCollection Implements IElement.All
    Public Property Children As IElementCollection Implements IElement.Children
    Public Property ClientHeight As Integer Implements IElement.ClientHeight
    Public Property ClientWidth As Integer Implements IElement.ClientWidth
    Public Property ContentStream As IO.Stream Implements IElement.ContentStream
    Public Property Disabled As Boolean Implements IElement.Disabled
    Public Property InnerHTML As String Implements IElement.InnerHTML
    Public Property OffsetHeight As Integer Implements IElement.OffsetHeight
    Public Property OffsetLeft As Integer Implements IElement.OffsetLeft
    Public Property OffsetParent As IElement Implements IElement.OffsetParent
    Public Property OffsetTop As Integer Implements IElement.OffsetTop
    Public Property OffsetWidth As Integer Implements IElement.OffsetWidth
    Public Property OuterHTML As String Implements IElement.OuterHTML
    Public Property OuterText As String Implements IElement.OuterText
    Public Property ScrollHeight As Integer Implements IElement.ScrollHeight
    Public Property ScrollLeft As Integer Implements IElement.ScrollLeft
    Public Property ScrollTop As Integer Implements IElement.ScrollTop
    Public Property ScrollWidth As Integer Implements IElement.ScrollWidth
    Public Property Style As String Implements IElement.Style
    Public Property TabIndex As Integer Implements IElement.TabIndex
    Public Property TagName As String Implements IElement.TagName

    Public Function AppendChild(child As INode) As INode Implements INode.AppendChild : End Function
    Public Sub AttachEventHandler(eventName As String, handler As [Delegate]) Implements INode.AttachEventHandler : End Sub
    Public Sub AttachEventHandler(eventName As String, handler As EventHandler) Implements INode.AttachEventHandler : End Sub
    Public Sub DetachEventHandler(eventName As String, handler As [Delegate]) Implements INode.DetachEventHandler : End Sub
    Public Sub DetachEventHandler(eventName As String, handler As EventHandler) Implements INode.DetachEventHandler : End Sub
    Public Sub FireEvent(eventName As String) Implements INode.FireEvent : End Sub
    Public Function InsertBefore(newChild As INode, refChild As INode) As INode Implements INode.InsertBefore : End Function
    Public Function RemoveChild(child As INode) As INode Implements INode.RemoveChild : End Function
    Public Function ReplaceChild(newChild As INode, oldChild As INode) As INode Implements INode.ReplaceChild : End Function
    Public Property AccessibleObject As IntPtr Implements INode.AccessibleObject
    Public Property Attributes As IAttributeCollection Implements INode.Attributes
    Public Property ChildNodes As INodeList Implements INode.ChildNodes
    Public Property FirstChild As INode Implements INode.FirstChild
    Public Property LastChild As INode Implements INode.LastChild
    Public Property LocalName As String Implements INode.LocalName
    Public Property [Next] As INode Implements INode.Next
    Public Property Parent As INode Implements INode.Parent
    Public Property Previous As INode Implements INode.Previous
    Public Property [Type] As NodeType Implements INode.Type
    Public Property Value As String Implements INode.Value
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
    Public Event OnBlur As NodeEventHandler Implements INode.OnBlur
    Public Event OnFocus As NodeEventHandler Implements INode.OnFocus
End Class

' A list of elements, as Mono's HtmlElementCollection enumerates it.
Public Class Elements
    Inherits ArrayList
    Implements IElementCollection

    ''' <summary>
    ''' The getter returns Nothing for every index, unlike a real element collection, which returns
    ''' the item at that index; only enumeration, inherited from ArrayList, yields the elements.
    ''' </summary>
    Public Property ElementAt(index As Integer) As IElement Implements IElementCollection.Item
        Get
        End Get
        Set(value As IElement)
        End Set
    End Property

    Public Property NodeAt(index As Integer) As INode Implements INodeList.Item
        Get
        End Get
        Set(value As INode)
        End Set
    End Property

    Public Overrides Function GetHashCode() As Integer Implements IElementCollection.GetHashCode, INodeList.GetHashCode
        Return MyBase.GetHashCode()
    End Function
End Class

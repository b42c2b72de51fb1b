' Stand-in for the Telerik.Web.UI controls, written from the site's own usage: the combo box, the
' menu and the search box, each rendered as plain HTML that posts back through ASP.NET.
Namespace Telerik.Web.UI

    ''' <summary>
    ''' Carries no data here; Telerik's version gives the handler the new and old Text and Value of
    ''' the selection.
    ''' </summary>
    Public Class RadComboBoxSelectedIndexChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class RadComboBoxItem
        Private _value As String

        Public Property Text As String = ""
        Public Property Selected As Boolean

        ''' <summary>The item's text when no value is given.</summary>
        Public Property Value As String
            Get
                If _value Is Nothing Then Return Text
                Return _value
            End Get
            Set(ByVal value As String)
                _value = value
            End Set
        End Property
    End Class

    ''' <summary>A select box; the chosen item is kept in view state and posted back by the browser.</summary>
    <ParseChildren(True), PersistChildren(False)>
    Public Class RadComboBox
        Inherits WebControl
        Implements IPostBackDataHandler

        Public Event SelectedIndexChanged As EventHandler(Of RadComboBoxSelectedIndexChangedEventArgs)

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property Items As New Collection(Of RadComboBoxItem)

        Public Property AutoPostBack As Boolean
            Get
                Return ViewState("AutoPostBack") = True
            End Get
            Set(ByVal value As Boolean)
                ViewState("AutoPostBack") = value
            End Set
        End Property

        Private Property Index As Integer
            Get
                If ViewState("Index") IsNot Nothing Then Return ViewState("Index")
                For i As Integer = 0 To Items.Count - 1
                    If Items(i).Selected Then Return i
                Next
                Return 0
            End Get
            Set(ByVal value As Integer)
                ViewState("Index") = value
            End Set
        End Property

        Public Property SelectedValue As String
            Get
                If Index < Items.Count Then Return Items(Index).Value
                Return ""
            End Get
            Set(ByVal value As String)
                For i As Integer = 0 To Items.Count - 1
                    If Items(i).Value = value Then Index = i : Exit For
                Next
            End Set
        End Property

        ''' <summary>
        ''' A native select element is rendered, so the typed filtering and custom drop-down of
        ''' Telerik's RadComboBox, which renders its own input and list, are absent.
        ''' </summary>
        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Select
            End Get
        End Property

        Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            If AutoPostBack Then writer.AddAttribute(HtmlTextWriterAttribute.Onchange, Page.ClientScript.GetPostBackEventReference(Me, ""))
            MyBase.AddAttributesToRender(writer)
        End Sub

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            For i As Integer = 0 To Items.Count - 1
                writer.AddAttribute(HtmlTextWriterAttribute.Value, Items(i).Value)
                If i = Index Then writer.AddAttribute(HtmlTextWriterAttribute.Selected, "selected")
                writer.RenderBeginTag(HtmlTextWriterTag.Option)
                writer.WriteEncodedText(Items(i).Text)
                writer.RenderEndTag()
            Next
        End Sub

        Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            For i As Integer = 0 To Items.Count - 1
                If Items(i).Value = postCollection(postDataKey) Then
                    If i = Index Then Return False
                    Index = i
                    Return True
                End If
            Next
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
            RaiseEvent SelectedIndexChanged(Me, New RadComboBoxSelectedIndexChangedEventArgs())
        End Sub
    End Class

    Public Class RadMenuEventArgs
        Inherits EventArgs

        Public Sub New(ByVal item As RadMenuItem)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As RadMenuItem
    End Class

    <ParseChildren(True)>
    Public Class RadMenuItem
        Public Property Text As String = ""
        Public Property Value As String = ""
        Public Property Enabled As Boolean = True
        Public Property NavigateUrl As String = ""

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property Items As New Collection(Of RadMenuItem)
    End Class

    ''' <summary>
    ''' Nested lists of links. A click posts back with the item's index path (e.g. "0:2") as the
    ''' event argument, which raises ItemClick for that item.
    ''' </summary>
    <ParseChildren(True), PersistChildren(False)>
    Public Class RadMenu
        Inherits WebControl
        Implements IPostBackEventHandler

        Public Event ItemClick As EventHandler(Of RadMenuEventArgs)

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property Items As New Collection(Of RadMenuItem)

        Public Function FindItemByText(ByVal text As String) As RadMenuItem
            Return Find(Items, text)
        End Function

        Private Shared Function Find(ByVal items As Collection(Of RadMenuItem), ByVal text As String) As RadMenuItem
            For Each item As RadMenuItem In items
                If item.Text = text Then Return item
                Dim found As RadMenuItem = Find(item.Items, text)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Ul
            End Get
        End Property

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            RenderItems(writer, Items, "")
        End Sub

        Private Sub RenderItems(ByVal writer As HtmlTextWriter, ByVal items As Collection(Of RadMenuItem), ByVal prefix As String)
            For i As Integer = 0 To items.Count - 1
                Dim item As RadMenuItem = items(i)
                writer.RenderBeginTag(HtmlTextWriterTag.Li)
                If item.Enabled Then
                    writer.AddAttribute(HtmlTextWriterAttribute.Href, If(item.NavigateUrl <> "", ResolveClientUrl(item.NavigateUrl), Page.ClientScript.GetPostBackClientHyperlink(Me, prefix & i)))
                    writer.RenderBeginTag(HtmlTextWriterTag.A)
                Else
                    writer.RenderBeginTag(HtmlTextWriterTag.Span)
                End If
                writer.WriteEncodedText(item.Text)
                writer.RenderEndTag()
                If item.Items.Count > 0 Then
                    writer.RenderBeginTag(HtmlTextWriterTag.Ul)
                    RenderItems(writer, item.Items, prefix & i & ":")
                    writer.RenderEndTag()
                End If
                writer.RenderEndTag()
            Next
        End Sub

        Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
            Dim item As RadMenuItem = Nothing
            Dim level As Collection(Of RadMenuItem) = Me.Items
            For Each part As String In eventArgument.Split(":"c)
                item = level(CInt(part))
                level = item.Items
            Next
            RaiseEvent ItemClick(Me, New RadMenuEventArgs(item))
        End Sub
    End Class

    Public Class SearchBoxDropDownSettings
        Public Property Height As Unit
    End Class

    Public Class SearchBoxContext
        Public Property ShowDefaultItem As Boolean
    End Class

    ''' <summary>A text input whose posted value becomes Text; the search options are only read from markup.</summary>
    Public Class RadSearchBox
        Inherits WebControl
        Implements IPostBackDataHandler

        Public Property Text As String
            Get
                Return If(ViewState("Text"), "")
            End Get
            Set(ByVal value As String)
                ViewState("Text") = value
            End Set
        End Property

        Public Property Skin As String
        Public Property ShowSearchButton As Boolean
        Public Property ShowLoadingIcon As Boolean
        Public Property EnableAutoComplete As Boolean
        Public ReadOnly Property DropDownSettings As New SearchBoxDropDownSettings
        Public ReadOnly Property SearchContext As New SearchBoxContext

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Input
            End Get
        End Property

        Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
            writer.AddAttribute(HtmlTextWriterAttribute.Type, "text")
            writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
            writer.AddAttribute(HtmlTextWriterAttribute.Value, Text)
            MyBase.AddAttributesToRender(writer)
        End Sub

        Public Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            ' The posted text is stored, but False means no change is reported and no search event
            ' is raised, unlike Telerik's RadSearchBox, which raises a server-side Search event.
            Text = postCollection(postDataKey)
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub
    End Class

End Namespace

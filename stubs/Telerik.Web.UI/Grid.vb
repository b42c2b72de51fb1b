' Stand-in for the Telerik.Web.UI controls, written from the site's own usage: the data grid.
' On every request (first load and postback) the grid asks for its rows through NeedDataSource in
' its Load step and builds them as table rows, so controls inside the rows are there when their
' postback events are raised; Rebind asks again and rebuilds. Only paging settings are kept in view
' state; the rows come from the data source each time.
Namespace Telerik.Web.UI

    Public Enum GridItemType
        Header
        Item
        AlternatingItem
        NestedView
        Pager
    End Enum

    ''' <summary>
    ''' Carries no data here; Telerik's version also tells the handler why the grid is rebinding
    ''' through its RebindReason property.
    ''' </summary>
    Public Class GridNeedDataSourceEventArgs
        Inherits EventArgs
    End Class

    Public Class GridItemEventArgs
        Inherits EventArgs

        Public Sub New(ByVal item As GridItem)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As GridItem
    End Class

    Public Class GridCommandEventArgs
        Inherits CommandEventArgs

        Public Sub New(ByVal item As GridItem, ByVal args As CommandEventArgs)
            MyBase.New(args)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As GridItem
    End Class

    Public MustInherit Class GridColumn
        Public Property UniqueName As String = ""
        Public Property HeaderText As String = ""

        Friend Overridable ReadOnly Property Key As String
            Get
                Return UniqueName
            End Get
        End Property

        Friend MustOverride Sub InitializeCell(ByVal cell As TableCell, ByVal item As GridDataItem)
    End Class

    Public Class GridBoundColumn
        Inherits GridColumn

        Public Property DataField As String = ""
        Public Property DataFormatString As String = ""

        Friend Overrides ReadOnly Property Key As String
            Get
                Return If(UniqueName = "", DataField, UniqueName)
            End Get
        End Property

        ''' <summary>
        ''' The value is always HTML-encoded here, whereas Telerik's GridBoundColumn encodes only
        ''' when its HtmlEncode property is set, which is off by default.
        ''' </summary>
        Friend Overrides Sub InitializeCell(ByVal cell As TableCell, ByVal item As GridDataItem)
            cell.Text = HttpUtility.HtmlEncode(DataBinder.GetPropertyValue(item.DataItem, DataField, DataFormatString))
        End Sub
    End Class

    <ParseChildren(True)>
    Public Class GridTemplateColumn
        Inherits GridColumn

        <PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(GetType(GridItem))>
        Public Property ItemTemplate As ITemplate

        Friend Overrides Sub InitializeCell(ByVal cell As TableCell, ByVal item As GridDataItem)
            If ItemTemplate IsNot Nothing Then ItemTemplate.InstantiateIn(cell)
        End Sub
    End Class

    ''' <summary>A checkbox per row, posted as the grid's "sel" field with the row index as value.</summary>
    Public Class GridClientSelectColumn
        Inherits GridColumn

        Friend Overrides Sub InitializeCell(ByVal cell As TableCell, ByVal item As GridDataItem)
            Dim grid As Control = cell.NamingContainer.NamingContainer
            cell.Controls.Add(New LiteralControl("<input type=""checkbox"" name=""" & grid.UniqueID & "$sel"" value=""" & item.ItemIndex & """" & If(item.Selected, " checked=""checked""", "") & " />"))
        End Sub
    End Class

    Public Class GridColumnCollection
        Inherits Collection(Of GridColumn)

        Public Function FindByUniqueName(ByVal uniqueName As String) As GridColumn
            For Each column As GridColumn In Me
                If column.Key = uniqueName Then Return column
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>A table row of the grid; its cells are reached by column unique name.</summary>
    Public Class GridItem
        Inherits TableRow
        Implements INamingContainer, IDataItemContainer

        Private ReadOnly _dataItem As Object
        Private ReadOnly _dataItemIndex As Integer
        Friend ReadOnly NamedCells As New Dictionary(Of String, TableCell)

        Friend Sub New(ByVal owner As GridTableView, ByVal type As GridItemType, ByVal index As Integer, ByVal dataItem As Object, ByVal dataItemIndex As Integer)
            OwnerTableView = owner
            ItemType = type
            ItemIndex = index
            _dataItem = dataItem
            _dataItemIndex = dataItemIndex
        End Sub

        Public ReadOnly Property OwnerTableView As GridTableView
        Public ReadOnly Property ItemType As GridItemType
        Public ReadOnly Property ItemIndex As Integer

        Default Public ReadOnly Property Item(ByVal uniqueName As String) As TableCell
            Get
                Return NamedCells(uniqueName)
            End Get
        End Property

        Public ReadOnly Property DataItem As Object Implements IDataItemContainer.DataItem
            Get
                Return _dataItem
            End Get
        End Property

        Private ReadOnly Property DataItemIndex As Integer Implements IDataItemContainer.DataItemIndex
            Get
                Return _dataItemIndex
            End Get
        End Property

        Private ReadOnly Property DisplayIndex As Integer Implements IDataItemContainer.DisplayIndex
            Get
                Return ItemIndex
            End Get
        End Property

        Friend Function AddCell(ByVal cell As TableCell, ByVal uniqueName As String) As TableCell
            Cells.Add(cell)
            If uniqueName <> "" Then NamedCells(uniqueName) = cell
            Return cell
        End Function
    End Class

    Public Class GridDataItem
        Inherits GridItem

        Friend Sub New(ByVal owner As GridTableView, ByVal index As Integer, ByVal dataItem As Object, ByVal dataItemIndex As Integer)
            MyBase.New(owner, If(index Mod 2 = 0, GridItemType.Item, GridItemType.AlternatingItem), index, dataItem, dataItemIndex)
        End Sub

        Public Property Selected As Boolean

        ''' <summary>A command from a button in the row reaches the grid as its ItemCommand.</summary>
        Protected Overrides Function OnBubbleEvent(ByVal source As Object, ByVal args As EventArgs) As Boolean
            If TypeOf args Is CommandEventArgs Then
                RaiseBubbleEvent(Me, New GridCommandEventArgs(Me, DirectCast(args, CommandEventArgs)))
                Return True
            End If
            Return False
        End Function
    End Class

    ''' <summary>The row under a data row that holds the NestedViewTemplate, hidden until expanded.</summary>
    Public Class GridNestedViewItem
        Inherits GridItem

        Friend Sub New(ByVal parent As GridDataItem)
            MyBase.New(parent.OwnerTableView, GridItemType.NestedView, parent.ItemIndex, parent.DataItem, 0)
            ParentItem = parent
        End Sub

        Public ReadOnly Property ParentItem As GridDataItem
    End Class

    ''' <summary>The grid's table settings from the MasterTableView markup, and the items of the last build.</summary>
    <ParseChildren(True)>
    Public Class GridTableView
        Friend ReadOnly Items As New List(Of GridItem)

        <TypeConverter(GetType(StringArrayConverter))>
        Public Property DataKeyNames As String() = New String() {}

        Public ReadOnly Property DataKeyValues As New List(Of DataKey)

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property Columns As New GridColumnCollection

        <PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(GetType(GridNestedViewItem))>
        Public Property NestedViewTemplate As ITemplate

        Public Function GetItems(ByVal ParamArray itemTypes As GridItemType()) As GridItem()
            Return Items.FindAll(Function(i) Array.IndexOf(itemTypes, i.ItemType) >= 0).ToArray()
        End Function

        Public Function GetSelectedItems() As GridDataItem()
            Dim selected As New List(Of GridDataItem)
            For Each item As GridItem In Items
                If TypeOf item Is GridDataItem AndAlso DirectCast(item, GridDataItem).Selected Then selected.Add(item)
            Next
            Return selected.ToArray()
        End Function
    End Class

    <ParseChildren(True), PersistChildren(False)>
    Public Class RadGrid
        Inherits WebControl
        Implements INamingContainer, IPostBackEventHandler

        Private bound As Boolean
        Private ReadOnly table As New Table With {.EnableViewState = False}

        Public Event NeedDataSource As EventHandler(Of GridNeedDataSourceEventArgs)
        Public Event ItemDataBound As EventHandler(Of GridItemEventArgs)
        Public Event ItemCommand As EventHandler(Of GridCommandEventArgs)

        Public Property DataSource As Object
        ''' <summary>
        ''' Never read: columns are never generated from the data, and it defaults to False, whereas
        ''' Telerik's grid generates columns when this is True, which is its default.
        ''' </summary>
        Public Property AutoGenerateColumns As Boolean

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property MasterTableView As New GridTableView

        Public ReadOnly Property Columns As GridColumnCollection
            Get
                Return MasterTableView.Columns
            End Get
        End Property

        Public Property AllowPaging As Boolean
            Get
                Return ViewState("AllowPaging") = True
            End Get
            Set(ByVal value As Boolean)
                ViewState("AllowPaging") = value
            End Set
        End Property

        Public Property PageSize As Integer
            Get
                Return If(ViewState("PageSize"), 10)
            End Get
            Set(ByVal value As Integer)
                ViewState("PageSize") = value
            End Set
        End Property

        Public Property CurrentPageIndex As Integer
            Get
                Return If(ViewState("CurrentPageIndex"), 0)
            End Get
            Set(ByVal value As Integer)
                ViewState("CurrentPageIndex") = value
            End Set
        End Property

        ''' <summary>
        ''' Stored but never read, so several rows' checkboxes can be checked and come back selected
        ''' even when this is False, unlike Telerik's grid, which then allows only one selected row.
        ''' </summary>
        Public Property AllowMultiRowSelection As Boolean
            Get
                Return ViewState("AllowMultiRowSelection") = True
            End Get
            Set(ByVal value As Boolean)
                ViewState("AllowMultiRowSelection") = value
            End Set
        End Property

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Div
            End Get
        End Property

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            MyBase.OnInit(e)
            Controls.Add(table)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            If Not bound Then
                ' A DataSource assigned before Load is used without asking NeedDataSource;
                ' Telerik's grid, by contrast, rebuilds its rows from view state on an ordinary
                ' postback instead of asking for data.
                If DataSource Is Nothing Then RaiseEvent NeedDataSource(Me, New GridNeedDataSourceEventArgs())
                Build()
            End If
        End Sub

        ''' <summary>Asks for the rows again through NeedDataSource and rebuilds them.</summary>
        Public Sub Rebind()
            RaiseEvent NeedDataSource(Me, New GridNeedDataSourceEventArgs())
            Build()
        End Sub

        Private Sub Build()
            bound = True
            Dim view As GridTableView = MasterTableView
            table.Rows.Clear()
            view.Items.Clear()
            view.DataKeyValues.Clear()

            Dim source As Object = DataSource
            If TypeOf source Is IListSource Then source = DirectCast(source, IListSource).GetList()
            Dim rows As New List(Of Object)
            If source IsNot Nothing Then
                For Each row As Object In DirectCast(source, IEnumerable)
                    rows.Add(row)
                Next
            End If

            Dim first As Integer = 0
            Dim count As Integer = rows.Count
            Dim pageCount As Integer = 1
            If AllowPaging AndAlso PageSize > 0 Then
                pageCount = Math.Max(1, CInt(Math.Ceiling(rows.Count / PageSize)))
                If CurrentPageIndex >= pageCount Then CurrentPageIndex = pageCount - 1
                first = CurrentPageIndex * PageSize
                count = Math.Min(PageSize, rows.Count - first)
            End If

            Dim nested As ITemplate = view.NestedViewTemplate
            Dim selected As String() = Nothing
            If Page.IsPostBack Then selected = Page.Request.Form.GetValues(UniqueID & "$sel")

            Dim header As New GridItem(view, GridItemType.Header, -1, Nothing, -1) With {.ID = "h"}
            AddItem(header)
            If nested IsNot Nothing Then header.AddCell(New TableHeaderCell(), "ExpandColumn")
            For Each column As GridColumn In view.Columns
                header.AddCell(New TableHeaderCell() With {.Text = HttpUtility.HtmlEncode(column.HeaderText)}, column.Key)
            Next

            For index As Integer = 0 To count - 1
                Dim dataItem As Object = rows(first + index)
                Dim keys As New OrderedDictionary()
                For Each name As String In view.DataKeyNames
                    keys(name) = DataBinder.GetPropertyValue(dataItem, name)
                Next
                view.DataKeyValues.Add(New DataKey(keys))

                Dim item As New GridDataItem(view, index, dataItem, first + index) With {.ID = "r" & index}
                item.Selected = selected IsNot Nothing AndAlso Array.IndexOf(selected, index.ToString()) >= 0
                AddItem(item)
                If nested IsNot Nothing Then
                    item.AddCell(New TableCell(), "ExpandColumn").Controls.Add(New LiteralControl("<a href=""#"" onclick=""var r=this.parentNode.parentNode.nextElementSibling;r.style.display=r.style.display=='none'?'':'none';return false;"">+</a>"))
                End If
                For Each column As GridColumn In view.Columns
                    column.InitializeCell(item.AddCell(New TableCell(), column.Key), item)
                Next
                item.DataBind()
                RaiseEvent ItemDataBound(Me, New GridItemEventArgs(item))

                If nested IsNot Nothing Then
                    Dim nestedItem As New GridNestedViewItem(item) With {.ID = "n" & index}
                    nestedItem.Style("display") = "none"
                    AddItem(nestedItem)
                    Dim cell As TableCell = nestedItem.AddCell(New TableCell() With {.ColumnSpan = header.Cells.Count}, "")
                    nested.InstantiateIn(cell)
                    nestedItem.DataBind()
                End If
            Next

            If AllowPaging AndAlso pageCount > 1 Then
                Dim pager As New GridItem(view, GridItemType.Pager, -1, Nothing, -1) With {.ID = "p"}
                AddItem(pager)
                Dim cell As TableCell = pager.AddCell(New TableCell() With {.ColumnSpan = header.Cells.Count}, "")
                For i As Integer = 0 To pageCount - 1
                    If i = CurrentPageIndex Then
                        cell.Controls.Add(New LiteralControl("<span>" & (i + 1) & "</span> "))
                    Else
                        cell.Controls.Add(New LiteralControl("<a href=""" & HttpUtility.HtmlAttributeEncode(Page.ClientScript.GetPostBackClientHyperlink(Me, "Page$" & i)) & """>" & (i + 1) & "</a> "))
                    End If
                Next
            End If
        End Sub

        Private Sub AddItem(ByVal item As GridItem)
            table.Rows.Add(item)
            MasterTableView.Items.Add(item)
        End Sub

        ''' <summary>A pager link posts back "Page$N" to show page N (counted from 0).</summary>
        Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
            If eventArgument.StartsWith("Page$") Then
                ' Only the page index changes before the rebind; no PageIndexChanged event is
                ' raised, unlike Telerik's grid, which raises it for a pager click.
                CurrentPageIndex = CInt(eventArgument.Substring(5))
                Rebind()
            End If
        End Sub

        Protected Overrides Function OnBubbleEvent(ByVal source As Object, ByVal args As EventArgs) As Boolean
            If TypeOf args Is GridCommandEventArgs Then
                RaiseEvent ItemCommand(Me, DirectCast(args, GridCommandEventArgs))
                Return True
            End If
            Return False
        End Function
    End Class

End Namespace

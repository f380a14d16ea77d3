' Stand-in for Telerik's RadGrid: only what the page uses. It renders its columns' item templates for
' the current page of its data source, with a Prev and a Next link that move one page.

Public Class GridNeedDataSourceEventArgs
    Inherits EventArgs
End Class

<ParseChildren(True), PersistChildren(False)>
Public Class RadGrid
    Inherits WebControl
    Implements IPostBackEventHandler

    Private bound As Boolean

    Public Event NeedDataSource(source As Object, e As GridNeedDataSourceEventArgs)

    Public Property DataSource As Object
    Public Property AllowPaging As Boolean
    Public Property PageSize As Integer = 10
    ''' <summary>
    ''' AllowSorting, ShowStatusBar, Skin, AllowFilteringByColumn, AllowColumnResize and
    ''' EnableLinqExpressions are stored but never read in this stub. It renders no sorting, status
    ''' bar, skin, filters or resizing, unlike Telerik's RadGrid, which provides them when they are
    ''' set.
    ''' </summary>
    Public Property AllowSorting As Boolean
    Public Property ShowStatusBar As Boolean
    Public Property Skin As String
    Public Property AutoGenerateColumns As Boolean = True
    Public Property AllowFilteringByColumn As Boolean
    Public Property AllowColumnResize As Boolean
    Public Property EnableLinqExpressions As Boolean = True

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property MasterTableView As New GridTableView

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property GroupingSettings As New GridGroupingSettings

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property ClientSettings As New GridClientSettings

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property FilterMenu As New GridFilterMenu

    ' The page shown, kept across postbacks.
    Private Property PageIndex As Integer
        Get
            Return If(ViewState("PageIndex"), 0)
        End Get
        Set(value As Integer)
            ViewState("PageIndex") = value
        End Set
    End Property

    ''' <summary>Asks the page for its data source and binds to it at once.</summary>
    Public Sub Rebind()
        RaiseEvent NeedDataSource(Me, New GridNeedDataSourceEventArgs())
        DataBind()
    End Sub

    ''' <summary>Makes a header row and one row for each item of the current page.</summary>
    Public Overrides Sub DataBind()
        Controls.Clear()
        ClearChildViewState()

        Dim items As New List(Of Object)
        Dim source As Object = DataSource
        If TypeOf source Is ComponentModel.IListSource Then source = DirectCast(source, ComponentModel.IListSource).GetList()
        If source IsNot Nothing Then
            For Each item As Object In DirectCast(source, IEnumerable)
                items.Add(item)
            Next
        End If
        If AllowPaging Then
            Dim pageCount As Integer = Math.Max(1, CInt(Math.Ceiling(items.Count / PageSize)))
            PageIndex = Math.Min(PageIndex, pageCount - 1)
            items = items.Skip(PageIndex * PageSize).Take(PageSize).ToList()
        End If

        Dim header As New TableRow()
        ' Columns holds only GridTemplateColumn, and AutoGenerateColumns is never read. The stub
        ' therefore renders no generated or other kinds of columns, unlike Telerik's RadGrid,
        ' which generates columns from the data when AutoGenerateColumns is True.
        For Each column As GridTemplateColumn In MasterTableView.Columns
            Dim cell As New TableHeaderCell() With {.Text = column.HeaderText}
            cell.ApplyStyle(column.HeaderStyle)
            header.Cells.Add(cell)
        Next
        Controls.Add(header)

        For index As Integer = 0 To items.Count - 1
            Dim row As New GridDataItem(items(index), index)
            For Each column As GridTemplateColumn In MasterTableView.Columns
                Dim cell As New TableCell()
                cell.ApplyStyle(column.ItemStyle)
                column.ItemTemplate.InstantiateIn(cell)
                row.Cells.Add(cell)
            Next
            Controls.Add(row)
            row.DataBind()
        Next
        bound = True
    End Sub

    Protected Overrides Sub OnPreRender(e As EventArgs)
        MyBase.OnPreRender(e)
        If Not bound Then Rebind()
    End Sub

    Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
        Get
            Return HtmlTextWriterTag.Table
        End Get
    End Property

    Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
        MyBase.RenderContents(writer)
        If Not AllowPaging Then Return
        writer.RenderBeginTag(HtmlTextWriterTag.Tr)
        writer.AddAttribute(HtmlTextWriterAttribute.Colspan, MasterTableView.Columns.Count.ToString())
        writer.RenderBeginTag(HtmlTextWriterTag.Td)
        For Each argument As String In {"Prev", "Next"}
            writer.AddAttribute(HtmlTextWriterAttribute.Href, Page.ClientScript.GetPostBackClientHyperlink(Me, argument))
            writer.RenderBeginTag(HtmlTextWriterTag.A)
            writer.Write(argument)
            writer.RenderEndTag()
            writer.Write(" ")
        Next
        writer.RenderEndTag()
        writer.RenderEndTag()
    End Sub

    ''' <summary>A pager link: moves one page back or on, and binds again.</summary>
    Public Sub RaisePostBackEvent(eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        PageIndex = Math.Max(0, PageIndex + If(eventArgument = "Next", 1, -1))
        Rebind()
    End Sub
End Class

''' <summary>One row of the grid, the container that its cells' templates bind to.</summary>
Public Class GridDataItem
    Inherits TableRow
    Implements IDataItemContainer

    Private ReadOnly item As Object
    Private ReadOnly index As Integer

    Public Sub New(dataItem As Object, itemIndex As Integer)
        item = dataItem
        index = itemIndex
    End Sub

    Public ReadOnly Property DataItem As Object Implements IDataItemContainer.DataItem
        Get
            Return item
        End Get
    End Property

    Public ReadOnly Property DataItemIndex As Integer Implements IDataItemContainer.DataItemIndex
        Get
            Return index
        End Get
    End Property

    Public ReadOnly Property DisplayIndex As Integer Implements IDataItemContainer.DisplayIndex
        Get
            Return index
        End Get
    End Property
End Class

<ParseChildren(True)>
Public Class GridTableView
    Public Property DataKeyNames As String
    Public Property ClientDataKeyNames As String
    ''' <summary>
    ''' Mode is never read. The stub's pager is always two plain Prev and Next links, unlike
    ''' Telerik's RadGrid, which draws its own styled pager.
    ''' </summary>
    Public ReadOnly Property PagerStyle As New GridPagerStyle

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Columns As New List(Of GridTemplateColumn)
End Class

Public Enum GridPagerMode
    NextPrev
End Enum

Public Class GridPagerStyle
    Public Property Mode As GridPagerMode
End Class

<ParseChildren(True)>
Public Class GridTemplateColumn
    Public Property UniqueName As String
    Public Property DataField As String
    Public Property SortExpression As String
    Public Property HeaderText As String
    Public Property CurrentFilterFunction As String
    Public Property DataType As String
    Public Property AutoPostBackOnFilter As Boolean
    Public Property Reorderable As Boolean = True
    Public Property AllowFiltering As Boolean = True
    Public ReadOnly Property HeaderStyle As New TableItemStyle
    Public ReadOnly Property ItemStyle As New TableItemStyle

    <PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(GetType(GridDataItem))>
    Public Property ItemTemplate As ITemplate
End Class

' Settings that the markup gives and that change nothing here.

Public Class GridGroupingSettings
    Public Property CaseSensitive As Boolean = True
End Class

<ParseChildren(True)>
Public Class GridClientSettings
    Public Property AllowColumnsReorder As Boolean
    Public Property ReorderColumnsOnClient As Boolean
    Public Property ColumnsReorderMethod As String
    Public Property EnableRowHoverStyle As Boolean

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Selecting As New GridSelecting

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property Resizing As New GridResizing
End Class

Public Class GridSelecting
    Public Property AllowRowSelect As Boolean
End Class

Public Class GridResizing
    Public Property AllowResizeToFit As Boolean
    Public Property AllowColumnResize As Boolean
    Public Property AllowRowResize As Boolean
    Public Property ResizeGridOnColumnResize As Boolean
    Public Property ClipCellContentOnResize As Boolean
    Public Property EnableRealTimeResize As Boolean
End Class

<ParseChildren(True)>
Public Class GridFilterMenu
    Public Property Skin As String
    Public Property EnableTheming As Boolean

    <PersistenceMode(PersistenceMode.InnerProperty)>
    Public ReadOnly Property CollapseAnimation As New GridAnimation
End Class

Public Class GridAnimation
    Public Property Duration As Integer
    Public Property Type As String
End Class

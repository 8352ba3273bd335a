' Stand-in for Telerik's RadGrid (no registry serves Telerik's controls): a plain HTML table built from the
' columns' item templates, one row per record of the current page, with a pager that posts back.
Imports System.Data

Namespace Telerik.Web.UI

    <ParseChildren(True)>
    Public Class RadGrid
        Inherits WebControl
        Implements INamingContainer, IPostBackEventHandler

        Public Event NeedDataSource(sender As Object, e As GridNeedDataSourceEventArgs)
        Public Event ItemDataBound(sender As Object, e As GridItemEventArgs)
        Public Event ItemCommand(sender As Object, e As GridCommandEventArgs)

        Public Property DataSource As Object
        Public Property Skin As String
        ''' <summary>
        ''' These switches are stored but never read: sorting, column resizing, status bar and
        ''' multi-row selection stay off whatever they hold, unlike RadGrid, which turns each
        ''' feature on.
        ''' </summary>
        Public Property AllowSorting As String
        Public Property AutoGenerateColumns As String
        Public Property AllowColumnResize As String
        Public Property ShowStatusBar As String
        Public Property EnableLinqExpressions As String
        Public Property AllowMultiRowSelection As String
        Public ReadOnly Property MasterTableView As New GridTableView
        Public ReadOnly Property GroupingSettings As New GridGroupingSettings
        Public ReadOnly Property ClientSettings As New GridClientSettings
        Public ReadOnly Property FilterMenu As New GridFilterMenu

        Private Bound As Boolean
        Private RecordCount As Integer

        Public Property AllowPaging As Boolean
            Get
                Return If(ViewState("AllowPaging"), False)
            End Get
            Set(value As Boolean)
                ViewState("AllowPaging") = value
            End Set
        End Property

        Public Property PageSize As Integer
            Get
                Return If(ViewState("PageSize"), 10)
            End Get
            Set(value As Integer)
                ViewState("PageSize") = value
            End Set
        End Property

        Public Property CurrentPageIndex As Integer
            Get
                Return If(ViewState("CurrentPageIndex"), 0)
            End Get
            Set(value As Integer)
                ViewState("CurrentPageIndex") = value
            End Set
        End Property

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            ' rows and their controls must exist again before the postback's events are raised
            If Page.IsPostBack Then Rebind()
        End Sub

        Protected Overrides Sub OnPreRender(e As EventArgs)
            If Not Bound Then Rebind()
            MyBase.OnPreRender(e)
        End Sub

        Public Sub Rebind()
            RaiseEvent NeedDataSource(Me, New GridNeedDataSourceEventArgs)
            Dim view As DataView = If(TypeOf DataSource Is DataTable, CType(DataSource, DataTable).DefaultView, DataSource)
            RecordCount = view.Count
            If CurrentPageIndex * PageSize >= RecordCount Then CurrentPageIndex = 0
            Dim first As Integer = If(AllowPaging, CurrentPageIndex * PageSize, 0)
            Dim last As Integer = If(AllowPaging, Math.Min(first + PageSize, RecordCount), RecordCount) - 1
            Dim columns As List(Of GridTemplateColumn) = VisibleColumns()
            Controls.Clear()
            For i As Integer = first To last
                Dim item As New GridDataItem(view(i), MasterTableView.DataKeyNames) With {.ID = "i" & (i - first)}
                For Each column As GridTemplateColumn In columns
                    Dim cell As New TableCell
                    column.ItemTemplate.InstantiateIn(cell)
                    item.Cells.Add(cell)
                Next
                Controls.Add(item)
                item.DataBind()
                RaiseEvent ItemDataBound(Me, New GridItemEventArgs(item))
            Next
            Bound = True
        End Sub

        Private Function VisibleColumns() As List(Of GridTemplateColumn)
            Return MasterTableView.Columns.FindAll(Function(column) column.Visible)
        End Function

        Protected Overrides Function OnBubbleEvent(source As Object, args As EventArgs) As Boolean
            If TypeOf args Is GridCommandEventArgs Then RaiseEvent ItemCommand(Me, args)
            Return TypeOf args Is GridCommandEventArgs
        End Function

        Public Sub RaisePostBackEvent(eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
            CurrentPageIndex = CInt(eventArgument.Replace("Page$", "")) - 1
            Rebind()
        End Sub

        Protected Overrides Sub Render(writer As HtmlTextWriter)
            writer.Write("<table id=""" & ClientID & """ class=""RadGrid""><tr>")
            For Each column As GridTemplateColumn In VisibleColumns()
                writer.Write("<th>" & HttpUtility.HtmlEncode(column.HeaderText) & "</th>")
            Next
            writer.Write("</tr>")
            RenderChildren(writer)
            Dim pageCount As Integer = If(AllowPaging, Math.Ceiling(RecordCount / PageSize), 1)
            If pageCount > 1 Then
                writer.Write("<tr><td colspan=""" & VisibleColumns().Count & """>")
                For number As Integer = 1 To pageCount
                    If number = CurrentPageIndex + 1 Then
                        writer.Write("<span>" & number & "</span> ")
                    Else
                        writer.Write("<a href=""" & Page.ClientScript.GetPostBackClientHyperlink(Me, "Page$" & number, True) & """>" & number & "</a> ")
                    End If
                Next
                writer.Write("</td></tr>")
            End If
            writer.Write("</table>")
        End Sub

    End Class

    <ParseChildren(True)>
    Public Class GridTableView
        Public Property DataKeyNames As String = ""
        Public Property ClientDataKeyNames As String
        ''' <summary>
        ''' AllowFilteringByColumn and PagerStyle are ignored; no filter row is rendered and paging
        ''' always uses numbered links, unlike RadGrid, which honours both.
        ''' </summary>
        Public Property AllowFilteringByColumn As String
        Public ReadOnly Property PagerStyle As New GridPagerStyle
        Public ReadOnly Property Columns As New List(Of GridTemplateColumn)
    End Class

    Public Class GridTemplateColumn
        Public Property HeaderText As String
        Public Property UniqueName As String
        Public Property Visible As Boolean = True
        Public Property DataField As String
        Public Property SortExpression As String
        Public Property DataType As String
        Public Property AllowFiltering As String
        ''' <summary>
        ''' HeaderStyle and ItemStyle never reach the rendered cells, and DataField, SortExpression
        ''' and UniqueName play no part, unlike RadGrid, which applies all of them.
        ''' </summary>
        Public ReadOnly Property HeaderStyle As New TableItemStyle
        Public ReadOnly Property ItemStyle As New TableItemStyle
        <TemplateContainer(GetType(GridDataItem)), PersistenceMode(PersistenceMode.InnerProperty)>
        Public Property ItemTemplate As ITemplate
    End Class

    Public Class GridItem
        Inherits TableRow
        Implements INamingContainer
    End Class

    Public Class GridDataItem
        Inherits GridItem
        Implements IDataItemContainer

        Private ReadOnly Row As Object
        Private ReadOnly Keys As New Dictionary(Of String, Object)

        Public Sub New(row As Object, dataKeyNames As String)
            Me.Row = row
            For Each name As String In dataKeyNames.Split(","c)
                Keys(name) = DataBinder.Eval(row, name)
            Next
        End Sub

        Public ReadOnly Property DataItem As Object Implements IDataItemContainer.DataItem
            Get
                Return Row
            End Get
        End Property

        Public ReadOnly Property DataItemIndex As Integer Implements IDataItemContainer.DataItemIndex
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property DisplayIndex As Integer Implements IDataItemContainer.DisplayIndex
            Get
                Return 0
            End Get
        End Property

        Public Function GetDataKeyValue(keyName As String) As Object
            Return Keys(keyName)
        End Function

        Protected Overrides Function OnBubbleEvent(source As Object, args As EventArgs) As Boolean
            If TypeOf args Is CommandEventArgs Then RaiseBubbleEvent(Me, New GridCommandEventArgs(Me, args))
            Return TypeOf args Is CommandEventArgs
        End Function

    End Class

    Public Class GridNeedDataSourceEventArgs
        Inherits EventArgs
    End Class

    Public Class GridItemEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As GridItem

        Public Sub New(item As GridItem)
            Me.Item = item
        End Sub
    End Class

    Public Class GridCommandEventArgs
        Inherits CommandEventArgs
        Public ReadOnly Property Item As GridItem

        Public Sub New(item As GridItem, command As CommandEventArgs)
            MyBase.New(command)
            Me.Item = item
        End Sub
    End Class

    Public Class GridPagerStyle
        Public Property Mode As String
    End Class

    Public Class GridGroupingSettings
        Public Property CaseSensitive As String
    End Class

    Public Class GridClientSettings
        ''' <summary>
        ''' Nothing in ClientSettings reaches the browser, so no column reordering, row hover or
        ''' resizing takes effect, unlike RadGrid.
        ''' </summary>
        Public Property AllowColumnsReorder As String
        Public Property EnableRowHoverStyle As String
        Public ReadOnly Property Resizing As New GridResizing
    End Class

    Public Class GridResizing
        Public Property AllowResizeToFit As String
        Public Property AllowColumnResize As String
        Public Property AllowRowResize As String
        Public Property ResizeGridOnColumnResize As String
        Public Property ClipCellContentOnResize As String
        Public Property EnableRealTimeResize As String
    End Class

    Public Class GridFilterMenu
        Public Property Skin As String
        Public Property EnableTheming As String
        Public ReadOnly Property CollapseAnimation As New AnimationSettings
    End Class

    Public Class AnimationSettings
        Public Property Duration As String
        Public Property Type As String
    End Class

End Namespace

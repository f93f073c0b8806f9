' Stand-in for the grid library (Infragistics.Win.UltraWinGrid): a grid of bands bound to a
' DataSet, with a filter row, built on Windows Forms' DataGridView in virtual mode. The layout's
' appearance, border, scroll, sort-on-click and group-by settings are kept and not acted on.
Namespace Infragistics.Win.UltraWinGrid

    Public Enum CellClickAction
        EditAndSelectText
    End Enum

    Public Enum HeaderClickAction
        SortMulti
    End Enum

    Public Enum ScrollBounds
        ScrollToFill
    End Enum

    Public Enum ScrollStyle
        Immediate
    End Enum

    Public Enum ViewStyleBand
        OutlookGroupBy
    End Enum

    Public Enum FilterUIType
        [Default]
        FilterRow
    End Enum

    Public Class UltraGridLayout
        Public Property Appearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property CaptionVisible As DefaultableBoolean
        Public ReadOnly Property GroupByBox As New GroupByBox
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public ReadOnly Property [Override] As New UltraGridOverride
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property ViewStyleBand As ViewStyleBand
    End Class

    Public Class GroupByBox
        Public Property Appearance As Appearance
        Public Property BandLabelAppearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property PromptAppearance As Appearance
    End Class

    Public Class UltraGridOverride
        Public Property ActiveCellAppearance As Appearance
        Public Property ActiveRowAppearance As Appearance
        Public Property AllowRowFiltering As DefaultableBoolean
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CardAreaAppearance As Appearance
        Public Property CellAppearance As Appearance
        Public Property CellClickAction As CellClickAction
        Public Property CellPadding As Integer
        Public Property FilterUIType As FilterUIType
        Public Property GroupByRowAppearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property RowAppearance As Appearance
        Public Property RowSelectors As DefaultableBoolean
        Public Property TemplateAddRowAppearance As Appearance
    End Class

    ' One band a table: its shown columns stand side by side in the grid from FirstColumn on.
    Public Class UltraGridBand
        Public Property ColHeadersVisible As Boolean = True
        Public Property HeaderVisible As Boolean
        Friend Grid As UltraGrid
        Friend Table As DataTable
        Friend Relation As DataRelation
        Friend FirstColumn As Integer
        Friend ReadOnly Columns As New List(Of DataColumn)
        Friend ReadOnly ChildBands As New List(Of UltraGridBand)
    End Class

    Public Class UltraGridRow
        Public ReadOnly Property Band As UltraGridBand
        Friend ReadOnly DataRow As DataRow
        Friend ReadOnly ChildRows As New List(Of UltraGridRow)
        ' Where the row stands in the grid's order, after its parent and before its own children.
        Friend ReadOnly Index As Integer

        Friend Sub New(band As UltraGridBand, dataRow As DataRow)
            Me.Band = band
            Me.DataRow = dataRow
            Index = band.Grid.AllRows.Count
            band.Grid.AllRows.Add(Me)
            For Each childBand In band.ChildBands
                For Each child In dataRow.GetChildRows(childBand.Relation)
                    ChildRows.Add(New UltraGridRow(childBand, child))
                Next
            Next
        End Sub

        ' The band's column shown at this grid column, or Nothing where another band's stands.
        Friend Function Column(gridColumn As Integer) As DataColumn
            Dim i = gridColumn - Band.FirstColumn
            Return If(i >= 0 AndAlso i < Band.Columns.Count, Band.Columns(i), Nothing)
        End Function

        ' Filtered out when a value of its band does not start with the filter text of its column.
        Public Function IsFilteredOut() As Boolean
            For i = 0 To Band.Columns.Count - 1
                Dim filter = Band.Grid.Filters(Band.FirstColumn + i)
                If filter <> "" AndAlso Not Convert.ToString(DataRow(Band.Columns(i))).StartsWith(filter, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function
    End Class

    Public Class UltraGrid
        Inherits DataGridView

        Public ReadOnly Property DisplayLayout As New UltraGridLayout
        Public Shadows Property DataSource As Object
        Friend ReadOnly Bands As New List(Of UltraGridBand)
        Friend ReadOnly RootRows As New List(Of UltraGridRow)
        Friend Filters As String()
        ' Every row in the grid's order, each parent followed by its own child rows.
        Friend ReadOnly AllRows As New List(Of UltraGridRow)
        Private FilterRows As Integer

        Public Sub New()
            VirtualMode = True
            AllowUserToAddRows = False
        End Sub

        Public Sub DataBind()
            Bands.Clear()
            RootRows.Clear()
            AllRows.Clear()
            Columns.Clear()
            Dim root = AddBand(CType(DataSource, DataSet).Tables.Cast(Of DataTable).First(Function(t) t.ParentRelations.Count = 0), Nothing)
            For Each dataRow As DataRow In root.Table.Rows
                RootRows.Add(New UltraGridRow(root, dataRow))
            Next
            Filters = New String(ColumnCount - 1) {}
            With DisplayLayout.Override
                FilterRows = If(.AllowRowFiltering = DefaultableBoolean.True AndAlso .FilterUIType = FilterUIType.FilterRow, 1, 0)
            End With
            RowCount = FilterRows + AllRows.Count
        End Sub

        Private Function AddBand(table As DataTable, relation As DataRelation) As UltraGridBand
            Dim band As New UltraGridBand With {.Grid = Me, .Table = table, .Relation = relation, .FirstColumn = ColumnCount}
            Bands.Add(band)
            ' ReadXml adds hidden key columns for the nesting; the grid does not show them.
            For Each column As DataColumn In table.Columns
                If column.ColumnMapping <> MappingType.Hidden Then
                    band.Columns.Add(column)
                    Columns(Columns.Add(column.ColumnName, column.ColumnName)).SortMode = DataGridViewColumnSortMode.NotSortable
                End If
            Next
            For Each childRelation As DataRelation In table.ChildRelations
                band.ChildBands.Add(AddBand(childRelation.ChildTable, childRelation))
            Next
            Return band
        End Function

        ' Hides the rows that the filter leaves out, and their descendants. The grid keeps its rows:
        ' Mono's DataGridView removes rows one at a time, far too slowly for this many.
        Private Sub ShowRows(bandRows As List(Of UltraGridRow), parentShown As Boolean)
            For Each row In bandRows
                Dim shown = parentShown AndAlso Not row.IsFilteredOut()
                If Rows(FilterRows + row.Index).Visible <> shown Then Rows(FilterRows + row.Index).Visible = shown
                ShowRows(row.ChildRows, shown)
            Next
        End Sub

        Protected Overrides Sub OnCellValueNeeded(e As DataGridViewCellValueEventArgs)
            If e.RowIndex < FilterRows Then
                e.Value = Filters(e.ColumnIndex)
            Else
                Dim row = AllRows(e.RowIndex - FilterRows)
                Dim column = row.Column(e.ColumnIndex)
                If column IsNot Nothing Then e.Value = row.DataRow(column)
            End If
        End Sub

        Protected Overrides Sub OnCellValuePushed(e As DataGridViewCellValueEventArgs)
            If e.RowIndex < FilterRows Then
                Filters(e.ColumnIndex) = Convert.ToString(e.Value)
                ShowRows(RootRows, True)
            Else
                Dim row = AllRows(e.RowIndex - FilterRows)
                Dim column = row.Column(e.ColumnIndex)
                If column IsNot Nothing Then row.DataRow(column) = If(e.Value, DBNull.Value)
            End If
        End Sub

    End Class

End Namespace

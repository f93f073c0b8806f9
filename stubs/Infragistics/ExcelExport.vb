' Stand-in for the grid library's Excel exporter (Infragistics.Win.UltraWinGrid.ExcelExport): it
' walks the grid's rows and hands the writing of the Excel 97-2003 file to NPOI's HSSF part.
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Infragistics.Win.UltraWinGrid.ExcelExport

    Public Enum OutliningStyle
        None = 0
    End Enum

    Public Class ExcelExportInitializeRowEventArgs
        Inherits EventArgs
        Public Property Row As UltraGridRow
        Public Property SkipRow As Boolean
        Public Property SkipDescendants As Boolean
    End Class

    Public Class UltraGridExcelExporter
        Inherits Component

        ' The most rows that one sheet of the format holds.
        Private Const SheetRows As Integer = 65536

        Public Property OutliningStyle As OutliningStyle
        Public Event InitializeRow(sender As Object, e As ExcelExportInitializeRowEventArgs)
        Private Workbook As HSSFWorkbook
        Private Sheet As ISheet
        Private SheetRow As Integer

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub Export(grid As UltraGrid, fileName As String)
            ' What the InitializeRow handlers set on the bands holds for this export only.
            Dim colHeadersVisible = grid.Bands.ToDictionary(Function(band) band, Function(band) band.ColHeadersVisible)
            Try
                Workbook = New HSSFWorkbook()
                SheetRow = SheetRows
                ExportRows(grid.RootRows)
                If Workbook.NumberOfSheets = 0 Then Workbook.CreateSheet()
                Using file As New IO.FileStream(fileName, IO.FileMode.Create)
                    Workbook.Write(file)
                End Using
            Finally
                For Each band In colHeadersVisible.Keys
                    band.ColHeadersVisible = colHeadersVisible(band)
                Next
            End Try
        End Sub

        ' Raises InitializeRow for each of these rows and, unless skipped, their descendants.
        Private Sub ExportRows(rows As List(Of UltraGridRow))
            Dim written = False
            For Each row In rows
                Dim e As New ExcelExportInitializeRowEventArgs With {.Row = row}
                RaiseEvent InitializeRow(Me, e)
                If Not e.SkipRow Then
                    If Not written AndAlso row.Band.ColHeadersVisible Then WriteLine(row.Band, Function(column) column.ColumnName)
                    WriteLine(row.Band, Function(column) Convert.ToString(row.DataRow(column)))
                    written = True
                End If
                If Not e.SkipDescendants Then ExportRows(row.ChildRows)
            Next
        End Sub

        ' Writes one line of the band's columns, each under the column where the grid shows it.
        Private Sub WriteLine(band As UltraGridBand, text As Func(Of DataColumn, String))
            If SheetRow = SheetRows Then
                Sheet = Workbook.CreateSheet()
                SheetRow = 0
            End If
            Dim line = Sheet.CreateRow(SheetRow)
            SheetRow += 1
            For i = 0 To band.Columns.Count - 1
                line.CreateCell(band.FirstColumn + i).SetCellValue(text(band.Columns(i)))
            Next
        End Sub

    End Class

End Namespace

Imports Infragistics.Win.UltraWinGrid
Imports NPOI.HSSF.UserModel

' Form1 reads grid.xml from and writes export.xls to Application.StartupPath: under dotnet test, the
' test host's folder. The tests share those files, so they stand in one class and run one at a time.
Public Class Form1Tests

    ''' <summary>
    ''' Every test reads or rewrites this one file beside the test host, so a test that deletes it
    ''' gets the large generated grid from Form1 instead.
    ''' </summary>
    Private Shared ReadOnly GridXml As String = Path.Combine(Application.StartupPath, "grid.xml")

    Private Shared Sub WriteSmallGrid()
        ' Three parents with two children each, small enough to check every cell: the parent names
        ' and the child names give the filter tests both matches and misses for "al" and "a".
        Dim xml = <NewDataSet>
                      <Node1><Node1_ID>1</Node1_ID><Node1_Name>Alpha</Node1_Name>
                          <Node2><Node2_ID>1</Node2_ID><Node2_Name>apple</Node2_Name></Node2>
                          <Node2><Node2_ID>2</Node2_ID><Node2_Name>berry</Node2_Name></Node2>
                      </Node1>
                      <Node1><Node1_ID>2</Node1_ID><Node1_Name>Beta</Node1_Name>
                          <Node2><Node2_ID>1</Node2_ID><Node2_Name>apricot</Node2_Name></Node2>
                          <Node2><Node2_ID>2</Node2_ID><Node2_Name>banana</Node2_Name></Node2>
                      </Node1>
                      <Node1><Node1_ID>3</Node1_ID><Node1_Name>Alpine</Node1_Name>
                          <Node2><Node2_ID>1</Node2_ID><Node2_Name>avocado</Node2_Name></Node2>
                          <Node2><Node2_ID>2</Node2_ID><Node2_Name>blueberry</Node2_Name></Node2>
                      </Node1>
                  </NewDataSet>
        xml.Save(GridXml)
    End Sub

    ''' <summary>
    ''' Parent values fill grid columns 0 and 1 and child values columns 2 and 3, because each
    ''' band's columns stand side by side, so another band's cells come out empty between the bars.
    ''' </summary>
    Private Shared ReadOnly AllRows As String() = {"1|Alpha||", "||1|apple", "||2|berry", "2|Beta||", "||1|apricot", "||2|banana", "3|Alpine||", "||1|avocado", "||2|blueberry"}

    Private Shared Function GridOf(form As Form1) As UltraGrid
        Return form.Controls.OfType(Of UltraGrid)().Single()
    End Function

    ' The rows that the grid shows under the filter row, each row's cells joined by "|".
    Private Shared Function Shown(grid As UltraGrid) As String()
        ' Row 0 is the filter row, so this starts at 1 and reads RowCount - 1 rows; each Value
        ' comes from OnCellValueNeeded, and cells of another band give Nothing, which joins as
        ' empty.
        Return Enumerable.Range(1, grid.RowCount - 1).Where(Function(row) grid.Rows(row).Visible).Select(Function(row) String.Join("|", Enumerable.Range(0, grid.ColumnCount).Select(Function(column) grid(column, row).Value))).ToArray()
    End Function

    <Fact>
    Public Sub StartShowsBothBandsOfGridXml()
        WriteSmallGrid()
        Using form As New Form1()
            Assert.Equal(AllRows, Shown(GridOf(form)))
        End Using

        ' With no grid.xml, Form1 builds 10000 parents of 20 children each, 210000 rows, and saves
        ' them to grid.xml, which the last lines check.
        File.Delete(GridXml)
        Using form As New Form1()
            Dim shownRows = Shown(GridOf(form))
            Assert.Equal(210000, shownRows.Length)
            Assert.Equal({"1|Node 1 - Element 1||", "||1|Node 2 - Element 1"}, shownRows.Take(2))
            ' Parent k stands at index (k - 1) * 21, so parent 10000 is at 9999 * 21 = 209979.
            Assert.Equal({"10000|Node 1 - Element 10000||", "||1|Node 2 - Element 1"}, shownRows.Skip(209979).Take(2))
            Assert.Equal("||20|Node 2 - Element 20", shownRows.Last())
        End Using
        Dim parents = XDocument.Load(GridXml).Root.Elements("Node1").ToArray()
        Assert.Equal(10000, parents.Length)
        Assert.All(parents, Sub(node1) Assert.Equal(20, node1.Elements("Node2").Count()))
    End Sub

    <Fact>
    Public Sub FilterRowHidesTheRowsThatDoNotStartWithItsText()
        WriteSmallGrid()
        Using form As New Form1()
            ' Column 1 is Node1_Name: "al" matches Alpha and Alpine without regard to case, and
            ' hiding Beta also hides its children, though the filter is on the parent band only.
            GridOf(form)(1, 0).Value = "al"
            Assert.Equal({"1|Alpha||", "||1|apple", "||2|berry", "3|Alpine||", "||1|avocado", "||2|blueberry"}, Shown(GridOf(form)))
            GridOf(form)(1, 0).Value = ""
            ' A filter on the child column leaves every parent shown, since a row is tested only
            ' against its own band's columns.
            GridOf(form)(3, 0).Value = "A"
            Assert.Equal({"1|Alpha||", "||1|apple", "2|Beta||", "||1|apricot", "3|Alpine||", "||1|avocado"}, Shown(GridOf(form)))
            GridOf(form)(3, 0).Value = ""
            Assert.Equal(AllRows, Shown(GridOf(form)))
        End Using
    End Sub

    ' Clicks Excel Export, closing the message box that it shows, and returns Form1's Counter.
    Private Shared Function ClickExcelExport(form As Form1) As Integer
        ' PerformClick does not return while the modal message box is open, so this timer's ticks,
        ' running in that box's message loop, close every form but Form1.
        Using timer As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler timer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(open) open IsNot form).ToList().ForEach(Sub(open) open.Close())
            form.Controls.OfType(Of Button)().Single().PerformClick()
        End Using
        ' Counter is private, so it is read by reflection; it adds up over clicks and is not
        ' reset.
        Return GetType(Form1).GetField("Counter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)
    End Function

    ' The lines of each sheet of export.xls, each line's cells joined by "|".
    Private Shared Function Sheets() As String()()
        Using file = IO.File.OpenRead(Path.Combine(Application.StartupPath, "export.xls"))
            Dim book As New HSSFWorkbook(file)
            ' Only the four grid columns are read; a cell never written gives Nothing and joins as
            ' empty.
            Return Enumerable.Range(0, book.NumberOfSheets).Select(Function(index) book.GetSheetAt(index)).Select(Function(rows) Enumerable.Range(0, rows.LastRowNum + 1).Select(Function(row) String.Join("|", Enumerable.Range(0, 4).Select(Function(column) rows.GetRow(row).GetCell(column)?.StringCellValue))).ToArray()).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub ExcelExportWritesTheRowsThatPassTheFilterAndCountsInitializeRow()
        WriteSmallGrid()
        Using form As New Form1()
            form.Show()
            GridOf(form)(1, 0).Value = "al"
            ' Alpha, its two children, Beta and Alpine with its two children make 7; Beta's
            ' children raise no event, so its descendants were skipped.
            Assert.Equal(7, ClickExcelExport(form))
            ' Each parent's children are exported in their own ExportRows call, so every group of
            ' written children starts with its own header line.
            Assert.Equal({"Node1_ID|Node1_Name||", "1|Alpha||", "||Node2_ID|Node2_Name", "||1|apple", "||2|berry", "3|Alpine||", "||Node2_ID|Node2_Name", "||1|avocado", "||2|blueberry"}, Sheets()(0))
            ' A filtered-out child does not take the header line from the groups after it.
            GridOf(form)(1, 0).Value = ""
            GridOf(form)(3, 0).Value = "a"
            ' The second click adds 9 rows (3 parents and 6 children, all visited) to the earlier
            ' 7, giving 16.
            Assert.Equal(16, ClickExcelExport(form))
            Assert.Equal({"Node1_ID|Node1_Name||", "1|Alpha||", "||Node2_ID|Node2_Name", "||1|apple", "2|Beta||", "||Node2_ID|Node2_Name", "||1|apricot", "3|Alpine||", "||Node2_ID|Node2_Name", "||1|avocado"}, Sheets()(0))
        End Using
    End Sub

    <Fact>
    Public Sub UnfilteredExportOfTheWrittenGridXmlGoesOnInNewSheets()
        File.Delete(GridXml)
        Using form As New Form1()
            form.Show()
            Assert.Equal(210000, ClickExcelExport(form))
        End Using
        ' Each of the 10000 parents brings a header line for its children: 220001 lines in all.
        Dim lines = Sheets()
        ' 220001 lines less three full sheets of 65536 (196608) leaves 23393 for the fourth sheet.
        Assert.Equal({65536, 65536, 65536, 23393}, lines.Select(Function(sheet) sheet.Length))
        Assert.Equal({"Node1_ID|Node1_Name||", "1|Node 1 - Element 1||", "||Node2_ID|Node2_Name", "||1|Node 2 - Element 1"}, lines(0).Take(4))
        ' The last child of the last parent ends the fourth sheet.
        Assert.Equal("||20|Node 2 - Element 20", lines(3).Last())
    End Sub

End Class

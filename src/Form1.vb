' The form loads an XML file into a DataSet bound to a grid with a filter row, and exports the
' grid to an Excel file when Button1 is clicked. If the XML file is missing at startup, it is
' first written with 10,000 parent records, each holding 20 child records. During export, each row
' event skips filtered-out rows and their children, and switches band headers off or on.
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Public Class Form1

    ''' <summary>
    ''' Counts InitializeRow events across every export and is never reset, so the message shows a
    ''' running total.
    ''' </summary>
    Private Counter As Integer

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If System.IO.File.Exists(Application.StartupPath & "\grid.xml") = False Then
            CreateXMLFile()
        End If
        Dim ds As New DataSet("Main")
        ' ReadXml infers the tables from the nesting, so Node2 becomes a child table of Node1 and
        ' the grid shows two bands.
        ds.ReadXml(Application.StartupPath & "\grid.xml")
        Me.UltraGrid1.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        Me.UltraGrid1.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
        Me.UltraGrid1.DataSource = ds
        Me.UltraGrid1.DataBind()

    End Sub

    Public Sub ExcelExport(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.UltraGridExcelExporter1.OutliningStyle = OutliningStyle.None
        Me.UltraGridExcelExporter1.Export(Me.UltraGrid1, Application.StartupPath & "\export.xls")

        MessageBox.Show("Excel Export called " & Counter.ToString & " times the excel export 'initializeRow' event")
    End Sub

  Private Sub ExcelExport_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ExcelExport.ExcelExportInitializeRowEventArgs) Handles UltraGridExcelExporter1.InitializeRow
      If e.Row.IsFilteredOut() Then
          e.SkipRow = True
          e.SkipDescendants = True
          ' These headers stay hidden until a later kept row of the same band turns the column
          ' headers back on.
          e.Row.Band.ColHeadersVisible = False
          e.Row.Band.HeaderVisible = False
      Else
          ' A kept row brings its band's column headers back, for its group and those after it.
          e.Row.Band.ColHeadersVisible = True
      End If
      Counter += 1
  End Sub

    Private Sub CreateXMLFile()

         Dim xw As New System.Xml.XmlTextWriter(Application.StartupPath & "\grid.xml", System.Text.Encoding.UTF8)
        xw.WriteStartDocument()
        xw.Formatting = System.Xml.Formatting.Indented
        xw.Indentation = 2

        xw.WriteStartElement("NewDataSet")
        ' There are 10,000 parents times 20 children, so 200,000 Node2 elements in all.
        For i As Integer = 1 To 10000
            xw.WriteStartElement("Node1")
            xw.WriteStartElement("Node1_ID")
            xw.WriteString(i.ToString)
            xw.WriteEndElement()
            xw.WriteStartElement("Node1_Name")
            xw.WriteString("Node 1 - Element " & i.ToString)
            xw.WriteEndElement()

            For j As Integer = 1 To 20
                xw.WriteStartElement("Node2")
                xw.WriteStartElement("Node2_ID")
                xw.WriteString(j.ToString)
                xw.WriteEndElement()
                xw.WriteStartElement("Node2_Name")
                xw.WriteString("Node 2 - Element " & j.ToString)
                xw.WriteEndElement()
                ' This closes Node2, and the WriteEndElement after the inner loop closes Node1.
                xw.WriteEndElement()
            Next

            xw.WriteEndElement()
        Next

        xw.WriteEndElement()


        xw.WriteEndDocument()
        xw.Close()

    End Sub

End Class

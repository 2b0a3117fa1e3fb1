' Export to Excel, through the Excel stand-in, which saves the sheet as a CSV file in the program folder.
Imports Microsoft.VisualBasic.FileIO

Public Class ExcelTests
    <Fact>
    Public Sub ProductListExportedGivesCsvWhoseRowsMatchTheGrid()
        UI.Run(Sub()
                   UI.LogInAsAdmin()
                   Dim data As New ClassData
                   data.OpenDB()
                   ' Each entry is the Barcode, MyName and MyDescribe values spliced into the
                   ' insert; the first description holds a comma and a quoted word, so the export
                   ' must enclose and escape that field.
                   For Each product In {"'690001','钢笔A','办公用, ""好用""'", "'690002','墨水B','瓶装'"}
                       data.ExecuteCommand("insert into ProductMain (Barcode,MyName,MyDescribe,ClassID,IsValid,RecordTime) values(" & product & ",1,1,Now())")
                   Next
                   data.CloseDB()
                   Application.OpenForms.OfType(Of MainManage)().Single().ProductManageToolStripMenuItem1.PerformClick()
                   Dim form = UI.Forms.ProductManage
                   form.ShowAllButton.PerformClick()
                   Dim file = Path.Combine(Application.StartupPath, Modcon.CompanyName & "商品表" & Now.ToString("yyyyMMdd") & ".csv")
                   ' The file name carries today's date, so any file left by an earlier run is
                   ' deleted first; otherwise that old file could pass the checks below.
                   IO.File.Delete(file)
                   UI.Seen.Clear()
                   form.ExcelButton.PerformClick()
                   ' An empty list means the export closed no message box.
                   Assert.Empty(UI.Seen)

                   Dim rows As New List(Of String())
                   ' With HasFieldsEnclosedInQuotes, a quoted field keeps its comma and doubled
                   ' quotes as one value.
                   Using csv As New TextFieldParser(file) With {.Delimiters = {","}, .HasFieldsEnclosedInQuotes = True, .TrimWhiteSpace = False}
                       While Not csv.EndOfData
                           rows.Add(csv.ReadFields())
                       End While
                   End Using
                   Dim grid = form.ProductDataGridView
                   Assert.Equal(2, grid.Rows.Count)
                   ' The CSV has three rows besides one per grid row: the title and the header
                   ' before the data, and one after it. With 2 products that is 5 rows.
                   Assert.Equal(grid.Rows.Count + 3, rows.Count)
                   Assert.StartsWith(Modcon.CompanyName & "商品表", rows(0)(0))
                   Assert.Equal(grid.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText), rows(1))
                   For r = 0 To grid.Rows.Count - 1
                       ' Grid row r is CSV row r + 2, after the title and header rows.
                       Assert.Equal(grid.Rows(r).Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value.ToString()), rows(r + 2))
                   Next
                   Assert.Contains("办公用, ""好用""", rows(2))
               End Sub)
    End Sub
End Class

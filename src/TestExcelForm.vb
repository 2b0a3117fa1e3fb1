''' <summary>
''' Exports the result of the ProductMain query into a new, visible Excel workbook, driving Excel
''' through late-bound COM calls. The button handler opens the database through ClassData, fills a
''' DataSet, and closes the connection before Excel receives any data. It then writes a merged title
''' row, a header row of column names, one sheet row per data row, and a merged closing row.
''' Alignment and merging are applied through the application's Selection, so each Select call must
''' come before the formatting it feeds. Page header and footer text are set last.
''' </summary>
Public Class TestExcelForm

    Private Sub TestExcelForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim xlApp As Object = CreateObject("Excel.Application")
        xlApp.visible = True
        Dim strSQL As String

        strSQL = "select * from ProductMain"
        Dim objData As ClassData
        objData = New ClassData
        Dim M_conn As Boolean
        Dim objDs As DataSet
        ' The query runs only when OpenDB returns True; otherwise the handler returns, leaving the
        ' already opened Excel window empty.
        M_conn = objData.OpenDB
        If M_conn Then


            objDs = objData.GetDateSet(strSQL, "test")


            objData.CloseDB()
        Else
            Exit Sub
        End If

        Dim nrow As Integer = 1
        Dim nColumn As Integer = 0
        Dim xlBk As Object
        xlBk = xlApp.Workbooks.Add
        xlBk.Application.ActiveWindow.Caption = Now.ToString("yyyy-MM-dd")
        Dim xlsheet = xlBk.Worksheets("sheet1")
        Dim i As DataTable
        i = New DataTable
        ' Only the first table of the DataSet is exported.
        i = objDs.Tables(0)

        ' This Select is needed because the alignment and merge settings below go through
        ' xlApp.Selection, which then refers to this title range.
        xlsheet.Range(xlsheet.Cells(nrow, 1), xlsheet.Cells(nrow, i.Columns.Count)).Select()

        xlsheet.Range(xlsheet.Cells(nrow, 1), xlsheet.Cells(nrow, i.Columns.Count)).Font.Name = "黑体"

        xlsheet.Range(xlsheet.Cells(nrow, 1), xlsheet.Cells(nrow, i.Columns.Count)).Font.Bold = True

        xlsheet.Range(xlsheet.Cells(nrow, 1), xlsheet.Cells(nrow, i.Columns.Count)).Borders.LineStyle = 1

        Dim Selection1 = xlApp.Selection
        Selection1.HorizontalAlignment = -4108
        Selection1.VerticalAlignment = -4108
        Selection1.WrapText = False
        Selection1.Orientation = 0
        Selection1.AddIndent = False
        Selection1.IndentLevel = 0
        Selection1.ShrinkToFit = False
        Selection1.ReadingOrder = -5002
        Selection1.MergeCells = True
        Selection1 = Nothing
        ' After the merge, the title text goes into the first cell of the merged range.
        xlApp.Cells(nrow, 1) = "Good"
        nrow += 1
        For Each i1 As DataColumn In i.Columns
            nColumn += 1
            xlApp.Cells(nrow, nColumn) = i1.ColumnName
        Next
        ' Data starts at sheet row 3: with 3 columns and 5 rows, the data fills rows 3 to 7 and
        ' nrow ends at 7.
        For Each objRow As DataRow In i.Rows
            nrow += 1

            nColumn = 0

            For Each objColumn As DataColumn In i.Columns
                nColumn += 1
                xlApp.Cells(nrow, nColumn) = objRow(objColumn.ColumnName)
            Next
        Next
        Dim exlSheet1 = xlsheet
        ' nColumn still equals the column count here, because it was counted up again for every
        ' row. The border spans the header and data rows, rows 2 to 7 in the example.
        exlSheet1.Range(exlSheet1.Cells(2, 1), exlSheet1.Cells(2, nColumn)).Font.Name = "黑体"
        exlSheet1.Range(exlSheet1.Cells(2, 1), exlSheet1.Cells(2, nColumn)).Font.Bold = True
        exlSheet1.Range(exlSheet1.Cells(2, 1), exlSheet1.Cells(nrow, nColumn)).Borders.LineStyle = 1
        exlSheet1 = Nothing

        ' The closing row sits right after the last data row, row 8 in the example, and is
        ' selected and merged like the title row.
        nrow += 1
        Dim Range_5 = xlsheet
        Range_5.Range(Range_5.Cells(nrow, 1), Range_5.Cells(nrow, i.Columns.Count)).Select()
        Range_5.Range(Range_5.Cells(nrow, 1), Range_5.Cells(nrow, i.Columns.Count)).Font.Name = "黑体"
        Range_5.Range(Range_5.Cells(nrow, 1), Range_5.Cells(nrow, i.Columns.Count)).Font.Bold = True
        Range_5.Range(Range_5.Cells(nrow, 1), Range_5.Cells(nrow, i.Columns.Count)).Borders.LineStyle = 1
        Range_5 = Nothing
        Dim Selection1_2 = xlApp.Selection
        Selection1_2.HorizontalAlignment = -4108
        Selection1_2.VerticalAlignment = -4108
        Selection1_2.WrapText = False
        Selection1_2.Orientation = 0
        Selection1_2.AddIndent = False
        Selection1_2.IndentLevel = 0
        Selection1_2.ShrinkToFit = False
        Selection1_2.ReadingOrder = -5002
        Selection1_2.MergeCells = True
        Selection1_2 = Nothing

        xlApp.Cells(nrow, 1) = "Good End"

        Dim xlPage = xlsheet.PageSetup
        ' These strings use Excel header codes: &"font,style" picks a font, &10 a point size, and
        ' &P and &N the page number and page count.
        xlPage.CenterHeader = "&""楷体_GB2312,常规""公司人员情况表&""宋体,常规""" & vbLf & "&""楷体_GB2312,常规""&10日 期："
        xlPage.RightFooter = "&""楷体_GB2312,常规""&10第&P页 共&N页"
        xlPage = Nothing
        xlApp.Visible = True


    End Sub
End Class

' Exports the product grid to a new, visible Excel workbook through late-bound COM automation. The
' sheet gets a merged title row, a header row copied from the grid's column headers, one row per
' grid row, and a merged footer with company contact details. Picture cells in the column headed
' "商品图片" are decoded from byte arrays and pasted in through the clipboard, so the clipboard's
' contents are replaced during the export.
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Management

Partial Public Class ProductManage
    Inherits System.Windows.Forms.Form

    Sub ProductExcel()
        'DataGridView中的图片在转换为图片时有时会报错

        Dim rowint, colint, unipicint, startrowint, endrowint As Integer
        Dim ExcelApp = CreateObject("Excel.Application")
        ExcelApp.visible = True
        ' Despite its name, rowint holds the grid's column count and sets the width of every
        ' formatted range, while endrowint holds the grid's row count.
        rowint = ProductDataGridView.Columns.Count
        endrowint = ProductDataGridView.Rows.Count
        startrowint = 1 '定义开始行序号
        colint = 0

        Dim MyRange, MyExcelWorkBook, MyExcelSheet
        MyExcelWorkBook = ExcelApp.Workbooks.Add '创建工作簿
        MyExcelWorkBook.Application.ActiveWindow.Caption = Modcon.CompanyName & "商品表" & Now.ToString("yyyyMMdd") '设置工作簿标题
        MyExcelSheet = MyExcelWorkBook.Worksheets("sheet1") '定义工作表

        '生成标题行（第一行）
        With MyExcelSheet
            ' Select is needed because the alignment block below works on ExcelApp.Selection, so
            ' the merge and centering land on this title row.
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).Select()
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).Font.Name = "黑体"
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).Font.Bold = True
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).Borders.LineStyle = 1
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).RowHeight = 60
        End With
        '设置对齐方式
        With ExcelApp.Selection
            ' -4108 is Excel's xlCenter constant and -5002 is xlContext for reading order.
            .HorizontalAlignment = -4108
            .VerticalAlignment = -4108
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = -5002
            ' Merging the title row gives one cell that spans all columns, so the title written to
            ' column 1 stretches across the sheet.
            .MergeCells = True
        End With

        '设置标题行内容
        ExcelApp.Cells(startrowint, 1) = "" & Modcon.CompanyName & "商品表（日期：" & Now.ToString("yyyy-MM-dd") & "）" & vbLf
        ' A value of -1 means no picture column was found; if several headers match, the last
        ' match wins.
        unipicint = -1
        ' The header row is sheet row 2, directly under the title.
        startrowint = startrowint + 1
        '生成报表头
        For colint = 0 To rowint - 1
            ExcelApp.Cells(startrowint, colint + 1) = ProductDataGridView.Columns(colint).HeaderText
            If ProductDataGridView.Columns(colint).HeaderText = "商品图片" Then
                unipicint = colint
            End If
        Next

        With MyExcelSheet
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).Font.Name = "黑体"
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).Font.Bold = True
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).Borders.LineStyle = 1
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).ColumnWidth = 15
        End With

        Dim picBitmap As Image
        Dim pictclipInt As Integer
        Dim cellRange As Excel.Range
        ' Each grid row moves startrowint down by one, so grid row 0 lands on sheet row 3 and grid
        ' row n on row n+3.
        For pictclipInt = 0 To endrowint - 1
            startrowint = startrowint + 1
            colint = 0
            For colint = 0 To rowint - 1
                ' Pictures are pasted only when the picture column was found.
                If unipicint >= 0 And unipicint = colint Then
                    Try
                        ' The cell value must be a byte array of image data; a null, a different
                        ' type or an undecodable stream falls into Catch, which writes "无图片"
                        ' instead.
                        picBitmap = Image.FromStream(New MemoryStream(CType(ProductDataGridView.Rows(pictclipInt).Cells(colint).Value, Byte())))
                        '将DataGridView中的行转化为图片并保存到剪贴板中
                        Clipboard.Clear()
                        Clipboard.SetDataObject(picBitmap, True)
                        Clipboard.SetImage(picBitmap)
                        '从剪贴板上读取图片
                        cellRange = MyExcelSheet.Range(ExcelApp.Cells(startrowint, colint + 1), ExcelApp.Cells(startrowint, colint + 1))
                        cellRange.Clear() '清空单元格
                        cellRange.Select() '选择单元格
                        '可以从剪贴板上把数据粘贴到工作表中了，图片粘贴到工作表中的位置就是我们选中的单元格。
                        MyExcelSheet.Paste()
                        ' The 60-point row height is applied only when the paste succeeds, so rows
                        ' without pictures keep their default height.
                        MyExcelSheet.Range(MyExcelSheet.Cells(startrowint, 1), MyExcelSheet.Cells(startrowint, rowint)).RowHeight = 60

                    Catch ex As Exception
                        ExcelApp.Cells(startrowint, colint + 1) = "无图片"
                    Finally
                        ' Disposal happens in Finally, so each bitmap is released whether the
                        ' paste worked or not.
                        If picBitmap IsNot Nothing Then picBitmap.Dispose()
                        picBitmap = Nothing
                    End Try
                Else
                    ExcelApp.Cells(startrowint, colint + 1) = ProductDataGridView.Rows(pictclipInt).Cells(colint).Value.ToString
                End If
                Clipboard.Clear()
            Next
            MyExcelSheet.Range(MyExcelSheet.Cells(startrowint, 1), MyExcelSheet.Cells(startrowint, rowint)).Borders.LineStyle = 1
        Next
        Dim shape As Microsoft.Office.Interop.Excel.Shape
        ' Every shape on the sheet, which here means the pasted pictures, is set to 80 by 60
        ' points whatever its aspect ratio.
        For Each shape In MyExcelSheet.Shapes
            shape.Width = 80
            shape.Height = 60
        Next

        ' The footer comes right after the last data row: with 5 grid rows the data fills rows 3
        ' to 7 and the footer is row 8.
        startrowint = startrowint + 1

        With MyExcelSheet
            ' As with the title row, selecting the footer lets the following Selection block
            ' center it and merge it across all columns.
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).Select()
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).Font.Name = "黑体"
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).Font.Bold = True
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).Borders.LineStyle = 1
            .Range(.Cells(startrowint, 1), .Cells(startrowint, rowint)).RowHeight = 50
        End With
        '设置对齐方式
        With ExcelApp.Selection
            .HorizontalAlignment = -4108
            .VerticalAlignment = -4108
            .WrapText = False
            .Orientation = 0
            .AddIndent = False
            .IndentLevel = 0
            .ShrinkToFit = False
            .ReadingOrder = -5002
            .MergeCells = True
        End With

        ExcelApp.Cells(startrowint, 1) = "" & vbLf & ProductCountInfo & vbLf & vbLf & Modcon.CompanyName & "  电话：" & Modcon.Telephone & " 地址：" & Modcon.Address & vbLf

        MyRange = MyExcelSheet.PageSetup

        MyRange = Nothing

        ' 使用Excel程序
        ExcelApp.Visible = True
    End Sub

End Class

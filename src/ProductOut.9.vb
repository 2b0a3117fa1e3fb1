' Exports the rows of ProductOutDataGridView to a new, visible Excel workbook through late-bound
' COM automation, laid out as a printable outbound slip. The sheet is filled top to bottom with
' one row counter: a merged header row with title, order number, print time, note and customer
' line, then the grid's column headers, one bordered row per grid row, and a merged footer row
' with totals, signature blanks and company contacts. Customer details come from the SellerMain
' table when a seller is chosen; otherwise blank underscores are printed.
Partial Class ProductOut
    Inherits System.Windows.Forms.Form

    Public Sub ProductListExcel()
        Dim i As Integer, j As Integer, Cols As Integer, Rows As Integer, k As Integer
        Dim Printstring As String
        Dim objExcel As Object
        objExcel = CreateObject("Excel.Application")
        objExcel.visible = True
        Cols = ProductOutDataGridView.Columns.Count
        Rows = ProductOutDataGridView.Rows.Count
        ' k is the 1-based worksheet row being written; it only grows, so each block lands below
        ' the previous one.
        k = 1
        j = 0
        'Excel
        Dim xlBook As Object, xlSheet As Object
        xlBook = objExcel.Workbooks.Add
        ' The window caption combines the company name, the slip title and today's date as
        ' yyyyMMdd.
        xlBook.Application.ActiveWindow.Caption = Modcon.CompanyName + "出库单" + Now.ToString("yyyyMMdd")
        'Worksheets
        xlSheet = xlBook.Worksheets("sheet1")
        'Worksheet 
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).Select()
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).Font.Name = "黑体"
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).Font.Bold = True
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).Borders.LineStyle = 1
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).RowHeight = 80
        With objExcel.Selection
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
        '个人信息   
        Printstring = vbLf & Modcon.CompanyName + "出库单" + vbLf
        Printstring = Printstring + "单号：" & PLID & "  打印时间：" & Now.ToString("yyyy-MM-dd HH:mm:ss") + "  本单备注：" & ListDescribeComboBox.Text & vbLf
        Printstring = Printstring + ("客户：_____ 联系人：_____ 客户电话：_____ 地址：__________" & vbLf)

        ' When no seller is selected, the placeholder customer line built above is kept.
        If SellerComboBox.SelectedIndex <> -1 Then
            Dim item1 As item = TryCast(SellerComboBox.Items(SellerComboBox.SelectedIndex), item)
            If item1 IsNot Nothing Then
                Dim db As New ClassData
                If db.OpenDB Then
                    Dim i1 As String = "select * From SellerMain where ID=" & CInt(item1.value) & ""
                    Dim aReader As OleDb.OleDbDataReader
                    aReader = db.GetDataReader(i1)
                    If aReader.Read Then
                        ' The whole header text is rebuilt, replacing the placeholder customer
                        ' line with the seller record's name, contact, phone and address.
                        Printstring = vbLf & Modcon.CompanyName + "出库单" + vbLf
                        Printstring = Printstring + "单号：" & PLID & "  打印时间：" & Now.ToString("yyyy-MM-dd HH:mm:ss") + "  本单备注：" & ListDescribeComboBox.Text & vbLf
                        Printstring = Printstring + "客户：" & aReader("MyName").ToString & " 联系人：" & aReader("ContactName").ToString & " 客户电话：" & aReader("Telephone").ToString & " 地址：" & aReader("Address").ToString & vbLf
                    End If
                    ' The reader and connection are closed only on the path where OpenDB
                    ' succeeded.
                    aReader.Close()
                    db.CloseDB()
                End If
            End If
        End If
        'Row
        objExcel.Cells(k, 1) = Printstring
        ' Row 2 receives the grid column headers, so data starts at row 3.
        k = k + 1
        For j = 0 To Cols - 1
            'Cells 
            objExcel.Cells(k, j + 1) = ProductOutDataGridView.Columns(j).HeaderText
        Next
        'Worksheet 
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).Font.Name = "黑体"
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).Font.Bold = True
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).Borders.LineStyle = 1
        ' Column width is set once on the header row and applies to each column below it.
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).ColumnWidth = 12
        ' Each grid row goes to the next sheet row; with 5 grid rows, data fills rows 3 to 7.
        For i = 0 To Rows - 1
            k = k + 1
            j = 0
            For j = 0 To Cols - 1
                'Cells 
                objExcel.Cells(k, j + 1) = ProductOutDataGridView.Rows(i).Cells(j).Value.ToString
            Next
            ' Borders are applied per row so the bordered block ends exactly at the last data row.
            xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).Borders.LineStyle = 1
        Next
        'Worksheet 
        k = k + 1
        ' The footer is one row below the last data row (Rows + 3), and is selected so the
        ' following With block merges and centres it like the header.
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).Select()
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).Font.Name = "黑体"
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).Font.Bold = True
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).Borders.LineStyle = 1
        xlSheet.Range(xlSheet.Cells(k, 1), xlSheet.Cells(k, Cols)).RowHeight = 180
        With objExcel.Selection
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
        ' ProductCountLabel.Text is read for the footer right after this call.
        Call ProductCount()
        ' With no creator selected, the current UserName is printed; if the selected entry is not
        ' an item, CreatorName keeps its previous value.
        If CreatorComboBox.SelectedIndex = -1 Then
            CreatorName = UserName
        Else
            Dim item1 As item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
            If item1 IsNot Nothing Then
                CreatorName = item1.text.ToString
            End If
        End If
        'Row
        objExcel.Cells(k, 1) = ProductCountLabel.Text + vbLf + "白单(存根)          红单(客户)          黄单(回单)          蓝单(____)" + vbLf + "打单员：" + CreatorName + " 业务员：_____ 仓管员：_____ 检货员：_____ (收/发)货员：_____" + vbLf + "  电话：" & Telephone & "  传真：" & Facsimile & " 地址：" & Address + vbLf + CompanyDescribeFormat(MyDescribe) + vbLf + vbLf
        'Worksheet 
        With xlSheet.PageSetup
        End With
        'Excel
        With objExcel
            .Visible = True
        End With
    End Sub

End Class

' Exports the rows of ProductInDataGridView to a new, visible Excel workbook through late-bound
' COM automation, laid out as a printable stock-in slip. The sheet is filled top-down: one merged
' header cell with title, slip number, print time, remark and supplier line, then a row of column
' titles, one row per grid row, and a merged footer with totals, signature blanks and company
' details. The creator name and slip number come from the filter check boxes and combo boxes. When
' a supplier filter is active, supplier details are read from SupplierMain through ClassData.
' ProductCount runs before the footer is written so that ProductCountLabel holds the totals.
Imports ZalmeLia.ModFunction


Partial Public Class ProductInManage
    Inherits Form

    ''' <summary>
    ''' flagColumn is used as the current sheet row, starting at 1; with 3 grid rows the header goes
    ''' to row 1, column titles to row 2, data to rows 3 to 5 and the footer to row 6.
    ''' </summary>
    Sub ProductListExcel()
        Dim xlApp, xlBook, xlSheet As Object
        xlApp = CreateObject("Excel.Application") '创建EXCEL对象
        xlApp.visible = True '设置EXCEL对象可见（或不可见）
        Dim col, flagColumn As Integer
        Dim row, flagRow As Integer
        col = ProductInDataGridView.Columns.Count
        row = ProductInDataGridView.Rows.Count
        flagColumn = 1
        flagRow = 0
        xlBook = xlApp.Workbooks.Add '创建新的工作簿
        xlBook.Application.ActiveWindow.Caption = Modcon.CompanyName + "入库单" & Now.ToString("yyyyMMdd")
        xlSheet = xlBook.Worksheets("sheet1")
        With xlSheet
            ' Select is needed because the following With xlApp.Selection block formats whatever
            ' is selected, so this span across all grid columns becomes one merged header cell.
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).Select()
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).Font.Name = "黑体"
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).Font.Bold = True
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).Borders.LineStyle = 1
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).RowHeight = 80
        End With

        With xlApp.Selection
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

        Dim xleft As Integer

        Dim tlist() As String
        ' Falls back to UserName when the creator filter is off or nothing is picked; if the
        ' selected entry is not an item, CreatorName keeps its previous value.
        If ByCreatorCheckBox.Checked = False Or CreatorComboBox.SelectedIndex = -1 Then
            CreatorName = UserName
        Else
            Dim ci As item = TryCast(CreatorComboBox.Items.Item(CreatorComboBox.SelectedIndex), item)
            If ci IsNot Nothing Then
                CreatorName = ci.text.ToString
            End If
        End If
        ' The default slip number is a year-stamped placeholder to fill by hand; a selected list
        ' replaces it with "(R)" plus the first 15 characters of that item's text.
        PLID = "I-" + Now.ToString("yyyy") + "-________"
        If ByListCheckBox.Checked = True And ListInComboBox.SelectedIndex <> -1 Then
            Dim pi As item = TryCast(ListInComboBox.Items.Item(ListInComboBox.SelectedIndex), item)
            If pi IsNot Nothing Then
                PLID = "(R)" + Mid(pi.text.ToString, 1, 15)
            End If
        End If
        Dim describe As String
        describe = vbLf & Modcon.CompanyName & "入库单" & vbLf
        ' The remark is read from the current grid row, so a row must be current when this runs.
        tlist = {describe, "单号：", PLID, "  打印时间：", Now.ToString("yyyy-MM-dd HH:mm:ss"), "  本单备注：", ProductInDataGridView.CurrentRow.Cells("库单备注").Value.ToString, vbLf}
        describe = String.Concat(tlist)
        describe &= "供应商：_____ 联系人：_____ 客户电话：_____ 地址：__________" & vbLf
        If BySupplierCheckBox.Checked = True And SupplierComboBox.SelectedIndex <> -1 Then
            Dim si As item = TryCast(SupplierComboBox.Items.Item(SupplierComboBox.SelectedIndex), item)
            If si IsNot Nothing Then
                Dim cd As ClassData = New ClassData '创建新的数据库对象
                If cd.OpenDB Then '创建成功        
                    Dim strtmp As String
                    Dim rs As OleDb.OleDbDataReader
                    ' si.value passes through CInt before it is concatenated into the SQL, so a
                    ' non-numeric value raises an exception instead of reaching the query.
                    strtmp = "select * From SupplierMain where ID=" & CInt(si.value) & ""
                    rs = cd.GetDataReader(strtmp)
                    If rs.Read() Then
                        ' describe is rebuilt from scratch so the blank supplier line added above
                        ' is replaced by the record's fields; if no record matches, the blank line
                        ' stays.
                        describe = vbLf & Modcon.CompanyName & "入库单" & vbLf
                        tlist = {describe, "单号：", PLID, "  打印时间：", Now.ToString("yyyy-MM-dd HH:mm:ss"), "  本单备注：", ProductInDataGridView.CurrentRow.Cells("库单备注").Value.ToString, vbLf}
                        describe = String.Concat(tlist)
                        tlist = {describe, "供应商：", rs.Item("MyName").ToString, " 联系人：", rs.Item("ContactName").ToString, " 电话：", rs.Item("Telephone").ToString, " 客户地址：", rs.Item("Address").ToString, vbLf}
                        describe = String.Concat(tlist)
                    End If
                    rs.Close()
                    cd.CloseDB()
                End If
            End If
        End If
        xlApp.Cells(flagColumn, 1) = describe '写入数据
        flagColumn += 1
        ' Excel cells are 1-based, so grid column xleft is written to sheet column xleft + 1.
        For xleft = 0 To col - 1 Step 1
            xlApp.Cells(flagColumn, xleft + 1) = ProductInDataGridView.Columns.Item(xleft).HeaderText '写入数据
        Next
        With xlSheet
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).Select()
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).Font.Name = "黑体"
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).Font.Bold = True
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).Borders.LineStyle = 1
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).ColumnWidth = 12
        End With
        For x = 0 To row - 1 Step 1
            flagColumn += 1
            flagRow = 0
            For xleft = 0 To col - 1 Step 1
                ' Every value is written as text via ToString, and each data row is bordered
                ' across all columns.
                xlApp.Cells(flagColumn, xleft + 1) = ProductInDataGridView.Rows.Item(x).Cells(xleft).Value.ToString '写入数据
            Next
            xlSheet.Range(xlSheet.Cells(flagColumn, 1), xlSheet.Cells(flagColumn, col)).Borders.LineStyle = 1
        Next
        ' The footer row follows the last data row and is merged like the header but made taller
        ' to hold its several lines.
        flagColumn += 1
        With xlSheet
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).Select() '合计数量                    
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).Font.Name = "黑体"
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).Font.Bold = True
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).Borders.LineStyle = 1
            .Range(.Cells(flagColumn, 1), .Cells(flagColumn, col)).RowHeight = 180
        End With
        With xlApp.Selection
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
        ' Refreshes ProductCountLabel, whose text opens the footer cell.
        ProductCount()
        xlApp.Cells(flagColumn, 1) = ProductCountLabel.Text + vbLf + "白单(存根)          红单(客户)          黄单(回单)          蓝单(____)" + vbLf + "打单员：" + CreatorName + " 业务员：_____ 仓管员：_____ 检货员：_____ (收/发)货员：_____" & vbLf & "  电话：" + Telephone + "  传真：" + Facsimile + " 地址：" + Address + vbLf & CompanyDescribeFormat(MyDescribe) '写入数据
        Dim ps As Object = xlSheet.PageSetup
        ps = Nothing
        xlApp.Visible = True
    End Sub
End Class

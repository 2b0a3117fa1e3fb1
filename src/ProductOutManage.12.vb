' Builds an Excel order sheet from the rows of ProductOutDataGridView through late-bound COM
' automation, so Excel appears on screen and fills in while the method runs. Row 1 is a merged
' title block holding the company name, an order number, the print time, the current row's remark
' and customer details. Customer details come from the SellerMain table when a seller filter is
' active. Row 2 holds the grid's column captions, each grid row then gets a bordered sheet row,
' and a merged footer follows with totals, signature blanks and company contact details.
' CreatorName and the ProductCount call are both settled before the footer text is assembled.
Partial Public Class ProductOutManage
    Inherits System.Windows.Forms.Form

#Region "按列表打印"

    Public Sub ProductListExcel()
        Dim xlApp, xlBook, xlSheet As Object

        ' CreateObject starts a new Excel instance with no type checking, so every member used on
        ' xlApp, xlBook and xlSheet is resolved only at run time.
        xlApp = CreateObject("Excel.Application")
        xlApp.visible = True

        '列数
        Dim i_ColumnCount As Integer = ProductOutDataGridView.Columns.Count
        '行数
        Dim i_RowCount As Integer = ProductOutDataGridView.Rows.Count
        '记录行号
        Dim i_NowRow As Integer = 1
        '记录列号
        Dim i_NowColumn As Integer = 0

        xlBook = xlApp.Workbooks.Add

        xlBook.Application.ActiveWindow.Caption = Modcon.CompanyName & "出库单" & Now.ToString("yyyyMMdd")

        ' This lookup relies on a new workbook having a worksheet named "sheet1".
        xlSheet = xlBook.Worksheets("sheet1")

        '第一行  
        Dim listItem As item
        Dim sellerItem As item

        Dim i_X As Integer

        Dim str1 As String

        With xlSheet
            ' The range is selected because the xlApp.Selection block below formats whatever is
            ' selected, which merges row 1 across every grid column.
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).Select()
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).Font.Name = "黑体"
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).Font.Bold = True
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).Borders.LineStyle = 1
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).RowHeight = 80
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

        ' The default order number leaves a blank after the year, to be filled in by hand when no
        ' list is chosen.
        PLID = "(R)O-" & Now.ToString("yyyy") & "-________"

        If Me.ByListCheckBox.Checked = True And Me.ListOutComboBox.SelectedIndex <> -1 Then

            listItem = TryCast(Me.ListOutComboBox.Items(Me.ListOutComboBox.SelectedIndex), item)

            If Not (listItem Is Nothing) Then

                ' Mid keeps at most the first 15 characters of the list's text, and returns the
                ' whole text when it is shorter.
                PLID = "(R)" & Mid(listItem.text.ToString, 1, 15)

            End If

        End If

        str1 = "" & vbLf & Modcon.CompanyName & "出库单" & vbLf

        ' Reads the remark from the grid's current row, or leaves it blank when there is none.
        str1 = str1 & "单号：" & PLID & _
            "  打印时间：" & Now.ToString("yyyy-MM-dd HH:mm:ss") & _
        "  本单备注：" & If(ProductOutDataGridView.CurrentRow Is Nothing, "", ProductOutDataGridView.CurrentRow.Cells("库单备注").Value.ToString()) & vbLf

        str1 = str1 & "客户：_____ 联系人：_____ 客户电话：_____ 地址：__________" & vbLf

        ' The customer line only gets real values when this filter is on, a seller is selected and
        ' its record is found. Otherwise the blank placeholders written above stay.
        If Me.BySellerCheckBox.Checked = True And Me.SellerComboBox.SelectedIndex <> -1 Then

            sellerItem = TryCast(Me.SellerComboBox.Items(Me.SellerComboBox.SelectedIndex), item)

            If Not (sellerItem Is Nothing) Then

                Dim mydata As New ClassData
                If mydata.OpenDB Then

                    ' CInt runs before the query is built, so a seller value that is not numeric
                    ' throws here.
                    Dim sql_query As String = "select * From SellerMain where ID=" & CInt(sellerItem.value) & ""

                    Dim datareader As OleDb.OleDbDataReader

                    datareader = mydata.GetDataReader(sql_query)
                    If datareader.Read Then

                        ' The whole title text is rebuilt so that the customer line carries the
                        ' record's fields in place of the placeholders.
                        str1 = "" & vbLf & Modcon.CompanyName & "出库单" & vbLf

                        str1 = str1 & "单号：" & PLID & _
                            "  打印时间：" & Now.ToString("yyyy-MM-dd HH:mm:ss") & _
                        "  本单备注：" & If(ProductOutDataGridView.CurrentRow Is Nothing, "", ProductOutDataGridView.CurrentRow.Cells("库单备注").Value.ToString()) & vbLf

                        str1 = str1 & "客户：" & datareader("MyName").ToString & " 联系人：" & datareader("ContactName").ToString & _
                            " 客户电话：" & datareader("Telephone").ToString & " 地址：" & _
                            datareader("Address").ToString & vbLf

                    End If

                    datareader.Close()

                    mydata.CloseDB()

                End If

            End If

        End If

        ' xlApp.Cells addresses the active sheet, which is the one in the workbook just added.
        xlApp.Cells(i_NowRow, 1) = str1

        i_NowRow = i_NowRow + 1

        '表头
        For i_NowColumn = 0 To i_ColumnCount - 1

            xlApp.Cells(i_NowRow, i_NowColumn + 1) = ProductOutDataGridView.Columns(i_NowColumn).HeaderText

        Next

        With xlSheet
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).Font.Name = "黑体"
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).Font.Bold = True
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).Borders.LineStyle = 1
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).ColumnWidth = 12
        End With

        '数据
        For i_X = 0 To i_RowCount - 1

            i_NowRow = i_NowRow + 1

            '记录列号
            i_NowColumn = 0

            For i_NowColumn = 0 To i_ColumnCount - 1

                xlApp.Cells(i_NowRow, i_NowColumn + 1) = ProductOutDataGridView.Rows(i_X).Cells(i_NowColumn).Value.ToString

            Next

            xlSheet.Range(xlSheet.Cells(i_NowRow, 1), xlSheet.Cells(i_NowRow, i_ColumnCount)).Borders.LineStyle = 1

        Next

        ' The footer takes the row after the last data row. With 5 grid rows, data fills rows 3 to
        ' 7 and the footer goes in row 8.
        i_NowRow = i_NowRow + 1

        With xlSheet
            ' As with the title, selecting the footer lets the Selection block below merge it
            ' across all columns and centre it.
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).Select()
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).Font.Name = "黑体"
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).Font.Bold = True
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).Borders.LineStyle = 1
            .Range(.Cells(i_NowRow, 1), .Cells(i_NowRow, i_ColumnCount)).RowHeight = 180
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

        ' When no creator filter is in effect, the logged-in user is printed as the order creator.
        ' If the selected entry is not an item, CreatorName keeps whatever value it already had.
        If Me.ByCreatorCheckBox.Checked = False Or Me.CreatorComboBox.SelectedIndex = -1 Then

            Me.CreatorName = Modcon.UserName

        Else

            Dim creatorItem As item

            creatorItem = TryCast(Me.CreatorComboBox.Items(Me.CreatorComboBox.SelectedIndex), item)

            If Not (creatorItem Is Nothing) Then

                Me.CreatorName = creatorItem.text.ToString

            End If

        End If

        '出库统计
        ProductCount()

        xlApp.Cells(i_NowRow, 1) = Me.ProductCountLabel.Text & vbLf & _
        "白单(存根)          红单(客户)          黄单(回单)          蓝单(____)" & vbLf & _
         "打单员：" & Me.CreatorName & " 业务员：_____ 仓管员：_____ 检货员：_____ (收/发)货员：_____" & _
        vbLf & "  电话：" & Modcon.Telephone _
        & "  传真：" & Modcon.Facsimile & " 地址：" & Modcon.Address & vbLf _
        & ModFunction.CompanyDescribeFormat(Modcon.MyDescribe) & vbLf & vbLf

        With xlSheet.PageSetup
        End With

        xlApp.Visible = True
    End Sub

#End Region

End Class

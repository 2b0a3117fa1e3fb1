' Handles the stock-out form: lets the user search products by barcode, name or ID, totals the
' rows of the stock-out grid, writes the stock-out, and prints or exports the list. Search
' handlers build a SQL query and rebind ProductDataGridView, while ProductCount reads
' ProductOutDataGridView and refreshes shared totals, page count and labels. The submit, print,
' Excel, money-count and F6 paths each call ProductCount first, so the totals they use match the
' current grid. ResetFormCofig clears the grid and sets a new placeholder PLID for the next order.
Imports System.Text.RegularExpressions

Partial Public Class ProductOut
    Inherits System.Windows.Forms.Form

    Private Sub PriceInTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Starts rejected; only the branches below let a key through. Digits and backspace pass, a
        ' dot passes only as the first dot after at least one character, and a minus passes only
        ' into an empty box.
        e.Handled = True
        ' On a single character the pattern matches a digit or a dot; code 8 is backspace.
        If Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") OrElse Asc(e.KeyChar) = 8 Then
            ' Blocks a second dot, and a leading dot on an empty box, so "1.5" can be typed but
            ' ".5" and "1.5.2" cannot.
            If e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            ' A minus sign is accepted only as the first character, so negative values can be
            ' typed but a minus cannot be inserted later.
            If e.KeyChar = "-" And sender.Text = "" Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    'y月包装数
    Private Sub PackageNumTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Only digits and backspace, so no sign or decimal point can be typed.
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(8) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    '出库按钮
    Private Sub OutSubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutSubmitButton.Click
        ' The confirmation comes before the empty-grid check, so with an empty grid the user
        ' confirms first and is then told there is nothing to ship.
        If MessageBox.Show("确定出库？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            Exit Sub
        End If
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品！")
            Exit Sub
        End If
        ' On failure it returns before ProductCount, printing and reset, so the grid stays intact
        ' for another try.
        If ProductOutDatabase() = True Then
            MsgBox("出库成功！")
        Else
            MsgBox("出库失败！")
            Exit Sub
        End If
        ' Refreshes TotalPrice, the line totals in column 7 and the labels before any printing
        ' reads them.
        ProductCount()
        If MessageBox.Show("是否打印出库单？", "注意", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            ' PrintType 1 prints only the small list, 2 prints the full list and then the small
            ' one, 3 only asks the user to choose a printer type, and any other value prints the
            ' full list.
            Select Case PrintType
                Case 1
                    ProductListPrintSmall()
                Case 2
                    ProductListPrint()
                    ProductListPrintSmall()
                Case 3
                    MsgBox("请到信息配置设置选择打印机类型！")
                Case Else
                    ProductListPrint()
            End Select
        End If

        ' The grid is kept unless the user answers Yes, so the finished order can still be printed
        ' or exported.
        If MessageBox.Show("单号：" & PLID & " 出库完成！" & vbLf & "是否清空当前出库表商品并进行下一单？", "注意", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            ResetFormCofig()
        End If
    End Sub
    Public Sub ResetFormCofig()
        ProductOutDataGridView.Rows.Clear()
        ProductOutDataGridView.Refresh()
        ' Sets a placeholder order number made of "O-", the current four-digit year and a run of
        ' underscores; the label shows it without the prefix that ProductCount adds.
        PLID = "O-" & Now.ToString("yyyy") & "-________"
        PLIDLabel.Text = PLID
        ' Resets the make-up level to "0" and clears the list description for the next order.
        MakeUpLevelComboBox.Text = "0"
        ListDescribeComboBox.Text = ""
    End Sub

    '打印出库单
    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品！")
            Exit Sub
        End If
        ' Recalculates first so the printout uses current totals; unlike submit this path writes
        ' nothing to the database.
        ProductCount()
        If MessageBox.Show("是否打印出库单？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
            Select Case PrintType
                Case 1
                    ProductListPrintSmall()
                Case 2
                    ProductListPrint()
                    ProductListPrintSmall()
                Case 3
                    MsgBox("请到信息配置设置选择打印机类型！")
                Case Else
                    ProductListPrint()
            End Select
        End If

    End Sub
    '生成报表
    Private Sub ExcelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelButton.Click
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品！")
            Exit Sub
        End If
        ' Any exception from the export is shown in a message box and not rethrown, so a failed
        ' export leaves the form usable.
        ProductCount()
        Try
            ProductListExcel()
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the grid totals and also writes each row's line total back into column 7, so it
    ''' changes the grid as well as reading it.
    ''' </summary>
    Public Sub ProductCount()
        Dim ProductNum As Decimal = 0
        ' TotalPrice and MoneyCount are reset here rather than added to, so repeated calls give
        ' the same result.
        TotalPrice = 0

        Dim Num As Integer = 0, PageNum As Integer = 0
        Num = ProductOutDataGridView.Rows.Count

        Dim i As Integer = 0
        For i = 0 To Num - 1
            ' Line value is column 4 times column 5; column 5 is also summed into ProductNum. With
            ' rows 2.5×4 and 10×1, TotalPrice is 20 and ProductNum is 5.
            TotalPrice += InNumFormat(ProductOutDataGridView.Rows(i).Cells(4).Value.ToString) * InNumFormat(ProductOutDataGridView.Rows(i).Cells(5).Value.ToString)
            ProductNum += InNumFormat(ProductOutDataGridView.Rows(i).Cells(5).Value.ToString)
            ProductOutDataGridView.Rows(i).Cells(7).Value = InNumFormat(ProductOutDataGridView.Rows(i).Cells(4).Value.ToString) * InNumFormat(ProductOutDataGridView.Rows(i).Cells(5).Value.ToString)
        Next
        MoneyCount = TotalPrice
        ' MoneyCount gets the new total and MoneyInPut is zeroed before the money-count dialog is
        ' opened by MoneyCountButton or F6.
        MoneyInPut = 0
        PageNum = Convert.ToInt32(PrintRecordNumber)
        Dim PageCount As Integer = 0
        ' The first page holds 18 rows and each later page holds PageNum rows. With 30 rows and
        ' PageNum 10: 12 extra rows, 12 Mod 10 = 2, so 12\10+1+1 = 3 pages; with 38 rows, 20 Mod
        ' 10 = 0, so 20\10+1 = 3 pages.
        If ProductOutDataGridView.Rows.Count > 18 Then
            ' PageNum must be nonzero once there are more than 18 rows, since Mod and \ by zero
            ' throw.
            If (ProductOutDataGridView.Rows.Count - 18) Mod PageNum = 0 Then
                PageCount = (ProductOutDataGridView.Rows.Count - 18) \ PageNum + 1
            Else
                PageCount = (ProductOutDataGridView.Rows.Count - 18) \ PageNum + 1 + 1
            End If
        Else
            PageCount = 1
        End If
        PageCountLabel.Text = "预计打印页数: " & PageCount & "页"
        PLIDLabel.Text = "当前单号：" & PLID
        ' Shows the number of rows (kinds), the summed quantity, the total formatted with
        ' thousands separators and two decimals, and the CapitalRMB text of the total.
        ProductCountLabel.Text = "共 " & Num & " 种  " & ProductNum & " 件    总价格为 " & TotalPrice.ToString("￥#,##0.00") & " 元  大写：" & CapitalRMB(TotalPrice)
    End Sub

    Private Sub ByIDTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ClassDataTemp As New ClassData
        If ClassDataTemp.OpenDB = True Then
            Dim ds As DataSet
            ' Matches IDs that start with the typed digits and selects a fixed set of price
            ' columns, unlike ByIDTextBox_TextChanged_1, which needs an exact ID and builds its
            ' price and stock columns from the configuration.
            ds = ClassDataTemp.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存,A.PriceIn as 入库价,A.PriceWholeSale as 批发价,A.PriceWholeSale2 as 批发价2,A.PriceWholeSale3 as 批发价3,A.PriceOut as 出库价,A.PriceOutVip as 会员价,A.MyDescribe as 商品描述,A.RecordTime as 录入时间 from ProductMain A,ProductClass B where A.ClassID=B.ClassID And A.ID like '" & InNumFormat(ByIDTextBox.Text.Trim()) & "%' ", "Product")
            ProductDataGridView.DataSource = ds.Tables("Product").DefaultView
            ClassDataTemp.CloseDB()
        End If
    End Sub



    Private Sub ProductOut_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' F5 empties and focuses the barcode box for a new scan; F6 does the same as
        ' MoneyCountButton but also focuses the dialog's input box first.
        If e.KeyCode = Keys.F5 Then
            ByBarcodeTextBox.Text = ""
            ByBarcodeCheckBox.Checked = True
            ByBarcodeTextBox.Focus()
        End If
        If e.KeyCode = Keys.F6 Then
            If ProductOutDataGridView.Rows.Count <= 0 Then
                MsgBox("当前没有出库的商品！")
                Exit Sub
            End If
            ProductCount()
            ' MoneyCountType is set to "OUT" before ShowDialog, so the dialog opens with the value
            ' already set.
            MoneyCountType = "OUT"
            MoneyCountForm.InPutMoneyTextBox.Focus()
            MoneyCountForm.ShowDialog()
        End If
    End Sub

    'ByBarcode
    Private Sub ByBarcodeTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByBarcodeTextBox.TextChanged
        'PriceTypeArray
        Dim PriceArray() As String = Split(InStringFormat(PriceTypeArray), "|")
        Dim SearchPriceString As String = ""
        Dim i As Integer = 0
        Dim StoreString As String = "", StoreSumString As String = ""
        ' Adds one price column for each "|"-separated entry of PriceTypeArray; two entries give
        ' ",A.Price1 as 价格1,A.Price2 as 价格2".
        For i = 0 To UBound(PriceArray)
            SearchPriceString = SearchPriceString & "," & "A.Price" & (i + 1).ToString & " as 价格" & (i + 1).ToString & ""
        Next
        Dim StoreTypeString() = Split(InStringFormat(StoreTypeArray), "|")
        StoreSumString = "A.StoreNum"
        ' For two store entries this gives ",A.StoreNum1 as 库存1,A.StoreNum2 as 库存2", and the sum
        ' becomes "(A.StoreNum+A.StoreNum1+A.StoreNum2) as 总库存".
        For i = 0 To UBound(StoreTypeString)
            StoreString = StoreString & "," & "A.StoreNum" & (i + 1).ToString & " as 库存" & (i + 1).ToString & ""
            StoreSumString = StoreSumString & "+A.StoreNum" & (i + 1).ToString
        Next
        StoreSumString = "," & "(" & StoreSumString & ") as 总库存"

        Dim ClassDataTemp As New ClassData
        If ClassDataTemp.OpenDB = True Then
            Dim ds As DataSet
            ' Prefix match on barcode; the result grid is rebound on every text change, so each
            ' typed character runs a new query.
            ds = ClassDataTemp.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & StoreString & StoreSumString & ",A.PriceIn as 入库价,A.PriceOut as 出库价" & SearchPriceString & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表 " & " from ProductMain A,ProductClass B where A.ClassID=B.ClassID And A.Barcode like '" & InStringFormat(ByBarcodeTextBox.Text.Trim()) & "%'", "Product")
            ProductDataGridView.DataSource = ds.Tables("Product").DefaultView
            ClassDataTemp.CloseDB()
        End If
    End Sub
    'ByBarcode
    Private Sub ByBarcodeTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByBarcodeTextBox.KeyPress
        e.Handled = True
        ' Only ASCII letters, digits and backspace edit the box; Enter is swallowed and adds the
        ' scanned product through BarCodeAddProduct.
        If Regex.IsMatch(e.KeyChar, "[A-Za-z0-9]") Or e.KeyChar = Chr(8) Then
            e.Handled = False
        ElseIf e.KeyChar = Chr(13) Then
            e.Handled = True
            BarCodeAddProduct()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub ByPriceInTextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByPriceInTextBox1.KeyPress, ByPriceInTextBox2.KeyPress
        e.Handled = True
        ' Same dot rule as the price box, but there is no minus branch, so these two boxes accept
        ' no negative values.
        If Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") OrElse Asc(e.KeyChar) = 8 Then

            If e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            e.Handled = True

        End If
    End Sub

    Private Sub ByNameTextBox_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByNameTextBox.TextChanged
        'PriceTypeArray
        Dim PriceArray() As String = Split(InStringFormat(PriceTypeArray), "|")
        Dim SearchPriceString As String = ""
        Dim i As Integer = 0
        Dim StoreString As String = "", StoreSumString As String = ""

        ' Builds the same dynamic price and stock columns as the barcode search, so all three
        ' configured searches show the same grid layout.
        For i = 0 To UBound(PriceArray)
            SearchPriceString = SearchPriceString & "," & "A.Price" & (i + 1).ToString & " as 价格" & (i + 1).ToString & ""
        Next
        Dim StoreTypeString() = Split(InStringFormat(StoreTypeArray), "|")
        StoreSumString = "A.StoreNum"
        For i = 0 To UBound(StoreTypeString)
            StoreString = StoreString & "," & "A.StoreNum" & (i + 1).ToString & " as 库存" & (i + 1).ToString & ""
            StoreSumString = StoreSumString & "+A.StoreNum" & (i + 1).ToString
        Next
        StoreSumString = "," & "(" & StoreSumString & ") as 总库存"
        Dim ClassDataTemp As New ClassData
        Dim SearchTimes As Integer = 0
        Dim SearchTimesString As String = ""
        Dim SearchNameArray() As String
        ' Space-separated terms are combined with And, and each term may match name, brand, model,
        ' search word or description; "red pen" needs both words, each in any of those columns.
        SearchNameArray = Split(ByNameTextBox.Text.Trim, " ")
        For SearchTimes = 0 To UBound(SearchNameArray)
            SearchTimesString = SearchTimesString & " And (A.MyName like '%" & CommonReplace(SearchNameArray(SearchTimes)) & "%' or A.Brand like '%" & CommonReplace(SearchNameArray(SearchTimes)) & "%' or A.Model like '%" & CommonReplace(SearchNameArray(SearchTimes)) & "%' or A.SearchWord like '%" & CommonReplace(SearchNameArray(SearchTimes)) & "%' or A.MyDescribe like '%" & CommonReplace(SearchNameArray(SearchTimes)) & "%')"
        Next
        If ClassDataTemp.OpenDB = True Then
            Dim ds As DataSet
            ' Only this search filters on A.IsValid=1; the barcode and ID searches return rows
            ' whatever their IsValid value.
            ds = ClassDataTemp.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & StoreString & StoreSumString & ",A.PriceIn as 入库价,A.PriceOut as 出库价" & SearchPriceString & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表 " & " from ProductMain A,ProductClass B where A.ClassID=B.ClassID  And A.IsValid=1 " & SearchTimesString, "Product")
            ProductDataGridView.DataSource = ds.Tables("Product").DefaultView
            ClassDataTemp.CloseDB()
        End If
    End Sub


    Private Sub ByIDTextBox_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByIDTextBox.TextChanged
        'PriceTypeArray
        Dim PriceArray() As String = Split(InStringFormat(PriceTypeArray), "|")
        Dim SearchPriceString As String = ""
        Dim i As Integer = 0
        Dim StoreString As String = "", StoreSumString As String = ""
        For i = 0 To UBound(PriceArray)
            SearchPriceString = SearchPriceString & "," & "A.Price" & (i + 1).ToString & " as 价格" & (i + 1).ToString & ""
        Next
        Dim StoreTypeString() = Split(InStringFormat(StoreTypeArray), "|")
        StoreSumString = "A.StoreNum"
        For i = 0 To UBound(StoreTypeString)
            StoreString = StoreString & "," & "A.StoreNum" & (i + 1).ToString & " as 库存" & (i + 1).ToString & ""
            StoreSumString = StoreSumString & "+A.StoreNum" & (i + 1).ToString
        Next
        StoreSumString = "," & "(" & StoreSumString & ") as 总库存"

        Dim ClassDataTemp As New ClassData
        If ClassDataTemp.OpenDB = True Then
            Dim ds As DataSet
            ' Exact match on ID, so typing "12" shows only product 12, not 120 or 123.
            ds = ClassDataTemp.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & StoreString & StoreSumString & ",A.PriceIn as 入库价,A.PriceOut as 出库价" & SearchPriceString & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表 " & " from ProductMain A,ProductClass B where A.ClassID=B.ClassID And A.ID=" & InNumFormat(ByIDTextBox.Text.Trim()) & "", "Product")
            ProductDataGridView.DataSource = ds.Tables("Product").DefaultView
            ClassDataTemp.CloseDB()
        End If
    End Sub




    Private Sub MoneyCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoneyCountButton.Click
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品！")
            Exit Sub
        End If
        ProductCount()
        MoneyCountType = "OUT"
        MoneyCountForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Handles both stock-number boxes with the same rule as the price box: digits, one non-leading
    ''' dot, and a minus only into an empty box.
    ''' </summary>
    Private Sub ByStoreNumTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByStoreNumTextBox1.KeyPress, ByStoreNumTextBox2.KeyPress
        e.Handled = True
        If Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") OrElse Asc(e.KeyChar) = 8 Then
            If e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            If e.KeyChar = "-" And sender.Text = "" Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub ByIDTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByIDTextBox.KeyPress
        ' Same digit-only rule as the package-number box, which keeps the typed ID numeric before
        ' it is put into the ID query.
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(8) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub ProductOut_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Asks only when the grid still holds rows; choosing Cancel keeps the form open, and an
        ' empty grid closes without asking.
        If ProductOutDataGridView.Rows.Count > 0 Then
            If MsgBox("出库表中还有商品，请问是否确定关闭？", MsgBoxStyle.OkCancel, "提示！") = MsgBoxResult.Cancel Then
                e.Cancel = True
            End If
        End If
    End Sub
End Class

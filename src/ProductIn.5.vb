' Runs the stock-in screen. Key filters limit what can be typed into the price, stock, barcode and
' ID boxes. Each edit of the barcode, name or ID box rebuilds a SQL query and rebinds
' ProductDataGridView to the matching products. ProductCount recalculates the rows in
' ProductInDataGridView, writes the shared TotalPrice, MoneyCount and MoneyInPut values and
' refreshes the summary labels; the print, export, money-dialog and submit paths call it before
' they print or show anything. Submitting saves through ProductInDatabase, then prints according
' to PrintType, and can reset PLID and the list through ResetFormCofig.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Partial Public Class ProductIn
    Inherits System.Windows.Forms.Form

    '保证单价框只能输入数字和小数点
    Private Sub PriceInTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByPriceInTextBox1.KeyPress, ByPriceInTextBox2.KeyPress
        ' The key is rejected by default, and only the last branch lets it through.
        e.Handled = True
        ' For a single character the pattern matches a digit or a dot, so any other key except
        ' backspace (code 8) is dropped here.
        If Not Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") AndAlso Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        ElseIf e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
            e.Handled = True
        Else
            e.Handled = False
        End If

    End Sub


    '通过条形码入库输入框只能输入数字和字母的回车键
    Private Sub BarcodeTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByBarcodeTextBox.KeyPress
        e.Handled = True
        ' Only ASCII letters, digits and backspace reach the box; every other key is swallowed.
        If Regex.IsMatch(e.KeyChar, "[A-Za-z0-9]") Or e.KeyChar = ChrW(8) Then
            e.Handled = False
        ElseIf e.KeyChar = ChrW(13) Then
            e.Handled = True
            '回车加入入库列表
            BarCodeAddProduct()
        Else
            e.Handled = True

        End If
    End Sub

    Private Sub BarcodeTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByBarcodeTextBox.TextChanged
        '设置开关为----格式化后可以替换掉价格类型和库存类型
        '价格字符串格式：       price1=名字|price2=另一个名字……|accuracy=2,2使用w2价格
        '仓库类型表字符串格式： depot1=名字|depot2=另一个名字……|accuracy=1,1使用w2仓库库存
        Dim PriceTypeSplit As Object = Split(InStringFormat(PriceTypeArray), "|")
        Dim mySqlPrice As String = ""
        For x As Integer = 0 To UBound(PriceTypeSplit)
            mySqlPrice = mySqlPrice & ",A.Price" & (x + 1).ToString & " as 价格" & (x + 1).ToString & ""
        Next

        Dim StoreTypeSplit As Object = Split(InStringFormat(StoreTypeArray), "|")
        Dim mySqlStoreNum As String = ""
        ' The total-stock expression starts from the base StoreNum and adds one term per depot
        ' piece; two pieces give ",(A.StoreNum+A.StoreNum1+A.StoreNum2) as 总库存".
        Dim mySqlStoreNumTotal As String = "A.StoreNum"
        For y As Integer = 0 To UBound(StoreTypeSplit)
            mySqlStoreNum = mySqlStoreNum & ",A.StoreNum" & (y + 1).ToString & " as 库存" & (y + 1).ToString & ""
            mySqlStoreNumTotal = mySqlStoreNumTotal & "+A.StoreNum" & (y + 1).ToString
        Next
        mySqlStoreNumTotal = ",(" & mySqlStoreNumTotal & ") as 总库存"

        Dim theClassData As New ClassData
        Dim myDataSet As DataSet

        If theClassData.OpenDB Then
            ' Matches barcodes that start with the trimmed text. Single quotes are doubled so that
            ' typed text cannot end the SQL literal. Because this runs on every TextChanged, each
            ' keystroke is one database round trip.
            myDataSet = theClassData.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & mySqlStoreNum & mySqlStoreNumTotal & ",A.PriceIn as 入库价,A.PriceOut as 出库价" & mySqlPrice & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表 " & " from ProductMain A,ProductClass B where A.ClassID=B.ClassID And A.Barcode like '" & Replace(ByBarcodeTextBox.Text.Trim(), "'", "''") & "%'", "Product")
            ' Rebinding to the new table's DefaultView replaces the previous search result in the
            ' grid.
            ProductDataGridView.DataSource = myDataSet.Tables("Product").DefaultView
            theClassData.CloseDB()
        End If
    End Sub

    '----入库提交按钮事件，提交数据到库
    Private Sub InSubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InSubmitButton.Click
        ' The confirmation comes before the emptiness check, so an empty list is reported only
        ' after the user agrees.
        If MessageBox.Show("确定入库？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库的商品！")
            Exit Sub
        End If

        ' A failed save exits early, so nothing is printed and the list and PLID are kept for
        ' another try.
        If ProductInDatabase() Then
            MsgBox("入库成功！")
        Else
            MsgBox("入库失败！")
            Exit Sub
        End If
        ' Totals are recomputed after the save and before printing, so TotalPrice, MoneyCount and
        ' the labels match the saved rows.
        ProductCount()
        If MessageBox.Show("是否打印入库单？", "注意", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
            ' The PrintType values 1, 2 and 3 pick the small printer, both printers, or a prompt
            ' to configure one; 0 and any other value use the normal printer.
            Select Case PrintType
                Case 1
                    'PrintType=1 小票打印机针式
                    ProductListPrintSmall()
                Case 2
                    'PrintType=2  双打印
                    ProductListPrint()
                    ProductListPrintSmall()
                Case 3
                    'PrintType=3  请选择打印机
                    MsgBox("请到信息配置设置选择打印机类型！")
                Case Else
                    'PrintType=0 其他普通打印机
                    ProductListPrint()
            End Select
        End If
        '询问清空当前商品列表进行下一次入库并且重置单号和库存列表
        If MessageBox.Show("单号：" & PLID & " 入库完成！" _
                    & Chr(10) & "是否清空当前入库表商品并进行下一单？", "注意", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
        ' Only a Yes clears the list; otherwise the rows and the current PLID stay on screen.
        ResetFormCofig()
        End If
    End Sub
    '重置入库表单信息
    Sub ResetFormCofig()
        ' Clearing the rows here leaves the totals labels unchanged until ProductCount runs again.
        ProductInDataGridView.Rows.Clear()
        ProductInDataGridView.Refresh()

        ' The order number becomes "I-", the current four-digit year, "-" and eight underscores.
        PLID = "I-" & Now.ToString("yyyy") & "-________"
        PLIDLabel.Text = PLID
        MakeUpLevelComboBox.Text = "0"
        ListDescribeComboBox.Text = ""
    End Sub

    Private Sub ExcelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelButton.Click
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库的商品！")
            Exit Sub
        End If
        ' The totals are refreshed before ProductListExcel runs; any exception from the export is
        ' shown as a message instead of reaching the caller.
        ProductCount()
        Try
            ProductListExcel()
        Catch exc As Exception
            MsgBox(exc.Message.ToString())
        End Try
    End Sub

    '合并或删除商品后重新计算总数据
    Sub ProductCount()
        Dim i As Integer
        Dim count As Integer
        Dim countAll As Decimal
        Dim PageTemp As Integer
        Dim PageCount As Integer
        countAll = 0
        TotalPrice = 0
        i = 0
        count = 0
        count = ProductInDataGridView.Rows.Count

        ' Every row is read, with cell 4 as unit price and cell 5 as quantity, both passed through
        ' InNumFormat before multiplying.
        For i = 0 To (count - 1)  '去掉最后一行空行
            TotalPrice = TotalPrice + InNumFormat(ProductInDataGridView.Rows(i).Cells(4).Value.ToString) * InNumFormat(ProductInDataGridView.Rows(i).Cells(5).Value.ToString)
            countAll = countAll + InNumFormat(ProductInDataGridView.Rows(i).Cells(5).Value.ToString)
            '刷新总价列：单价*数量
            ProductInDataGridView.Rows(i).Cells(7).Value = InNumFormat(ProductInDataGridView.Rows(i).Cells(4).Value.ToString) * InNumFormat(ProductInDataGridView.Rows(i).Cells(5).Value.ToString)
        Next

        ' MoneyCount takes the new total and MoneyInPut is reset to 0, so any amount entered
        ' earlier in the money dialog has to be entered again.
        MoneyCount = TotalPrice
        MoneyInPut = 0

        ' PrintRecordNumber must convert to a nonzero integer, or the Mod below throws once the
        ' list has more than 18 rows.
        PageTemp = Convert.ToInt32(PrintRecordNumber)
        PageCount = 0
        '计数页码
        If ProductInDataGridView.Rows.Count > 18 Then
            If ((ProductInDataGridView.Rows.Count - 18) Mod PageTemp = 0) Then
                PageCount = (ProductInDataGridView.Rows.Count - 18) \ PageTemp + 1
            Else '除了大页还有一点余数则页码位数加一
                PageCount = (ProductInDataGridView.Rows.Count - 18) \ PageTemp + 1 + 1
            End If
        Else
            PageCount = 1
        End If

        PageCountLabel.Text = "预计打印页数: " & PageCount & "页"   '记录是否超出一页的状态
        PLIDLabel.Text = "当前单号：" & PLID
        ' The summary shows the kind count, the summed quantity and the total as "￥#,##0.00"
        ' (1234.5 shows as "￥1,234.50"), followed by the CapitalRMB text of the same total.
        ProductCountLabel.Text = "共 " & count & " 种  " & countAll & " 件    总价格为 " & TotalPrice.ToString("￥#,##0.00") & " 元  大写：" & CapitalRMB(TotalPrice)
    End Sub


    '-----入库列表打印
    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库的商品！")
            Exit Sub
        End If
        ' The totals are refreshed before printing, with the same PrintType dispatch as after a
        ' submit, but nothing is saved or reset here.
        ProductCount()
        If MessageBox.Show("是否打印入库单？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
            Select Case PrintType
                Case 1
                    'PrintType=1 小票打印机针式
                    ProductListPrintSmall()
                Case 2
                    'PrintType=2  双打印
                    ProductListPrint()
                    ProductListPrintSmall()
                Case 3
                    'PrintType=3  请选择打印机
                    MsgBox("请到信息配置设置选择打印机类型！")
                Case Else
                    'PrintType=0 其他普通打印机
                    ProductListPrint()
            End Select

        End If
    End Sub

    Private Sub ByNameTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByNameTextBox.TextChanged
        '设置开关为----格式化后可以替换掉价格类型和库存类型
        '价格字符串格式：       price1=名字|price2=另一个名字……|accuracy=2,2使用w2价格
        '仓库类型表字符串格式： depot1=名字|depot2=另一个名字……|accuracy=1,1使用w2仓库库存
        Dim PriceTypeSplit As Object = Split(InStringFormat(PriceTypeArray), "|")
        Dim mySqlPrice As String = ""
        For x As Integer = 0 To UBound(PriceTypeSplit)
            mySqlPrice = mySqlPrice & ",A.Price" & (x + 1).ToString & " as 价格" & (x + 1).ToString & ""
        Next

        Dim StoreTypeSplit As Object = Split(InStringFormat(StoreTypeArray), "|")
        Dim mySqlStoreNum As String = ""
        Dim mySqlStoreNumTotal As String = "A.StoreNum"
        For y As Integer = 0 To UBound(StoreTypeSplit)
            mySqlStoreNum = mySqlStoreNum & ",A.StoreNum" & (y + 1).ToString & " as 库存" & (y + 1).ToString & ""
            mySqlStoreNumTotal = mySqlStoreNumTotal & "+A.StoreNum" & (y + 1).ToString
        Next
        mySqlStoreNumTotal = ",(" & mySqlStoreNumTotal & ") as 总库存"

        Dim theClassData As New ClassData
        Dim myDataSet As DataSet
        Dim x2 As Integer = 0
        Dim NameTextBox As String
        NameTextBox = ""
        Dim NameTextBoxSplit As Array
        ' The trimmed text is split on single spaces; repeated spaces give empty words, whose '%%'
        ' pattern matches any non-null value.
        NameTextBoxSplit = Split(ByNameTextBox.Text.Trim(), " ")
        For x2 = 0 To UBound(NameTextBoxSplit)
            ' Each word adds its own AND group, so every word must appear in at least one of name,
            ' brand, model, search word or description; "red pen" needs both "red" and "pen"
            ' somewhere in a row.
            NameTextBox = NameTextBox & " And (A.MyName like '%" & CommonReplace(NameTextBoxSplit(x2)) & "%' or A.Brand like '%" & CommonReplace(NameTextBoxSplit(x2)) & "%' or A.Model like '%" & CommonReplace(NameTextBoxSplit(x2)) & "%' or A.SearchWord like '%" & CommonReplace(NameTextBoxSplit(x2)) & "%' or A.MyDescribe like '%" & CommonReplace(NameTextBoxSplit(x2)) & "%')"
        Next
        If theClassData.OpenDB Then
            ' Only products with IsValid=1 are listed by the name search.
            myDataSet = theClassData.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & mySqlStoreNum & mySqlStoreNumTotal & ",A.PriceIn as 入库价,A.PriceOut as 出库价" & mySqlPrice & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表 " & " from ProductMain A,ProductClass B where A.ClassID=B.ClassID  And A.IsValid=1 " & NameTextBox, "Product")
            ProductDataGridView.DataSource = myDataSet.Tables("Product").DefaultView
            theClassData.CloseDB()
        End If
    End Sub

    Private Sub ByIDTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByIDTextBox.TextChanged
        '设置开关为----格式化后可以替换掉价格类型和库存类型
        '价格字符串格式：       price1=名字|price2=另一个名字……|accuracy=2,2使用w2价格
        '仓库类型表字符串格式： depot1=名字|depot2=另一个名字……|accuracy=1,1使用w2仓库库存
        Dim PriceTypeSplit As Object = Split(InStringFormat(PriceTypeArray), "|")
        Dim mySqlPrice As String = ""
        For x As Integer = 0 To UBound(PriceTypeSplit)
            mySqlPrice = mySqlPrice & ",A.Price" & (x + 1).ToString & " as 价格" & (x + 1).ToString & ""
        Next

        Dim StoreTypeSplit As Object = Split(InStringFormat(StoreTypeArray), "|")
        Dim mySqlStoreNum As String = ""
        Dim mySqlStoreNumTotal As String = "A.StoreNum"
        For y As Integer = 0 To UBound(StoreTypeSplit)
            mySqlStoreNum = mySqlStoreNum & ",A.StoreNum" & (y + 1).ToString & " as 库存" & (y + 1).ToString & ""
            mySqlStoreNumTotal = mySqlStoreNumTotal & "+A.StoreNum" & (y + 1).ToString
        Next
        mySqlStoreNumTotal = ",(" & mySqlStoreNumTotal & ") as 总库存"

        Dim theClassData As New ClassData
        Dim myDataSet As DataSet
        If theClassData.OpenDB Then
            ' The ID text goes through InNumFormat and is compared by equality, so at most the
            ' product with that exact ID is shown.
            myDataSet = theClassData.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & mySqlStoreNum & mySqlStoreNumTotal & ",A.PriceIn as 入库价,A.PriceOut as 出库价" & mySqlPrice & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表 " & " from ProductMain A,ProductClass B where A.ClassID=B.ClassID And A.ID=" & InNumFormat(ByIDTextBox.Text.Trim()) & "", "Product")
            ProductDataGridView.DataSource = myDataSet.Tables("Product").DefaultView
            theClassData.CloseDB()
        End If
    End Sub

    Private Sub ProductIn_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' F5 clears and focuses the barcode box and ticks its check box, ready for scanning.
        If e.KeyCode = Keys.F5 Then
            ByBarcodeTextBox.Text = ""
            ByBarcodeCheckBox.Checked = True
            ByBarcodeTextBox.Focus()
        End If

        ' F6 does the same as the money button, recalculating MoneyCount and opening the money
        ' dialog in "IN" mode; it also focuses the dialog's input box first.
        If e.KeyCode = Keys.F6 Then
            If ProductInDataGridView.Rows.Count <= 0 Then
                MsgBox("当前没有入库的商品！")
                Exit Sub
            End If
            ProductCount()
            MoneyCountType = "IN"
            MoneyCountForm.InPutMoneyTextBox.Focus()
            MoneyCountForm.ShowDialog()
        End If

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub MoneyCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoneyCountButton.Click
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库的商品！")
            Exit Sub
        End If
        ProductCount()
        ' MoneyCountType is set before ShowDialog, so the dialog opens in "IN" mode with the
        ' MoneyCount that ProductCount just set.
        MoneyCountType = "IN"
        MoneyCountForm.ShowDialog()
    End Sub

    '库存数量框只能输入数字、小数点和开头的负号
    Private Sub ByStoreNumTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByStoreNumTextBox1.KeyPress, ByStoreNumTextBox2.KeyPress
        e.Handled = True
        ' The same rules as the price boxes apply, except that a minus sign is accepted when the
        ' box is empty, so "-3.5" can be typed but "3-" cannot.
        If Not Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") AndAlso Asc(e.KeyChar) <> 8 Then
            If e.KeyChar = "-" And sender.Text = "" Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        ElseIf e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
            e.Handled = True
        Else
            e.Handled = False

        End If

    End Sub

    Private Sub ByIDTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByIDTextBox.KeyPress
        ' The ID box takes only digits and backspace, matching the numeric equality used by the ID
        ' search.
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = ChrW(8) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    '入库窗口关闭事件，如果入库表中还有商品弹出确认
    Private Sub ProductIn_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing with rows still listed asks first; Cancel sets e.Cancel and keeps the form open
        ' with the list intact.
        If ProductInDataGridView.Rows.Count > 0 Then
            If MsgBox("入库表中还有商品，请问是否确定关闭？", MsgBoxStyle.OkCancel, "提示！") = vbCancel Then
                e.Cancel = True
            End If
        End If
    End Sub
    '商品搜索表格行标题美化
    Private Sub ProductDataGridView_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles ProductDataGridView.RowPostPaint
        Try
            ' The header rectangle is 4 pixels narrower than the header column, so the
            ' right-aligned number stays clear of the cell edge.
            Dim r As Rectangle = New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, _
                                               ProductDataGridView.RowHeadersWidth - 4, _
                                               e.RowBounds.Height)
            ' Draws the 1-based row number, so row index 0 shows "1", in the header font and
            ' colour; any drawing error is shown in a message box.
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), _
                                  ProductDataGridView.RowHeadersDefaultCellStyle.Font, r, _
                                  ProductDataGridView.RowHeadersDefaultCellStyle.ForeColor, _
                                  TextFormatFlags.Right)
        Catch ex As Exception
            MsgBox(ex.ToString, vbCritical)
        End Try
    End Sub


    '入库列表行标题美化
    Private Sub ProductInDataGridView_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles ProductInDataGridView.RowPostPaint
        Try
            ' The same 1-based numbering is drawn in the stock-in list's row headers, with the
            ' same 4-pixel inset.
            Dim r As Rectangle = New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, _
                                               ProductInDataGridView.RowHeadersWidth - 4, _
                                               e.RowBounds.Height)

            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), _
                                  ProductInDataGridView.RowHeadersDefaultCellStyle.Font, r, _
                                  ProductInDataGridView.RowHeadersDefaultCellStyle.ForeColor, _
                                  TextFormatFlags.Right)
        Catch ex As Exception
            MsgBox(ex.ToString, vbCritical)
        End Try
    End Sub


    Private Sub ClearProductButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearProductButton.Click
        If MessageBox.Show("清空当前入库表商品？", "注意", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
            ProductInDataGridView.Rows.Clear()
            ProductInDataGridView.Refresh()
        End If
        ' ProductCount runs whatever the answer, so after clearing, the labels show zero totals
        ' and 1 page.
        ProductCount()
    End Sub


    '保存当前入库列表为草稿
    Private Sub SaveAsDraftButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsDraftButton.Click
        If MessageBox.Show("确定保存当前入库列表为草稿？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' An empty list is refused only after the save has been confirmed.
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前入库列表没有商品！")
            Exit Sub
        End If
        ' PLIDDraft is read after ProductInDatabaseDraft returns, so the message shows the draft
        ' number from that save.
        If ProductInDatabaseDraft() Then
            MsgBox("草稿单号： " & PLIDDraft & " 保存成功！")
        Else
            MsgBox("保存失败！")
        End If

    End Sub

    '查新草稿列表
    Private Sub RefreshListDraftButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshListDraftButton.Click
        ' The draft list is reloaded only when this button is pressed, not after a draft is saved.
        LoadListDraft()
    End Sub

End Class

' Builds and edits the list of goods to be received into stock, held in ProductInDataGridView.
' Rows are added in two ways. AddProductIn copies the selected row of ProductDataGridView and
' takes price, quantity, remark, store and stock-up values from the shared ProductAccess* fields.
' BarCodeAddProduct looks the scanned barcode up in ProductMain, picks a price, and can replace
' that price with the most recent stock-in price. Double-clicking a row copies its values into the
' same ProductAccess* fields before opening ProductInMsgbox, and EditProductIn writes those fields
' back into the current row. Both add paths fill cells by position (0–6 and 8–11), and every
' change ends with ProductCount.
Partial Public Class ProductIn
    Inherits System.Windows.Forms.Form

    '加入商品
    Public Sub AddProductIn()
        ' CurrentRow of the product list is read below, so the method returns at once when that
        ' list has no rows.
        If ProductDataGridView.RowCount <= 0 Then Exit Sub

        Dim row As New DataGridViewRow
        Dim PackageNum
        PackageNum = ""
        ' When the checkbox is ticked, the package count is wrapped in braces and appended to the
        ' unit later, e.g. unit 箱 with package count 12 becomes 箱{12}.
        If Me.PackageNumCheckBox.Checked Then
            PackageNum = "{" + ProductDataGridView.CurrentRow.Cells("包装数").Value.ToString + "}"
        Else
            PackageNum = ""
        End If

        ' CreateCells gives the new row the target grid's column layout, so the cells below can be
        ' addressed by index; cell 7 is not filled here.
        row.CreateCells(ProductInDataGridView)
        row.Cells(0).Value = InNumFormat(ProductDataGridView.CurrentRow.Cells("商品ID").Value.ToString) '商品ID
        row.Cells(1).Value = InDVStringFormat(ProductDataGridView.CurrentRow.Cells("商品名称").Value.ToString) '商品名称
        row.Cells(2).Value = InDVStringFormat(ProductDataGridView.CurrentRow.Cells("类别").Value.ToString) '类别
        ' Brand, model and standard are joined with single spaces into the one specification
        ' column.
        row.Cells(3).Value = InDVStringFormat(InDVStringFormat(ProductDataGridView.CurrentRow.Cells("品牌").Value.ToString) + " " + InStringFormat(ProductDataGridView.CurrentRow.Cells("型号").Value.ToString) + " " + InStringFormat(ProductDataGridView.CurrentRow.Cells("规格").Value.ToString)) '规格
        ' Price, quantity, remark, store number and stock-up level come from the ProductAccess*
        ' fields, so these must be set before this method is called.
        row.Cells(4).Value = InNumFormat(ProductAccessPrice) '入库价格
        row.Cells(5).Value = InNumFormat(ProductAccessNum) '入库数量
        row.Cells(6).Value = InDVStringFormat(ProductDataGridView.CurrentRow.Cells("单位").Value.ToString) & PackageNum '单位
        row.Cells(8).Value = InDVStringFormat(ProductDataGridView.CurrentRow.Cells("条形码").Value.ToString) '条形码
        row.Cells(9).Value = InDVStringFormat(ProductAccessDescribe) '备注
        row.Cells(10).Value = InNumFormat(ProductAccessStoreTypeNum) '仓库编号
        row.Cells(11).Value = InNumFormat(ProductAccessMakeUpLevel) '备货量
        ProductInDataGridView.Rows.Add(row)
        ' Totals are recomputed after every added row.
        ProductCount()

    End Sub

    '条形码扫描入库
    Public Sub BarCodeAddProduct()
        Dim ID As Decimal
        Dim Name, BarCode, Type, Standard, Unit As String
        Dim PriceIn, Price, PriceMultiply As Decimal
        Dim SqlString
        Dim PriceSqlString, StoreNumSqlString, AllStoreNumString As String
        Dim Reader As OleDb.OleDbDataReader
        Dim row As New DataGridViewRow
        Dim i, j, k As Integer
        Dim PriceWhereSqlString, DescribeWhereSqlString As String
        Dim MyData As New ClassData
        Dim PriceArray, StoreArray
        Dim ShowMsgText As String = ""
        Dim MyDescribe As String
        Dim GeHuoString, GeHuoText As String
        Dim StoreTypeNum As Integer
        Price = 0.0

        PriceMultiply = 0.0
        MyDescribe = ""

        ' One price column is selected for each "|"-separated entry of PriceTypeArray, e.g. two
        ' entries add ",A.Price1 as 价格1,A.Price2 as 价格2" to the query.
        PriceArray = Split(InStringFormat(PriceTypeArray), "|")
        PriceSqlString = ""
        For j = 0 To UBound(PriceArray)
            PriceSqlString += ",A.Price" + (j + 1).ToString + " as 价格" + (j + 1).ToString + ""
        Next

        StoreArray = Split(InStringFormat(StoreTypeArray), "|")
        StoreNumSqlString = ""
        AllStoreNumString = "A.StoreNum"
        ' Each extra store adds its own stock column and is added into the total expression, so
        ' two store names give ",(A.StoreNum+A.StoreNum1+A.StoreNum2) as 总库存".
        For k = 0 To UBound(StoreArray)
            StoreNumSqlString += ",A.StoreNum" + (k + 1).ToString + " as 库存" + (k + 1).ToString + ""
            AllStoreNumString += "+A.StoreNum" + (k + 1).ToString
        Next
        AllStoreNumString = ",(" + AllStoreNumString + ") as 总库存"

        GeHuoText = ""
        GeHuoString = "主仓库"
        StoreTypeNum = 0

        ' Store choice: no selection or a value of 0 or less means the main store, number 0. A
        ' value above the count of extra stores keeps that number with the total-store name. Any
        ' other value is a 1-based index into StoreArray, e.g. value 2 takes the name
        ' StoreArray(1).
        If Me.StoreTypeComboBox.SelectedIndex = -1 Then
            GeHuoText = "库存"
            StoreTypeNum = 0
        Else
            Dim item1 As item = TryCast(Me.StoreTypeComboBox.Items(Me.StoreTypeComboBox.SelectedIndex), item)
            If item1 IsNot Nothing Then
                If Math.Ceiling(CInt(item1.value)) <= 0 Then
                    GeHuoText = "库存"
                    GeHuoString = "主仓库"
                    StoreTypeNum = 0
                ElseIf Math.Ceiling(CInt(item1.value)) > UBound(StoreArray) + 1 Then
                    GeHuoText = "总库存"
                    GeHuoString = "总仓库"
                    StoreTypeNum = Math.Ceiling(CInt(item1.value))
                Else
                    GeHuoText = "库存" & Math.Ceiling(CInt(item1.value))
                    GeHuoString = StoreArray(Math.Ceiling(CInt(item1.value)) - 1).ToString
                    StoreTypeNum = Math.Ceiling(CInt(item1.value))
                End If
            End If
        End If


        ' The barcode has its single quotes doubled before it is placed in the literal, and the
        ' join with ProductClass supplies the class name.
        SqlString = " select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" + StoreNumSqlString + AllStoreNumString + ",A.PriceIn as 入库价,A.PriceOut as 出库价" + PriceSqlString + ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间 from ProductMain A,ProductClass B where A.ClassID=B.ClassID And A.Barcode = '" + Replace(ByBarcodeTextBox.Text.Trim(), "'", "''") + "'"
        If MyData.OpenDB = True Then
            Reader = MyData.GetDataReader(SqlString)
            ' When no product has this barcode, the reader and connection are closed before the
            ' message, and nothing is added.
            If Reader.Read = True Then
                ID = Reader("商品ID")
                Name = Reader("商品名称")
                Type = Reader("类别")
                Standard = Reader("品牌") & " " & Reader("型号") & " " & Reader("规格")
                Dim PackageNum
                PackageNum = ""
                If Me.PackageNumCheckBox.Checked Then
                    PackageNum = "{" & Reader("包装数") & "}"
                Else
                    PackageNum = ""
                End If
                Unit = Reader("单位") & PackageNum
                BarCode = Reader("条形码")
                ' Only the first 30 characters of the product description are kept, with a
                ' trailing space, for optional appending to the remark.
                ShowMsgText = Mid(InStringFormat(Reader("商品描述")), 1, 30) + " "

                ' The price comes from the outgoing price, the incoming price, or the checked
                ' custom price button, where the loop keeps the last checked one.
                If ByPriceOutRadioButton.Checked = True Then
                    Price = InNumFormat(Reader("出库价"))
                ElseIf ByPriceInRadioButton.Checked = True Then
                    Price = InNumFormat(Reader("入库价"))
                Else
                    For j = 0 To UBound(PriceArray)
                        If PriceRadioButtonList(j).Checked = True Then
                            Price = InNumFormat(Reader("价格" + (j + 1).ToString))
                        End If
                    Next

                End If
                ' The chosen price is scaled by the multiplier box, e.g. price 10 with multiplier
                ' 1.2 gives 12.
                Price = Price * InNumFormat(Me.PriceMultiplierTextBox.Text)
            Else
                Reader.Close()
                MyData.CloseDB()
                MsgBox("该商品不存在！")
                Exit Sub
            End If
            Reader.Close()
            MyData.CloseDB()
        End If

        '商品是否有重复添加
        If ProductInDataGridView.Rows.Count > 0 Then
            ' Column 0 of each row holds the product ID. At the first match the user is asked
            ' once: Cancel aborts, and OK stops searching so a second row is added.
            For i = 0 To ProductInDataGridView.Rows.Count - 1
                If InNumFormat(ID) = InNumFormat(ProductInDataGridView.Rows(i).Cells(0).Value.ToString) Then
                    If MessageBox.Show("该商品已在入库列表中！继续入库将再增加一行该商品，是否继续入库？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    Else
                        Exit For
                    End If
                End If
            Next
        End If


        '开始查询最近进货价
        PriceWhereSqlString = ""
        ' Filter for the latest stock-in price: the selected supplier when supplier pricing is
        ' ticked. The creator filter uses the selected creator, or the logged-in UserID when none
        ' is selected.
        If Me.SupplierPriceCheckBox.Checked = True And Not Me.SupplierComboBox.SelectedIndex = -1 Then
            Dim item2 As item = TryCast(Me.SupplierComboBox.Items(Me.SupplierComboBox.SelectedIndex), item)
            If item2 IsNot Nothing Then
                PriceWhereSqlString = " And B.SupplierID=" & CInt(item2.value)
            End If
        End If

        If Me.CreatorPriceCheckBox.Checked = True Then
            If Not Me.CreatorComboBox.SelectedIndex = -1 Then
                Dim item3 As item = TryCast(Me.CreatorComboBox.Items(Me.CreatorComboBox.SelectedIndex), item)
                If item3 IsNot Nothing Then
                    PriceWhereSqlString = PriceWhereSqlString & " And B.CreatorID=" & CInt(item3.value)
                End If
            Else
                PriceWhereSqlString = PriceWhereSqlString & " And B.CreatorID=" & UserID
            End If
        End If

        ' Highlight colours are reset to black first, so a previous scan's gray or red does not
        ' remain.
        Me.ByPriceOutRadioButton.ForeColor = Color.Black
        Me.ByPriceInRadioButton.ForeColor = Color.Black
        For j = 0 To UBound(PriceArray)
            PriceRadioButtonList(j).ForeColor = Color.Black
        Next
        Me.SupplierPriceCheckBox.ForeColor = Color.Black
        Me.CreatorPriceCheckBox.ForeColor = Color.Black

        ' In VB And binds tighter than Or, so the lookup runs when supplier pricing is ticked with
        ' a supplier selected, or when creator pricing is ticked.
        If Me.SupplierPriceCheckBox.Checked = True And Not Me.SupplierComboBox.SelectedIndex = -1 Or Me.CreatorPriceCheckBox.Checked = True Then
            ' Takes the newest matching entry that has IsValid 1 or 2, ordered by the stock-in
            ' list's RecordTime.
            Dim ProductInssqlString = "select top 1 A.InPrice as 最近入库价 from  ProductIn A,ProductInList B,ProductMain C where A.ProductInListID=B.ID And A.ProductID=C.ID And  (A.IsValid=1 or A.IsValid=2)  And C.Barcode= '" + Replace(Me.ByBarcodeTextBox.Text.Trim(), "'", "''") + "'" + PriceWhereSqlString + "  order By B.RecordTime Desc"
            Dim ProductIn As New ClassData
            Dim ProductInReader As OleDb.OleDbDataReader
            Dim ProductInsql = ProductInssqlString
            If ProductIn.OpenDB = True Then
                ProductInReader = ProductIn.GetDataReader(ProductInsql)
                If ProductInReader.Read = True Then
                    ' Gray marks that the computed price already equals the latest stock-in price,
                    ' red that it differs. In both cases Price is then replaced by that latest
                    ' price, overriding the multiplier.
                    If Price = ProductInReader("最近入库价") Then
                        If Me.SupplierPriceCheckBox.Checked = True And Not Me.SupplierComboBox.SelectedIndex = -1 Then
                            Me.SupplierPriceCheckBox.ForeColor = Color.Gray
                        End If
                        If Me.CreatorPriceCheckBox.Checked = True Then
                            Me.CreatorPriceCheckBox.ForeColor = Color.Gray
                        End If
                    Else
                        If Me.SupplierPriceCheckBox.Checked = True And Not Me.SupplierComboBox.SelectedIndex = -1 Then
                            Me.SupplierPriceCheckBox.ForeColor = Color.Red
                        End If
                        If Me.CreatorPriceCheckBox.Checked = True Then
                            Me.CreatorPriceCheckBox.ForeColor = Color.Red
                        End If
                    End If

                    Price = ProductInReader("最近入库价")

                End If
                ProductInReader.Close()
                ProductIn.CloseDB()
            End If
        End If

        ' A zero or negative price needs the user's confirmation before the row is added.
        If InNumFormat(Price) <= 0 Then
            If MessageBox.Show("该商品价格不正常！！！是否继续？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        '开始查询上次进货备注
        DescribeWhereSqlString = ""
        ' The remark filter is built the same way as the price filter but from the describe
        ' checkboxes; it shares the same supplier and creator selections.
        If Me.SupplierDescribeCheckBox.Checked = True And Not Me.SupplierComboBox.SelectedIndex = -1 Then
            Dim item4 As item = TryCast(Me.SupplierComboBox.Items(Me.SupplierComboBox.SelectedIndex), item)
            If item4 IsNot Nothing Then
                DescribeWhereSqlString = " And B.SupplierID=" & CInt(item4.value)
            End If
        End If

        If Me.CreatorDescribeCheckBox.Checked = True Then
            If Not Me.CreatorComboBox.SelectedIndex = -1 Then
                Dim item5 As item = TryCast(Me.CreatorComboBox.Items(Me.CreatorComboBox.SelectedIndex), item)
                If item5 IsNot Nothing Then
                    DescribeWhereSqlString = DescribeWhereSqlString & " And B.CreatorID=" & CInt(item5.value)
                End If
            Else
                DescribeWhereSqlString = DescribeWhereSqlString & " And B.CreatorID=" & UserID
            End If
        End If
        Me.CreatorDescribeCheckBox.ForeColor = Color.Black
        Me.SupplierDescribeCheckBox.ForeColor = Color.Black
        ' Same precedence as the price lookup: a supplier filter with a selection, or a creator
        ' filter.
        If Me.SupplierDescribeCheckBox.Checked = True And Not Me.SupplierComboBox.SelectedIndex = -1 Or Me.CreatorDescribeCheckBox.Checked = True Then
            Dim ProductInssqlString = "select top 1 A.MyDescribe as 最近的入库备注 from  ProductIn A,ProductInList B,ProductMain C where A.ProductInListID=B.ID And A.ProductID=C.ID And  (A.IsValid=1 or A.IsValid=2)  And C.Barcode= '" + Replace(Me.ByBarcodeTextBox.Text.Trim(), "'", "''") + "'" + DescribeWhereSqlString + "  order By B.RecordTime Desc"
            Dim ProductIn As New ClassData
            Dim ProductInReader As OleDb.OleDbDataReader
            Dim ProductInsql = ProductInssqlString
            If ProductIn.OpenDB = True Then
                ProductInReader = ProductIn.GetDataReader(ProductInsql)
                If ProductInReader.Read = True Then
                    ' The previous remark is cut to 30 characters. The checkboxes turn gray only
                    ' when a previous remark was found, and otherwise stay black.
                    MyDescribe = Mid(InDVStringFormat(ProductInReader("最近的入库备注")), 1, 30)
                    If Me.SupplierDescribeCheckBox.Checked = True And Not Me.SupplierComboBox.SelectedIndex = -1 Then
                        Me.SupplierDescribeCheckBox.ForeColor = Color.Gray
                    End If
                    If Me.CreatorDescribeCheckBox.Checked = True Then
                        Me.CreatorDescribeCheckBox.ForeColor = Color.Gray
                    End If

                End If
                ProductInReader.Close()
                ProductIn.CloseDB()
            End If
        End If

        ' The product description and then the store name are appended, each after a space, to
        ' whatever remark was found.
        If LoadMyDescribeCheckBox.Checked = True Then
            MyDescribe = MyDescribe + " " + ShowMsgText
        End If

        If AddStoreTypeInfoCheckBox.Checked = True Then
            MyDescribe = MyDescribe + " " + InStringFormat(GeHuoString)
        End If

        ' A scanned product always starts with quantity 1, and its store number is the one
        ' resolved from the store combo above.
        row.CreateCells(ProductInDataGridView)
        row.Cells(0).Value = InNumFormat(ID) '商品ID
        row.Cells(1).Value = InDVStringFormat(Name) '商品名称
        row.Cells(2).Value = InDVStringFormat(Type) '类别
        row.Cells(3).Value = InDVStringFormat(Standard) '规格
        row.Cells(4).Value = InNumFormat(Price) '入库价格
        row.Cells(5).Value = 1 '入库数量
        row.Cells(6).Value = InDVStringFormat(Unit) '单位
        row.Cells(8).Value = InDVStringFormat(BarCode) '条形码
        row.Cells(9).Value = InDVStringFormat(MyDescribe) '备注
        row.Cells(10).Value = InNumFormat(StoreTypeNum) '仓库编号
        ' The stock-up level is rounded up, e.g. a combo text of 2.3 gives 3.
        row.Cells(11).Value = Math.Ceiling(InNumFormat((Me.MakeUpLevelComboBox.Text.ToString))) '备货量
        ProductInDataGridView.Rows.Add(row)

        ' The barcode box is cleared and focused so the next scan can follow immediately.
        ByBarcodeTextBox.Text = ""
        ByBarcodeTextBox.Focus()
        ProductCount()


    End Sub

    '更改商品信息
    Public Sub EditProductIn()
        ' Only price, quantity and remark of the current row are overwritten from the
        ' ProductAccess* fields; the other columns keep their values.
        If ProductInDataGridView.RowCount <= 0 Then Exit Sub
        ProductInDataGridView.CurrentRow.Cells(4).Value = InNumFormat(ProductAccessPrice) '入库价格
        ProductInDataGridView.CurrentRow.Cells(5).Value = InNumFormat(ProductAccessNum) '入库数量
        ProductInDataGridView.CurrentRow.Cells(9).Value = InDVStringFormat(ProductAccessDescribe) '备注
        ProductCount()
    End Sub

    Private Sub ProductInDataGridView_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ProductInDataGridView.MouseDoubleClick
        If ProductInDataGridView.RowCount <= 0 Then Exit Sub

        ' ProductAccessState 1 and the row index are stored with the row's values in the shared
        ' fields before the modal dialog opens. The name shown is the product name followed by the
        ' trimmed specification.
        ProductAccessState = 1
        ProductAccessRowID = ProductInDataGridView.CurrentRow.Index
        ProductAccessName = ProductInDataGridView.CurrentRow.Cells(1).Value.ToString + " " + Trim(ProductInDataGridView.CurrentRow.Cells(3).Value.ToString)
        ProductAccessPrice = ProductInDataGridView.CurrentRow.Cells(4).Value.ToString
        ProductAccessNum = ProductInDataGridView.CurrentRow.Cells(5).Value.ToString
        ProductAccessUnit = ProductInDataGridView.CurrentRow.Cells(6).Value.ToString
        ProductAccessDescribe = ProductInDataGridView.CurrentRow.Cells(9).Value.ToString
        ProductInMsgbox.ShowDialog()
    End Sub

    '判断ProductInDataGirdView中CELL的值是否合乎要求
    Private Sub ProductInDataGridView_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles ProductInDataGridView.CellValidating
        '价格与数量判断
        If Me.ProductInDataGridView.Columns(e.ColumnIndex).Name = "PriceIn" Then
            ' Price: an optional plus sign, digits, and an optional fraction with at least one
            ' digit, so "12" and "+3.5" pass but "3." and "-1" fail.
            Dim pattern As New System.Text.RegularExpressions.Regex("^[+]?[\d]+(([\.]{1}[\d]+)|([\d]*))$")   '小数
            If Not pattern.IsMatch(e.FormattedValue.ToString()) Then
                MsgBox("数值不正确!")
                e.Cancel = True
            End If
        ElseIf Me.ProductInDataGridView.Columns(e.ColumnIndex).Name = "InNum" Then
            ' Quantity must be greater than zero: "0" and "0.00" fail, while "0.5", "2" and "1.0"
            ' pass.
            Dim pattern As New System.Text.RegularExpressions.Regex("^(([0-9]+\.[0-9]*[1-9][0-9]*)|([0-9]*[1-9][0-9]*\.[0-9]+)|([0-9]*[1-9][0-9]*))$")
            If Not pattern.IsMatch(e.FormattedValue.ToString()) Then
                MsgBox("数值不正确!")
                e.Cancel = True
            End If
        ElseIf Me.ProductInDataGridView.Columns(e.ColumnIndex).Name = "Name" Then
            ' Name, model, unit and remark columns reject an empty string.
            If e.FormattedValue.ToString() = "" Then
                MsgBox("不能为空!")
                e.Cancel = True
            End If
        ElseIf Me.ProductInDataGridView.Columns(e.ColumnIndex).Name = "Model" Then
            If e.FormattedValue.ToString() = "" Then
                MsgBox("不能为空!")
                e.Cancel = True
            End If
        ElseIf Me.ProductInDataGridView.Columns(e.ColumnIndex).Name = "Unit" Then
            If e.FormattedValue.ToString() = "" Then
                MsgBox("不能为空!")
                e.Cancel = True
            End If
        ElseIf Me.ProductInDataGridView.Columns(e.ColumnIndex).Name = "MyDescribe" Then
            If e.FormattedValue.ToString() = "" Then
                MsgBox("不能为空!")
                e.Cancel = True
            End If
        ElseIf Me.ProductInDataGridView.Columns(e.ColumnIndex).Name = "StoreType" Then
            '仓库种类判断
            Dim pattern As New System.Text.RegularExpressions.Regex("^\d+$")
            ' Store numbers must be digits only and no larger than the number of store names, e.g.
            ' with three names 3 is accepted and 4 is rejected; both messages can appear for one
            ' value.
            If Not pattern.IsMatch(e.FormattedValue.ToString()) Then
                MsgBox("必须为自然数（0或正整数）!")
                e.Cancel = True
            End If
            Dim StoreArray = Split(InStringFormat(StoreTypeArray), "|")
            If InNumFormat(e.FormattedValue.ToString()) > UBound(StoreArray) + 1 Then
                MsgBox("没有该仓库!(该值必须小于或等于当前仓库总数!)")
                e.Cancel = True
            End If

        ElseIf Me.ProductInDataGridView.Columns(e.ColumnIndex).Name = "MakeUpLevel" Then
            Dim pattern As New System.Text.RegularExpressions.Regex("^\d+$")
            If Not pattern.IsMatch(e.FormattedValue.ToString()) Then
                MsgBox("必须为自然数（0或正整数）!")
                e.Cancel = True
            End If

        End If
        ' Totals are recomputed even when the edit was cancelled.
        ProductCount()
    End Sub

    Private Sub ProductInDataGridView_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ProductInDataGridView.CellDoubleClick

    End Sub


    Private Sub ProductInDataGridView_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ProductInDataGridView.CellEndEdit
        ' Recounts after each committed cell edit.
        ProductCount()
    End Sub

    Private Sub DeleteProductInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteProductInButton.Click
        If ProductInDataGridView.RowCount <= 0 Then Exit Sub
        ' Removes only the current row, then recomputes the totals.
        ProductInDataGridView.Rows.RemoveAt(ProductInDataGridView.CurrentRow.Index)
        ProductCount()
    End Sub
End Class

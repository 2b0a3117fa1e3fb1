' Runs product searches for the product management form. Three search boxes each rebuild a SELECT
' on every change and bind the result to ProductDataGridView. A key filter limits both barcode
' boxes to letters, digits and backspace, and a button exports the grid. Each search builds its
' extra price and stock columns from PriceTypeArray and StoreTypeArray in the same way, opens a
' ClassData connection, fills a DataSet table named "Product" and then closes the connection. The
' searches match a barcode prefix, space-separated name keywords, or a single ID.
Imports System.Text.RegularExpressions
Partial Public Class ProductManage
    Inherits System.Windows.Forms.Form

#Region "按条形码搜索商品"
    Private Sub ByBarcodeTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByBarcodeTextBox.TextChanged
        '价格
        Dim PMArray() As String = Split(InStringFormat(PriceTypeArray), "|")
        Dim PriceMoreCondition As String = ""
        For PriceMoreI As Integer = 0 To UBound(PMArray)
            PriceMoreCondition &= "," & "A.Price" & (PriceMoreI + 1).ToString & " as 价格" & (PriceMoreI + 1).ToString & ""
        Next
        '库存
        Dim SMArray() As String = Split(InStringFormat(StoreTypeArray), "|")
        Dim ProductStoreNum As String = ""
        Dim ProductStoreNumSum As String = "A.StoreNum"
        ' Each stock piece adds both its own aliased column and a term in the running sum,
        ' numbered from 1 like the prices.
        For ProI As Integer = 0 To UBound(SMArray)
            ProductStoreNum &= "," & "A.StoreNum" & (ProI + 1).ToString & " as 库存" & (ProI + 1).ToString & ""
            ProductStoreNumSum &= "+" & "A.StoreNum" & (ProI + 1).ToString & ""
        Next
        ' The parentheses and leading comma let the sum drop straight into the select list; with
        ' two pieces the result is ",(A.StoreNum+A.StoreNum1+A.StoreNum2) as 总库存".
        ProductStoreNumSum = "," & "(" & ProductStoreNumSum & ")" & " as 总库存"
        Dim ProductConnection As ClassData = New ClassData
        Dim ProductShowDateSet As DataSet
        ' A new search clears the ID box and disables submit, so no ID from the previous result
        ' set stays ready for submission.
        IDTextBox.Text = ""
        SubmitButton.Enabled = False

        ' If the connection fails to open, the grid keeps showing the previous results.
        If ProductConnection.OpenDB = True Then

            ' Prefix match: the trimmed barcode, with single quotes doubled, is followed by %, so
            ' an empty box lists every product, valid or not.
            ProductShowDateSet = ProductConnection.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,A.SearchWord as 搜索关键字,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & ProductStoreNum & ProductStoreNumSum & ",A.NormalStoreNum as 正常库存,A.MinStoreNum as 最低库存,A.MaxStoreNum As 最高库存,A.PriceIn as 入库价,A.PriceOut as 出库价" & PriceMoreCondition & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表   from ProductMain A,ProductClass B where A.ClassID=B.ClassID  And A.Barcode like '" & Replace(ByBarcodeTextBox.Text.Trim, "'", "''") & "%'", "Product")
            ' Binding the table's DefaultView replaces whatever the grid showed before.
            ProductDataGridView.DataSource = ProductShowDateSet.Tables("Product").DefaultView

            ProductConnection.CloseDB()

        End If
    End Sub

#End Region
#Region "按商品名称搜索商品"
    Private Sub ByNameTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByNameTextBox.TextChanged
        '价格
        Dim PMArray() As String = Split(InStringFormat(PriceTypeArray), "|")
        Dim PriceMoreCondition As String = ""
        For PriceMoreI As Integer = 0 To UBound(PMArray)
            PriceMoreCondition &= "," & "A.Price" & (PriceMoreI + 1).ToString & " as 价格" & (PriceMoreI + 1).ToString & ""
        Next
        '库存
        Dim SMArray() As String = Split(InStringFormat(StoreTypeArray), "|")
        Dim ProductStoreNum As String = ""
        Dim ProductStoreNumSum As String = "A.StoreNum"
        For ProI As Integer = 0 To UBound(SMArray)
            ProductStoreNum &= "," & "A.StoreNum" & (ProI + 1).ToString & " as 库存" & (ProI + 1).ToString & ""
            ProductStoreNumSum &= "+" & "A.StoreNum" & (ProI + 1).ToString & ""
        Next
        ProductStoreNumSum = "," & "(" & ProductStoreNumSum & ")" & " as 总库存"
        Dim ProductConnection As ClassData = New ClassData
        Dim ProductShowDateSet As DataSet
        IDTextBox.Text = ""
        SubmitButton.Enabled = False
        Dim ArrayList As Array
        Dim i As Integer = 0
        Dim DealTextBox As String = ""
        ' Splitting on single spaces means "ab cd" yields two keywords; consecutive spaces yield
        ' empty keywords whose '%%' pattern only needs one of the five columns to be non-null.
        ArrayList = Split(ByNameTextBox.Text.Trim, " ")
        For i = 0 To UBound(ArrayList) Step 1
            ' Every keyword adds its own And group, so a row must contain each keyword in at least
            ' one of name, brand, model, search word or description.
            DealTextBox &= " And (A.MyName like '%" & CommonReplace(ArrayList(i)) & "%' or A.Brand like '%" & CommonReplace(ArrayList(i)) & "%' or A.Model like '%" & CommonReplace(ArrayList(i)) & "%' or A.SearchWord like '%" & CommonReplace(ArrayList(i)) & "%' or A.MyDescribe like '%" & CommonReplace(ArrayList(i)) & "%')"
        Next

        If ProductConnection.OpenDB = True Then

            ' Unlike the barcode and ID searches, this one keeps only rows with IsValid=1.
            ProductShowDateSet = ProductConnection.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,A.SearchWord as 搜索关键字,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & ProductStoreNum & ProductStoreNumSum & ",A.NormalStoreNum as 正常库存,A.MinStoreNum as 最低库存,A.MaxStoreNum As 最高库存,A.PriceIn as 入库价,A.PriceOut as 出库价" & PriceMoreCondition & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表   from ProductMain A,ProductClass B where A.ClassID=B.ClassID  And A.IsValid=1 " & DealTextBox, "Product")
            ProductDataGridView.DataSource = ProductShowDateSet.Tables("Product").DefaultView

            ProductConnection.CloseDB()

        End If
    End Sub
#End Region

#Region "条形码输入框只允许英文和数字"
    Private Sub ByBarcodeTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByBarcodeTextBox.KeyPress, BarcodeTextBox.KeyPress
        ' Starting as handled means a key is rejected unless the test below accepts it.
        e.Handled = True
        ' ChrW(8) is backspace, accepted so typed characters can still be deleted; the shared
        ' Handles clause applies the same rule to BarcodeTextBox.
        If Regex.IsMatch(e.KeyChar, "[A-Za-z0-9]") Or e.KeyChar = ChrW(8) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
#End Region
#Region "按ID搜索商品"
    Private Sub ByIDTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByIDTextBox.TextChanged
        '价格
        Dim PMArray() As String = Split(InStringFormat(PriceTypeArray), "|")
        Dim PriceMoreCondition As String = ""
        For PriceMoreI As Integer = 0 To UBound(PMArray)
            PriceMoreCondition &= "," & "A.Price" & (PriceMoreI + 1).ToString & " as 价格" & (PriceMoreI + 1).ToString & ""
        Next
        '库存
        Dim SMArray() As String = Split(InStringFormat(StoreTypeArray), "|")
        Dim ProductStoreNum As String = ""
        Dim ProductStoreNumSum As String = "A.StoreNum"
        For ProI As Integer = 0 To UBound(SMArray)
            ProductStoreNum &= "," & "A.StoreNum" & (ProI + 1).ToString & " as 库存" & (ProI + 1).ToString & ""
            ProductStoreNumSum &= "+" & "A.StoreNum" & (ProI + 1).ToString & ""
        Next
        ProductStoreNumSum = "," & "(" & ProductStoreNumSum & ")" & " as 总库存"
        Dim ProductConnection As ClassData = New ClassData
        Dim ProductShowDateSet As DataSet
        IDTextBox.Text = ""
        SubmitButton.Enabled = False

        If ProductConnection.OpenDB = True Then

            ' Exact match on A.ID against whatever InNumFormat makes of the trimmed text.
            ProductShowDateSet = ProductConnection.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,A.SearchWord as 搜索关键字,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & ProductStoreNum & ProductStoreNumSum & ",A.NormalStoreNum as 正常库存,A.MinStoreNum as 最低库存,A.MaxStoreNum As 最高库存,A.PriceIn as 入库价,A.PriceOut as 出库价" & PriceMoreCondition & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表   from ProductMain A,ProductClass B where A.ClassID=B.ClassID And A.ID=" & InNumFormat(ByIDTextBox.Text.Trim), "Product")
            ProductDataGridView.DataSource = ProductShowDateSet.Tables("Product").DefaultView

            ProductConnection.CloseDB()

        End If
    End Sub
#End Region

#Region "导出Excel"
    Private Sub ExcelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelButton.Click
        ' Export runs only when the grid has rows; otherwise the user gets a message instead.
        If Not ProductDataGridView.Rows.Count > 0 Then
            MsgBox("当前没有商品！")
        Else
            ' ProductCount runs before and outside the Try, so only errors from ProductExcel are
            ' reported here in a message box.
            ProductCount()
            Try
                ProductExcel()
            Catch ex As Exception
                MsgBox(ex.Message.ToString)
            End Try
        End If
    End Sub
#End Region

End Class

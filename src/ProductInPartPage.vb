' Fills the incoming-stock grid ProductInDataGridView from a saved draft, an existing in-list or
' an out-list, and reacts to clicks on either product grid by showing the product's picture and
' marking price mismatches. Each load handler confirms with the user, reads the list id from the
' selected combo item, and opens its own local ClassData connection. It then runs a joined query
' over ProductMain and ProductClass, appends one grid row per record into fixed cell positions,
' closes the connection and calls ProductCount. Loads append after existing grid rows and never
' clear them. The click handlers use the form-level obj connection, read one ProductMain record,
' and close it again.
Imports System.Text.RegularExpressions

Partial Public Class ProductIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cancelling the prompt leaves the grid untouched. Rows from ProductInDraft for the chosen
    ''' draft are added after whatever is already in the grid, with no de-duplication, so loading
    ''' the same draft twice doubles its rows.
    ''' </summary>
    Private Sub LoadListDraftDataButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadListDraftDataButton.Click
        If MessageBox.Show("确定加载所选草稿单到入库列表？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        Dim obj As New ClassData
        ' tmpInt stays 0 when nothing is selected or the selected entry is not an item, and the
        ' query then filters on ProductInListID=0.
        Dim tmpInt As Integer = 0 '返回值
        If ListDraftComboBox.SelectedIndex = -1 Then
            tmpInt = 0
        Else
            Dim tmpitem As item = TryCast(ListDraftComboBox.Items(ListDraftComboBox.SelectedIndex), item)
            If Not tmpitem Is Nothing Then
                tmpInt = tmpitem.value
            End If
        End If
        ' If OpenDB returns False the handler ends silently, with no rows added and no message.
        If obj.OpenDB = True Then
            ' The list id is an Integer, so concatenating it only adds digits to the SQL. The left
            ' joins keep draft rows whose product or class record is gone; those columns come back
            ' as DBNull and ToString turns them into empty strings.
            Dim ListDraftDataSet As DataSet = obj.GetDateSet("select distinct A.ID as 商品入库ID,A.ProductID as 商品ID,B.Barcode as 条形码,B.MyName as 商品名称,B.Brand as 商品品牌,B.Model as 商品型号,B.Standard as 商品规格,B.PriceIn as 现在入库价,B.ClassID as 类别ID,C.ClassName as 类别名称,A.InPrice as 入库价,A.InNum as 入库数量,B.Unit as 单位,A.ProductInListID as 入库单号,A.RecordTime as 入库日期,B.MyDescribe as 商品描述,A.MyDescribe as 备注,A.StoreType as 仓库,A.MakeUpLevel as 组成分解级数 from (ProductInDraft A left join (ProductMain B Left join ProductClass C On B.ClassID=C.ClassID) On A.ProductID=B.ID)  Where A.ID>0 and A.ProductInListID=" & tmpInt & " order by A.ID asc", "ProductInDraft")
            For Each row As DataRow In ListDraftDataSet.Tables("ProductInDraft").Rows
                Dim NewListDraftInDVR As New DataGridViewRow
                ' CreateCells gives the row the grid's own column layout, so the Cells(n) indexes
                ' below must match the grid's column order; cell 7 is never set by any of the load
                ' handlers.
                NewListDraftInDVR.CreateCells(ProductInDataGridView)
                NewListDraftInDVR.Cells(0).Value = InNumFormat(row("商品ID").ToString)
                NewListDraftInDVR.Cells(1).Value = InDVStringFormat(row("商品名称").ToString)
                NewListDraftInDVR.Cells(2).Value = InDVStringFormat(row("类别名称").ToString)
                ' Brand, model and standard are each formatted, joined with single spaces and
                ' formatted again, so "A", "B" and "C" become "A B C" before the outer call.
                NewListDraftInDVR.Cells(3).Value = InDVStringFormat(InDVStringFormat(row("商品品牌").ToString) & " " & InDVStringFormat(row("商品型号").ToString) & " " & InDVStringFormat(row("商品规格").ToString))
                NewListDraftInDVR.Cells(4).Value = InNumFormat(row("入库价").ToString)
                NewListDraftInDVR.Cells(5).Value = InNumFormat(row("入库数量").ToString)
                NewListDraftInDVR.Cells(6).Value = InDVStringFormat(row("单位").ToString)
                NewListDraftInDVR.Cells(8).Value = InDVStringFormat(row("条形码").ToString)
                NewListDraftInDVR.Cells(9).Value = InDVStringFormat(row("备注").ToString)
                NewListDraftInDVR.Cells(10).Value = InNumFormat(row("仓库").ToString)
                NewListDraftInDVR.Cells(11).Value = InNumFormat(row("组成分解级数").ToString)
                ProductInDataGridView.Rows.Add(NewListDraftInDVR)
            Next
            ' The DataSet already holds every row in memory, so the connection is closed only
            ' after the copy loop finishes.
            obj.CloseDB()
            MsgBox("载入完成！")
            ' ProductCount is called once per load, after all rows have been added.
            Call ProductCount()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the draft load, but it reads ProductIn for the list chosen in ListInComboBox.
    ''' </summary>
    Private Sub LoadListInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadListInButton.Click
        If MessageBox.Show("确定加载所选入库单到入库列表？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        Dim obj As New ClassData
        Dim tmpInt As Integer = 0 '返回值
        If ListInComboBox.SelectedIndex = -1 Then
            tmpInt = 0
        Else
            Dim tmpitem As item = TryCast(ListInComboBox.Items(ListInComboBox.SelectedIndex), item)
            If Not tmpitem Is Nothing Then
                tmpInt = tmpitem.value
            End If
        End If
        If obj.OpenDB = True Then
            ' Records with IsValid equal to 6 are left out; every other value is loaded.
            Dim ListInDataSet As DataSet = obj.GetDateSet("select distinct A.ID as 商品入库ID,A.ProductID as 商品ID,B.Barcode as 条形码,B.MyName as 商品名称,B.Brand as 商品品牌,B.Model as 商品型号,B.Standard as 商品规格,B.PriceIn as 现在入库价,B.ClassID as 类别ID,C.ClassName as 类别名称,A.InPrice as 入库价,A.InNum as 入库数量,B.Unit as 单位,A.ProductInListID as 入库单号,A.RecordTime as 入库日期,B.MyDescribe as 商品描述,A.MyDescribe as 备注,A.StoreType as 仓库,A.MakeUpLevel as 组成分解级数 from (ProductIn A left join (ProductMain B Left join ProductClass C On B.ClassID=C.ClassID) On A.ProductID=B.ID)  Where A.ID>0 and A.IsValid<>6 and A.ProductInListID=" & tmpInt & " order by A.ID asc", "ProductIn")
            For Each row As DataRow In ListInDataSet.Tables("ProductIn").Rows
                Dim NewListInDVR As New DataGridViewRow
                NewListInDVR.CreateCells(ProductInDataGridView)
                NewListInDVR.Cells(0).Value = InNumFormat(row("商品ID").ToString)
                NewListInDVR.Cells(1).Value = InDVStringFormat(row("商品名称").ToString)
                NewListInDVR.Cells(2).Value = InDVStringFormat(row("类别名称").ToString)
                NewListInDVR.Cells(3).Value = InDVStringFormat(InDVStringFormat(row("商品品牌").ToString) & " " & InDVStringFormat(row("商品型号").ToString) & " " & InDVStringFormat(row("商品规格").ToString))
                NewListInDVR.Cells(4).Value = InNumFormat(row("入库价").ToString)
                NewListInDVR.Cells(5).Value = InNumFormat(row("入库数量").ToString)
                NewListInDVR.Cells(6).Value = InDVStringFormat(row("单位").ToString)
                NewListInDVR.Cells(8).Value = InDVStringFormat(row("条形码").ToString)
                NewListInDVR.Cells(9).Value = InDVStringFormat(row("备注").ToString)
                NewListInDVR.Cells(10).Value = InNumFormat(row("仓库").ToString)
                NewListInDVR.Cells(11).Value = InNumFormat(row("组成分解级数").ToString)
                ProductInDataGridView.Rows.Add(NewListInDVR)
            Next
            obj.CloseDB()
            MsgBox("载入完成！")
            Call ProductCount()
        End If
    End Sub

    ''' <summary>
    ''' Delegates entirely to LoadListIn.
    ''' </summary>
    Private Sub RefreshListInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshListInButton.Click
        LoadListIn()
    End Sub

    ''' <summary>
    ''' Same flow again for ProductOut records of the list chosen in ListOutComboBox, so an out-list
    ''' can be copied into the incoming grid.
    ''' </summary>
    Private Sub LoadListOutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadListOutButton.Click
        If MessageBox.Show("确定加载所选出库单到入库列表？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        Dim obj As New ClassData
        Dim tmpInt As Integer = 0 '返回值
        If ListOutComboBox.SelectedIndex = -1 Then
            tmpInt = 0
        Else
            Dim tmpitem As item = TryCast(ListOutComboBox.Items(ListOutComboBox.SelectedIndex), item)
            If Not tmpitem Is Nothing Then
                tmpInt = tmpitem.value
            End If
        End If
        If obj.OpenDB = True Then
            ' The query also selects ThenInPrice under the alias 入库价, but the row loop below reads
            ' only 出库价 for the price cell.
            Dim ListOutDataSet As DataSet = obj.GetDateSet("select distinct A.ID as 商品出库ID,A.ProductID as 商品ID,B.Barcode as 条形码,B.MyName as 商品名称,B.Brand as 商品品牌,B.Model as 商品型号,B.Standard as 商品规格,B.PriceIn as 现在入库价,B.ClassID as 类别ID,C.ClassName as 类别名称,A.ThenInPrice as 入库价,A.OutPrice as 出库价,A.OutNum as 出库数量,B.Unit as 单位,A.ProductOutListID as 出库单号,A.RecordTime as 出库日期,B.MyDescribe as 商品描述,A.MyDescribe as 备注,A.StoreType as 仓库,A.MakeUpLevel as 组成分解级数 from (ProductOut A left join (ProductMain B Left join ProductClass C On B.ClassID=C.ClassID) On A.ProductID=B.ID)  Where A.ID>0 and A.IsValid<>6  and A.ProductOutListID=" & tmpInt & " order by A.ID asc", "ProductOut")
            For Each row As DataRow In ListOutDataSet.Tables("ProductOut").Rows
                Dim NewListOutDVR As New DataGridViewRow
                NewListOutDVR.CreateCells(ProductInDataGridView)
                NewListOutDVR.Cells(0).Value = InNumFormat(row("商品ID").ToString)
                NewListOutDVR.Cells(1).Value = InDVStringFormat(row("商品名称").ToString)
                NewListOutDVR.Cells(2).Value = InDVStringFormat(row("类别名称").ToString)
                NewListOutDVR.Cells(3).Value = InDVStringFormat(InDVStringFormat(row("商品品牌").ToString) & " " & InDVStringFormat(row("商品型号").ToString) & " " & InDVStringFormat(row("商品规格").ToString))
                ' Cell 4 gets the out price and cell 5 the out quantity, in the same positions the
                ' in-list loads use for in price and in quantity.
                NewListOutDVR.Cells(4).Value = InNumFormat(row("出库价").ToString)
                NewListOutDVR.Cells(5).Value = InNumFormat(row("出库数量").ToString)
                NewListOutDVR.Cells(6).Value = InDVStringFormat(row("单位").ToString)
                NewListOutDVR.Cells(8).Value = InDVStringFormat(row("条形码").ToString)
                NewListOutDVR.Cells(9).Value = InDVStringFormat(row("备注").ToString)
                NewListOutDVR.Cells(10).Value = InNumFormat(row("仓库").ToString)
                NewListOutDVR.Cells(11).Value = InNumFormat(row("组成分解级数").ToString)
                ProductInDataGridView.Rows.Add(NewListOutDVR)
            Next
            obj.CloseDB()
            MsgBox("载入完成！")
            Call ProductCount()
        End If
    End Sub

    ''' <summary>
    ''' Delegates entirely to LoadListOut.
    ''' </summary>
    Private Sub RefreshListOutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshListOutButton.Click
        LoadListOut()
    End Sub

    ''' <summary>
    ''' Resets every price indicator to black and shows the picture of the clicked product.
    ''' </summary>
    Private Sub ProductDataGridView_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ProductDataGridView.MouseClick
        If ProductDataGridView.RowCount <= 0 Then Exit Sub
        ByPriceOutRadioButton.ForeColor = Color.Black
        ByPriceInRadioButton.ForeColor = Color.Black
        ' PriceTypeArray is split on "|" with one radio button reset per segment; "a|b|c" gives
        ' UBound 2, so items 0 to 2 are reset and PriceRadioButtonList needs at least that many
        ' entries.
        Dim tmp As Object = Split(InStringFormat(PriceTypeArray), "|")
        For i = 0 To UBound(tmp)
            PriceRadioButtonList.Item(i).ForeColor = Color.Black
        Next
        ' obj is not declared in this method, so this handler uses the form-level connection
        ' rather than a fresh ClassData.
        If obj.OpenDB = True Then
            Dim sqlstr As String = "select * From ProductMain where ID=" & InNumFormat(ProductDataGridView.CurrentRow.Cells("商品ID").Value.ToString) & ""
            Dim ProductInReader As System.Data.OleDb.OleDbDataReader
            ProductInReader = obj.GetDataReader(sqlstr)
            ' If no product matches the id, the picture box keeps its previous image.
            If ProductInReader.Read = True Then
                If Not IsDBNull(ProductInReader("MyPicture")) Then
                    Dim bytes() As Byte
                    bytes = ProductInReader("MyPicture")
                    ' The stream stays open because Image.FromStream needs its source stream for
                    ' as long as the image is in use.
                    Dim ms As New IO.MemoryStream(bytes)
                    ' Bytes that are not a readable image clear the picture instead of raising an
                    ' error.
                    Try
                        ProductPictureBox.Image = Image.FromStream(ms)
                    Catch ex As Exception
                        ProductPictureBox.Image = Nothing
                    End Try
                Else
                    ProductPictureBox.Image = Nothing
                End If
            End If
            obj.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' Besides showing the picture, compares the row's price in cell 4 with the product's stored
    ''' price for the selected pricing mode and turns that mode's control red on a mismatch.
    ''' </summary>
    Private Sub ProductInDataGridView_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ProductInDataGridView.MouseClick
        If ProductInDataGridView.RowCount <= 0 Then Exit Sub
        If obj.OpenDB = True Then
            ' Cell 0 of the incoming grid holds the product id, the same cell the load handlers
            ' fill from 商品ID.
            Dim sqlstr As String = "select * From ProductMain where ID=" & InNumFormat(ProductInDataGridView.CurrentRow.Cells(0).Value.ToString) & ""
            Dim ProductInReader As System.Data.OleDb.OleDbDataReader
            ProductInReader = obj.GetDataReader(sqlstr)
            If ProductInReader.Read = True Then
                If Not IsDBNull(ProductInReader("MyPicture")) Then
                    Dim bytes() As Byte
                    bytes = ProductInReader("MyPicture")
                    Dim ms As New IO.MemoryStream(bytes)
                    Try
                        ProductPictureBox.Image = Image.FromStream(ms)
                    Catch ex As Exception
                        ProductPictureBox.Image = Nothing
                    End Try
                Else
                    ProductPictureBox.Image = Nothing
                End If
                ' All indicators go back to black first, so only the current comparison can leave
                ' one red.
                SupplierPriceCheckBox.ForeColor = Color.Black
                CreatorPriceCheckBox.ForeColor = Color.Black
                ByPriceOutRadioButton.ForeColor = Color.Black
                ByPriceInRadioButton.ForeColor = Color.Black
                Dim tmp As Object = Split(InStringFormat(PriceTypeArray), "|")
                For i = 0 To UBound(tmp)
                    PriceRadioButtonList.Item(i).ForeColor = Color.Black
                Next
                ' The branches are checked in order: out price, then in price, and only if neither
                ' is checked the numbered price buttons.
                If ByPriceOutRadioButton.Checked = True Then
                    If InNumFormat(ProductInDataGridView.CurrentRow.Cells(4).Value.ToString) = InNumFormat(ProductInReader("PriceOut")) Then
                        ByPriceOutRadioButton.ForeColor = Color.Black
                    Else
                        ByPriceOutRadioButton.ForeColor = Color.Red
                    End If
                ElseIf ByPriceInRadioButton.Checked = True Then
                    If InNumFormat(ProductInDataGridView.CurrentRow.Cells(4).Value.ToString) = InNumFormat(ProductInReader("PriceIn")) Then
                        ByPriceInRadioButton.ForeColor = Color.Black
                    Else
                        ByPriceInRadioButton.ForeColor = Color.Red
                    End If
                Else
                    ' Radio button i is compared with column "Price" & (i + 1): i=0 reads Price1
                    ' and i=2 reads Price3, so the table needs one numbered price column per
                    ' PriceTypeArray segment.
                    For i = 0 To UBound(tmp)
                        If PriceRadioButtonList.Item(i).Checked = True Then
                            If InNumFormat(ProductInDataGridView.CurrentRow.Cells(4).Value.ToString) = InNumFormat(ProductInReader("Price" & (i + 1).ToString)) Then
                                PriceRadioButtonList.Item(i).ForeColor = Color.Black
                            Else
                                PriceRadioButtonList.Item(i).ForeColor = Color.Red
                            End If
                        End If
                    Next
                End If
            End If
            obj.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' Accepts only digits, a single decimal point and backspace (character code 8) in the
    ''' multiplier box; every other key is swallowed by setting Handled.
    ''' </summary>
    Private Sub PriceMultiplierTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PriceMultiplierTextBox.KeyPress
        ' The pattern alternates between "a digit at the start" and "a dot at the end", which for
        ' a one-character key accepts a digit or ".".
        If Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") Or Asc(e.KeyChar) = 8 Then
            ' A dot is refused when the text already contains one or is still empty, so "1.5" can
            ' be typed but ".5" and "1..5" cannot.
            If e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Explains the price-priority option: when the chosen supplier or operator has received this
    ''' product before, the price from their last receipt for it is preferred.
    ''' </summary>
    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click
        MsgBox("关于价格优先采用：" & vbCr & "需选择供应商或操作者, 如果所选供应商或操作者有过当前商品的入库记录, 则优先采取所选供应商或操作者对于当前商品的最后一次入库记录的价格。")
    End Sub

    ''' <summary>
    ''' Explains the makeup level: 1 for a product assembled from others, plus one per nested level,
    ''' and when a level above 0 is chosen the product is broken down at that level and the
    ''' resulting component items' stock is reduced accordingly.
    ''' </summary>
    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click
        MsgBox("入库商品组成(组装)级数：" & vbCr & "如果当前入库的商品由其它商品所组成（或组装），则该商品组成分解级数为1。如果商品的组成(或组装)列表中的商品也由其它商品组成(或组装)，则该商品的组成分解级数+1，依次类推，最后一级的级数为该商品的可组成分解级数。如果选择或填写级数大于0,刚按当前级数分解得出分解品商品并减少得出分解品商品的相应库存。" & vbCr & "(注意：如非专业仓库管理，可以不选此项。此功能选项适用于内部组装商品，选择生效后会自动减少商品组装所消耗配件库存。)")
    End Sub

End Class

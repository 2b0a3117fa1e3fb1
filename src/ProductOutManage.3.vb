' Runs the actions on the form's grid of outbound stock records: undoing every row or only the
' selected row, applying an edited price and quantity, exporting, printing and estimating profit.
' Undo and edit both read the stored OutNum for a row and change the ProductOut record's IsValid
' flag (0 after undo, 2 after edit). They then adjust the product's stock column in ProductMain by
' the quantity involved. When the row's composition level is positive, they pass the same quantity
' change to MakeUpProductDo. Editing takes two steps: EditButton_Click copies the current row into
' the shared ProductAccess* values and opens ProductOutMsgbox, and SelectEdit writes
' ProductAccessPrice, ProductAccessNum and ProductAccessDescribe back, so those values must be set
' before SelectEdit runs.
Imports System.Data.OleDb

Partial Public Class ProductOutManage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Undoes every grid row whose 是否有效 is 1 or 2, returning its quantity to stock, then reports
    ''' how many rows, pieces and how much money were undone.
    ''' </summary>
    Private Sub RevokeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RevokeButton.Click
        If ModFunction.RoleCheck(UserLevel, "ProductOutManage") = False Then
            MsgBox("对不起，权限不足！")
            Exit Sub
        End If

        ' Asks for confirmation before any database work, so cancelling leaves both stock and
        ' records untouched.
        If MessageBox.Show("确定撤销当前出库商品？！该操作将还原当前商品库存数据！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            Exit Sub
        End If
        ' All reads and writes below happen only while Obj has an open connection; if OpenDB
        ' fails, no change is made.
        If Obj.OpenDB Then
            Dim myColumn As Integer
            Dim MyRow As Integer
            Dim m As Integer
            Dim n As Integer
            Dim AllCount, AllNum, AllPrice As Decimal
            Dim FlagStr As String
            Dim Sql As String
            Dim Dr As OleDbDataReader
            myColumn = ProductOutDataGridView.Columns.Count
            MyRow = ProductOutDataGridView.Rows.Count
            ' An empty grid closes the connection it just opened and stops.
            If MyRow <= 0 Then
                MsgBox("当前没有要处理的商品！")
                Obj.CloseDB()
                Exit Sub
            End If
            ' Clears any sort on the bound view, so rows do not move under the index m when the
            ' loop writes cells such as 是否有效.
            ds.Tables("ProductOut").DefaultView.Sort = ""
            AllCount = 0 : AllNum = 0 : AllPrice = 0
            For m = 0 To MyRow - 1
                ' Only status 1 (valid) or 2 (edited) is undone; 0 (already undone) and every
                ' other value are skipped and not counted.
                If (ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("是否有效").Value.ToString) = 1 Or ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("是否有效").Value.ToString) = 2) Then
                    Dim SaleNum As Decimal = 0
                    ' The quantity to restore comes from the database, not the grid, and only
                    ' while the record is still 1 or 2; otherwise SaleNum stays 0 and stock is not
                    ' changed.
                    Dr = Obj.GetDataReader("select * From ProductOut where ID=" & ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("商品出库ID").Value.ToString) & " and (IsValid=1 or IsValid=2)")
                    If Dr.Read Then
                        SaleNum = ModFunction.InNumFormat(Dr("OutNum"))
                    End If
                    Dr.Close()
                    FlagStr = ""
                    ' Chooses the stock column by warehouse: 0 or below uses StoreNum, and
                    ' warehouse 3, for example, uses StoreNum3.
                    If ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("仓库").Value.ToString) <= 0 Then
                        FlagStr = "StoreNum"
                    Else
                        FlagStr = "StoreNum" & ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("仓库").Value.ToString)
                    End If

                    ' Marks the record undone and appends "(user,time)" to its description, cut to
                    ' 200 characters; single quotes in the user name are doubled so the SQL
                    ' literal stays intact.
                    Sql = "Update ProductOut set IsValid=0,MyDescribe=Left(MyDescribe+'(" & Replace(UserName, "'", "''") & "," & Now() & ")',200)  where ID=" & ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("商品出库ID").Value.ToString) & ""
                    Obj.ExecuteCommand(Sql)
                    ' Adds the sold quantity back, e.g. with SaleNum 5 and warehouse 3 this
                    ' becomes StoreNum3=StoreNum3+5.
                    Sql = "update ProductMain set " & FlagStr & "=" & FlagStr & "+" & SaleNum & " where ID=" & ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("商品ID").Value.ToString) & ""
                    Obj.ExecuteCommand(Sql)
                    ' Setting the cell to 0 keeps the grid in step with the database and makes a
                    ' second press skip this row.
                    ProductOutDataGridView.Rows(m).Cells("是否有效").Value = 0

                    ' Totals use the grid's quantity and price; a row at price 12.5 with quantity
                    ' 4 adds 1 to the count, 4 to the pieces and 50 to the price.
                    AllCount = AllCount + 1
                    AllNum = AllNum + ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库数量").Value.ToString)
                    AllPrice = AllPrice + ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库价").Value.ToString) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库数量").Value.ToString)

                    '更新  "出库组成数量"
                    If ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("组成分解级数").Value.ToString) > 0 Then
                        Dim inid As Integer
                        ' Finds the outbound list by the row's order number to get the
                        ' ProductInListId that MakeUpProductDo needs; if no list row exists, inid
                        ' stays 0.
                        Dr = Obj.GetDataReader("select * From ProductOutList where ID=" & ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库单号").Value.ToString) & "")
                        If Dr.Read Then
                            inid = Convert.ToInt32(ModFunction.InNumFormat(Dr("ProductInListId")))
                        End If
                        Dr.Close()
                        ' Mode 3 with the negated quantity, e.g. SaleNum 5 is passed as -5, so the
                        ' composed parts follow the undo.
                        MakeUpProductDo(3, Convert.ToInt32(ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("商品ID").Value.ToString)), -SaleNum, inid, ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("组成分解级数").Value.ToString), 0, Convert.ToInt32(ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("仓库").Value.ToString)))
                    End If
                End If
            Next

            ' CapitalRMB gives the Chinese uppercase form of the total shown under the numeric
            ' amount.
            MsgBox("操作成功!" & vbLf & "共撤销" & AllCount & "种 " & AllNum & "件 总价格： " & AllPrice.ToString("￥#,##0.00") & "元" & vbLf & "大写:" & ModFunction.CapitalRMB(AllPrice))
            Obj.CloseDB()
            ProductOutDataGridView.Refresh()
        End If
        ' Recounts after the action, including when the connection could not be opened.
        ProductCount()
    End Sub
    ''' <summary>
    ''' Same undo as RevokeButton_Click, applied only to the grid's current row.
    ''' </summary>
    Private Sub SelectRevokeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectRevokeButton.Click
        If ProductOutDataGridView.RowCount <= 0 Then
            MsgBox("未选中商品！")
            Exit Sub
        End If
        If ModFunction.RoleCheck(UserLevel, "ProductOutManage") = False Then
            MsgBox("对不起，权限不足！")
            Exit Sub
        End If

        ' Status 1 or 2 may be undone; 8 or 9 marks a composition or split part that cannot be
        ' undone directly; anything else is treated as already invalid or undone.
        If (ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("是否有效").Value.ToString) = 1 Or ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("是否有效").Value.ToString) = 2) Then

        Else
            If (ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("是否有效").Value.ToString) = 9 Or ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("是否有效").Value.ToString) = 8) Then
                MsgBox("商品为组成分解品，无法直接悔单！")
                Exit Sub
            End If
            MsgBox("商品已无效或已悔单！")
            Exit Sub
        End If

        If MessageBox.Show("确定撤销当前出库商品？！该操作将还原当前商品库存数据！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            Exit Sub
        End If
        If Obj.OpenDB Then
            Dim myColumn As Integer
            Dim MyRow As Integer
            Dim m As Integer
            Dim n As Integer
            Dim AllCount, AllNum, AllPrice As Decimal
            Dim FlagStr As String
            Dim Sql As String
            Dim Dr As OleDbDataReader
            myColumn = ProductOutDataGridView.Columns.Count
            MyRow = ProductOutDataGridView.Rows.Count
            If MyRow <= 0 Then
                MsgBox("当前没有要处理的商品！")
                Exit Sub
            End If
            AllCount = 0 : AllNum = 0 : AllPrice = 0
            ' Rechecks the status after the connection opens, so the confirmation dialog is not
            ' the only gate.
            If (ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("是否有效").Value.ToString) = 1 Or ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("是否有效").Value.ToString) = 2) Then
                Dim SaleNum As Decimal = 0
                ' Quantity comes from the stored record; if it is no longer 1 or 2, SaleNum is 0
                ' and the stock update adds nothing.
                Dr = Obj.GetDataReader("select * From ProductOut where ID=" & ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("商品出库ID").Value.ToString) & " and (IsValid=1 or IsValid=2)")
                If Dr.Read Then
                    SaleNum = ModFunction.InNumFormat(Dr("OutNum"))
                End If
                Dr.Close()
                FlagStr = ""
                If ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("仓库").Value.ToString) <= 0 Then
                    FlagStr = "StoreNum"
                Else
                    FlagStr = "StoreNum" & ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("仓库").Value.ToString)
                End If
                ' Same marking as the full undo: IsValid 0 and "(user,time)" appended, limited to
                ' 200 characters.
                Sql = "Update ProductOut set IsValid=0,MyDescribe=Left(MyDescribe+'(" & Replace(UserName, "'", "''") & "," & Now() & ")',200) where ID=" & ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("商品出库ID").Value.ToString) & ""
                Obj.ExecuteCommand(Sql)
                ' Returns SaleNum to the warehouse's stock column chosen above.
                Sql = "update ProductMain set " & FlagStr & "=" & FlagStr & "+" & SaleNum & " where ID=" & ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("商品ID").Value.ToString) & ""
                Obj.ExecuteCommand(Sql)
                ProductOutDataGridView.CurrentRow.Cells("是否有效").Value = 0

                AllCount = AllCount + 1
                AllNum = AllNum + ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("出库数量").Value.ToString)
                AllPrice = AllPrice + ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("出库价").Value.ToString) * ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("出库数量").Value.ToString)

                '更新  "出库组成数量"
                If ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("组成分解级数").Value.ToString) > 0 Then
                    Dim inid As Integer
                    Dr = Obj.GetDataReader("select * From ProductOutList where ID=" & ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("出库单号").Value.ToString) & "")
                    If Dr.Read Then
                        inid = Convert.ToInt32(ModFunction.InNumFormat(Dr("ProductInListId")))
                    End If
                    Dr.Close()
                    ' Mode 3 with -SaleNum, matching the full undo.
                    MakeUpProductDo(3, Convert.ToInt32(ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("商品ID").Value.ToString)), -SaleNum, inid, ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("组成分解级数").Value.ToString), 0, Convert.ToInt32(ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("仓库").Value.ToString)))
                End If
            End If
            ' AllCount here is at most 1, since only the current row is handled.
            MsgBox("操作成功!" & vbLf & "共撤销" & AllCount & "种 " & AllNum & "件 总价格： " & AllPrice.ToString("￥#,##0.00") & "元" & vbLf & "大写:" & ModFunction.CapitalRMB(AllPrice))
            Obj.CloseDB()
            ProductOutDataGridView.Refresh()
        End If
        ProductCount()
    End Sub
    ''' <summary>
    ''' Applies the shared ProductAccessPrice, ProductAccessNum and ProductAccessDescribe to the
    ''' current row, but only when its status is 1 or 2; composition parts (8, 9) and undone rows
    ''' are refused.
    ''' </summary>
    Public Sub SelectEdit()
        If ProductOutDataGridView.RowCount <= 0 Then
            MsgBox("未选中商品！")
            Exit Sub
        End If
        If ModFunction.RoleCheck(UserLevel, "ProductOutManage") = False Then
            MsgBox("对不起，权限不足！")
            Exit Sub
        End If
        If (ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("是否有效").Value.ToString) = 1 Or ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("是否有效").Value.ToString) = 2) Then
        Else
            If (ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("是否有效").Value.ToString) = 9 Or ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("是否有效").Value.ToString) = 8) Then
                MsgBox("商品为组成分解品，无法直接辑编！")
                Exit Sub
            Else
                MsgBox("商品已无效或已悔单，无法辑编！")
                Exit Sub
            End If
        End If
        If Obj.OpenDB Then
            Dim myColumn As Integer
            Dim MyRow As Integer
            Dim m As Integer
            Dim n As Integer
            Dim FlagStr As String
            Dim Sql As String
            Dim Dr As OleDbDataReader
            myColumn = ProductOutDataGridView.Columns.Count
            MyRow = ProductOutDataGridView.Rows.Count
            If MyRow <= 0 Then
                MsgBox("当前没有要处理的商品！")
                Exit Sub
            End If

            If (ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("是否有效").Value.ToString) = 1 Or ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("是否有效").Value.ToString) = 2) Then
                Dim SaleNum As Decimal = 0
                ' The old quantity is read from the database so the stock change is the true
                ' difference between the stored and the new quantity.
                Dr = Obj.GetDataReader("select * From ProductOut where ID=" & ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("商品出库ID").Value.ToString) & " and (IsValid=1 or IsValid=2)")
                If Dr.Read Then
                    SaleNum = ModFunction.InNumFormat(Dr("OutNum"))
                End If
                Dr.Close()
                FlagStr = ""
                If ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("仓库").Value.ToString) <= 0 Then
                    FlagStr = "StoreNum"
                Else
                    FlagStr = "StoreNum" & ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("仓库").Value.ToString)
                End If
                ' Net stock change in one statement: old quantity back, new quantity out. With old
                ' 5 and new 8, StoreNum becomes StoreNum+5-8, i.e. 3 more leave stock.
                Sql = "update ProductMain set " & FlagStr & "=" & FlagStr & "+" & SaleNum & "-" & ModFunction.InNumFormat(ProductAccessNum) & " where ID=" & ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("商品ID").Value.ToString) & ""
                Obj.ExecuteCommand(Sql)

                ' Status 2 marks the record as edited, and edited records can still be undone. The
                ' description is replaced, not appended, by the new text plus "(user,time)",
                ' limited to 200 characters.
                Sql = "Update ProductOut set IsValid=2,OutPrice=" & ModFunction.InNumFormat(ProductAccessPrice) & ",OutNum=" & ModFunction.InNumFormat(ProductAccessNum) & ",MyDescribe=Left('" & ModFunction.InStringFormat(ProductAccessDescribe) & "(" & Replace(UserName, "'", "''") & "," & Now() & ")',200) where ID=" & ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("商品出库ID").Value.ToString) & ""
                Obj.ExecuteCommand(Sql)
                ' Writes the new values into the grid so it matches the database without
                ' reloading.
                ProductOutDataGridView.CurrentRow.Cells("是否有效").Value = 2
                ProductOutDataGridView.CurrentRow.Cells("出库价").Value = ProductAccessPrice
                ProductOutDataGridView.CurrentRow.Cells("出库数量").Value = ProductAccessNum
                ProductOutDataGridView.CurrentRow.Cells("商品出库备注").Value = ProductAccessDescribe

                '更新  "出库组成数量"
                If ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("组成分解级数").Value.ToString) > 0 Then
                    Dim inid As Integer
                    ' Looks up ProductInListId through the order number, as in the undo paths;
                    ' inid stays 0 if nothing is found.
                    Dr = Obj.GetDataReader("select * From ProductOutList where ID=" & ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("出库单号").Value.ToString) & "")
                    If Dr.Read Then
                        inid = Convert.ToInt32(ModFunction.InNumFormat(Dr("ProductInListId")))
                    End If
                    Dr.Close()
                    ' Mode 2 with the change new minus old, e.g. 8 - 5 = 3, the opposite sign
                    ' convention from undo, which passes the negated old quantity.
                    MakeUpProductDo(2, Convert.ToInt32(ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("商品ID").Value.ToString)), ModFunction.InNumFormat(ProductAccessNum) - SaleNum, inid, ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("组成分解级数").Value.ToString), 0, Convert.ToInt32(ModFunction.InNumFormat(ProductOutDataGridView.CurrentRow.Cells("仓库").Value.ToString)))
                End If
            End If
            Obj.CloseDB()
            ProductOutDataGridView.Refresh()

        End If

    End Sub
    ''' <summary>
    ''' Exports the grid through ProductListExcel; any exception is shown as a message instead of
    ''' reaching the caller.
    ''' </summary>
    Private Sub ExcelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelButton.Click
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有商品！")
            Exit Sub
        End If
        Try
            ProductListExcel()
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品！")
            Exit Sub
        End If
        If MessageBox.Show("是否打印出库单？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
            ' PrintType picks the output: 1 prints the small slip, 2 prints the full form and then
            ' the small slip, 3 asks the user to choose a printer type first, and any other value
            ' prints the full form.
            Select Case PrintType
                Case 1
                    ProductListPrintSmall()
                Case 2
                    '出库单  交接单
                    ProductListPrint()

                    ProductListPrintSmall()
                Case 3
                    '未选中
                    MsgBox("请到信息配置设置选择打印机类型！")
                Case Else
                    ProductListPrint()
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Estimates profit over all grid rows, whatever their 是否有效 status, as the sum of (out price -
    ''' in price) * quantity, and the margin as profit over total sales.
    ''' </summary>
    Private Sub CountProfitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CountProfitButton.Click
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有要统计商品！")
            Exit Sub
        End If
        Dim sumProfit As Decimal = 0
        Dim sumAllPrice As Decimal = 0
        Dim MyRow As Integer = 0
        Dim xCount As Integer = 0

        MyRow = ProductOutDataGridView.Rows.Count
        For xCount = 0 To MyRow - 1
            ' Example row: out 15, in 10, quantity 4 adds (15-10)*4 = 20 to profit and 15*4 = 60
            ' to sales.
            sumProfit = sumProfit + (ModFunction.InNumFormat(ProductOutDataGridView.Rows(xCount).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows(xCount).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(xCount).Cells("出库数量").Value.ToString)
            sumAllPrice = sumAllPrice + ModFunction.InNumFormat(ProductOutDataGridView.Rows(xCount).Cells("出库价").Value.ToString) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(xCount).Cells("出库数量").Value.ToString)
        Next
        ' Avoids dividing by zero; with no sales, the margin becomes profit / 0.01 * 100.
        If sumAllPrice = 0 Then
            sumAllPrice = 0.01
        End If
        MsgBox("当前总利润为：" & sumProfit.ToString("￥#,##0.00") & "元！" & vbLf & "大写：" & ModFunction.CapitalRMB(sumProfit) & vbLf & "毛利率为：" & (sumProfit / sumAllPrice * 100) & "%" & vbLf & "(注：利润仅供参考，利润计算方式：过去总出库金额-过去总入库金额)")
    End Sub
    ''' <summary>
    ''' Starts an edit by loading the current row into the shared ProductAccess* values, which
    ''' ProductOutMsgbox and SelectEdit then use.
    ''' </summary>
    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        If ProductOutDataGridView.RowCount <= 0 Then
            MsgBox("未选中商品！")
            Exit Sub
        End If
        If CInt(ProductOutDataGridView.CurrentRow.Cells("是否有效").Value.ToString) = 0 Then
        End If
        If MessageBox.Show("确定编辑？此举将影响库存数量！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then
            ProductAccessState = 2  '0，采购，2 编辑，1 出仓;
            ' Display name joins name, brand, model and spec with single spaces; the last three
            ' are trimmed first.
            ProductAccessName = ProductOutDataGridView.CurrentRow.Cells("商品名称").Value.ToString & " " & Trim(ProductOutDataGridView.CurrentRow.Cells("商品品牌").Value.ToString) & " " & Trim(ProductOutDataGridView.CurrentRow.Cells("商品型号").Value.ToString) & " " & Trim(ProductOutDataGridView.CurrentRow.Cells("商品规格").Value.ToString)
            ProductAccessPrice = ProductOutDataGridView.CurrentRow.Cells("出库价").Value.ToString
            ProductAccessNum = ProductOutDataGridView.CurrentRow.Cells("出库数量").Value.ToString
            ProductAccessUnit = ProductOutDataGridView.CurrentRow.Cells("单位").Value.ToString
            ' ProductAccessIOID and ProductAccessID carry the outbound record and product IDs to
            ' the dialog; SelectEdit itself reads the IDs again from the current row.
            ProductAccessIOID = ProductOutDataGridView.CurrentRow.Cells("商品出库ID").Value.ToString
            ProductAccessID = ProductOutDataGridView.CurrentRow.Cells("商品ID").Value.ToString
            ProductAccessDescribe = ProductOutDataGridView.CurrentRow.Cells("商品出库备注").Value.ToString
            ' ShowDialog blocks until the dialog closes, so the recount below sees any edit made
            ' inside it.
            ProductOutMsgbox.ShowDialog()

        End If
        ' Runs whether the edit was confirmed or cancelled.
        ProductCount()
    End Sub
End Class

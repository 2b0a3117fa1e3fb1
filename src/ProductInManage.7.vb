' Three handlers collapse the rows of the bound grid into one row per group and label each
' remaining row with its share of the totals; a fourth handler deletes the current row. The two
' Refresh handlers group rows by order number, then write the operator or supplier chosen in a
' combo box to every listed order in the ProductInList table through ClassData. The category
' handler groups rows by operator category, spreads the totals over a picker date range and
' changes only the grid. All of them edit rows of the "ProductIn" table in the shared dataset
' through ProductInDataGridView. The three grouping handlers clear the view sort first, and every
' handler calls ProductCount after changing rows.
Partial Public Class ProductInManage
    Inherits System.Windows.Forms.Form

    Private Sub RefreshCreatorButton_Click(sender As System.Object, e As System.EventArgs) Handles RefreshCreatorButton.Click
        ' An empty grid stops the method before the confirmation dialog, so nothing is merged or
        ' written.
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库商品记录！")
            Exit Sub
        End If

        ' Only an OK answer goes on; Cancel leaves both the grid and the database untouched.
        If MessageBox.Show("确定按单号更改操作员为(按入库操作员所选操作员)？数据将更新至数据库！！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then

            ' With the sort cleared, rows stay in table order, so editing the summed quantity and
            ' subtotal cells cannot move rows within the view while the loops below address them
            ' by index.
            ds.Tables("ProductIn").DefaultView.Sort = ""

            ' RowCount tracks the index of the last remaining row. The merge loop lowers it on
            ' each deletion because the For bound below is fixed when the loop starts.
            Dim RowCount As Integer = ProductInDataGridView.Rows.Count - 1

            If ProductInDataGridView.Rows.Count > 0 Then

                Dim i, Count1 As Integer
                Dim Count2, Count22 As Decimal

                ''先求数量总数量和金额总数量
                Count2 = 0
                Count22 = 0
                ' Totals are taken before merging, so they cover every original row. The amount
                ' total is price times quantity for each row, not the sum of the 小计 cells.
                For i = 0 To ProductInDataGridView.Rows.Count - 1
                    Count2 = Count2 + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString)
                    Count22 = Count22 + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value.ToString) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString)
                Next

                ' A zero total becomes 0.01 so that the percentage divisions in the remark cannot
                ' divide by zero.
                If Count2 = 0 Then Count2 = 0.01
                If Count22 = 0 Then Count22 = 0.01
                ''进行合并
                For i = 1 To ProductInDataGridView.Rows.Count - 1
                    ' Each row i is compared with every earlier row, and the first earlier row
                    ' with the same order number absorbs it. Example: order numbers A, B, A give
                    ' RowCount 2. At i = 2 the third row folds into row 0 and is deleted, RowCount
                    ' drops to 1 and i becomes 1, and the check below ends the loop, leaving A and
                    ' B.
                    For Count1 = 0 To i - 1
                        If ProductInDataGridView.Rows(i).Cells("入库单号").Value.ToString = ProductInDataGridView.Rows(Count1).Cells("入库单号").Value.ToString Then
                            ProductInDataGridView.Rows(Count1).Cells("小计").Value = ProductInDataGridView.Rows(Count1).Cells("小计").Value + ProductInDataGridView.Rows(i).Cells("小计").Value
                            ' The new price is the quantity-weighted average. It is computed
                            ' before the quantity cell is updated, so it still uses the survivor's
                            ' old quantity: 2 at 10 plus 3 at 20 gives (20 + 60) / 5 = 16, and the
                            ' quantity then becomes 5.
                            ProductInDataGridView.Rows(Count1).Cells("入库价").Value = (InNumFormat(ProductInDataGridView.Rows(Count1).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(Count1).Cells("入库价").Value) + _
                            InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value)) / (InNumFormat(ProductInDataGridView.Rows(Count1).Cells("入库数量").Value) + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value))
                            ProductInDataGridView.Rows(Count1).Cells("入库数量").Value = ProductInDataGridView.Rows(Count1).Cells("入库数量").Value + ProductInDataGridView.Rows(i).Cells("入库数量").Value

                            ' Deleting through the bound item removes the row from the view, so
                            ' the following row slides into index i.
                            ProductInDataGridView.Rows(i).DataBoundItem.Delete()
                            RowCount = RowCount - 1

                            ' Stepping i back makes Next revisit the same index, which now holds
                            ' the row that followed the deleted one.
                            i = i - 1

                            Exit For
                        End If
                    Next

                    ' Once i reaches the last remaining index, every row left has been compared.
                    ' Without this check the fixed For bound would run past the rows left after
                    ' deletions.
                    If i >= RowCount Then Exit For
                Next

                ''将其他不重要的项都归零，以免误解
                For i = 0 To ProductInDataGridView.Rows.Count - 1
                    ' A merged row no longer describes one product, so the product-level columns
                    ' are overwritten with 0 and the unit with "总件". The order number is kept,
                    ' because the database update below reads it.
                    ProductInDataGridView.Rows(i).Cells("商品入库ID").Value = 0  '; '商品入库ID
                    ProductInDataGridView.Rows(i).Cells("商品ID").Value = 0 '; '商品id
                    ProductInDataGridView.Rows(i).Cells("条形码").Value = 0     '; '条形码
                    ProductInDataGridView.Rows(i).Cells("商品名称").Value = 0 '; '商品名称
                    ProductInDataGridView.Rows(i).Cells("商品品牌").Value = 0     '; '商品品牌
                    ProductInDataGridView.Rows(i).Cells("商品型号").Value = 0 '; '商品型号
                    ProductInDataGridView.Rows(i).Cells("商品规格").Value = 0 '; '商品规格
                    ProductInDataGridView.Rows(i).Cells("现在入库价").Value = 0     '; '现在进货价
                    ProductInDataGridView.Rows(i).Cells("类别ID").Value = 0     '; '商品类别id
                    ProductInDataGridView.Rows(i).Cells("类别名称").Value = 0     '; '商品类别名称
                    ProductInDataGridView.Rows(i).Cells("单位").Value = "总件"
                    ProductInDataGridView.Rows(i).Cells("是否有效").Value = 0
                    ProductInDataGridView.Rows(i).Cells("商品描述").Value = 0
                    ' The remark shows each row's share of the pre-merge totals; for example, a
                    ' quantity of 4 out of a total of 10 reads 40%. The amount share divides the
                    ' merged 小计 cell by the price-times-quantity total.
                    ProductInDataGridView.Rows(i).Cells("商品入库备注").Value = "当前入库数量占当前总数量百分比为：" & InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString) / Count2 * 100 & "% 入库金额占当前总金额百分比为：" & InNumFormat(ProductInDataGridView.Rows(i).Cells("小计").Value.ToString) / Count22 * 100 & "%"
                    ProductInDataGridView.Rows(i).Cells("组成分解深度").Value = 0
                Next

            End If

            ' ProductCount runs on the merged grid before the database step, so it has already run
            ' even if the method exits at the selection check below.
            ProductCount()

            Dim myData As New ClassData
            Dim OperatorID As Integer = 0

            ' With no selection nothing is written to the database.
            If CreatorComboBox.SelectedIndex = -1 Then
                MsgBox("请先选择操作员！")
                Exit Sub
            Else
                ' The value is read only when the selected entry is an item. Any other entry
                ' leaves OperatorID at 0, and 0 is the value that gets written.
                Dim temp2 As item = TryCast(CreatorComboBox.Items.Item(CreatorComboBox.SelectedIndex), item)
                If Not temp2 Is Nothing Then
                    OperatorID = temp2.value
                End If
            End If

            ' If OpenDB returns False, no update runs and no message appears.
            If myData.OpenDB Then
                Dim count As Integer = 0
                Dim i As Integer
                Dim SQL As String
                For i = 0 To ProductInDataGridView.Rows.Count - 1
                    ' Rows whose order number reads as 0 are skipped. After the merge each order
                    ' number appears only once, so each order gets one UPDATE setting its
                    ' CreatorID.
                    If InNumFormat(ProductInDataGridView.Rows(i).Cells("入库单号").Value) <> 0 Then
                        SQL = "update ProductInList set " + "CreatorID" + "=" + CStr(OperatorID) + " where ID" + "=" + CStr(InNumFormat(ProductInDataGridView.Rows(i).Cells("入库单号").Value))
                        myData.ExecuteCommand(SQL)
                        count = count + 1
                    End If
                Next
                myData.CloseDB()
                ' count is the number of UPDATE statements sent, one for each nonzero order number
                ' in the merged grid.
                MsgBox("成功更新数据库里的  " & count & " 张入库单！可刷新显示新状态。")
            End If

            ProductCount()

        End If


    End Sub

    ''' <summary>
    ''' The steps match the operator handler, except that the value taken from SupplierComboBox is
    ''' written to the SupplierID column.
    ''' </summary>
    Private Sub RefreshSupplierButton_Click(sender As System.Object, e As System.EventArgs) Handles RefreshSupplierButton.Click
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库商品记录！")
            Exit Sub
        End If

        If MessageBox.Show("确定按单号更改供应商为(按供应商所选供应商)？数据将更新至数据库！！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then

            ' The sort is cleared for the same reason as in the operator handler: row indexes must
            ' stay stable while the cells are edited and rows are deleted.
            ds.Tables("ProductIn").DefaultView.Sort = ""

            Dim RowCount As Integer = ProductInDataGridView.Rows.Count - 1

            If ProductInDataGridView.Rows.Count > 0 Then

                Dim i, Count1 As Integer
                Dim Count2, Count22 As Decimal

                ''先求数量总数量和金额总数量
                Count2 = 0
                Count22 = 0
                For i = 0 To ProductInDataGridView.Rows.Count - 1
                    Count2 = Count2 + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString)
                    Count22 = Count22 + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value.ToString) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString)
                Next

                If Count2 = 0 Then Count2 = 0.01
                If Count22 = 0 Then Count22 = 0.01
                ''进行合并
                For i = 1 To ProductInDataGridView.Rows.Count - 1
                    For Count1 = 0 To i - 1
                        If ProductInDataGridView.Rows(i).Cells("入库单号").Value.ToString = ProductInDataGridView.Rows(Count1).Cells("入库单号").Value.ToString Then
                            ProductInDataGridView.Rows(Count1).Cells("小计").Value = ProductInDataGridView.Rows(Count1).Cells("小计").Value + ProductInDataGridView.Rows(i).Cells("小计").Value
                            ProductInDataGridView.Rows(Count1).Cells("入库价").Value = (InNumFormat(ProductInDataGridView.Rows(Count1).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(Count1).Cells("入库价").Value) + _
                            InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value)) / (InNumFormat(ProductInDataGridView.Rows(Count1).Cells("入库数量").Value) + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value))
                            ProductInDataGridView.Rows(Count1).Cells("入库数量").Value = ProductInDataGridView.Rows(Count1).Cells("入库数量").Value + ProductInDataGridView.Rows(i).Cells("入库数量").Value

                            ProductInDataGridView.Rows(i).DataBoundItem.Delete()
                            RowCount = RowCount - 1

                            i = i - 1

                            Exit For
                        End If
                    Next

                    If i >= RowCount Then Exit For
                Next

                ''将其他不重要的项都归零，以免误解
                For i = 0 To ProductInDataGridView.Rows.Count - 1
                    ProductInDataGridView.Rows(i).Cells("商品入库ID").Value = 0  '; '商品入库ID
                    ProductInDataGridView.Rows(i).Cells("商品ID").Value = 0 '; '商品id
                    ProductInDataGridView.Rows(i).Cells("条形码").Value = 0     '; '条形码
                    ProductInDataGridView.Rows(i).Cells("商品名称").Value = 0 '; '商品名称
                    ProductInDataGridView.Rows(i).Cells("商品品牌").Value = 0     '; '商品品牌
                    ProductInDataGridView.Rows(i).Cells("商品型号").Value = 0 '; '商品型号
                    ProductInDataGridView.Rows(i).Cells("商品规格").Value = 0 '; '商品规格
                    ProductInDataGridView.Rows(i).Cells("现在入库价").Value = 0     '; '现在进货价
                    ProductInDataGridView.Rows(i).Cells("类别ID").Value = 0     '; '商品类别id
                    ProductInDataGridView.Rows(i).Cells("类别名称").Value = 0     '; '商品类别名称
                    ProductInDataGridView.Rows(i).Cells("单位").Value = "总件"
                    ProductInDataGridView.Rows(i).Cells("是否有效").Value = 0
                    ProductInDataGridView.Rows(i).Cells("商品描述").Value = 0
                    ProductInDataGridView.Rows(i).Cells("商品入库备注").Value = "当前入库数量占当前总数量百分比为：" & InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString) / Count2 * 100 & "% 入库金额占当前总金额百分比为：" & InNumFormat(ProductInDataGridView.Rows(i).Cells("小计").Value.ToString) / Count22 * 100 & "%"
                    ProductInDataGridView.Rows(i).Cells("组成分解级数").Value = 0
                Next

            End If

            ProductCount()

            Dim myData As New ClassData
            Dim OperatorID As Integer = 0

            ' By this point the grid has already been merged and relabelled, so a missing supplier
            ' selection leaves the grid changed but sends nothing to the database.
            If SupplierComboBox.SelectedIndex = -1 Then
                MsgBox("请先选择供应商！")
                Exit Sub
            Else
                Dim temp2 As item = TryCast(SupplierComboBox.Items.Item(SupplierComboBox.SelectedIndex), item)
                If Not temp2 Is Nothing Then
                    ' OperatorID holds the chosen supplier's value here; an entry that is not an
                    ' item leaves it at 0.
                    OperatorID = temp2.value
                End If
            End If

            If myData.OpenDB Then
                Dim count As Integer = 0
                Dim i As Integer
                Dim SQL As String
                For i = 0 To ProductInDataGridView.Rows.Count - 1
                    If InNumFormat(ProductInDataGridView.Rows(i).Cells("入库单号").Value) <> 0 Then
                        ' Each merged order number gets one UPDATE that sets its SupplierID; rows
                        ' whose order number reads as 0 are skipped by the check above.
                        SQL = "update ProductInList set " + "SupplierID" + "=" + CStr(OperatorID) + " where ID" + "=" + CStr(InNumFormat(ProductInDataGridView.Rows(i).Cells("入库单号").Value))
                        myData.ExecuteCommand(SQL)
                        count = count + 1
                    End If
                Next
                myData.CloseDB()
                MsgBox("成功更新数据库里的  " & count & " 张入库单！可刷新显示新状态。")
            End If

            ProductCount()

        End If

    End Sub

    Private Sub DeleteRowButton_Click(sender As System.Object, e As System.EventArgs) Handles DeleteRowButton.Click
        ' An empty grid has no current row, so the method returns before trying to delete
        ' anything.
        If ProductInDataGridView.RowCount <= 0 Then
            Exit Sub
        End If

        ' Deleted from the bound view, as RemoveAt does on Windows (under Mono RemoveAt drops the last row shown).
        ProductInDataGridView.CurrentRow.DataBoundItem.Delete()
        ProductCount()
    End Sub

    ''' <summary>
    ''' Rows are grouped by 操作员类别 rather than by order number. Only the grid is rewritten; nothing
    ''' is sent to the database.
    ''' </summary>
    Private Sub ByCreatorClassCountButton_Click(sender As System.Object, e As System.EventArgs) Handles ByCreatorClassCountButton.Click
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库商品记录！")
            Exit Sub
        End If

        ds.Tables("ProductIn").DefaultView.Sort = ""

        Dim RowCount As Integer = ProductInDataGridView.Rows.Count - 1

        If ProductInDataGridView.Rows.Count > 0 Then

            ' Both pickers are cut to midnight so the difference counts whole days. A begin date
            ' one week before the end gives 7, and the same day gives 0, which becomes 1 below so
            ' the daily averages never divide by zero.
            Dim SelectedBeginDate As Date = System.Convert.ToDateTime(ByDateTimePicker1.Value.ToString("yyyy-MM-dd 00:00:00"))
            Dim SelectedEndDate As Date = System.Convert.ToDateTime(ByDateTimePicker2.Value.ToString("yyyy-MM-dd 00:00:00"))
            Dim datediff As System.TimeSpan = SelectedEndDate.Subtract(SelectedBeginDate)
            Dim Counts As Integer = InStringFormat(datediff.Days.ToString)
            If Counts = 0 Then Counts = 1
            Dim i, Count1 As Integer
            Dim Count2, Count22 As Decimal

            ''先求数量总数量和金额总数量
            Count2 = 0
            Count22 = 0
            For i = 0 To ProductInDataGridView.Rows.Count - 1
                Count2 = Count2 + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString)
                Count22 = Count22 + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value.ToString) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString)
            Next

            If Count2 = 0 Then Count2 = 0.01
            If Count22 = 0 Then Count22 = 0.01
            ''进行合并
            For i = 1 To ProductInDataGridView.Rows.Count - 1
                For Count1 = 0 To i - 1
                    ' The merge uses the same weighted-price, summed-quantity and deletion steps
                    ' as the order-number handlers, but matches rows on the operator category
                    ' text.
                    If ProductInDataGridView.Rows(i).Cells("操作员类别").Value.ToString = ProductInDataGridView.Rows(Count1).Cells("操作员类别").Value.ToString Then
                        ProductInDataGridView.Rows(Count1).Cells("小计").Value = ProductInDataGridView.Rows(Count1).Cells("小计").Value + ProductInDataGridView.Rows(i).Cells("小计").Value
                        ProductInDataGridView.Rows(Count1).Cells("入库价").Value = (InNumFormat(ProductInDataGridView.Rows(Count1).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(Count1).Cells("入库价").Value) + _
                        InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value)) / (InNumFormat(ProductInDataGridView.Rows(Count1).Cells("入库数量").Value) + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value))
                        ProductInDataGridView.Rows(Count1).Cells("入库数量").Value = ProductInDataGridView.Rows(Count1).Cells("入库数量").Value + ProductInDataGridView.Rows(i).Cells("入库数量").Value

                        ProductInDataGridView.Rows(i).DataBoundItem.Delete()
                        RowCount = RowCount - 1

                        i = i - 1

                        Exit For
                    End If
                Next

                If i >= RowCount Then Exit For
            Next

            ''将其他不重要的项都归零，以免误解
            For i = 0 To ProductInDataGridView.Rows.Count - 1
                ProductInDataGridView.Rows(i).Cells("商品入库ID").Value = 0  '; '商品入库ID
                ProductInDataGridView.Rows(i).Cells("商品ID").Value = 0 '; '商品id
                ProductInDataGridView.Rows(i).Cells("条形码").Value = 0     '; '条形码
                ProductInDataGridView.Rows(i).Cells("商品名称").Value = 0 '; '商品名称
                ProductInDataGridView.Rows(i).Cells("商品品牌").Value = 0     '; '商品品牌
                ProductInDataGridView.Rows(i).Cells("商品型号").Value = 0 '; '商品型号
                ProductInDataGridView.Rows(i).Cells("商品规格").Value = 0 '; '商品规格
                ProductInDataGridView.Rows(i).Cells("现在入库价").Value = 0     '; '现在进货价
                ProductInDataGridView.Rows(i).Cells("类别ID").Value = 0     '; '商品类别id
                ProductInDataGridView.Rows(i).Cells("类别名称").Value = 0     '; '商品类别名称
                ProductInDataGridView.Rows(i).Cells("单位").Value = "总件"
                ' Unlike the order-number handlers, this one also overwrites the order, date,
                ' operator and supplier columns, because one merged row can span many orders and
                ' operators. The date becomes the current time.
                ProductInDataGridView.Rows(i).Cells("入库单号").Value = 0     '"入库单号"
                ProductInDataGridView.Rows(i).Cells("入库日期").Value = Now      '"入库日期"
                ProductInDataGridView.Rows(i).Cells("操作员ID").Value = 0     '"操作员ID"
                ProductInDataGridView.Rows(i).Cells("操作员").Value = 0      '"操作员"
                ProductInDataGridView.Rows(i).Cells("操作员姓名").Value = 0      '"操作员姓名"
                ProductInDataGridView.Rows(i).Cells("供应商ID").Value = 0    '"供应商ID"
                ProductInDataGridView.Rows(i).Cells("供应商").Value = 0    '"供应商"
                ProductInDataGridView.Rows(i).Cells("供应商联系人").Value = 0    '"供应商联系人"
                ProductInDataGridView.Rows(i).Cells("供应商类别").Value = 0    '"供应商类别"
                ProductInDataGridView.Rows(i).Cells("是否有效").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品描述").Value = 0
                ' The unit cell was set to "总件" a few lines above, so the daily average is shown
                ' in that unit; for example, 35 units over 7 days gives a daily average of 5. The
                ' two percentages use the same pre-merge totals as in the other handlers.
                ProductInDataGridView.Rows(i).Cells("商品入库备注").Value = "统计由" + ByDateTimePicker1.Value.ToString("yyyy-MM-dd") + "-" + ByDateTimePicker2.Value.ToString("yyyy-MM-dd") + "共计" + CStr(Counts) + "天  平均日入库量为：" & ProductInDataGridView.Rows(i).Cells("入库数量").Value / Counts & ProductInDataGridView.Rows(i).Cells("单位").Value & "  数量占当前总数量百分比为：" & InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString) / Count2 * 100 & "%" & "  平均日入库金额为：" & ProductInDataGridView.Rows(i).Cells("小计").Value / Counts & "元 入库金额占当前总金额百分比为：" & InNumFormat(ProductInDataGridView.Rows(i).Cells("小计").Value.ToString) / Count22 * 100 & "%"
                ProductInDataGridView.Rows(i).Cells("库单备注").Value = 0        '"库单备注"
                ProductInDataGridView.Rows(i).Cells("组成分解深度").Value = 0    '"组成分解深度"
                ProductInDataGridView.Rows(i).Cells("组成分解级数").Value = 0
                ProductInDataGridView.Rows(i).Cells("仓库").Value = 0
            Next

        End If

        ProductCount()

        MsgBox("统计完成！")

    End Sub
End Class

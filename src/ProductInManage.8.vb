' Regroups the product-in rows shown in ProductInDataGridView, which is bound to the ProductIn
' table of ds, into one summary row per key: supplier category, warehouse or in-order number. Each
' handler runs the same pass: clear the view sort, total quantity and amount over all rows, fold
' each later row with a matching key into the first earlier row that has it and delete the later
' row, then overwrite per-product columns with placeholders and write share text into the remark
' column. The order-number grouping also takes a remark from the ListAccessDescribe dialog and
' writes it to each listed order in the ProductInList table. Each handler ends by calling
' ProductCount.
Partial Public Class ProductInManage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows are not filtered by the two date pickers here; the pickers only supply the day count
    ''' used for the per-day averages in the remark text.
    ''' </summary>
    Private Sub BySupplierClassCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BySupplierClassCountButton.Click
        '按供应商类别累计重组 不同供应商类别，一行显示为一种供应商类别，并累计与平均
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库商品记录！")
            Exit Sub
        End If
        ' With a sort in place, writing new values into a sorted column could move rows within the
        ' view while the loops below walk it by index, so the sort is cleared first.
        ds.Tables("ProductIn").DefaultView.Sort = ""
        ' Holds the index of the current last row. The For bound below is read once, so this
        ' separate counter tracks how the grid shrinks as rows are deleted.
        Dim intLastRowIndex As Integer = ProductInDataGridView.Rows.Count - 1
        If ProductInDataGridView.Rows.Count > 0 Then   '表示有记录
            ' Formatting to a date-only string and parsing it back drops the time of day, so
            ' pickers three calendar days apart give a difference of 3 whatever the hour.
            Dim StartDate As Date = Convert.ToDateTime(ByDateTimePicker1.Value.ToString("yyyy-MM-dd 00:00:00"))
            Dim EndDate As Date = Convert.ToDateTime(ByDateTimePicker2.Value.ToString("yyyy-MM-dd 00:00:00"))
            Dim TimeDiff As TimeSpan = EndDate.Subtract(StartDate)
            Dim Days As Integer = InStringFormat(TimeDiff.Days.ToString())
            If Days = 0 Then ' 如果只是当天的库单统计 至少保证呈现为一天
                Days = 1
            End If
            ' Both totals are taken over all rows before merging. The amount total is built from
            ' price times quantity, not from the 小计 column.
            Dim LastSum As Decimal = 0   '统计的库单 数量
            Dim LastSubTotal As Decimal = 0 '本查询到的库单的总小计
            For i As Integer = 0 To ProductInDataGridView.Rows.Count - 1
                LastSum += InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString())
                LastSubTotal += InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value.ToString()) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString())
            Next
            ' Replacing zero with 0.01 keeps the percentage divisions below from dividing by zero;
            ' with all-zero quantities every share then comes out as 0.
            If LastSum = 0 Then
                LastSum = 0.01
            End If
            If LastSubTotal = 0 Then
                LastSubTotal = 0.01
            End If
            ' Trace for keys A, B, A: i=1 finds no match; i=2 matches row 0, merges into it,
            ' deletes row 2 and leaves i=1 with intLastRowIndex=1, so the check below ends the
            ' loop with rows A and B.
            For i As Integer = 1 To ProductInDataGridView.Rows.Count - 1   '每次从第二行开始向上一行比较
                For j As Integer = 0 To i - 1    '只比较当前行与上面的行
                    ' On a match, the price is recomputed before row j's quantity grows, so the
                    ' average weights by the old quantity. For example, quantity 2 at 10 plus
                    ' quantity 3 at 20 gives (20+60)/5 = 16, and the quantity becomes 5.
                    If ProductInDataGridView.Rows(i).Cells("供应商类别").Value.ToString() = ProductInDataGridView.Rows(j).Cells("供应商类别").Value.ToString() Then  ' 相等
                        '当前行的小计累加到前项的累加器上
                        ProductInDataGridView.Rows(j).Cells("小计").Value += ProductInDataGridView.Rows(i).Cells("小计").Value
                        '求前项的入库价的加权平均值
                        ProductInDataGridView.Rows(j).Cells("入库价").Value = (InNumFormat(ProductInDataGridView.Rows(j).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(j).Cells("入库价").Value) + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value)) / (InNumFormat(ProductInDataGridView.Rows(j).Cells("入库数量").Value) + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value))
                        '数量累加入前项
                        ProductInDataGridView.Rows(j).Cells("入库数量").Value += ProductInDataGridView.Rows(i).Cells("入库数量").Value
                        ' Deleting the bound row removes it from the view, so every row below it
                        ' moves up one index.
                        ProductInDataGridView.Rows(i).DataBoundItem.Delete()
                        intLastRowIndex -= 1
                        ' Stepping i back makes the next pass re-examine this same index, which
                        ' now holds the row that moved up.
                        i -= 1
                        ' Rows above i already have distinct keys, because earlier duplicates were
                        ' folded in, so the first match is the only one.
                        Exit For '只进行第一次相等的即中止
                    End If
                Next
                ' Stops once i reaches the shrinking last index, because the loop's own bound
                ' still counts the deleted rows and would index past the end.
                If i >= intLastRowIndex Then
                    Exit For
                End If
            Next
            ' Each remaining row now stands for a whole supplier category. Product, order,
            ' operator, supplier and warehouse columns are overwritten with 0, while 供应商类别 keeps
            ' the group's label.
            For i As Integer = 0 To ProductInDataGridView.Rows.Count - 1
                ProductInDataGridView.Rows(i).Cells("商品入库ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("条形码").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品名称").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品品牌").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品型号").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品规格").Value = 0
                ProductInDataGridView.Rows(i).Cells("现在入库价").Value = 0
                ProductInDataGridView.Rows(i).Cells("类别ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("类别名称").Value = 0
                ProductInDataGridView.Rows(i).Cells("单位").Value = "总件"
                ProductInDataGridView.Rows(i).Cells("入库单号").Value = 0
                ' The date column gets the moment of the regrouping, not any original in-date.
                ProductInDataGridView.Rows(i).Cells("入库日期").Value = Now
                ProductInDataGridView.Rows(i).Cells("操作员ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员姓名").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员类别").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商联系人").Value = 0
                ProductInDataGridView.Rows(i).Cells("是否有效").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品描述").Value = 0
                ' The per-day figures divide the merged quantity and amount by Days. For example,
                ' 30 units over 3 days reads 10 per day, and if LastSum is 120 the share reads
                ' 25%.
                ProductInDataGridView.Rows(i).Cells("商品入库备注").Value = "统计由" & ByDateTimePicker1.Value.ToString("yyyy-MM-dd") & "-" & ByDateTimePicker2.Value.ToString("yyyy-MM-dd") & "共计" & Days & "天  平均日入库量为：" & ProductInDataGridView.Rows(i).Cells("入库数量").Value / Days & ProductInDataGridView.Rows(i).Cells("单位").Value & "  数量占当前总数量百分比为：" & InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString()) / LastSum * 100 & "%" & "  平均日入库金额为：" & ProductInDataGridView.Rows(i).Cells("小计").Value / Days & "元 入库金额占当前总金额百分比为：" & InNumFormat(ProductInDataGridView.Rows(i).Cells("小计").Value.ToString()) / LastSubTotal * 100 & "%"
                ProductInDataGridView.Rows(i).Cells("库单备注").Value = 0
                ProductInDataGridView.Rows(i).Cells("组成分解深度").Value = 0
                ProductInDataGridView.Rows(i).Cells("组成分解级数").Value = 0
                ProductInDataGridView.Rows(i).Cells("仓库").Value = 0
            Next
        End If
        ' ProductCount runs on the regrouped rows.
        ProductCount()
        MsgBox("统计完成！")
    End Sub

    ''' <summary>
    ''' Follows the same merge as the supplier-category handler, keyed on the warehouse column and
    ''' without per-day figures.
    ''' </summary>
    Private Sub ByStoreTypeCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByStoreTypeCountButton.Click
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库商品记录！")
            Exit Sub
        End If
        ds.Tables("ProductIn").DefaultView.Sort = ""
        ' For bound is fixed at loop start, so this counter is what keeps the loop inside the
        ' shrinking grid.
        Dim intLastRowIndex As Integer = ProductInDataGridView.Rows.Count - 1   '为判断是否相邻时设的限制点
        If ProductInDataGridView.Rows.Count > 0 Then   '表示有记录
            Dim LastSum As Decimal = 0   '统计的库单 数量
            Dim LastSubTotal As Decimal = 0 '本查询到的库单的总小计
            For i As Integer = 0 To ProductInDataGridView.Rows.Count - 1
                LastSum += InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString())
                LastSubTotal += InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value.ToString()) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString())
            Next
            If LastSum = 0 Then
                LastSum = 0.01
            End If
            If LastSubTotal = 0 Then
                LastSubTotal = 0.01
            End If
            For i As Integer = 1 To ProductInDataGridView.Rows.Count - 1   '每次从第二行开始向上一行比较
                For j As Integer = 0 To i - 1    '只比较当前行与上面的行
                    ' Both warehouse values pass through InStringFormat before the comparison,
                    ' unlike the raw string compare used for supplier category.
                    If InStringFormat(ProductInDataGridView.Rows(i).Cells("仓库").Value.ToString()) = InStringFormat(ProductInDataGridView.Rows(j).Cells("仓库").Value.ToString()) Then  ' 相等
                        '当前行的小计累加到前项的累加器上
                        ProductInDataGridView.Rows(j).Cells("小计").Value += ProductInDataGridView.Rows(i).Cells("小计").Value
                        '求前项的入库价的加权平均值
                        ProductInDataGridView.Rows(j).Cells("入库价").Value = (InNumFormat(ProductInDataGridView.Rows(j).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(j).Cells("入库价").Value) + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value)) / (InNumFormat(ProductInDataGridView.Rows(j).Cells("入库数量").Value) + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value))
                        '数量累加入前项
                        ProductInDataGridView.Rows(j).Cells("入库数量").Value += ProductInDataGridView.Rows(i).Cells("入库数量").Value
                        ProductInDataGridView.Rows(i).DataBoundItem.Delete()
                        intLastRowIndex -= 1
                        i -= 1
                        Exit For '只进行第一次相等的即中止
                    End If
                Next
                ' Same early exit as the supplier-category pass; it prevents reading rows that no
                ' longer exist after deletions.
                If i >= intLastRowIndex Then
                    Exit For
                End If
            Next
            For i As Integer = 0 To ProductInDataGridView.Rows.Count - 1
                ProductInDataGridView.Rows(i).Cells("商品入库ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("条形码").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品名称").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品品牌").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品型号").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品规格").Value = 0
                ProductInDataGridView.Rows(i).Cells("现在入库价").Value = 0
                ProductInDataGridView.Rows(i).Cells("类别ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("类别名称").Value = 0
                ProductInDataGridView.Rows(i).Cells("单位").Value = "总件"
                ProductInDataGridView.Rows(i).Cells("入库单号").Value = 0
                ProductInDataGridView.Rows(i).Cells("入库日期").Value = Now
                ProductInDataGridView.Rows(i).Cells("操作员ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员姓名").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员类别").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商联系人").Value = 0
                ' Here the supplier category is blanked and the warehouse column is left as the
                ' group's label.
                ProductInDataGridView.Rows(i).Cells("供应商类别").Value = 0
                ProductInDataGridView.Rows(i).Cells("是否有效").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品描述").Value = 0
                ' The shares use the totals from before merging; the amount share divides the
                ' merged 小计 by LastSubTotal.
                ProductInDataGridView.Rows(i).Cells("商品入库备注").Value = "当前入库数量占当前总数量百分比为：" & InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString()) / LastSum * 100 & "% 入库金额占当前总金额百分比为：" & InNumFormat(ProductInDataGridView.Rows(i).Cells("小计").Value.ToString()) / LastSubTotal * 100 & "%"
                ProductInDataGridView.Rows(i).Cells("库单备注").Value = 0
                ProductInDataGridView.Rows(i).Cells("组成分解深度").Value = 0
                ProductInDataGridView.Rows(i).Cells("组成分解级数").Value = 0
            Next
        End If
        ProductCount()
        MsgBox("统计完成！")
    End Sub

    ''' <summary>
    ''' Collapses the grid to one row per in-order number and then writes one remark onto each of
    ''' those orders in the database.
    ''' </summary>
    Private Sub EditAllListAccessDescribeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditAllListAccessDescribeButton.Click
        If ProductInDataGridView.RowCount <= 0 Then
            MsgBox("当前没有库单要编辑！")
            Exit Sub
        End If
        ' RoleCheck must pass for the current UserLevel on "ProductInManage" before anything is
        ' changed.
        If RoleCheck(UserLevel, "ProductInManage") = False Then
            MsgBox("对不起，权限不足！")
            Exit Sub
        End If
        ' The dialog is prefilled with the order remark of the selected row through the shared
        ' Modcon.ListAccessDescribe.
        Modcon.ListAccessDescribe = InStringFormat(ProductInDataGridView.CurrentRow.Cells("库单备注").Value)
        ' The flag is reset before the dialog opens, so the batch edit goes ahead only if it reads
        ' True after the dialog closes.
        IsListAccessDescribe = False
        My.Forms.ListAccessDescribe.ShowDialog()
        If IsListAccessDescribe = True Then
            ' Cancel here leaves both the grid and the database unchanged.
            If MessageBox.Show("确定批量编辑当前库单备注？？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            ds.Tables("ProductIn").DefaultView.Sort = ""

            Dim intLastRowIndex As Integer = ProductInDataGridView.Rows.Count - 1
            If ProductInDataGridView.Rows.Count > 0 Then   '表示有记录
                Dim LastSum As Decimal = 0   '统计的库单 数量
                Dim LastSubTotal As Decimal = 0 '本查询到的库单的总小计
                For i As Integer = 0 To ProductInDataGridView.Rows.Count - 1
                    LastSum += InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString())
                    LastSubTotal += InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value.ToString()) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString())
                Next
                If LastSum = 0 Then
                    LastSum = 0.01
                End If
                If LastSubTotal = 0 Then
                    LastSubTotal = 0.01
                End If
                '判断比对，相同库单号的后项累加入前项，删除组件，行数相应减1，删除的次数也应相应加1（总共原有总行数-1次）
                '  循环开始时应把相同单号的后项累加入前项（主要是要考虑到多次重组，所以要把回转回来的项累加入实际的原产品）
                For i As Integer = 1 To ProductInDataGridView.Rows.Count - 1   '每次从第二行开始向上一行比较
                    For j As Integer = 0 To i - 1    '只比较当前行与上面的行
                        ' Grouping by order number leaves one row per order, so the update loop
                        ' below issues one statement per order rather than one per product line.
                        If ProductInDataGridView.Rows(i).Cells("入库单号").Value.ToString() = ProductInDataGridView.Rows(j).Cells("入库单号").Value.ToString() Then  ' 相等
                            '当前行的小计累加到前项的累加器上
                            ProductInDataGridView.Rows(j).Cells("小计").Value += ProductInDataGridView.Rows(i).Cells("小计").Value
                            '求前项的入库价的加权平均值
                            ProductInDataGridView.Rows(j).Cells("入库价").Value = (InNumFormat(ProductInDataGridView.Rows(j).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(j).Cells("入库价").Value) + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value)) / (InNumFormat(ProductInDataGridView.Rows(j).Cells("入库数量").Value) + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value))
                            '数量累加入前项
                            ProductInDataGridView.Rows(j).Cells("入库数量").Value += ProductInDataGridView.Rows(i).Cells("入库数量").Value
                            ProductInDataGridView.Rows(i).DataBoundItem.Delete()
                            intLastRowIndex -= 1
                            i -= 1
                            Exit For '只进行第一次相等的即中止
                        End If
                    Next
                    If i >= intLastRowIndex Then
                        Exit For
                    End If
                Next
                ' Unlike the other groupings, the order number, operator, supplier and remark
                ' columns are kept, since the update below reads the order number from each row.
                For i As Integer = 0 To ProductInDataGridView.Rows.Count - 1
                    ProductInDataGridView.Rows(i).Cells("商品入库ID").Value = 0
                    ProductInDataGridView.Rows(i).Cells("商品ID").Value = 0
                    ProductInDataGridView.Rows(i).Cells("条形码").Value = 0
                    ProductInDataGridView.Rows(i).Cells("商品名称").Value = 0
                    ProductInDataGridView.Rows(i).Cells("商品品牌").Value = 0
                    ProductInDataGridView.Rows(i).Cells("商品型号").Value = 0
                    ProductInDataGridView.Rows(i).Cells("商品规格").Value = 0
                    ProductInDataGridView.Rows(i).Cells("现在入库价").Value = 0
                    ProductInDataGridView.Rows(i).Cells("类别ID").Value = 0
                    ProductInDataGridView.Rows(i).Cells("类别名称").Value = 0
                    ProductInDataGridView.Rows(i).Cells("单位").Value = "总件"
                    ProductInDataGridView.Rows(i).Cells("是否有效").Value = 0
                    ProductInDataGridView.Rows(i).Cells("商品描述").Value = 0
                    ProductInDataGridView.Rows(i).Cells("商品入库备注").Value = "当前入库数量占当前总数量百分比为：" & InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString()) / LastSum * 100 & "% 入库金额占当前总金额百分比为：" & InNumFormat(ProductInDataGridView.Rows(i).Cells("小计").Value.ToString()) / LastSubTotal * 100 & "%"
                Next
            End If
            ProductCount()
            ' If OpenDB returns False, no update runs and no message is shown.
            Dim objprodata As New ClassData
            If objprodata.OpenDB() = True Then
                Dim Updatetimes As Integer = 0
                For i As Integer = 0 To ProductInDataGridView.Rows.Count - 1
                    ' Rows whose order number reads as 0 are skipped and are not counted.
                    If InNumFormat(ProductInDataGridView.Rows(i).Cells("入库单号").Value) <> 0 Then
                        ' Single quotes in the remark are doubled so the text stays one SQL string
                        ' literal. The order number is inserted as a number into the ID condition.
                        Dim strSQLCmd As String = "Update ProductInList set MyDescribe='" & Replace(InStringFormat(Modcon.ListAccessDescribe), "'", "''") & "' where ID=" & InNumFormat(ProductInDataGridView.Rows(i).Cells("入库单号").Value) & ""
                        objprodata.ExecuteCommand((strSQLCmd))
                        ' The grid cell is set to the new remark so the display matches what was
                        ' written.
                        ProductInDataGridView.Rows(i).Cells("库单备注").Value = Modcon.ListAccessDescribe
                        Updatetimes += 1
                    End If
                Next
                objprodata.CloseDB()
                ' Updatetimes counts the statements issued, one per distinct nonzero order number
                ' left in the grid.
                MsgBox("成功更新数据库里的  " & Updatetimes & " 张入库单！可刷新显示新状态。")
            End If
            ' ProductCount runs again after the database write.
            ProductCount()
        End If
    End Sub

End Class

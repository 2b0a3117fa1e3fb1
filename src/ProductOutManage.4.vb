' Handles three things on the outbound-record grid: editing the remark of the selected outbound
' document, filtering keys typed into the barcode box, and two statistics buttons that collapse
' the grid rows in place. The remark edit passes the current text to the ListAccessDescribe dialog
' through Modcon.ListAccessDescribe and checks IsListAccessDescribe after the dialog closes. It
' then writes the new text to the ProductOutList table and to every grid row of that document. The
' statistics buttons total quantity, amount and profit, merge rows that share a product ID or a
' category ID, and rewrite each remaining row as a summary with averages and shares. Both merges
' delete rows from the bound data, so afterwards the grid no longer holds the loaded records.
Partial Public Class ProductOutManage
    Inherits System.Windows.Forms.Form

    '修改库单备注
    Private Sub EditListAccessDescribeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditListAccessDescribeButton.Click
        ' CurrentRow is read below, so the grid must have at least one row. Because this check
        ' comes before the permission check, an empty grid reports the missing selection first.
        If ProductOutDataGridView.RowCount <= 0 Then
            MsgBox("未选中单号！")
            Exit Sub
        End If
        ' Users whose level fails RoleCheck for "ProductOutManageDescribeEdit" stop here, before
        ' any shared value is touched.
        If RoleCheck(UserLevel, "ProductOutManageDescribeEdit") = False Then
            MsgBox("对不起，权限不足！")
            Exit Sub
        End If

        ' The current remark is put in the shared value so the dialog can show it. The flag is
        ' cleared first, so a True left over from an earlier edit cannot cause a write.
        Modcon.ListAccessDescribe = ProductOutDataGridView.CurrentRow.Cells("库单备注").Value.ToString
        IsListAccessDescribe = False

        ' A document number that InNumFormat turns into 0 counts as invalid. The dialog never
        ' opens for it, and nothing is written.
        If InNumFormat(ProductOutDataGridView.CurrentRow.Cells("出库单号").Value.ToString) = 0 Then
            MsgBox("库单已无效，无法辑编！")
            Exit Sub
        End If

        My.Forms.ListAccessDescribe.ShowDialog()

        Dim Kill As ClassData
        ' The write happens only if the flag became True while the dialog was open. If OpenDB
        ' fails, neither the table nor the grid changes.
        If IsListAccessDescribe = True Then
            Dim SwitchStr As String
            Kill = New ClassData
            If Kill.OpenDB Then
                ' The remark goes through InStringFormat before it is placed inside the quotes.
                ' The ID is the same InNumFormat value that was checked above.
                SwitchStr = "Update ProductOutList" & " set MyDescribe=" & "'" & InStringFormat(Modcon.ListAccessDescribe) & "'" & " where ID=" & InNumFormat(ProductOutDataGridView.CurrentRow.Cells("出库单号").Value.ToString) & ""
                Kill.ExecuteCommand(SwitchStr)
                ' One document can fill several grid rows. Every row whose number text matches the
                ' current row gets the new remark, not only the selected row, so the grid agrees
                ' with the table without a reload.
                For i As Integer = 0 To ProductOutDataGridView.Rows.Count - 1
                    If ProductOutDataGridView.Rows(i).Cells("出库单号").Value.ToString = ProductOutDataGridView.CurrentRow.Cells("出库单号").Value.ToString Then
                        ProductOutDataGridView.Rows(i).Cells("库单备注").Value = Modcon.ListAccessDescribe
                    End If
                Next
                Kill.CloseDB()
                ProductOutDataGridView.Refresh()
            End If

        End If
    End Sub
    '筛选
    Private Sub ByBarcodeTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByBarcodeTextBox.KeyPress
        ' Keys are dropped by default and re-enabled only for the allowed set below.
        e.Handled = True

        ' Only ASCII letters, digits and backspace (Chr(8)) reach the box. A space or a hyphen,
        ' for example, is swallowed.
        If System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[A-Za-z0-9]") Or e.KeyChar = Chr(8) Then
            e.Handled = False
        Else
            e.Handled = True
        End If

    End Sub
    Private Sub ByProductCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByProductCountButton.Click
        ' The totals and the merge below work on the rows the grid currently shows, so an empty
        ' grid ends here.
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If

        ' The sort is cleared on the ProductOut default view so that writing merged totals cannot
        ' reorder the rows while the loops below address them by index.
        ds.Tables("ProductOut").DefaultView.Sort = ""
        Dim BeginTime As DateTime
        Dim EndTime As DateTime
        Dim TimeSpace As TimeSpan
        Dim Days As Integer
        Dim Count As Decimal
        Dim RowCount As Integer
        Dim SwapCount As Decimal = 0
        Dim SwapPR As Decimal = 0
        ' RowCount starts as the last row index and drops by one for each merged row. It is used
        ' as a guard in the merge loop.
        RowCount = ProductOutDataGridView.Rows.Count - 1

        If ProductOutDataGridView.Rows.Count > 0 Then
            ' Both picker values are cut to midnight, so Days counts whole calendar days. Pickers
            ' a week apart give 7.
            BeginTime = Convert.ToDateTime((ByDateTimePicker1.Value).ToString("yyyy-MM-dd 00:00:00"))
            EndTime = Convert.ToDateTime((ByDateTimePicker2.Value).ToString("yyyy-MM-dd 00:00:00"))
            TimeSpace = EndTime.Subtract(BeginTime)
            Days = TimeSpace.Days
            Days = InStringFormat(Days.ToString)
            ' If both pickers are on the same day, Days is 0. It becomes 1 so that the per-day
            ' averages in the remark never divide by zero.
            If Days = 0 Then
                Days = 1.0
            End If

            Count = 0
            SwapCount = 0
            ' The totals are taken before merging, over every grid row. Count is the summed
            ' quantity, SwapPR the summed (out price − in price) × quantity, and SwapCount the
            ' summed out price × quantity. Merging keeps these sums, so the shares stay valid
            ' afterwards.
            For i As Integer = 0 To ProductOutDataGridView.Rows.Count - 1
                Count += InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                SwapPR += (InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)  '计算总利润
                SwapCount += (InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString))  '计算总金额
            Next
            ' Each total of 0 becomes 0.01 so the percentage divisions in the remark cannot fail.
            ' This makes the shares meaningless when a total really is zero.
            If SwapPR = 0 Then SwapPR = 0.01
            If Count = 0 Then Count = 0.01
            If SwapCount = 0 Then SwapCount = 0.01

            ' Each row is compared with the rows above it. On the first earlier row with the same
            ' 商品ID, the later row is folded into the earlier one and deleted, so one row per
            ' product remains at the first position where that product appears.
            For i As Integer = 1 To ProductOutDataGridView.Rows.Count - 1 '合并相同行
                For k As Integer = 0 To i - 1
                    If ProductOutDataGridView.Rows(i).Cells("商品ID").Value.ToString = ProductOutDataGridView.Rows(k).Cells("商品ID").Value.ToString Then
                        ProductOutDataGridView.Rows(k).Cells("小计").Value += ProductOutDataGridView.Rows(i).Cells("小计").Value
                        ' Both prices become averages weighted by quantity, using the earlier
                        ' row's quantity from before the merge. That is why quantity is summed
                        ' only afterwards. Example: a row with qty 2 at 10 and a row with qty 3 at
                        ' 15 give (2×10+3×15)/5 = 13.
                        ProductOutDataGridView.Rows(k).Cells("入库价").Value = (InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value.ToString) * InNumFormat(InNumFormat(ProductOutDataGridView.Rows(k).Cells("入库价").Value.ToString)) + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) * InNumFormat(InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) / (InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value.ToString) + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString))
                        ProductOutDataGridView.Rows(k).Cells("出库价").Value = (InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value.ToString) * InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库价").Value) + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString)) / (InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value.ToString) + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString))
                        ProductOutDataGridView.Rows(k).Cells("出库数量").Value += ProductOutDataGridView.Rows(i).Cells("出库数量").Value
                        ' Deleted from the bound view, as Rows.Remove does on Windows (under Mono it
                        ' drops the last row shown). The other merges remove their rows the same way.
                        ProductOutDataGridView.Rows(i).DataBoundItem.Delete()
                        ' After the delete, the next row shifts into index i. Decrementing i makes
                        ' Next revisit the same index, so that shifted row is also checked.
                        RowCount -= 1
                        i -= 1
                        Exit For
                    End If
                Next
                ' A VB For fixes its upper bound when the loop starts. This RowCount check stops
                ' the loop before i runs past the rows that are left after deletions.
                If i >= RowCount Then Exit For
            Next

            ' A merged row no longer stands for one document, operator or agent. Those columns are
            ' overwritten with 0, and the date with the current time.
            For i As Integer = 0 To ProductOutDataGridView.Rows.Count - 1 '初始化单号ID
                ProductOutDataGridView.Rows(i).Cells("商品出库ID").Value = 0
                ProductOutDataGridView.Rows(i).Cells("出库单号").Value = 0
                ProductOutDataGridView.Rows(i).Cells("出库日期").Value = Now
                ProductOutDataGridView.Rows(i).Cells("操作员ID").Value = 0
                ProductOutDataGridView.Rows(i).Cells("操作员").Value = 0
                ProductOutDataGridView.Rows(i).Cells("操作员姓名").Value = 0
                ProductOutDataGridView.Rows(i).Cells("操作员类别").Value = 0
                ProductOutDataGridView.Rows(i).Cells("代理商ID").Value = 0
                ProductOutDataGridView.Rows(i).Cells("代理商名称").Value = 0
                ProductOutDataGridView.Rows(i).Cells("代理商联系人").Value = 0
                ProductOutDataGridView.Rows(i).Cells("代理商类别").Value = 0
                ProductOutDataGridView.Rows(i).Cells("是否有效").Value = 0
                ' 商品描述 is reused to hold the row's profit: (out price − in price) × quantity,
                ' using the averaged prices.
                ProductOutDataGridView.Rows(i).Cells("商品描述").Value = (InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                ' Builds the summary text from the date span, per-day averages and shares of the
                ' totals taken before the merge. Example: quantity 5 over 7 days against Count 20
                ' reads 5/7 per day and 25%.
                ProductOutDataGridView.Rows(i).Cells("商品出库备注").Value = "统计由" & (ByDateTimePicker1.Value).ToString("yyyy-MM-dd") & "-" & (ByDateTimePicker2.Value).ToString("yyyy-MM-dd") & "共计" & Days & "天  平均日销数量为：" & ProductOutDataGridView.Rows(i).Cells("出库数量").Value / Days & ProductOutDataGridView.Rows(i).Cells("单位").Value & "  数量占当前总数量百分比为：" & InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) / Count * 100 & "%" & "  平均日销金额为：" & ProductOutDataGridView.Rows(i).Cells("小计").Value / Days & "元 出库金额占当前总金额百分比为：" & InNumFormat(ProductOutDataGridView.Rows(i).Cells("小计").Value.ToString) / SwapCount * 100 & "% 当前利润为：" & (InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) & "元 利润占当前总利润百分比为：" & ((InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) / SwapPR * 100) & "%"
                ProductOutDataGridView.Rows(i).Cells("组成分解深度").Value = 0
                ProductOutDataGridView.Rows(i).Cells("组成分解级数").Value = 0
                ProductOutDataGridView.Rows(i).Cells("仓库").Value = 0
            Next

        End If
        ' ProductCount runs after the merge, so it sees the merged rows rather than the loaded
        ' ones.
        ProductCount()
        MsgBox("统计完成！")
    End Sub
    ''' <summary>
    ''' Does the same as the product statistics, but groups by 类别ID. It also blanks the product
    ''' identity columns, because a merged row covers several products.
    ''' </summary>
    Private Sub ByProductClassCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByProductClassCountButton.Click
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If

        ' The sort is cleared for the same reason as in the product statistics: merged values must
        ' not move rows while they are addressed by index.
        ds.Tables("ProductOut").DefaultView.Sort = ""
        Dim BeginTime As DateTime
        Dim EndTime As DateTime
        Dim TimeSpace As TimeSpan
        Dim Days As Integer
        Dim Count As Decimal
        Dim RowCount As Integer
        Dim SwapCount As Decimal = 0
        Dim SwapPR As Decimal = 0
        RowCount = ProductOutDataGridView.Rows.Count - 1

        If ProductOutDataGridView.Rows.Count > 0 Then
            BeginTime = Convert.ToDateTime((ByDateTimePicker1.Value).ToString("yyyy-MM-dd 00:00:00"))
            EndTime = Convert.ToDateTime((ByDateTimePicker2.Value).ToString("yyyy-MM-dd 00:00:00"))
            TimeSpace = EndTime.Subtract(BeginTime)
            Days = TimeSpace.Days
            ' As above, Days is the whole-day difference between the pickers, and 0 is raised to 1
            ' below.
            Days = InStringFormat(Days.ToString)
            If Days = 0 Then
                Days = 1.0
            End If

            Count = 0
            SwapCount = 0
            ' The totals over all rows are taken before any category merge, so each share compares
            ' a category against the whole grid.
            For i As Integer = 0 To ProductOutDataGridView.Rows.Count - 1
                Count += InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                SwapPR += (InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)  '计算总利润
                SwapCount += (InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString))  '计算总金额
            Next
            ' Zero totals become 0.01 so that the percentage divisions below never divide by zero.
            If SwapPR = 0 Then SwapPR = 0.01
            If Count = 0 Then Count = 0.01
            If SwapCount = 0 Then SwapCount = 0.01

            For i As Integer = 1 To ProductOutDataGridView.Rows.Count - 1 '合并相同行
                For k As Integer = 0 To i - 1
                    ' Rows match on the category ID text. The first earlier row of that category
                    ' absorbs the later row's subtotal, weighted prices and quantity.
                    If ProductOutDataGridView.Rows(i).Cells("类别ID").Value.ToString = ProductOutDataGridView.Rows(k).Cells("类别ID").Value.ToString Then
                        ProductOutDataGridView.Rows(k).Cells("小计").Value += ProductOutDataGridView.Rows(i).Cells("小计").Value
                        ProductOutDataGridView.Rows(k).Cells("入库价").Value = (InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value) * InNumFormat(InNumFormat(ProductOutDataGridView.Rows(k).Cells("入库价").Value.ToString)) + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value) * InNumFormat(InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) / (InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value) + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value))
                        ProductOutDataGridView.Rows(k).Cells("出库价").Value = (InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value) * InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库价").Value) + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value)) / (InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value) + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value))
                        ProductOutDataGridView.Rows(k).Cells("出库数量").Value += ProductOutDataGridView.Rows(i).Cells("出库数量").Value
                        ' Same deletion as in the product merge. The step back of i and the
                        ' RowCount check keep the index on the row that moved up.
                        ProductOutDataGridView.Rows(i).DataBoundItem.Delete()
                        RowCount -= 1
                        i -= 1
                        Exit For
                    End If
                Next
                If i >= RowCount Then Exit For
            Next

            ' Every per-product and per-document column is reset. The unit becomes "总件", so the
            ' daily quantity average in the remark below ends with that unit instead of a product
            ' unit.
            For i As Integer = 0 To ProductOutDataGridView.Rows.Count - 1 '初始化单号ID
                ProductOutDataGridView.Rows(i).Cells("商品出库ID").Value = 0
                ProductOutDataGridView.Rows(i).Cells("商品ID").Value = 0
                ProductOutDataGridView.Rows(i).Cells("条形码").Value = 0
                ProductOutDataGridView.Rows(i).Cells("商品名称").Value = 0
                ProductOutDataGridView.Rows(i).Cells("商品品牌").Value = 0
                ProductOutDataGridView.Rows(i).Cells("商品型号").Value = 0
                ProductOutDataGridView.Rows(i).Cells("商品规格").Value = 0
                ProductOutDataGridView.Rows(i).Cells("现在入库价").Value = 0
                ProductOutDataGridView.Rows(i).Cells("单位").Value = "总件"
                ProductOutDataGridView.Rows(i).Cells("出库单号").Value = 0
                ProductOutDataGridView.Rows(i).Cells("出库日期").Value = Now
                ProductOutDataGridView.Rows(i).Cells("操作员ID").Value = 0
                ProductOutDataGridView.Rows(i).Cells("操作员").Value = 0
                ProductOutDataGridView.Rows(i).Cells("操作员姓名").Value = 0
                ProductOutDataGridView.Rows(i).Cells("操作员类别").Value = 0
                ProductOutDataGridView.Rows(i).Cells("代理商ID").Value = 0
                ProductOutDataGridView.Rows(i).Cells("代理商名称").Value = 0
                ProductOutDataGridView.Rows(i).Cells("代理商联系人").Value = 0
                ProductOutDataGridView.Rows(i).Cells("代理商类别").Value = 0
                ProductOutDataGridView.Rows(i).Cells("是否有效").Value = 0
                ProductOutDataGridView.Rows(i).Cells("商品描述").Value = (InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                ' The same summary text as the product statistics. Here each figure covers one
                ' category, and its shares are taken against the totals computed before merging.
                ProductOutDataGridView.Rows(i).Cells("商品出库备注").Value = "统计由" & (ByDateTimePicker1.Value).ToString("yyyy-MM-dd") & "-" & (ByDateTimePicker2.Value).ToString("yyyy-MM-dd") & "共计" & Days & "天  平均日销数量为：" & ProductOutDataGridView.Rows(i).Cells("出库数量").Value / Days & ProductOutDataGridView.Rows(i).Cells("单位").Value & "  数量占当前总数量百分比为：" & InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) / Count * 100 & "%" & "  平均日销金额为：" & ProductOutDataGridView.Rows(i).Cells("小计").Value / Days & "元 出库金额占当前总金额百分比为：" & InNumFormat(ProductOutDataGridView.Rows(i).Cells("小计").Value.ToString) / SwapCount * 100 & "% 当前利润为：" & (InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) & "元 利润占当前总利润百分比为：" & ((InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) / SwapPR * 100) & "%"
                ProductOutDataGridView.Rows(i).Cells("库单备注").Value = 0
                ProductOutDataGridView.Rows(i).Cells("组成分解深度").Value = 0
                ProductOutDataGridView.Rows(i).Cells("组成分解级数").Value = 0
                ProductOutDataGridView.Rows(i).Cells("仓库").Value = 0
            Next

        End If
        ' ProductCount again runs on the merged rows, here one row per category.
        ProductCount()
        MsgBox("统计完成！")
    End Sub

End Class

' Two button handlers collapse the rows of ProductOutDataGridView into one summary row per group,
' keyed on the 代理商类别 column in one handler and the 仓库 column in the other, and they edit the rows
' bound to ds.Tables("ProductOut") in place. Each handler first totals quantity, sales amount and
' profit over all rows. It then folds every later row into the first earlier row with the same key
' and deletes the later row. Last, it blanks the per-record columns and writes a percentage
' summary into 商品出库备注 before calling ProductCount.
Imports System.Drawing.Printing
Partial Public Class ProductOutManage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups by 代理商类别 and also reports per-day averages over the span set by the two date pickers.
    ''' The merged rows replace the detail rows in the bound table, so after this runs the grid
    ''' holds only summaries.
    ''' </summary>
    Private Sub BySellerClassCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BySellerClassCountButton.Click
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If
        ' Clearing the view's sort means that editing 小计, prices or quantities cannot reorder the
        ' rows while rows are being paired by index in the merge loop.
        ds.Tables("ProductOut").DefaultView.Sort = ""
        Dim i, j, k As Integer
        Dim InNumCount, OutNumCount, ProfitCount As Decimal
        ' j tracks the index of the last remaining row and is decremented on each deletion,
        ' because the For bound below is fixed when the loop starts.
        j = ProductOutDataGridView.Rows.Count - 1
        If ProductOutDataGridView.Rows.Count > 0 Then
            ' Both pickers are cut to midnight, so the difference counts whole days: pickers ten
            ' days apart give 10. A start and end on the same day give 0, which becomes 1 below so
            ' that the per-day averages in the note never divide by zero.
            Dim DateStart As Date = Convert.ToDateTime(ByDateTimePicker1.Value.ToString("yyyy-MM-dd 00:00:00"))
            Dim DateEnd As Date = Convert.ToDateTime(ByDateTimePicker2.Value.ToString("yyyy-MM-dd 00:00:00"))
            Dim interval As TimeSpan = DateEnd.Subtract(DateStart)
            Dim iDate As Integer = interval.Days
            Dim DateNum As Integer = ModFunction.InStringFormat(iDate.ToString)
            If DateNum = 0 Then
                DateNum = 1
            End If
            OutNumCount = 0
            InNumCount = 0
            ProfitCount = 0
            ' The totals are taken before merging. The merge keeps the sums of quantity and 小计,
            ' and its weighted prices keep each group's total profit, so the group shares written
            ' later add up to 100% of these totals.
            For i = 0 To ProductOutDataGridView.Rows.Count - 1
                InNumCount = InNumCount + ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString())
                ProfitCount = ProfitCount + ((ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库价").Value.ToString()) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("入库价").Value.ToString()))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString()))
                OutNumCount = OutNumCount + (ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库价").Value.ToString()) * ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString()))
            Next
            ' A zero total is replaced by 0.01 only to keep the percentage divisions in the note
            ' from dividing by zero.
            If ProfitCount = 0 Then
                ProfitCount = 0.01
            End If
            If InNumCount = 0 Then
                InNumCount = 0.01
            End If
            If OutNumCount = 0 Then
                OutNumCount = 0.01
            End If
            ' For each row from the second on, this searches the earlier rows for the first one
            ' with the same key. On a match it folds row i into row k, deletes row i and steps i
            ' back, so the row that slides into index i is checked on the next pass.
            For i = 1 To ProductOutDataGridView.Rows.Count - 1 '第二行到最后一行
                For k = 0 To i - 1
                    ' Keys are compared as strings, so a group forms only from exact text matches
                    ' of the cell values.
                    If ProductOutDataGridView.Rows.Item(i).Cells("代理商类别").Value.ToString() = ProductOutDataGridView.Rows.Item(k).Cells("代理商类别").Value.ToString() Then

                        ' 小计 is summed. The two prices then become quantity-weighted averages: a
                        ' row k with quantity 2 at 10 and a row i with quantity 3 at 20 give
                        ' (2×10+3×20)/5 = 16.
                        ProductOutDataGridView.Rows.Item(k).Cells("小计").Value = ProductOutDataGridView.Rows.Item(k).Cells("小计").Value + ProductOutDataGridView.Rows.Item(i).Cells("小计").Value
                        ProductOutDataGridView.Rows.Item(k).Cells("入库价").Value = ((InNumFormat(ProductOutDataGridView.Rows.Item(k).Cells("出库数量").Value) * ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(k).Cells("入库价").Value.ToString()))) + (InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value) * ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("入库价").Value.ToString())))) / (InNumFormat(ProductOutDataGridView.Rows.Item(k).Cells("出库数量").Value) + InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value))

                        ProductOutDataGridView.Rows.Item(k).Cells("出库价").Value = ((InNumFormat(ProductOutDataGridView.Rows.Item(k).Cells("出库数量").Value) * InNumFormat(ProductOutDataGridView.Rows.Item(k).Cells("出库价").Value)) + (InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value) * InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库价").Value))) / (InNumFormat(ProductOutDataGridView.Rows.Item(k).Cells("出库数量").Value) + InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value))

                        ' The quantity is summed only after both averages, because the averages
                        ' weight by row k's old quantity. Moving this line up would count row i's
                        ' quantity twice.
                        ProductOutDataGridView.Rows.Item(k).Cells("出库数量").Value = ProductOutDataGridView.Rows.Item(k).Cells("出库数量").Value + ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value
                        ' Deleting the bound DataRowView removes the row from the grid, and every
                        ' row below it moves up one index.
                        ProductOutDataGridView.Rows(i).DataBoundItem.Delete()
                        j = j - 1
                        i = i - 1
                        Exit For
                    End If
                Next
                ' This stops the loop once i reaches the last remaining row. For example, with
                ' three rows where row 1 matches row 0: row 1 is deleted, j becomes 1, and the
                ' next pass checks the former row 2 at index 1 and then exits.
                If i >= j Then
                    Exit For
                End If
            Next
            ' Merged rows no longer describe a single record, so the identifying columns are
            ' overwritten with 0. The group key 代理商类别 is left as it is, and 仓库 is zeroed too.
            For i = 0 To ProductOutDataGridView.Rows.Count - 1
                ProductOutDataGridView.Rows.Item(i).Cells("商品出库ID").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("商品ID").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("条形码").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("商品名称").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("商品品牌").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("商品型号").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("商品规格").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("现在入库价").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("类别ID").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("类别名称").Value = 0
                ' 单位 is set before the note is built, so the note's per-day quantity shows "总件" as
                ' its unit.
                ProductOutDataGridView.Rows.Item(i).Cells("单位").Value = "总件"
                ProductOutDataGridView.Rows.Item(i).Cells("出库单号").Value = 0
                ' The date column is filled with the current time rather than a record date.
                ProductOutDataGridView.Rows.Item(i).Cells("出库日期").Value = Now()
                ProductOutDataGridView.Rows.Item(i).Cells("操作员ID").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("操作员").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("操作员姓名").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("操作员类别").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("代理商ID").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("代理商名称").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("代理商联系人").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("是否有效").Value = 0
                ' 商品描述 receives the group's profit: (出库价 − 入库价) × 出库数量, using the merged average
                ' prices. For the example above with an 入库价 of 12, that is (16−12)×5 = 20.
                ProductOutDataGridView.Rows.Item(i).Cells("商品描述").Value = (ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库价").Value.ToString()) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("入库价").Value.ToString()))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString())
                ' The note holds the span and day count, the per-day quantity and amount (the
                ' column divided by DateNum), the quantity and amount shares against the pre-merge
                ' totals, and the group profit and its share of total profit.
                ProductOutDataGridView.Rows.Item(i).Cells("商品出库备注").Value = "统计由" & ByDateTimePicker1.Value.ToString("yyyy-MM-dd") & "-" & ByDateTimePicker2.Value.ToString("yyyy-MM-dd") & "共计" & DateNum & "天" & "  平均日销数量为：" & ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value / DateNum & ProductOutDataGridView.Rows.Item(i).Cells("单位").Value & "  数量占当前总数量百分比为：" & (ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString()) / InNumCount) * 100 & "%" & "  平均日销金额为：" & ProductOutDataGridView.Rows.Item(i).Cells("小计").Value / DateNum & "元 出库金额占当前总金额百分比为：" & (ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("小计").Value.ToString()) / OutNumCount) * 100 & "% 当前利润为：" & ((ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库价").Value.ToString()) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("入库价").Value.ToString()))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString())) & "元 利润占当前总利润百分比为：" & ((((ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库价").Value.ToString()) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("入库价").Value.ToString()))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString())) / ProfitCount) * 100) & "%"
                ProductOutDataGridView.Rows.Item(i).Cells("库单备注").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("组成分解深度").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("组成分解级数").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("仓库").Value = 0
            Next
        End If
        ' ProductCount runs only after all rows are rewritten, so it reads the summary rows.
        ProductCount()
        MsgBox("统计完成！")
    End Sub

    ''' <summary>
    ''' Same steps as the 代理商类别 handler, but grouped by 仓库 and with no date span or per-day figures
    ''' in the note.
    ''' </summary>
    Private Sub ByStoreTypeCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByStoreTypeCountButton.Click
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If
        ' The sort is cleared for the same reason as in the other handler: edits during the merge
        ' must not move rows.
        ds.Tables("ProductOut").DefaultView.Sort = ""
        Dim i, j, k As Integer
        Dim InNumCount, OutNumCount, ProfitCount As Decimal
        j = ProductOutDataGridView.Rows.Count - 1
        If ProductOutDataGridView.Rows.Count > 0 Then
            OutNumCount = 0
            InNumCount = 0
            ProfitCount = 0
            For i = 0 To ProductOutDataGridView.Rows.Count - 1
                InNumCount = InNumCount + ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString())
                ProfitCount = ProfitCount + ((ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库价").Value.ToString()) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("入库价").Value.ToString()))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString()))
                OutNumCount = OutNumCount + (ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库价").Value.ToString()) * ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString()))
            Next
            If ProfitCount = 0 Then
                ProfitCount = 0.01
            End If
            If InNumCount = 0 Then
                InNumCount = 0.01
            End If
            If OutNumCount = 0 Then
                OutNumCount = 0.01
            End If
            For i = 1 To ProductOutDataGridView.Rows.Count - 1 '第二行到最后一行
                For k = 0 To i - 1
                    ' Both 仓库 values pass through ModFunction.InStringFormat before the
                    ' comparison, unlike the raw string comparison in the other handler.
                    If ModFunction.InStringFormat(ProductOutDataGridView.Rows.Item(i).Cells("仓库").Value.ToString()) = ModFunction.InStringFormat(ProductOutDataGridView.Rows.Item(k).Cells("仓库").Value.ToString()) Then

                        ProductOutDataGridView.Rows.Item(k).Cells("小计").Value = ProductOutDataGridView.Rows.Item(k).Cells("小计").Value + ProductOutDataGridView.Rows.Item(i).Cells("小计").Value
                        ProductOutDataGridView.Rows.Item(k).Cells("入库价").Value = ((InNumFormat(ProductOutDataGridView.Rows.Item(k).Cells("出库数量").Value) * ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(k).Cells("入库价").Value.ToString()))) + (InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value) * ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("入库价").Value.ToString())))) / (InNumFormat(ProductOutDataGridView.Rows.Item(k).Cells("出库数量").Value) + InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value))

                        ProductOutDataGridView.Rows.Item(k).Cells("出库价").Value = ((InNumFormat(ProductOutDataGridView.Rows.Item(k).Cells("出库数量").Value) * InNumFormat(ProductOutDataGridView.Rows.Item(k).Cells("出库价").Value)) + (InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value) * InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库价").Value))) / (InNumFormat(ProductOutDataGridView.Rows.Item(k).Cells("出库数量").Value) + InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value))

                        ProductOutDataGridView.Rows.Item(k).Cells("出库数量").Value = ProductOutDataGridView.Rows.Item(k).Cells("出库数量").Value + ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value
                        ' After this deletion the later rows move up, and the i and j adjustments
                        ' below follow the same rules as in the other handler.
                        ProductOutDataGridView.Rows(i).DataBoundItem.Delete()
                        j = j - 1
                        i = i - 1
                        Exit For
                    End If
                Next
                ' This guard ends the loop at the last remaining row, as the loop's own bound
                ' still counts the rows that were deleted.
                If i >= j Then
                    Exit For
                End If
            Next
            For i = 0 To ProductOutDataGridView.Rows.Count - 1
                ProductOutDataGridView.Rows.Item(i).Cells("商品出库ID").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("商品ID").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("条形码").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("商品名称").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("商品品牌").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("商品型号").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("商品规格").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("现在入库价").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("类别ID").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("类别名称").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("单位").Value = "总件"
                ProductOutDataGridView.Rows.Item(i).Cells("出库单号").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("出库日期").Value = Now()
                ProductOutDataGridView.Rows.Item(i).Cells("操作员ID").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("操作员").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("操作员姓名").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("操作员类别").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("代理商ID").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("代理商名称").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("代理商联系人").Value = 0
                ' Here 代理商类别 is blanked, and 仓库 is the one column kept to name the group.
                ProductOutDataGridView.Rows.Item(i).Cells("代理商类别").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("是否有效").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("商品描述").Value = (ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库价").Value.ToString()) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("入库价").Value.ToString()))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString())
                ' The note gives only the shares of quantity, amount and profit against the totals
                ' taken before merging, plus the group profit.
                ProductOutDataGridView.Rows.Item(i).Cells("商品出库备注").Value = "当前单出库数量占当前总数量百分比为：" & (ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString()) / InNumCount) * 100 & "%" & "  出库金额占当前总金额百分比为：" & (ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("小计").Value.ToString()) / OutNumCount) * 100 & "% 当前利润为：" & ((ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库价").Value.ToString()) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("入库价").Value.ToString()))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString())) & "元 利润占当前总利润百分比为：" & ((((ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库价").Value.ToString()) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("入库价").Value.ToString()))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows.Item(i).Cells("出库数量").Value.ToString())) / ProfitCount) * 100) & "%"
                ProductOutDataGridView.Rows.Item(i).Cells("库单备注").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("组成分解深度").Value = 0
                ProductOutDataGridView.Rows.Item(i).Cells("组成分解级数").Value = 0
            Next
        End If
        ' ProductCount is called on the merged rows, as in the other handler.
        ProductCount()
        MsgBox("统计完成！")
    End Sub

    ''' <summary>
    ''' This handler has an empty body, so a column-header click runs no code from this form.
    ''' </summary>
    Private Sub ProductOutDataGridView_ColumnHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles ProductOutDataGridView.ColumnHeaderMouseClick

    End Sub
End Class

' Adds two report actions to the ProductOutManage form that collapse the outbound records in
' ProductOutDataGridView into one summary row per calendar day or per calendar year. Both handlers
' follow the same path. First they total quantity, sales amount and profit over all rows. Then
' each row that shares a period with an earlier row is folded into that earlier row, and its bound
' item is deleted. Finally every surviving row gets its identifying columns overwritten and its
' remark filled with percentage shares of those totals, and ProductCount is called.
Partial Public Class ProductOutManage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups by the date part of 出库日期, so two records on the same day but at different times merge
    ''' into one row.
    ''' </summary>
    Private Sub ByDataCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByDayCountButton.Click

        ' With no rows there is nothing to aggregate, so the handler exits before touching the
        ' view sort or calling ProductCount.
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If

        ' Clearing the sort on the view means the values written into cells during merging have no
        ' sort order that could move rows while the indices n and m point at them.
        ds.Tables("ProductOut").DefaultView.Sort = ""


        ' dcount tracks the index of the last remaining row. The For bound below is evaluated only
        ' once, so this counter is what ends the scan after deletions shrink the grid.
        Dim dcount As Integer = ProductOutDataGridView.Rows.Count - 1
        Dim n, m, k As Integer
        If ProductOutDataGridView.Rows.Count > 0 Then

            Dim xj As Decimal = 0
            Dim allcount As Decimal = 0
            Dim allxj As Decimal = 0

            ' Totals are taken before any merging. allcount is the sum of 出库数量, allxj the sum of
            ' (出库价 − 入库价) × 出库数量, and xj the sum of 出库价 × 出库数量. For example, rows (qty 2, out 10,
            ' in 6) and (qty 3, out 20, in 15) give allcount 5, allxj 8 + 15 = 23 and xj 20 + 60 =
            ' 80.
            For i As Integer = 0 To ProductOutDataGridView.Rows.Count - 1
                allcount = allcount + ModFunction.InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                allxj = allxj + (ModFunction.InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                xj = xj + ModFunction.InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
            Next
            ' Each total is a divisor in the remark text built later. Replacing zero with 0.01
            ' keeps the Decimal division from raising, so a zero-profit period shows 0% instead of
            ' failing.
            If allxj = 0 Then
                allxj = 0.01
            End If
            If allcount = 0 Then
                allcount = 0.01
            End If
            If xj = 0 Then
                xj = 0.01
            End If

            ' Each row n is compared with every earlier row m. The first earlier row with the same
            ' day absorbs row n, so after the pass each day survives only in the earliest row that
            ' carries it.
            For n = 1 To ProductOutDataGridView.Rows.Count - 1
                For m = 0 To n - 1
                    Dim dd As Date = CDate(ProductOutDataGridView.Rows(n).Cells("出库日期").Value.ToString).Date
                    If dd = CDate(ProductOutDataGridView.Rows(m).Cells("出库日期").Value.ToString).Date Then
                        ' 小计 is simply added. The two prices are quantity-weighted averages and
                        ' must be computed before the quantity is summed, because the weights are
                        ' the two original quantities. With m at qty 2, 出库价 10 and n at qty 3, 出库价
                        ' 20, the new 出库价 is (2×10 + 3×20) / 5 = 16 and the quantity becomes 5.
                        ' 入库价 is averaged the same way.
                        ProductOutDataGridView.Rows(m).Cells("小计").Value = ProductOutDataGridView.Rows(m).Cells("小计").Value + ProductOutDataGridView.Rows(n).Cells("小计").Value
                        ProductOutDataGridView.Rows(m).Cells("入库价").Value = ((ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库数量").Value) * ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("入库价").Value.ToString))) + (ModFunction.InNumFormat(ProductOutDataGridView.Rows(n).Cells("出库数量").Value) * ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows(n).Cells("入库价").Value.ToString)))) / (ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库数量").Value) + ModFunction.InNumFormat(ProductOutDataGridView.Rows(n).Cells("出库数量").Value))
                        ProductOutDataGridView.Rows(m).Cells("出库价").Value = ((ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库数量").Value) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库价").Value)) + (ModFunction.InNumFormat(ProductOutDataGridView.Rows(n).Cells("出库数量").Value) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(n).Cells("出库价").Value))) / (ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库数量").Value) + ModFunction.InNumFormat(ProductOutDataGridView.Rows(n).Cells("出库数量").Value))
                        ProductOutDataGridView.Rows(m).Cells("出库数量").Value = ProductOutDataGridView.Rows(m).Cells("出库数量").Value + ProductOutDataGridView.Rows(n).Cells("出库数量").Value

                        ' Deleting the bound item removes row n from the grid, so later rows shift
                        ' down one index. n is stepped back so that, after Next adds one, the row
                        ' that moved into this index is checked. Exit For ends the inner scan.
                        ProductOutDataGridView.Rows(n).DataBoundItem.Delete()
                        dcount = dcount - 1
                        n = n - 1
                        Exit For
                    End If
                Next

                ' Stops once n reaches the last remaining index. With three same-day rows, dcount
                ' starts at 2. The second row merges (dcount 1, n 0), then the third row, now at
                ' index 1, merges (dcount 0, n 0), and the loop ends with a single row.
                If n >= dcount Then
                    Exit For
                End If
            Next

            ' Each surviving row is now a period total, so per-record columns are overwritten with
            ' 0, 单位 becomes the literal "总件", and 出库日期 is cut to its date part.
            For k = 0 To ProductOutDataGridView.Rows.Count - 1
                ProductOutDataGridView.Rows(k).Cells("商品出库ID").Value = 0
                ProductOutDataGridView.Rows(k).Cells("商品ID").Value = 0
                ProductOutDataGridView.Rows(k).Cells("条形码").Value = 0
                ProductOutDataGridView.Rows(k).Cells("商品名称").Value = 0
                ProductOutDataGridView.Rows(k).Cells("商品品牌").Value = 0
                ProductOutDataGridView.Rows(k).Cells("商品型号").Value = 0
                ProductOutDataGridView.Rows(k).Cells("商品规格").Value = 0
                ProductOutDataGridView.Rows(k).Cells("现在入库价").Value = 0

                ProductOutDataGridView.Rows(k).Cells("类别ID").Value = 0
                ProductOutDataGridView.Rows(k).Cells("类别名称").Value = 0
                ProductOutDataGridView.Rows(k).Cells("单位").Value = "总件"

                ProductOutDataGridView.Rows(k).Cells("出库单号").Value = 0
                ProductOutDataGridView.Rows(k).Cells("出库日期").Value = CDate(ProductOutDataGridView.Rows(k).Cells("出库日期").Value.ToString).Date

                ProductOutDataGridView.Rows(k).Cells("操作员ID").Value = 0
                ProductOutDataGridView.Rows(k).Cells("操作员").Value = 0
                ProductOutDataGridView.Rows(k).Cells("操作员姓名").Value = 0
                ProductOutDataGridView.Rows(k).Cells("操作员类别").Value = 0
                ProductOutDataGridView.Rows(k).Cells("代理商ID").Value = 0
                ProductOutDataGridView.Rows(k).Cells("代理商名称").Value = 0
                ProductOutDataGridView.Rows(k).Cells("代理商联系人").Value = 0
                ProductOutDataGridView.Rows(k).Cells("代理商类别").Value = 0
                ProductOutDataGridView.Rows(k).Cells("是否有效").Value = 0

                ' 商品描述 receives the merged row's profit, (出库价 − 入库价) × 出库数量, computed from the
                ' averaged prices. Up to rounding in those averages, this equals the summed profit
                ' of the rows it absorbed.
                ProductOutDataGridView.Rows(k).Cells("商品描述").Value = (ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value.ToString)
                ' The remark gives the row's share of allcount, its 小计 as a share of xj, its
                ' profit, and that profit as a share of allxj, all against the pre-merge totals.
                ' With the totals above, a row of qty 3 shows 3 / 5 × 100 = 60% for the quantity
                ' share.
                ProductOutDataGridView.Rows(k).Cells("商品出库备注").Value = "当前出库数量占当前总数量百分比为：" & ((ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value.ToString) / allcount) * 100) & "%  出库金额占当前总金额百分比为：" & ((ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("小计").Value.ToString) / xj) * 100) & "% 当前利润为：" & (ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value.ToString) & "元 利润占当前总利润百分比为：" & ((((ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value.ToString)) / allxj) * 100) & "%"

                ProductOutDataGridView.Rows(k).Cells("库单备注").Value = 0
                ProductOutDataGridView.Rows(k).Cells("组成分解深度").Value = 0
                ProductOutDataGridView.Rows(k).Cells("组成分解级数").Value = 0
                ProductOutDataGridView.Rows(k).Cells("仓库").Value = 0
            Next

        End If
        ' ProductCount runs only after both loops, when the grid holds just the summary rows. The
        ' message then reports completion.
        ProductCount()
        MsgBox("统计完成！")
    End Sub

    ''' <summary>
    ''' Runs the same procedure as the daily handler, but groups rows by the year of 出库日期 and sets
    ''' each summary row's date to the first of January of its year.
    ''' </summary>
    Private Sub ByYearCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByYearCountButton.Click

        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If

        ds.Tables("ProductOut").DefaultView.Sort = ""


        Dim dcount As Integer = ProductOutDataGridView.Rows.Count - 1
        Dim n, m, k As Integer
        If ProductOutDataGridView.Rows.Count > 0 Then

            Dim xj As Decimal = 0
            Dim allcount As Decimal = 0
            Dim allxj As Decimal = 0

            ' Totals use the same formulas as the daily handler and are gathered before any yearly
            ' merge, so the remark shares are relative to all records shown.
            For i As Integer = 0 To ProductOutDataGridView.Rows.Count - 1
                allcount = allcount + ModFunction.InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                allxj = allxj + (ModFunction.InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                xj = xj + ModFunction.InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
            Next
            ' Zero totals become 0.01 so the percentage divisions in the remark cannot divide by
            ' zero.
            If allxj = 0 Then
                allxj = 0.01
            End If
            If allcount = 0 Then
                allcount = 0.01
            End If
            If xj = 0 Then
                xj = 0.01
            End If


            ' Same fold-into-earliest scan as the daily grouping, with dcount and the step-back of
            ' n keeping indices valid as rows are deleted.
            For n = 1 To ProductOutDataGridView.Rows.Count - 1
                For m = 0 To n - 1
                    ' Only the Year integer is compared, so records from any months of one year
                    ' fold into the earliest row of that year.
                    Dim dd As Integer = CDate(ProductOutDataGridView.Rows(n).Cells("出库日期").Value.ToString).Year
                    If dd = CDate(ProductOutDataGridView.Rows(m).Cells("出库日期").Value.ToString).Year Then
                        ProductOutDataGridView.Rows(m).Cells("小计").Value = ProductOutDataGridView.Rows(m).Cells("小计").Value + ProductOutDataGridView.Rows(n).Cells("小计").Value
                        ' Weighted averages again use the original quantities of m and n, which is
                        ' why the quantity sum on the following line must stay after both price
                        ' updates.
                        ProductOutDataGridView.Rows(m).Cells("入库价").Value = ((ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库数量").Value) * ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("入库价").Value.ToString))) + (ModFunction.InNumFormat(ProductOutDataGridView.Rows(n).Cells("出库数量").Value) * ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows(n).Cells("入库价").Value.ToString)))) / (ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库数量").Value) + ModFunction.InNumFormat(ProductOutDataGridView.Rows(n).Cells("出库数量").Value))
                        ProductOutDataGridView.Rows(m).Cells("出库价").Value = ((ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库数量").Value) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库价").Value)) + (ModFunction.InNumFormat(ProductOutDataGridView.Rows(n).Cells("出库数量").Value) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(n).Cells("出库价").Value))) / (ModFunction.InNumFormat(ProductOutDataGridView.Rows(m).Cells("出库数量").Value) + ModFunction.InNumFormat(ProductOutDataGridView.Rows(n).Cells("出库数量").Value))
                        ProductOutDataGridView.Rows(m).Cells("出库数量").Value = ProductOutDataGridView.Rows(m).Cells("出库数量").Value + ProductOutDataGridView.Rows(n).Cells("出库数量").Value


                        ' Deleting shifts later rows down. n is decremented so the shifted row is
                        ' examined next, and dcount shrinks to match the new last index.
                        ProductOutDataGridView.Rows(n).DataBoundItem.Delete()
                        dcount = dcount - 1
                        n = n - 1
                        Exit For
                    End If
                Next

                If n >= dcount Then
                    Exit For
                End If
            Next

            ' Overwrites the per-record columns of each yearly row exactly as the daily handler
            ' does. Only the date value differs.
            For k = 0 To ProductOutDataGridView.Rows.Count - 1
                ProductOutDataGridView.Rows(k).Cells("商品出库ID").Value = 0
                ProductOutDataGridView.Rows(k).Cells("商品ID").Value = 0
                ProductOutDataGridView.Rows(k).Cells("条形码").Value = 0
                ProductOutDataGridView.Rows(k).Cells("商品名称").Value = 0
                ProductOutDataGridView.Rows(k).Cells("商品品牌").Value = 0
                ProductOutDataGridView.Rows(k).Cells("商品型号").Value = 0
                ProductOutDataGridView.Rows(k).Cells("商品规格").Value = 0
                ProductOutDataGridView.Rows(k).Cells("现在入库价").Value = 0

                ProductOutDataGridView.Rows(k).Cells("类别ID").Value = 0
                ProductOutDataGridView.Rows(k).Cells("类别名称").Value = 0
                ProductOutDataGridView.Rows(k).Cells("单位").Value = "总件"

                ProductOutDataGridView.Rows(k).Cells("出库单号").Value = 0
                ' The date is rebuilt as the year text followed by "-01-01" and parsed with CDate,
                ' so every summary row of one year shows the same first-of-January date.
                ProductOutDataGridView.Rows(k).Cells("出库日期").Value = CDate(CDate(ProductOutDataGridView.Rows(k).Cells("出库日期").Value.ToString).Year.ToString & "-01-01")

                ProductOutDataGridView.Rows(k).Cells("操作员ID").Value = 0
                ProductOutDataGridView.Rows(k).Cells("操作员").Value = 0
                ProductOutDataGridView.Rows(k).Cells("操作员姓名").Value = 0
                ProductOutDataGridView.Rows(k).Cells("操作员类别").Value = 0
                ProductOutDataGridView.Rows(k).Cells("代理商ID").Value = 0
                ProductOutDataGridView.Rows(k).Cells("代理商名称").Value = 0
                ProductOutDataGridView.Rows(k).Cells("代理商联系人").Value = 0
                ProductOutDataGridView.Rows(k).Cells("代理商类别").Value = 0
                ProductOutDataGridView.Rows(k).Cells("是否有效").Value = 0

                ProductOutDataGridView.Rows(k).Cells("商品描述").Value = (ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value.ToString)
                ' Same remark layout as the daily handler: quantity share, 小计 share of xj, profit,
                ' and profit share of allxj.
                ProductOutDataGridView.Rows(k).Cells("商品出库备注").Value = "当前出库数量占当前总数量百分比为：" & ((ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value.ToString) / allcount) * 100) & "%  出库金额占当前总金额百分比为：" & ((ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("小计").Value.ToString) / xj) * 100) & "% 当前利润为：" & (ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value.ToString) & "元 利润占当前总利润百分比为：" & ((((ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(ProductOutDataGridView.Rows(k).Cells("出库数量").Value.ToString)) / allxj) * 100) & "%"

                ProductOutDataGridView.Rows(k).Cells("库单备注").Value = 0
                ProductOutDataGridView.Rows(k).Cells("组成分解深度").Value = 0
                ProductOutDataGridView.Rows(k).Cells("组成分解级数").Value = 0
                ProductOutDataGridView.Rows(k).Cells("仓库").Value = 0
            Next

        End If
        ' ProductCount is called only once the grid holds the yearly summary rows.
        ProductCount()
        MsgBox("统计完成！")
    End Sub


End Class

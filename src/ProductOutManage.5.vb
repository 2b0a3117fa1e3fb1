' Two button handlers turn the outbound grid into a per-operator or a per-agent summary. Each
' works in three passes. The first totals quantity, amount and profit over all rows. The second
' folds every later row into the first earlier row with the same 操作员ID or 代理商ID, deleting the
' later bound row. The third blanks the per-product columns and writes a statistics text into
' 商品出库备注. The DataSet table "ProductOut" is shared with the grid, so the merge changes the grid
' rows directly, after which ProductCount is called.
Partial Public Class ProductOutManage
    Inherits System.Windows.Forms.Form

    '-----------------------------操作员统计----------------------------
    Private Sub ByCreatorCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByCreatorCountButton.Click
        ' With no rows there is nothing to group, so the handler leaves before touching the
        ' table's view.
        If Me.ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If

        Dim i As Integer, CurrentProductCount As Integer

        ' Clearing the view sort keeps each row at its grid index while its cells are rewritten.
        ' With a sort active, editing a sorted column could move a row and break the index-based
        ' merge below.
        ds.Tables("ProductOut").DefaultView.Sort = ""
        ' Holds the index of the last row still present. It is lowered on each deletion so the
        ' merge loop knows where the shrunken grid now ends.
        CurrentProductCount = Me.ProductOutDataGridView.Rows.Count - 1

        If Me.ProductOutDataGridView.Rows.Count > 0 Then
            ' Both picker values are cut to midnight so the day count depends only on the calendar
            ' dates.
            Dim StartDate As DateTime = Convert.ToDateTime(ByDateTimePicker1.Value.ToString("yyyy-MM-dd 00:00:00"))
            Dim EndDate As DateTime = Convert.ToDateTime(ByDateTimePicker2.Value.ToString("yyyy-MM-dd 00:00:00"))
            ' Duration makes the span positive, so picking the end date before the start date
            ' gives the same count.
            Dim TimeSpanDay As TimeSpan = EndDate.Subtract(StartDate).Duration()

            ' For example, the 1st to the 8th gives 7 days. The same day on both pickers gives 0,
            ' which is raised to 1 so the per-day averages below never divide by zero.
            Dim timeInt As Integer = ModFunction.InStringFormat(TimeSpanDay.Days.ToString())
            If timeInt = 0 Then
                timeInt = 1
            End If
            Dim outCountSum As Decimal = 0
            Dim outPriceSum As Decimal = 0
            Dim outProfitCountSum As Decimal = 0
            ' Totals are taken over the ungrouped rows. Grouping only moves quantities and amounts
            ' between rows, so these sums still match the merged rows they are later divided into.
            For i = 0 To Me.ProductOutDataGridView.Rows.Count - 1
                outCountSum = outCountSum + ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                outProfitCountSum = outProfitCountSum + ((ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString))
                outPriceSum = outPriceSum + ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
            Next
            ' A zero total is replaced by 0.01 so each percentage divides safely. When every row
            ' has zero profit, each profit share then prints as 0%.
            If (outProfitCountSum = 0) Then
                outProfitCountSum = 0.01
            End If
            If (outCountSum = 0) Then
                outCountSum = 0.01
            End If
            If (outPriceSum = 0) Then
                outPriceSum = 0.01
            End If

            Dim j As Integer

            ' Each row i is compared with every earlier row j. The first match absorbs row i, so
            ' each operator ends up on the earliest row where it appeared.
            For i = 1 To Me.ProductOutDataGridView.Rows.Count - 1
                For j = 0 To i - 1
                    ' Keys are compared as text, so the cell types of the two rows need not match.
                    If Me.ProductOutDataGridView.Rows(i).Cells("操作员ID").Value.ToString = Me.ProductOutDataGridView.Rows(j).Cells("操作员ID").Value.ToString Then
                        Me.ProductOutDataGridView.Rows(j).Cells("小计").Value += Me.ProductOutDataGridView.Rows(i).Cells("小计").Value
                        ' The new 入库价 is a quantity-weighted average that uses row j's old
                        ' quantity. For example, 2 units at 10 and 3 units at 15 give (20 + 45) /
                        ' 5 = 13.
                        Me.ProductOutDataGridView.Rows(j).Cells("入库价").Value = (((ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(j).Cells("出库数量").Value) * ModFunction.InNumFormat(ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(j).Cells("入库价").Value.ToString)))) + (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value) * ModFunction.InNumFormat(ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString)))) / (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(j).Cells("出库数量").Value) + ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value))
                        ' 出库价 is averaged the same way. This must also run before the quantity is
                        ' added on the next line.
                        Me.ProductOutDataGridView.Rows(j).Cells("出库价").Value = (((ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(j).Cells("出库数量").Value) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(j).Cells("出库价").Value))) + (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value))) / (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(j).Cells("出库数量").Value) + ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value))
                        ' Adding the quantity last keeps both averages above weighted by the
                        ' quantities from before the merge.
                        Me.ProductOutDataGridView.Rows(j).Cells("出库数量").Value += Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value
                        ' Deleting the bound row removes it from the grid, so every later row
                        ' shifts up by one index.
                        Me.ProductOutDataGridView.Rows(i).DataBoundItem.Delete()
                        CurrentProductCount = CurrentProductCount - 1
                        ' Stepping i back makes the loop's increment land on the same index again,
                        ' which now holds the row that moved up.
                        i = i - 1
                        Exit For
                    End If
                Next
                ' A VB For loop fixes its upper bound when it starts, so this exit is what stops i
                ' from running past the rows left after deletions. For keys A, B, A: the third row
                ' merges into the first, the count drops to 1, i returns to 1 and the loop ends.
                If i >= CurrentProductCount Then Exit For
            Next

            ' Each remaining row now stands for one operator, so product, agent and order columns
            ' are zeroed. Only the operator columns and the merged figures keep meaning.
            For i = 0 To Me.ProductOutDataGridView.Rows.Count - 1
                Me.ProductOutDataGridView.Rows(i).Cells("商品出库ID").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("商品ID").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("条形码").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("商品名称").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("商品品牌").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("商品型号").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("商品规格").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("现在入库价").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("类别ID").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("类别名称").Value = 0
                ' 单位 is set before the text below is built, so the daily average in that text ends
                ' with this unit.
                Me.ProductOutDataGridView.Rows(i).Cells("单位").Value = "总件"
                Me.ProductOutDataGridView.Rows(i).Cells("出库单号").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("出库日期").Value = Now
                Me.ProductOutDataGridView.Rows(i).Cells("代理商ID").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("代理商名称").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("代理商联系人").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("代理商类别").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("是否有效").Value = 0
                ' 商品描述 receives the group's profit from the averaged prices. For example, 出库价 20,
                ' 入库价 13 and quantity 5 give 35.
                Me.ProductOutDataGridView.Rows(i).Cells("商品描述").Value = (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                ' Each share is the row value over the earlier total times 100. For example,
                ' quantity 5 of a total of 20 gives 25%, and 14 units over 7 days gives a daily
                ' average of 2.
                Me.ProductOutDataGridView.Rows(i).Cells("商品出库备注").Value = "统计由" & Me.ByDateTimePicker1.Value.ToString("yyyy-MM-dd") & "-" & Me.ByDateTimePicker2.Value.ToString("yyyy-MM-dd") & "共计" & timeInt & "天  平均日销数量为：" & Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value / timeInt & Me.ProductOutDataGridView.Rows(i).Cells("单位").Value & "  数量占当前总数量百分比为：" & _
                    (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) / outCountSum) * 100 & "%" & "  平均日销金额为：" & Me.ProductOutDataGridView.Rows(i).Cells("小计").Value / timeInt & "元 出库金额占当前总金额百分比为：" & (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("小计").Value.ToString) / outPriceSum) * 100 & "% 当前利润为：" & (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) & "元 利润占当前总利润百分比为：" & (((ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)) / outProfitCountSum) * 100 & "%"
                Me.ProductOutDataGridView.Rows(i).Cells("库单备注").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("组成分解深度").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("组成分解级数").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("仓库").Value = 0
            Next
        End If
        ' ProductCount runs after the grid has been reduced to group rows, and the completion
        ' message follows it.
        Call ProductCount()
        MsgBox("统计完成！")
    End Sub

    '-----------------------------代理商统计----------------------------
    Private Sub BySellerCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BySellerCountButton.Click
        ' Same guard as the operator summary: an empty grid ends the handler with a message.
        If Me.ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If

        Dim i As Integer, CurrentProductCount As Integer

        ' The sort is cleared for the same index-stability reason before any row is merged or
        ' deleted.
        ds.Tables("ProductOut").DefaultView.Sort = ""
        CurrentProductCount = Me.ProductOutDataGridView.Rows.Count - 1

        If Me.ProductOutDataGridView.Rows.Count > 0 Then
            Dim StartDate As DateTime = Convert.ToDateTime(ByDateTimePicker1.Value.ToString("yyyy-MM-dd 00:00:00"))
            Dim EndDate As DateTime = Convert.ToDateTime(ByDateTimePicker2.Value.ToString("yyyy-MM-dd 00:00:00"))
            Dim TimeSpanDay As TimeSpan = EndDate.Subtract(StartDate).Duration()

            ' The day count is computed the same way, including raising a zero-day span to 1.
            Dim timeInt As Integer = ModFunction.InStringFormat(TimeSpanDay.Days.ToString())
            If timeInt = 0 Then
                timeInt = 1
            End If
            Dim outCountSum As Decimal = 0
            Dim outPriceSum As Decimal = 0
            Dim outProfitCountSum As Decimal = 0

            ' These totals also come from the ungrouped rows and serve as the denominators for
            ' each agent's shares.
            For i = 0 To Me.ProductOutDataGridView.Rows.Count - 1
                outCountSum = outCountSum + ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                outProfitCountSum = outProfitCountSum + ((ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString))
                outPriceSum = outPriceSum + ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
            Next
            ' The 0.01 floor keeps each percentage below from dividing by zero when a total is
            ' zero.
            If (outProfitCountSum = 0) Then
                outProfitCountSum = 0.01
            End If
            If (outCountSum = 0) Then
                outCountSum = 0.01
            End If
            If (outPriceSum = 0) Then
                outPriceSum = 0.01
            End If

            Dim j As Integer

            ' This grouping keys on 代理商ID. Otherwise the merge follows the same rules: averages
            ' use the old quantities, and the index steps back after each deletion.
            For i = 1 To Me.ProductOutDataGridView.Rows.Count - 1
                For j = 0 To i - 1
                    If Me.ProductOutDataGridView.Rows(i).Cells("代理商ID").Value.ToString = Me.ProductOutDataGridView.Rows(j).Cells("代理商ID").Value.ToString Then
                        Me.ProductOutDataGridView.Rows(j).Cells("小计").Value += Me.ProductOutDataGridView.Rows(i).Cells("小计").Value
                        ' For example, 4 units at 8 merged with 1 unit at 13 give an 入库价 of (32 +
                        ' 13) / 5 = 9.
                        Me.ProductOutDataGridView.Rows(j).Cells("入库价").Value = (((ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(j).Cells("出库数量").Value) * ModFunction.InNumFormat(ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(j).Cells("入库价").Value.ToString)))) + (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value) * ModFunction.InNumFormat(ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString)))) / (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(j).Cells("出库数量").Value) + ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value))
                        Me.ProductOutDataGridView.Rows(j).Cells("出库价").Value = (((ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(j).Cells("出库数量").Value) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(j).Cells("出库价").Value))) + (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value))) / (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(j).Cells("出库数量").Value) + ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value))
                        Me.ProductOutDataGridView.Rows(j).Cells("出库数量").Value += Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value
                        ' After this deletion CurrentProductCount and i are both lowered so the
                        ' loop revisits the shifted row.
                        Me.ProductOutDataGridView.Rows(i).DataBoundItem.Delete()
                        CurrentProductCount = CurrentProductCount - 1
                        i = i - 1
                        Exit For
                    End If
                Next
                ' This early exit stands in for the For bound, which does not shrink as rows are
                ' deleted.
                If i >= CurrentProductCount Then Exit For
            Next

            For i = 0 To Me.ProductOutDataGridView.Rows.Count - 1
                Me.ProductOutDataGridView.Rows(i).Cells("商品出库ID").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("商品ID").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("条形码").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("商品名称").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("商品品牌").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("商品型号").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("商品规格").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("现在入库价").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("类别ID").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("类别名称").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("单位").Value = "总件"
                Me.ProductOutDataGridView.Rows(i).Cells("出库单号").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("出库日期").Value = Now
                ' Here the operator columns are the ones zeroed, because a merged row can hold
                ' sales by several operators. The agent columns are kept.
                Me.ProductOutDataGridView.Rows(i).Cells("操作员ID").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("操作员").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("操作员姓名").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("操作员类别").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("是否有效").Value = 0
                ' The profit written here is for the whole agent group, using the weighted prices
                ' set during the merge.
                Me.ProductOutDataGridView.Rows(i).Cells("商品描述").Value = (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                ' The summary text has the same layout as the operator version. Its shares refer
                ' to each agent's part of the earlier totals.
                Me.ProductOutDataGridView.Rows(i).Cells("商品出库备注").Value = "统计由" & Me.ByDateTimePicker1.Value.ToString("yyyy-MM-dd") & "-" & Me.ByDateTimePicker2.Value.ToString("yyyy-MM-dd") & "共计" & timeInt & "天  平均日销数量为：" & Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value / timeInt & Me.ProductOutDataGridView.Rows(i).Cells("单位").Value & "  数量占当前总数量百分比为：" & _
                    (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) / outCountSum) * 100 & "%" & "  平均日销金额为：" & Me.ProductOutDataGridView.Rows(i).Cells("小计").Value / timeInt & "元 出库金额占当前总金额百分比为：" & (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("小计").Value.ToString) / outPriceSum) * 100 & "% 当前利润为：" & (ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) & "元 利润占当前总利润百分比为：" & (((ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - ModFunction.InNumFormat(ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * ModFunction.InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)) / outProfitCountSum) * 100 & "%"
                Me.ProductOutDataGridView.Rows(i).Cells("库单备注").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("组成分解深度").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("组成分解级数").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("仓库").Value = 0
            Next
        End If
        ' ProductCount runs on the grouped grid before the completion message is shown.
        Call ProductCount()
        MsgBox("统计完成！")
    End Sub

End Class

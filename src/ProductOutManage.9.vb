' Folds the loaded outbound lines into summary rows, and in one case writes an agent back to the
' database. Both merge handlers follow one pattern: clear the ProductOut view's sort, total
' quantity, sales value and profit over all rows, fold each later row into the first earlier row
' with the same key, then blank the per-product columns and fill the description and remark cells
' with profit and percentage text. RefreshSellerButton keys on 出库单号 and then sets SellerID in
' ProductOutList for each order number that is not 0. ByCreatorClassCountButton keys on 操作员类别,
' adds per-day averages over the picked dates and changes only the in-memory rows. Every handler
' here calls ProductCount after it changes the rows.
Partial Public Class ProductOutManage
    Inherits System.Windows.Forms.Form

    Private Sub RefreshSellerButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshSellerButton.Click
        ' With no rows there is nothing to merge and no order number to update, so the handler
        ' stops before asking for confirmation.
        If Me.ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If
        If MessageBox.Show("确定按当前单号批量更改代理商为(按代理商所选代理商)？数据将更新至数据库！！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        ' Clearing the sort fixes the view's row order, so the index-based merge below reads and
        ' deletes the rows it expects while their cells are being rewritten.
        Me.ds.Tables("ProductOut").DefaultView.Sort = ""
        ' Index of the last row. It shrinks by one with each merged-away row, because the For
        ' bound below is fixed when the loop starts while the grid gets shorter.
        Dim currentRowCount As Integer = Me.ProductOutDataGridView.Rows.Count - 1
        If Me.ProductOutDataGridView.Rows.Count > 0 Then '求总利润
            Dim totalSum As Decimal = 0
            Dim SumOutNum As Decimal = 0
            Dim i As Integer
            Dim profitAll As Decimal = 0

            ' The grand totals are taken before any merge. Merging keeps both the summed quantity
            ' and the summed price times quantity, so each merged row's share below is against the
            ' original whole.
            For i = 0 To Me.ProductOutDataGridView.Rows.Count - 1
                SumOutNum += InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                profitAll += (InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                totalSum += InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) * InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
            Next
            ' A zero total becomes 0.01 so the percentage divisions in the remark text cannot
            ' divide by zero; with all profits 0 each row then shows 0/0.01 = 0%.
            If profitAll = 0 Then
                profitAll = 0.01
            End If
            If SumOutNum = 0 Then
                SumOutNum = 0.01
            End If
            If totalSum = 0 Then
                totalSum = 0.01
            End If
            ' For each row, the earlier rows are scanned for the first one with the same order
            ' number; a match is folded into that earlier row and the later row is deleted.
            For count = 1 To Me.ProductOutDataGridView.Rows.Count - 1 '总利润求完。
                For i = 0 To count - 1
                    If Me.ProductOutDataGridView.Rows(count).Cells("出库单号").Value.ToString = Me.ProductOutDataGridView.Rows(i).Cells("出库单号").Value.ToString Then
                        ''有相同的，集中于i行，否则继续查找   
                        Me.ProductOutDataGridView.Rows(i).Cells("小计").Value = Me.ProductOutDataGridView.Rows(i).Cells("小计").Value + Me.ProductOutDataGridView.Rows(count).Cells("小计").Value '小计
                        ' The cost price becomes a quantity-weighted average: row i with 2 at 10
                        ' and row count with 3 at 15 gives (2*10 + 3*15) / 5 = 13. Both price
                        ' lines read the quantities from before the merge, so the quantity must be
                        ' summed only after them.
                        Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value = ((InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value) * InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) + (InNumFormat(Me.ProductOutDataGridView.Rows(count).Cells("出库数量").Value) * InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(count).Cells("入库价").Value.ToString)))) / (InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value) + InNumFormat(Me.ProductOutDataGridView.Rows(count).Cells("出库数量").Value))
                        Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value = ((InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value) * InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value)) + (InNumFormat(Me.ProductOutDataGridView.Rows(count).Cells("出库数量").Value) * InNumFormat(Me.ProductOutDataGridView.Rows(count).Cells("出库价").Value))) / (InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value) + InNumFormat(Me.ProductOutDataGridView.Rows(count).Cells("出库数量").Value))
                        Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value = Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value + Me.ProductOutDataGridView.Rows(count).Cells("出库数量").Value '出库数量
                        ' Deleting the bound DataRowView removes the row from the table's view, so
                        ' every later grid row moves up one index.
                        Me.ProductOutDataGridView.Rows(count).DataBoundItem.Delete()
                        currentRowCount -= 1
                        ' Stepping count back means the Next revisits the same index, which now
                        ' holds the row that moved up. For order numbers X, Y, X, the third row
                        ' merges into the first, count returns to 1 and the loop exits with rows
                        ' X, Y.
                        count = count - 1
                        Exit For
                    End If
                Next
                ' Stops once count reaches the shrunken last index, so the loop never reads past
                ' the rows that remain.
                If count >= currentRowCount Then
                    Exit For
                End If
            Next
            ' A merged row no longer stands for one product, so its product, category and validity
            ' columns are set to 0 and its unit to "总件". 出库单号 is kept because the database update
            ' below keys on it.
            For i = 0 To Me.ProductOutDataGridView.Rows.Count - 1 '更改其他值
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

                Me.ProductOutDataGridView.Rows(i).Cells("是否有效").Value = 0
                ' Profit is (出库价 − 入库价) × 出库数量 on the merged averages, which equals the sum of the
                ' profits of the folded lines.
                Me.ProductOutDataGridView.Rows(i).Cells("商品描述").Value = "当前利润：" & (InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) & "元"
                Me.ProductOutDataGridView.Rows(i).Cells("商品出库备注").Value = "当前单出库数量占当前总数量百分比为：" & InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) / SumOutNum * 100 & "%  出库金额占当前总金额百分比为：" & InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("小计").Value.ToString) / totalSum * 100 & "% 当前利润为：" & (InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) & "元 利润占当前总利润百分比为：" & ((InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)) / profitAll * 100 & "%"

                Me.ProductOutDataGridView.Rows(i).Cells("组成分解级数").Value = 0
            Next
        End If
        ' Runs before the agent check, so the grid is already merged and recounted even when no
        ' agent is selected and nothing is written.
        Call ProductCount()
        Dim dataBase As New ClassData
        Dim SellerID As Integer = 0
        ' With no agent selected nothing is written to the database.
        If Me.SellerComboBox.SelectedIndex = -1 Then
            MsgBox("请先选择代理商！")
            Exit Sub
        Else
            ' If the selected entry is not an item, SellerID stays 0 and that 0 is what gets
            ' written to each order.
            Dim mItem As item = TryCast(Me.SellerComboBox.Items.Item(Me.SellerComboBox.SelectedIndex), item)
            If mItem IsNot Nothing Then
                SellerID = mItem.value
            End If
        End If
        ' If OpenDB returns False, nothing is written and no message is shown, but ProductCount
        ' still runs below.
        If dataBase.OpenDB() Then

            Dim CurrentCount As Integer = 0 '更新到数据库用
            For i = 0 To Me.ProductOutDataGridView.Rows.Count - 1
                ' Rows whose order number reads as 0 are skipped. Each remaining merged row is one
                ' order number, so each update touches one ProductOutList record.
                If Not InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库单号").Value) = 0 Then
                    Dim SqlStr As String = "update ProductOutList set " _
                        & "SellerID=" & SellerID _
                        & " where ID=" & InNumFormat((Me.ProductOutDataGridView.Rows(i).Cells("出库单号").Value))
                    dataBase.ExecuteCommand(SqlStr)
                    CurrentCount += 1
                End If
            Next
            dataBase.CloseDB()
            ' CurrentCount counts the update commands issued, one per merged row with a nonzero
            ' order number.
            MsgBox("成功更新数据库里的  " & CurrentCount & " 张出库单！可刷新显示新状态。")
        End If
        Call ProductCount()
    End Sub

    Private Sub DeleteRowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowButton.Click
        If Me.ProductOutDataGridView.RowCount <= 0 Then
            Exit Sub
        End If
        ' Deleted from the bound view, as RemoveAt does on Windows (under Mono RemoveAt drops the last row shown).
        Me.ProductOutDataGridView.CurrentRow.DataBoundItem.Delete()
        ' Recounts after the delete, as the merge handlers do after changing rows.
        Call ProductCount()
    End Sub

    ''' <summary>
    ''' Builds the same kind of summary as RefreshSellerButton, grouped by 操作员类别 instead of order
    ''' number, with daily averages added. Only the grid and dataset change; nothing is written to
    ''' the database.
    ''' </summary>
    Private Sub ByCreatorClassCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByCreatorClassCountButton.Click
        If Me.ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If
        Me.ds.Tables("ProductOut").DefaultView.Sort = ""
        Dim currentRowCount As Integer = Me.ProductOutDataGridView.Rows.Count - 1
        If Me.ProductOutDataGridView.Rows.Count > 0 Then '求总利润
            Dim SumOutNum As Decimal = 0
            Dim TimeSpanCount As Integer 'InNumFormat()不能进行时间比较。都是数字。
            Dim totalSum As Decimal = 0


            ' Both picker values are cut to midnight, so the span counts whole calendar days
            ' whatever time of day was picked.
            Dim counteDays As Date = Convert.ToDateTime(ByDateTimePicker1.Value.ToString("yyyy-MM-dd 00:00:00"))
            Dim counteDayse As Date = Convert.ToDateTime(ByDateTimePicker2.Value.ToString("yyyy-MM-dd 00:00:00"))

            Dim strSpenOfTime As TimeSpan = counteDayse.Subtract(counteDays)
            TimeSpanCount = CInt(InStringFormat(strSpenOfTime.Days.ToString))
            ' Two pickers on the same day give 0 days, which becomes 1 so the daily averages below
            ' divide by one day instead of zero. Pickers a week apart give 7.
            If TimeSpanCount = 0 Then
                TimeSpanCount = 1
            End If

            Dim i As Integer
            Dim profitAll As Decimal = 0

            For i = 0 To Me.ProductOutDataGridView.Rows.Count - 1
                SumOutNum += InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                profitAll += (InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                totalSum += InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) * InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
            Next
            If profitAll = 0 Then
                profitAll = 0.01
            End If
            If SumOutNum = 0 Then
                SumOutNum = 0.01
            End If
            If totalSum = 0 Then
                totalSum = 0.01
            End If
            ' Same merge as in RefreshSellerButton, keyed on 操作员类别: weighted average prices,
            ' summed 小计 and quantity, later row deleted and its index rechecked.
            For count = 1 To Me.ProductOutDataGridView.Rows.Count - 1 '总利润求完。
                For i = 0 To count - 1
                    If Me.ProductOutDataGridView.Rows(count).Cells("操作员类别").Value.ToString = Me.ProductOutDataGridView.Rows(i).Cells("操作员类别").Value.ToString Then
                        ''有相同的，集中于i行，否则继续查找   
                        Me.ProductOutDataGridView.Rows(i).Cells("小计").Value = Me.ProductOutDataGridView.Rows(i).Cells("小计").Value + Me.ProductOutDataGridView.Rows(count).Cells("小计").Value '小计
                        Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value = ((InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value) * InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) + (InNumFormat(Me.ProductOutDataGridView.Rows(count).Cells("出库数量").Value) * InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(count).Cells("入库价").Value.ToString)))) / (InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value) + InNumFormat(Me.ProductOutDataGridView.Rows(count).Cells("出库数量").Value))
                        Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value = ((InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value) * InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value)) + (InNumFormat(Me.ProductOutDataGridView.Rows(count).Cells("出库数量").Value) * InNumFormat(Me.ProductOutDataGridView.Rows(count).Cells("出库价").Value))) / (InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value) + InNumFormat(Me.ProductOutDataGridView.Rows(count).Cells("出库数量").Value))
                        Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value = Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value + Me.ProductOutDataGridView.Rows(count).Cells("出库数量").Value '出库数量
                        Me.ProductOutDataGridView.Rows(count).DataBoundItem.Delete()
                        currentRowCount -= 1
                        count = count - 1
                        Exit For
                    End If
                Next
                If count >= currentRowCount Then
                    Exit For
                End If
            Next
            ' Beyond the product columns, order number, operator and agent columns are cleared and
            ' the date set to Now, since a merged row spans many orders, operators and agents.
            For i = 0 To Me.ProductOutDataGridView.Rows.Count - 1 '更改其他值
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
                ' 单位 is set before the remark on the next lines, so the remark prints "总件" after
                ' the daily quantity.
                Me.ProductOutDataGridView.Rows(i).Cells("单位").Value = "总件"

                Me.ProductOutDataGridView.Rows(i).Cells("出库单号").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("出库日期").Value = Now
                Me.ProductOutDataGridView.Rows(i).Cells("操作员ID").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("操作员").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("操作员姓名").Value = 0

                Me.ProductOutDataGridView.Rows(i).Cells("代理商ID").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("代理商名称").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("代理商联系人").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("代理商类别").Value = 0

                Me.ProductOutDataGridView.Rows(i).Cells("是否有效").Value = 0
                ' Unlike the order-number summary, the description here holds only the profit
                ' number, with no surrounding text.
                Me.ProductOutDataGridView.Rows(i).Cells("商品描述").Value = (InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                ' Daily averages divide the merged quantity and 小计 by TimeSpanCount. For example,
                ' 70 units over 7 days show as 10 per day, and the shares use the totals taken
                ' before merging.
                Me.ProductOutDataGridView.Rows(i).Cells("商品出库备注").Value = "统计由" & ByDateTimePicker1.Value.ToString("yyyy-MM-dd") & "-" & ByDateTimePicker2.Value.ToString("yyyy-MM-dd") & "共计" & TimeSpanCount & "天  平均日销数量为：" & Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value / TimeSpanCount & Me.ProductOutDataGridView.Rows(i).Cells("单位").Value & "  数量占当前总数量百分比为：" & InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) / SumOutNum * 100 & "%" & "  平均日销金额为：" & Me.ProductOutDataGridView.Rows(i).Cells("小计").Value / TimeSpanCount & "元 出库金额占当前总金额百分比为：" & InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("小计").Value.ToString) / totalSum * 100 & "% 当前利润为：" & (InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString) & "元 利润占当前总利润百分比为：" & ((InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(Me.ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)) / profitAll * 100 & "%"

                Me.ProductOutDataGridView.Rows(i).Cells("库单备注").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("组成分解深度").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("组成分解级数").Value = 0
                Me.ProductOutDataGridView.Rows(i).Cells("仓库").Value = 0
            Next
        End If
        ' Recounts the merged rows. The message follows without any database step, so the summary
        ' lasts only until the data is reloaded.
        Call ProductCount()
        MsgBox("统计完成！")
    End Sub

End Class

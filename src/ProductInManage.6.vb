' Collapses the product-in grid into one summary row per calendar year, month or day, and paints
' row numbers into the grid's row headers. Each of the three button handlers first totals quantity
' and price-times-quantity over all rows. It then folds every row into the earliest row of the
' same period by deleting the rows' bound items. Finally it overwrites the surviving rows'
' descriptive columns and writes each row's percentage share into the remark column. After
' rewriting, each handler calls ProductCount and shows a completion message.
Partial Public Class ProductInManage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Yearly summary: rows whose 入库日期 fall in the same year are merged into one row.
    ''' </summary>
    Private Sub ByYearCountButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ByYearCountButton.Click
        ' An empty grid has nothing to summarize, so the Rows.Count > 0 test further down always
        ' holds once execution passes this guard.
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库商品记录！")
            Return
        End If
        ' Clearing the sort on the bound view keeps cell edits made during merging from reordering
        ' rows while the index-based loops below are still running.
        ds.Tables("ProductIn").DefaultView.Sort = ""
        Dim i As Integer
        ' The For upper bound below is fixed when the loop starts, so current_row separately
        ' tracks the index of the last remaining row and drops by one on each deletion.
        Dim current_row As Integer = ProductInDataGridView.Rows.Count - 1

        If ProductInDataGridView.Rows.Count > 0 Then
            Dim total_WHQuantity As Decimal = 0
            Dim total_WHMoney As Decimal = 0
            ' Totals come from the rows before merging, and money is the sum of price times
            ' quantity. For example, rows of 10 at price 2 and 30 at price 4 give a quantity of 40
            ' and money of 140.
            For i = 0 To ProductInDataGridView.Rows.Count - 1
                total_WHQuantity = total_WHQuantity + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString())
                total_WHMoney = total_WHMoney + (InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value.ToString()) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString()))
            Next '得到该表的所有的入库数量和入库金额

            ' If every quantity is zero, each row's own quantity is also zero, so with the 0.01
            ' fallback its share comes out as 0 instead of a division by zero.
            If total_WHQuantity = 0 Then
                total_WHQuantity = 0.01
            End If
            If total_WHMoney = 0 Then
                total_WHMoney = 0.01
            End If '防止分母为0


            ' Rows 0 to i-1 always hold distinct years, because each one was either merged away or
            ' left unmatched. So at most one earlier row j can match row i, and the first match
            ' absorbs it.
            For i = 1 To ProductInDataGridView.Rows.Count - 1
                Dim j As Integer
                For j = 0 To i - 1
                    If CDate(ProductInDataGridView.Rows(i).Cells("入库日期").Value.ToString()).Year = CDate(ProductInDataGridView.Rows(j).Cells("入库日期").Value.ToString()).Year Then
                        ProductInDataGridView.Rows(j).Cells("小计").Value = ProductInDataGridView.Rows(j).Cells("小计").Value + ProductInDataGridView.Rows(i).Cells("小计").Value
                        ' The weighted average price reads j's old quantity, so it must run before
                        ' the next line adds i's quantity into j. For example, 10 at 2 merged with
                        ' 30 at 4 gives (20 + 120) / 40 = 3.5.
                        ProductInDataGridView.Rows(j).Cells("入库价").Value = ((InNumFormat(ProductInDataGridView.Rows(j).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(j).Cells("入库价").Value)) + (InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value))) / (InNumFormat(ProductInDataGridView.Rows(j).Cells("入库数量").Value) + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value))
                        ProductInDataGridView.Rows(j).Cells("入库数量").Value = ProductInDataGridView.Rows(j).Cells("入库数量").Value + ProductInDataGridView.Rows(i).Cells("入库数量").Value
                        ' Deleting row i moves every later row up one index. Decrementing i makes
                        ' the loop's Next land on the same index again, which now holds the next
                        ' unchecked row.
                        ProductInDataGridView.Rows.Item(i).DataBoundItem.Delete()
                        current_row -= 1
                        i -= 1
                        Exit For
                    End If
                Next

                ' This exit is what ends the loop once rows have been removed. With three rows of
                ' one year, current_row goes 2, 1, 0 while i returns to 1 twice, and the loop
                ' exits with a single row left.
                If i >= current_row Then
                    Exit For
                End If
            Next

            ' Each surviving row becomes a summary line: identifying and descriptive columns are
            ' set to 0, the unit gets a fixed label, and the date moves to the start of its
            ' period.
            For i = 0 To ProductInDataGridView.Rows.Count - 1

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
                ' The year is concatenated with "-01-01" and parsed back with CDate, giving the
                ' first day of that year.
                ProductInDataGridView.Rows(i).Cells("入库日期").Value = CDate(CDate(ProductInDataGridView.Rows(i).Cells("入库日期").Value.ToString()).Year & "-01-01")
                ProductInDataGridView.Rows(i).Cells("操作员ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员姓名").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员类别").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商联系人").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商类别").Value = 0
                ProductInDataGridView.Rows(i).Cells("是否有效").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品描述").Value = 0

                ' Shares are computed after merging, so a merged row reports its whole year.
                ' Quantity is divided by total_WHQuantity and 小计 by total_WHMoney, each times 100.
                ' For example, a row quantity of 10 against a total of 40 gives 25.
                ProductInDataGridView.Rows(i).Cells("商品入库备注").Value = "当前入库数量占当前总数量百分比为：" & (((InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString())) / total_WHQuantity) * 100) & "% 入库金额占当前总金额百分比为：" & (((InNumFormat(ProductInDataGridView.Rows(i).Cells("小计").Value.ToString())) / total_WHMoney) * 100) & "%"

                ProductInDataGridView.Rows(i).Cells("库单备注").Value = 0
                ProductInDataGridView.Rows(i).Cells("组成分解深度").Value = 0
                ProductInDataGridView.Rows(i).Cells("组成分解级数").Value = 0
                ProductInDataGridView.Rows(i).Cells("仓库").Value = 0

            Next
        End If

        ' ProductCount runs only after all merging and rewriting are finished.
        Call ProductCount()
        MsgBox("统计完成！")
    End Sub

    ''' <summary>
    ''' Monthly summary: same steps as the yearly one, but the merge key is year plus month.
    ''' </summary>
    Private Sub ByMonthCountButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ByMonthCountButton.Click
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库商品记录！")
            Return
        End If
        ' The sort is cleared here for the same reason as in the yearly handler: edits must not
        ' move rows during the index loops.
        ds.Tables("ProductIn").DefaultView.Sort = ""
        Dim i As Integer
        Dim current_row As Integer = ProductInDataGridView.Rows.Count - 1

        If ProductInDataGridView.Rows.Count > 0 Then
            Dim total_WHQuantity As Decimal = 0
            Dim total_WHMoney As Decimal = 0
            For i = 0 To ProductInDataGridView.Rows.Count - 1
                total_WHQuantity = total_WHQuantity + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString())
                total_WHMoney = total_WHMoney + (InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value.ToString()) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString()))
            Next '得到该表的所有的入库数量和入库金额

            ' Zero totals are replaced with 0.01 so the percentage division below always has a
            ' nonzero divisor.
            If total_WHQuantity = 0 Then
                total_WHQuantity = 0.01
            End If
            If total_WHMoney = 0 Then
                total_WHMoney = 0.01
            End If '防止分母为0

            For i = 1 To ProductInDataGridView.Rows.Count - 1
                Dim j As Integer
                For j = 0 To i - 1
                    ' Year and month are both compared, so the same month in different years stays
                    ' as separate rows.
                    If CDate(ProductInDataGridView.Rows(i).Cells("入库日期").Value.ToString()).Year = CDate(ProductInDataGridView.Rows(j).Cells("入库日期").Value.ToString()).Year And CDate(ProductInDataGridView.Rows(i).Cells("入库日期").Value.ToString()).Month = CDate(ProductInDataGridView.Rows(j).Cells("入库日期").Value.ToString()).Month Then
                        ProductInDataGridView.Rows(j).Cells("小计").Value = ProductInDataGridView.Rows(j).Cells("小计").Value + ProductInDataGridView.Rows(i).Cells("小计").Value
                        ' Price is again averaged by quantity before j's quantity is increased on
                        ' the following line.
                        ProductInDataGridView.Rows(j).Cells("入库价").Value = ((InNumFormat(ProductInDataGridView.Rows(j).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(j).Cells("入库价").Value)) + (InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value))) / (InNumFormat(ProductInDataGridView.Rows(j).Cells("入库数量").Value) + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value))
                        ProductInDataGridView.Rows(j).Cells("入库数量").Value = ProductInDataGridView.Rows(j).Cells("入库数量").Value + ProductInDataGridView.Rows(i).Cells("入库数量").Value
                        ' After the delete, current_row and i step back exactly as in the yearly
                        ' loop.
                        ProductInDataGridView.Rows.Item(i).DataBoundItem.Delete()
                        current_row -= 1
                        i -= 1
                        Exit For
                    End If
                Next

                If i >= current_row Then
                    Exit For
                End If
            Next

            For i = 0 To ProductInDataGridView.Rows.Count - 1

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
                ' The date is rebuilt from its year and month with day 01, then parsed by CDate.
                ProductInDataGridView.Rows(i).Cells("入库日期").Value = CDate(CDate(ProductInDataGridView.Rows(i).Cells("入库日期").Value.ToString()).Year & "-" & CDate(ProductInDataGridView.Rows(i).Cells("入库日期").Value.ToString()).Month & "-01")
                ProductInDataGridView.Rows(i).Cells("操作员ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员姓名").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员类别").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商联系人").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商类别").Value = 0
                ProductInDataGridView.Rows(i).Cells("是否有效").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品描述").Value = 0

                ' Each month row's share is measured against the pre-merge totals, so the shares
                ' of all surviving rows add up to about 100 whenever the totals were not zero.
                ProductInDataGridView.Rows(i).Cells("商品入库备注").Value = "当前入库数量占当前总数量百分比为：" & (((InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString())) / total_WHQuantity) * 100) & "% 入库金额占当前总金额百分比为：" & (((InNumFormat(ProductInDataGridView.Rows(i).Cells("小计").Value.ToString())) / total_WHMoney) * 100) & "%"

                ProductInDataGridView.Rows(i).Cells("库单备注").Value = 0
                ProductInDataGridView.Rows(i).Cells("组成分解深度").Value = 0
                ProductInDataGridView.Rows(i).Cells("组成分解级数").Value = 0
                ProductInDataGridView.Rows(i).Cells("仓库").Value = 0

            Next
        End If

        ' ProductCount is called on the merged, rewritten rows.
        Call ProductCount()
        MsgBox("统计完成！")
    End Sub

    ''' <summary>
    ''' Daily summary: rows merge when their dates fall on the same calendar day.
    ''' </summary>
    Private Sub ByDayCountButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ByDayCountButton.Click
        If ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库商品记录！")
            Return
        End If
        ' The sort is cleared so that editing merged cells cannot reorder rows mid-loop.
        ds.Tables("ProductIn").DefaultView.Sort = ""
        Dim i As Integer
        Dim current_row As Integer = ProductInDataGridView.Rows.Count - 1

        If ProductInDataGridView.Rows.Count > 0 Then
            Dim total_WHQuantity As Decimal = 0
            Dim total_WHMoney As Decimal = 0
            For i = 0 To ProductInDataGridView.Rows.Count - 1
                total_WHQuantity = total_WHQuantity + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString())
                total_WHMoney = total_WHMoney + (InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value.ToString()) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString()))
            Next '得到该表的所有的入库数量和入库金额

            ' This is the same zero-total fallback used by the other two summaries.
            If total_WHQuantity = 0 Then
                total_WHQuantity = 0.01
            End If
            If total_WHMoney = 0 Then
                total_WHMoney = 0.01
            End If '防止分母为0

            For i = 1 To ProductInDataGridView.Rows.Count - 1
                Dim j As Integer
                For j = 0 To i - 1
                    ' .Date drops the time of day, so entries at different times on one day merge
                    ' together.
                    If CDate(ProductInDataGridView.Rows(i).Cells("入库日期").Value.ToString()).Date = CDate(ProductInDataGridView.Rows(j).Cells("入库日期").Value.ToString()).Date Then
                        ProductInDataGridView.Rows(j).Cells("小计").Value = ProductInDataGridView.Rows(j).Cells("小计").Value + ProductInDataGridView.Rows(i).Cells("小计").Value
                        ' The weighted price must be computed from the old quantities before the
                        ' quantity sum is written.
                        ProductInDataGridView.Rows(j).Cells("入库价").Value = ((InNumFormat(ProductInDataGridView.Rows(j).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(j).Cells("入库价").Value)) + (InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value) * InNumFormat(ProductInDataGridView.Rows(i).Cells("入库价").Value))) / (InNumFormat(ProductInDataGridView.Rows(j).Cells("入库数量").Value) + InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value))
                        ProductInDataGridView.Rows(j).Cells("入库数量").Value = ProductInDataGridView.Rows(j).Cells("入库数量").Value + ProductInDataGridView.Rows(i).Cells("入库数量").Value
                        ProductInDataGridView.Rows.Item(i).DataBoundItem.Delete()
                        current_row -= 1
                        i -= 1
                        Exit For
                    End If
                Next

                ' current_row keeps the fixed-bound loop from reaching past the shrinking row
                ' list.
                If i >= current_row Then
                    Exit For
                End If
            Next

            For i = 0 To ProductInDataGridView.Rows.Count - 1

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
                ' Only the time portion is stripped here, since each summary row already stands
                ' for a single day.
                ProductInDataGridView.Rows(i).Cells("入库日期").Value = CDate(ProductInDataGridView.Rows(i).Cells("入库日期").Value.ToString()).Date
                ProductInDataGridView.Rows(i).Cells("操作员ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员姓名").Value = 0
                ProductInDataGridView.Rows(i).Cells("操作员类别").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商ID").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商联系人").Value = 0
                ProductInDataGridView.Rows(i).Cells("供应商类别").Value = 0
                ProductInDataGridView.Rows(i).Cells("是否有效").Value = 0
                ProductInDataGridView.Rows(i).Cells("商品描述").Value = 0

                ' Percentages are computed per day against the totals taken before merging.
                ProductInDataGridView.Rows(i).Cells("商品入库备注").Value = "当前入库数量占当前总数量百分比为：" & (((InNumFormat(ProductInDataGridView.Rows(i).Cells("入库数量").Value.ToString())) / total_WHQuantity) * 100) & "% 入库金额占当前总金额百分比为：" & (((InNumFormat(ProductInDataGridView.Rows(i).Cells("小计").Value.ToString())) / total_WHMoney) * 100) & "%"

                ProductInDataGridView.Rows(i).Cells("库单备注").Value = 0
                ProductInDataGridView.Rows(i).Cells("组成分解深度").Value = 0
                ProductInDataGridView.Rows(i).Cells("组成分解级数").Value = 0
                ProductInDataGridView.Rows(i).Cells("仓库").Value = 0

            Next
        End If

        ' ProductCount runs once merging and rewriting are finished.
        Call ProductCount()
        MsgBox("统计完成！")
    End Sub

    ''' <summary>
    ''' Draws a 1-based row number in each row's header after the row is painted.
    ''' </summary>
    Private Sub ProductInDataGridView_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles ProductInDataGridView.RowPostPaint
        Try
            ' The text box spans the header width minus 4 pixels, so the right-aligned number does
            ' not touch the header's edge.
            Dim rectangle As New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, ProductInDataGridView.RowHeadersWidth - 4, e.RowBounds.Height)
            ' RowIndex is zero-based, so adding 1 numbers the first row as 1. The header's own
            ' font and colour keep the number consistent with the header style.
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString, ProductInDataGridView.RowHeadersDefaultCellStyle.Font, rectangle, ProductInDataGridView.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.Right)
        Catch ex As Exception
            ' Any drawing failure is shown in a critical message box rather than being raised out
            ' of the paint event.
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub


End Class

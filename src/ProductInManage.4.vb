' Three click handlers collapse the rows of ProductInDataGridView into one summary row per key:
' 商品ID, 类别ID or 操作员ID. Each handler first totals quantity and amount over all rows, then folds
' every later row with a matching key into its first occurrence and deletes the folded row from
' the bound data. The surviving rows get the columns outside the grouping overwritten with 0 and
' 入库日期 set to the current time. 商品入库备注 is replaced by a text built from the day span of
' ByDateTimePicker1 and ByDateTimePicker2, per-day averages and shares of the totals. ProductCount
' is called only after all rows have been rewritten.
Partial Public Class ProductInManage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups by 商品ID, so product columns such as 商品名称 and 单位 keep the values of the group's first
    ''' row, while order, operator and supplier columns are blanked. On an empty grid only the
    ''' message is shown and nothing is changed.
    ''' </summary>
    Private Sub ByProductCountButton_Click(sender As System.Object, e As System.EventArgs) Handles ByProductCountButton.Click
        If Me.ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库商品记录！")
        Else
            ' The sort is cleared before any cell is edited. If the grid shows this view, a sort
            ' on an edited column would otherwise reorder rows mid-loop, and the indices n and i
            ' would stop pointing at the rows already compared.
            ds.Tables("ProductIn").DefaultView.Sort = ""
            Dim NowRowNum As Integer
            Dim i, n As Integer
            NowRowNum = Me.ProductInDataGridView.Rows.Count - 1

            If Not Me.ProductInDataGridView.Rows.Count <= 0 Then
                ' Both picker values are formatted to midnight and parsed back, so the time of day
                ' drops out and whole calendar days are counted. For example, the 3rd at 18:00 and
                ' the 10th at 08:00 give 7 days, not 6.
                Dim ToTime As DateTime = Convert.ToDateTime(Me.ByDateTimePicker1.Value.ToString("yyyy-MM-dd 00:00:00"))
                Dim FromTime As DateTime = Convert.ToDateTime(Me.ByDateTimePicker2.Value.ToString("yyyy-MM-dd 00:00:00"))
                Dim ts As TimeSpan = FromTime.Subtract(ToTime)
                Dim Daynum As Integer
                ' Days truncates toward zero and is negative when picker 2 is earlier than picker
                ' 1, so its absolute value is taken.
                Daynum = Math.Abs(ts.Days)
                Dim UnitDay As Integer
                ' UnitDay is the divisor for both per-day averages in the note. A zero result from
                ' InStringFormat is raised to 1, so those divisions never divide by zero.
                UnitDay = InStringFormat(Daynum.ToString)
                If UnitDay = 0 Then
                    UnitDay = 1
                End If
                Dim TotalNum As Decimal
                Dim TotalSum As Decimal
                TotalSum = 0
                TotalNum = 0

                ' Totals are taken over every row before any merging, so they are the grand totals
                ' that each summary row's share is measured against. TotalSum adds 入库价 × 入库数量 per
                ' row instead of reading 小计.
                For n = 0 To Me.ProductInDataGridView.Rows.Count - 1
                    TotalNum = TotalNum + InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString)
                    TotalSum = TotalSum + (InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库价").Value.ToString)) * InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString)
                Next
                ' A zero total is replaced by 0.01 so the percentage divisions cannot fail. If
                ' every quantity is 0, each share comes out as 0 / 0.01 × 100 = 0.
                If TotalNum = 0 Then
                    TotalNum = 0.01D
                End If
                If TotalSum = 0 Then
                    TotalSum = 0.01D
                End If

                ' Each row n is compared only with rows above it, so the first occurrence of a key
                ' absorbs all later ones. Trace rows A, A, B with NowRowNum 2: n=1 matches i=0 and
                ' row 1 is deleted, so B moves to index 1. NowRowNum becomes 1 and n drops to 0,
                ' so the For step brings n back to 1 and B is examined next.
                For n = 1 To Me.ProductInDataGridView.Rows.Count - 1
                    For i = 0 To n - 1
                        If Me.ProductInDataGridView.Rows(n).Cells("商品ID").Value.ToString = Me.ProductInDataGridView.Rows(i).Cells("商品ID").Value.ToString Then
                            Me.ProductInDataGridView.Rows(i).Cells("小计").Value = Me.ProductInDataGridView.Rows(i).Cells("小计").Value + Me.ProductInDataGridView.Rows(n).Cells("小计").Value
                            ' The price becomes the quantity-weighted average of the two rows. For
                            ' example, 2 at 10 merged with 3 at 15 gives (20 + 45) / 5 = 13. When
                            ' the combined quantity is 0, row i keeps its own price, because that
                            ' average would divide by zero.
                            If InNumFormat(Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value) + InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value) <> 0 Then
                                Me.ProductInDataGridView.Rows(i).Cells("入库价").Value = ((InNumFormat(Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value) * InNumFormat(Me.ProductInDataGridView.Rows(i).Cells("入库价").Value)) + (InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value) * InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库价").Value))) / (InNumFormat(Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value) + InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value))
                            End If
                            ' The quantity is added only after the price is computed. The average
                            ' needs row i's quantity before the merge, and adding first would
                            ' count row n's quantity twice.
                            Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value = Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value + Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value
                            ' The row is removed only after every read from it, and the next row
                            ' then shifts down into index n. It is deleted from the bound view, as
                            ' Rows.Remove does on Windows: under Mono that drops the last row shown.
                            ' The other merges below remove their rows the same way.
                            Me.ProductInDataGridView.Rows(n).DataBoundItem.Delete()
                            NowRowNum = NowRowNum - 1
                            n = n - 1
                            Exit For
                        End If
                    Next
                    ' The For bound was fixed at the starting row count, so after deletions it
                    ' would run past the last row. NowRowNum tracks the current last index and
                    ' ends the loop once n reaches it. In the A, A, B trace, n=1 with NowRowNum 1
                    ' stops before an out-of-range n=2.
                    If n >= NowRowNum Then
                        Exit For
                    End If
                Next

                ' Every remaining row is now one group. The columns that can differ inside a group
                ' are overwritten, while 入库价, 入库数量 and 小计 hold the merged values from the loop
                ' above.
                For n = 0 To Me.ProductInDataGridView.Rows.Count - 1
                    Me.ProductInDataGridView.Rows(n).Cells("商品入库ID").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("入库单号").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("入库日期").Value = Now()
                    Me.ProductInDataGridView.Rows(n).Cells("操作员ID").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("操作员").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("操作员姓名").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("操作员类别").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("供应商ID").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("供应商").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("供应商联系人").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("供应商类别").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("是否有效").Value = 0
                    ' Here 单位 is still the product's own unit. For example, 入库数量 14 over UnitDay 7
                    ' gives 2 per day, and 14 of a TotalNum of 56 gives 25%. The per-day figures
                    ' divide the raw cell values, while the shares parse them through InNumFormat
                    ' first.
                    Me.ProductInDataGridView.Rows(n).Cells("商品入库备注").Value = "统计由" & Me.ByDateTimePicker1.Value.ToString("yyyy-MM-dd") & "-" & Me.ByDateTimePicker2.Value.ToString("yyyy-MM-dd") & "共计" & UnitDay & "天  平均日入库量为：" & (Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value / UnitDay) & Me.ProductInDataGridView.Rows(n).Cells("单位").Value & "  数量占当前总数量百分比为：" & (InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString) / TotalNum * 100) & "%" & "  平均日入库金额为：" & (Me.ProductInDataGridView.Rows(n).Cells("小计").Value / UnitDay) & "元 入库金额占当前总金额百分比为：" & (InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("小计").Value.ToString) / TotalSum * 100) & "%"
                    Me.ProductInDataGridView.Rows(n).Cells("库单备注").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("组成分解深度").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("组成分解级数").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("仓库").Value = 0
                Next
            End If
            ' ProductCount runs after the merge and rewrite, so it works on the summary rows
            ' rather than the original records.
            ProductCount()
            MsgBox("统计完成！")
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the product grouping, keyed on 类别ID. Rows of different products in one
    ''' category merge, so the weighted price and summed quantity span all of those products.
    ''' </summary>
    Private Sub ByProductClassCountButton_Click(sender As System.Object, e As System.EventArgs) Handles ByProductClassCountButton.Click
        If Me.ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库商品记录！")
        Else
            ds.Tables("ProductIn").DefaultView.Sort = ""
            Dim NowRowNum As Integer
            Dim i, n As Integer
            NowRowNum = Me.ProductInDataGridView.Rows.Count - 1

            If Not Me.ProductInDataGridView.Rows.Count <= 0 Then
                Dim ToTime As DateTime = Convert.ToDateTime(Me.ByDateTimePicker1.Value.ToString("yyyy-MM-dd 00:00:00"))
                Dim FromTime As DateTime = Convert.ToDateTime(Me.ByDateTimePicker2.Value.ToString("yyyy-MM-dd 00:00:00"))
                Dim ts As TimeSpan = FromTime.Subtract(ToTime)
                Dim Daynum As Integer
                Daynum = Math.Abs(ts.Days)
                Dim UnitDay As Integer
                UnitDay = InStringFormat(Daynum.ToString)
                If UnitDay = 0 Then
                    UnitDay = 1
                End If
                Dim TotalNum As Decimal
                Dim TotalSum As Decimal
                TotalSum = 0
                TotalNum = 0

                For n = 0 To Me.ProductInDataGridView.Rows.Count - 1
                    TotalNum = TotalNum + InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString)
                    TotalSum = TotalSum + (InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库价").Value.ToString)) * InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString)
                Next
                If TotalNum = 0 Then
                    TotalNum = 0.01D
                End If
                If TotalSum = 0 Then
                    TotalSum = 0.01D
                End If

                For n = 1 To Me.ProductInDataGridView.Rows.Count - 1
                    For i = 0 To n - 1
                        ' Keys are compared as text from ToString, so two rows merge only when
                        ' their 类别ID cells render identically.
                        If Me.ProductInDataGridView.Rows(n).Cells("类别ID").Value.ToString = Me.ProductInDataGridView.Rows(i).Cells("类别ID").Value.ToString Then
                            Me.ProductInDataGridView.Rows(i).Cells("小计").Value = Me.ProductInDataGridView.Rows(i).Cells("小计").Value + Me.ProductInDataGridView.Rows(n).Cells("小计").Value
                            If InNumFormat(Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value) + InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value) <> 0 Then
                                Me.ProductInDataGridView.Rows(i).Cells("入库价").Value = ((InNumFormat(Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value) * InNumFormat(Me.ProductInDataGridView.Rows(i).Cells("入库价").Value)) + (InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value) * InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库价").Value))) / (InNumFormat(Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value) + InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value))
                            End If
                            Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value = Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value + Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value
                            Me.ProductInDataGridView.Rows(n).DataBoundItem.Delete()
                            NowRowNum = NowRowNum - 1
                            n = n - 1
                            Exit For
                        End If
                    Next
                    If n >= NowRowNum Then
                        Exit For
                    End If
                Next

                ' One row now stands for a whole category, so the product-level columns are zeroed
                ' as well. 类别ID and 类别名称 are left as they are.
                For n = 0 To Me.ProductInDataGridView.Rows.Count - 1
                    Me.ProductInDataGridView.Rows(n).Cells("商品入库ID").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("商品ID").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("条形码").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("商品名称").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("商品品牌").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("商品型号").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("商品规格").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("现在入库价").Value = 0
                    ' 单位 is set to the literal 总件 before 商品入库备注 is built. The note's per-day
                    ' quantity is therefore followed by that text instead of a product unit.
                    Me.ProductInDataGridView.Rows(n).Cells("单位").Value = "总件"
                    Me.ProductInDataGridView.Rows(n).Cells("入库单号").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("入库日期").Value = Now()
                    Me.ProductInDataGridView.Rows(n).Cells("操作员ID").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("操作员").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("操作员姓名").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("操作员类别").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("供应商ID").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("供应商").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("供应商联系人").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("供应商类别").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("是否有效").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("商品描述").Value = 0
                    ' The totals behind these shares include every product of every category. The
                    ' shares of all summary rows add up to 100% whenever the totals were not
                    ' replaced by 0.01.
                    Me.ProductInDataGridView.Rows(n).Cells("商品入库备注").Value = "统计由" & Me.ByDateTimePicker1.Value.ToString("yyyy-MM-dd") & "-" & Me.ByDateTimePicker2.Value.ToString("yyyy-MM-dd") & "共计" & UnitDay & "天  平均日入库量为：" & (Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value / UnitDay) & Me.ProductInDataGridView.Rows(n).Cells("单位").Value & "  数量占当前总数量百分比为：" & (InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString) / TotalNum * 100) & "%" & "  平均日入库金额为：" & (Me.ProductInDataGridView.Rows(n).Cells("小计").Value / UnitDay) & "元 入库金额占当前总金额百分比为：" & (InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("小计").Value.ToString) / TotalSum * 100) & "%"
                    Me.ProductInDataGridView.Rows(n).Cells("库单备注").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("组成分解深度").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("组成分解级数").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("仓库").Value = 0
                Next
            End If
            ProductCount()
            MsgBox("统计完成！")
        End If
    End Sub

    ''' <summary>
    ''' Same steps again, keyed on 操作员ID. Everything one operator recorded, across products and
    ''' categories, merges into that operator's first row.
    ''' </summary>
    Private Sub ByCreatorCountButton_Click(sender As System.Object, e As System.EventArgs) Handles ByCreatorCountButton.Click
        If Me.ProductInDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有入库商品记录！")
        Else
            ds.Tables("ProductIn").DefaultView.Sort = ""
            Dim NowRowNum As Integer
            Dim i, n As Integer
            NowRowNum = Me.ProductInDataGridView.Rows.Count - 1

            If Not Me.ProductInDataGridView.Rows.Count <= 0 Then
                Dim ToTime As DateTime = Convert.ToDateTime(Me.ByDateTimePicker1.Value.ToString("yyyy-MM-dd 00:00:00"))
                Dim FromTime As DateTime = Convert.ToDateTime(Me.ByDateTimePicker2.Value.ToString("yyyy-MM-dd 00:00:00"))
                Dim ts As TimeSpan = FromTime.Subtract(ToTime)
                Dim Daynum As Integer
                Daynum = Math.Abs(ts.Days)
                Dim UnitDay As Integer
                UnitDay = InStringFormat(Daynum.ToString)
                If UnitDay = 0 Then
                    UnitDay = 1
                End If
                Dim TotalNum As Decimal
                Dim TotalSum As Decimal
                TotalSum = 0
                TotalNum = 0

                For n = 0 To Me.ProductInDataGridView.Rows.Count - 1
                    TotalNum = TotalNum + InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString)
                    TotalSum = TotalSum + (InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库价").Value.ToString)) * InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString)
                Next
                If TotalNum = 0 Then
                    TotalNum = 0.01D
                End If
                If TotalSum = 0 Then
                    TotalSum = 0.01D
                End If

                For n = 1 To Me.ProductInDataGridView.Rows.Count - 1
                    For i = 0 To n - 1
                        ' Only 操作员ID is compared. Rows with the same 操作员ID merge even if 操作员姓名 or
                        ' other operator columns differ, and the first row's values are kept.
                        If Me.ProductInDataGridView.Rows(n).Cells("操作员ID").Value.ToString = Me.ProductInDataGridView.Rows(i).Cells("操作员ID").Value.ToString Then
                            Me.ProductInDataGridView.Rows(i).Cells("小计").Value = Me.ProductInDataGridView.Rows(i).Cells("小计").Value + Me.ProductInDataGridView.Rows(n).Cells("小计").Value
                            If InNumFormat(Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value) + InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value) <> 0 Then
                                Me.ProductInDataGridView.Rows(i).Cells("入库价").Value = ((InNumFormat(Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value) * InNumFormat(Me.ProductInDataGridView.Rows(i).Cells("入库价").Value)) + (InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value) * InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库价").Value))) / (InNumFormat(Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value) + InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value))
                            End If
                            Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value = Me.ProductInDataGridView.Rows(i).Cells("入库数量").Value + Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value
                            Me.ProductInDataGridView.Rows(n).DataBoundItem.Delete()
                            NowRowNum = NowRowNum - 1
                            n = n - 1
                            Exit For
                        End If
                    Next
                    If n >= NowRowNum Then
                        Exit For
                    End If
                Next

                ' The operator columns are the ones left untouched here. Product, category,
                ' supplier and order columns are zeroed, since a summary row mixes many of each.
                For n = 0 To Me.ProductInDataGridView.Rows.Count - 1
                    Me.ProductInDataGridView.Rows(n).Cells("商品入库ID").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("商品ID").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("条形码").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("商品名称").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("商品品牌").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("商品型号").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("商品规格").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("现在入库价").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("类别ID").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("类别名称").Value = 0
                    ' As in the category grouping, 单位 is replaced before the note reads it, so the
                    ' quantity in the note is labelled 总件.
                    Me.ProductInDataGridView.Rows(n).Cells("单位").Value = "总件"
                    Me.ProductInDataGridView.Rows(n).Cells("入库单号").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("入库日期").Value = Now()
                    Me.ProductInDataGridView.Rows(n).Cells("供应商ID").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("供应商").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("供应商联系人").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("供应商类别").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("是否有效").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("商品描述").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("商品入库备注").Value = "统计由" & Me.ByDateTimePicker1.Value.ToString("yyyy-MM-dd") & "-" & Me.ByDateTimePicker2.Value.ToString("yyyy-MM-dd") & "共计" & UnitDay & "天  平均日入库量为：" & (Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value / UnitDay) & Me.ProductInDataGridView.Rows(n).Cells("单位").Value & "  数量占当前总数量百分比为：" & (InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString) / TotalNum * 100) & "%" & "  平均日入库金额为：" & (Me.ProductInDataGridView.Rows(n).Cells("小计").Value / UnitDay) & "元 入库金额占当前总金额百分比为：" & (InNumFormat(Me.ProductInDataGridView.Rows(n).Cells("小计").Value.ToString) / TotalSum * 100) & "%"
                    Me.ProductInDataGridView.Rows(n).Cells("库单备注").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("组成分解深度").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("组成分解级数").Value = 0
                    Me.ProductInDataGridView.Rows(n).Cells("仓库").Value = 0
                Next
            End If
            ' The completion message follows ProductCount, so it appears only after the grid holds
            ' the per-operator rows.
            ProductCount()
            MsgBox("统计完成！")
        End If
    End Sub

End Class

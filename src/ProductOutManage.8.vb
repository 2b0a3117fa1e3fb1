' Event handlers that collapse the rows bound to ProductOutDataGridView into summary rows, number
' the row headers, and send bulk UPDATE statements through ClassData. Both summary handlers follow
' the same steps. They clear the sort on the ProductOut table's DefaultView and total the
' quantity, profit and revenue of every row. They then fold each later row into the first earlier
' row of the same group and delete the folded row from the bound data. Finally they overwrite the
' remaining rows' descriptive cells with placeholders and percentage text. Summary rows end with
' 商品出库ID set to 0, which makes RefreshInPriceButton_Click skip them. Each handler that changes the
' grid calls ProductCount afterwards.
Imports System.Data.OleDb

Partial Public Class ProductOutManage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups rows by calendar month of 出库日期. The grand totals are taken before merging, so every
    ''' percentage is relative to all rows shown at the start. This method sends no database
    ''' command; its changes stay in the grid and its bound table.
    ''' </summary>
    Private Sub ByMonthCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByMonthCountButton.Click
        Dim i As Integer
        Dim rowsRemoveEndIndex As Integer
        Dim AllProductCount As Decimal
        Dim AllProductSum As Decimal
        Dim BondsGain As Decimal
        Dim BeginJ As Integer
        Dim EndJ As Integer
        Dim J As Integer
        Dim Date1 As Date
        Dim Date2 As Date


        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If

        ' With no sort, the view keeps table order. Editing cells during the merge therefore
        ' cannot move rows under the indexes the loops rely on.
        ds.Tables("ProductOut").DefaultView.Sort = ""

        ' Last index still to be scanned. It shrinks by one per deleted row because the upper
        ' bound of the outer For is fixed when that loop starts.
        rowsRemoveEndIndex = ProductOutDataGridView.Rows.Count - 1

        If ProductOutDataGridView.Rows.Count > 0 Then
            AllProductSum = 0
            AllProductCount = 0
            BondsGain = 0

            ' Example: a row with quantity 2, 出库价 15 and 入库价 10 adds 2 to AllProductCount,
            ' (15-10)*2 = 10 to BondsGain and 15*2 = 30 to AllProductSum.
            For i = 0 To ProductOutDataGridView.Rows.Count - 1
                AllProductCount = AllProductCount + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                BondsGain = BondsGain + (InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                AllProductSum = AllProductSum + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
            Next

            ' Zero totals become 0.01 so the percentage divisions in the remark text below never
            ' divide by zero.
            If BondsGain = 0 Then
                BondsGain = 0.01
            End If
            If AllProductCount = 0 Then
                AllProductCount = 0.01
            End If
            If AllProductSum = 0 Then
                AllProductSum = 0.01
            End If


            ' For each row BeginJ, the inner loop looks for the first earlier row EndJ in the same
            ' month and folds BeginJ into it.
            For BeginJ = 1 To ProductOutDataGridView.Rows.Count - 1
                For EndJ = 0 To BeginJ - 1
                    Date1 = CDate(ProductOutDataGridView.Rows(BeginJ).Cells("出库日期").Value.ToString)
                    Date2 = CDate(ProductOutDataGridView.Rows(EndJ).Cells("出库日期").Value.ToString)
                    ' Year and month must both match, so the same month in different years stays
                    ' in separate rows.
                    If Date1.Year = Date2.Year And Date1.Month = Date2.Month Then

                        ' 小计 is summed directly rather than recomputed from the averaged prices.
                        ProductOutDataGridView.Rows(EndJ).Cells("小计").Value = ProductOutDataGridView.Rows(EndJ).Cells("小计").Value + ProductOutDataGridView.Rows(BeginJ).Cells("小计").Value
                        ' The prices become quantity-weighted averages. Example: EndJ quantity 2
                        ' at 入库价 10 and BeginJ quantity 3 at 20 give (2*10+3*20)/5 = 16. Both
                        ' averages use EndJ's old quantity, which is why the quantity is summed
                        ' last.
                        ProductOutDataGridView.Rows(EndJ).Cells("入库价").Value = ((InNumFormat(ProductOutDataGridView.Rows(EndJ).Cells("出库数量").Value) * InNumFormat(InNumFormat(ProductOutDataGridView.Rows(EndJ).Cells("入库价").Value.ToString))) + (InNumFormat(ProductOutDataGridView.Rows(BeginJ).Cells("出库数量").Value) * InNumFormat(InNumFormat(ProductOutDataGridView.Rows(BeginJ).Cells("入库价").Value.ToString)))) / (InNumFormat(ProductOutDataGridView.Rows(EndJ).Cells("出库数量").Value) + InNumFormat(ProductOutDataGridView.Rows(BeginJ).Cells("出库数量").Value))
                        ProductOutDataGridView.Rows(EndJ).Cells("出库价").Value = ((InNumFormat(ProductOutDataGridView.Rows(EndJ).Cells("出库数量").Value) * InNumFormat(ProductOutDataGridView.Rows(EndJ).Cells("出库价").Value)) + (InNumFormat(ProductOutDataGridView.Rows(BeginJ).Cells("出库数量").Value) * InNumFormat(ProductOutDataGridView.Rows(BeginJ).Cells("出库价").Value))) / (InNumFormat(ProductOutDataGridView.Rows(EndJ).Cells("出库数量").Value) + InNumFormat(ProductOutDataGridView.Rows(BeginJ).Cells("出库数量").Value))
                        ProductOutDataGridView.Rows(EndJ).Cells("出库数量").Value = ProductOutDataGridView.Rows(EndJ).Cells("出库数量").Value + ProductOutDataGridView.Rows(BeginJ).Cells("出库数量").Value

                        ' Deleting the bound row removes it from the grid, so every later row
                        ' moves up one index.
                        ProductOutDataGridView.Rows(BeginJ).DataBoundItem.Delete()

                        rowsRemoveEndIndex = rowsRemoveEndIndex - 1
                        ' After Next, BeginJ returns to the same index, which now holds the row
                        ' that followed the deleted one. Exit For leaves only the inner loop.
                        BeginJ = BeginJ - 1
                        Exit For

                    End If
                Next
                ' Because the outer bound is not re-read, this test ends the scan at the last
                ' remaining row. With three same-month rows, rowsRemoveEndIndex goes 2→1→0 while
                ' BeginJ falls back to 0 after each merge, and the loop exits once 0 >= 0.
                If BeginJ >= rowsRemoveEndIndex Then
                    Exit For
                End If
            Next
            ' A summary row no longer stands for one product, order or operator, so identifying
            ' cells are set to 0 and 单位 becomes a fixed label.
            For J = 0 To ProductOutDataGridView.Rows.Count - 1
                ProductOutDataGridView.Rows(J).Cells("商品出库ID").Value = 0
                ProductOutDataGridView.Rows(J).Cells("商品ID").Value = 0
                ProductOutDataGridView.Rows(J).Cells("条形码").Value = 0
                ProductOutDataGridView.Rows(J).Cells("商品名称").Value = 0
                ProductOutDataGridView.Rows(J).Cells("商品品牌").Value = 0
                ProductOutDataGridView.Rows(J).Cells("商品型号").Value = 0
                ProductOutDataGridView.Rows(J).Cells("商品规格").Value = 0
                ProductOutDataGridView.Rows(J).Cells("现在入库价").Value = 0
                ProductOutDataGridView.Rows(J).Cells("类别ID").Value = 0
                ProductOutDataGridView.Rows(J).Cells("类别名称").Value = 0
                ProductOutDataGridView.Rows(J).Cells("单位").Value = "总件"
                ProductOutDataGridView.Rows(J).Cells("出库单号").Value = 0
                ' The date is rebuilt from its year and month with day 01, so every row shows the
                ' first day of its month.
                ProductOutDataGridView.Rows(J).Cells("出库日期").Value = CDate(CDate(ProductOutDataGridView.Rows(J).Cells("出库日期").Value.ToString).Year & "-" & CDate(ProductOutDataGridView.Rows(J).Cells("出库日期").Value.ToString).Month & "-01")
                ProductOutDataGridView.Rows(J).Cells("操作员ID").Value = 0
                ProductOutDataGridView.Rows(J).Cells("操作员").Value = 0
                ProductOutDataGridView.Rows(J).Cells("操作员姓名").Value = 0
                ProductOutDataGridView.Rows(J).Cells("操作员类别").Value = 0
                ProductOutDataGridView.Rows(J).Cells("代理商ID").Value = 0
                ProductOutDataGridView.Rows(J).Cells("代理商名称").Value = 0
                ProductOutDataGridView.Rows(J).Cells("代理商联系人").Value = 0
                ProductOutDataGridView.Rows(J).Cells("代理商类别").Value = 0
                ProductOutDataGridView.Rows(J).Cells("是否有效").Value = 0
                ' The averaged prices make this profit equal the sum of the merged rows' own
                ' profits: (Σq·out/Q − Σq·in/Q)·Q = Σq·(out−in).
                ProductOutDataGridView.Rows(J).Cells("商品描述").Value = (InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(J).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库数量").Value.ToString)
                ' Example: quantity 5 against AllProductCount 20 reads 25%. The amount share
                ' divides 小计, not price times quantity, by AllProductSum.
                ProductOutDataGridView.Rows(J).Cells("商品出库备注").Value = "当前出库数量占当前总数量百分比为：" & InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库数量").Value.ToString) / AllProductCount * 100 & "%  出库金额占当前总金额百分比为：" & InNumFormat(ProductOutDataGridView.Rows(J).Cells("小计").Value.ToString) / AllProductSum * 100 & "% 当前利润为：" & (InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(J).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库数量").Value.ToString) & "元 利润占当前总利润百分比为：" & ((InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(J).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库数量").Value.ToString)) / BondsGain * 100 & "%"
                ProductOutDataGridView.Rows(J).Cells("库单备注").Value = 0
                ProductOutDataGridView.Rows(J).Cells("组成分解深度").Value = 0
                ProductOutDataGridView.Rows(J).Cells("组成分解级数").Value = 0
                ProductOutDataGridView.Rows(J).Cells("仓库").Value = 0
            Next
        End If
        ' Runs after the grid has been rebuilt.
        ProductCount()
        MsgBox("统计完成！")

    End Sub

    ''' <summary>
    ''' Draws the 1-based row number, e.g. "1" for RowIndex 0. The text is right-aligned in a
    ''' rectangle 4 pixels narrower than the header, leaving a small gap at the header edge.
    ''' </summary>
    Private Sub ProductOutDataGridView_RowPostPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles ProductOutDataGridView.RowPostPaint
        Dim rect As Rectangle
        Try
            rect = New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, ProductOutDataGridView.RowHeadersWidth - 4, e.RowBounds.Height)
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), ProductOutDataGridView.RowHeadersDefaultCellStyle.Font, rect, ProductOutDataGridView.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.Right)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each record's 现在入库价 into the stored ThenInPrice and into the grid's 入库价 after the
    ''' user confirms.
    ''' </summary>
    Private Sub RefreshInPriceButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshInPriceButton.Click
        Dim J As Integer
        Dim MySQLCommandText As String
        Dim MyMDB As ClassData
        Dim myOleDbDataReader As OleDbDataReader
        Dim UpdateOrIntoCount As Integer
        Dim rowMaxIndex As Integer

        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If

        If MessageBox.Show("确定批量更新当前商品表里的(现在入库价)到出库表里的入库价？数据将更新至数据库！！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' Keeps rows from moving when 入库价 is edited at the step below.
        ds.Tables("ProductOut").DefaultView.Sort = ""

        MyMDB = New ClassData

        ' If OpenDB returns False, nothing is written and no count is shown, but ProductCount
        ' still runs.
        If MyMDB.OpenDB() Then
            UpdateOrIntoCount = 0
            rowMaxIndex = ProductOutDataGridView.Rows.Count - 1
            For J = 0 To rowMaxIndex
                ' Rows with 商品出库ID 0, such as the summary rows built by the other two handlers,
                ' are skipped.
                If InNumFormat(ProductOutDataGridView.Rows(J).Cells("商品出库ID").Value) <> 0 Then
                    ' The WHERE clause matches ProductID, so every ProductOut record of that
                    ' product is updated, not only the one shown. Several grid rows of one product
                    ' send the same statement, and UpdateOrIntoCount counts grid rows sent, not
                    ' database rows changed.
                    MySQLCommandText = "update ProductOut set ThenInPrice=" & InNumFormat(ProductOutDataGridView.Rows(J).Cells("现在入库价").Value) & " where ProductID=" & InNumFormat(ProductOutDataGridView.Rows(J).Cells("商品ID").Value)
                    MyMDB.ExecuteCommand(MySQLCommandText)
                    ProductOutDataGridView.Rows(J).Cells("入库价").Value = InNumFormat(ProductOutDataGridView.Rows(J).Cells("现在入库价").Value)
                    UpdateOrIntoCount = UpdateOrIntoCount + 1
                End If
            Next

            MyMDB.CloseDB()
            MsgBox("成功更新出库表里的  " & UpdateOrIntoCount & " 条记录！")
        End If

        ProductCount()


    End Sub

    ''' <summary>
    ''' Runs the same merge as the monthly summary but groups by 出库单号. It then writes the operator
    ''' chosen in CreatorComboBox to every order still in the grid.
    ''' </summary>
    Private Sub RefreshCreatorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshCreatorButton.Click
        Dim i As Integer
        Dim rowsRemoveEndIndex As Integer
        Dim AllProductCount As Decimal
        Dim AllProductSum As Decimal
        Dim BondsGain As Decimal
        Dim BeginJ As Integer
        Dim EndJ As Integer
        Dim J As Integer
        Dim MySQLCommandText As String
        Dim MyMDB As ClassData
        Dim CreatorID As Integer
        Dim item As item
        Dim ProductOutCount As Integer

        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If

        If MessageBox.Show("确定按当前单号批量更改操作员为(按出库操作员所选操作员)？数据将更新至数据库！！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' As in the monthly summary, clearing the sort stops edited rows from moving under the
        ' loop indexes.
        ds.Tables("ProductOut").DefaultView.Sort = ""
        rowsRemoveEndIndex = ProductOutDataGridView.Rows.Count - 1

        If ProductOutDataGridView.Rows.Count > 0 Then
            AllProductSum = 0
            AllProductCount = 0
            BondsGain = 0

            For i = 0 To ProductOutDataGridView.Rows.Count - 1
                AllProductCount = AllProductCount + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                BondsGain = BondsGain + (InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                AllProductSum = AllProductSum + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
            Next

            If BondsGain = 0 Then
                BondsGain = 0.01
            End If
            If AllProductCount = 0 Then
                AllProductCount = 0.01
            End If
            If AllProductSum = 0 Then
                AllProductSum = 0.01
            End If


            For BeginJ = 1 To ProductOutDataGridView.Rows.Count - 1
                For EndJ = 0 To BeginJ - 1

                    ' Order numbers are compared as strings, so two cells match only if their text
                    ' is identical.
                    If ProductOutDataGridView.Rows(BeginJ).Cells("出库单号").Value.ToString = ProductOutDataGridView.Rows(EndJ).Cells("出库单号").Value.ToString Then

                        ProductOutDataGridView.Rows(EndJ).Cells("小计").Value = ProductOutDataGridView.Rows(EndJ).Cells("小计").Value + ProductOutDataGridView.Rows(BeginJ).Cells("小计").Value
                        ProductOutDataGridView.Rows(EndJ).Cells("入库价").Value = ((InNumFormat(ProductOutDataGridView.Rows(EndJ).Cells("出库数量").Value) * InNumFormat(InNumFormat(ProductOutDataGridView.Rows(EndJ).Cells("入库价").Value.ToString))) + (InNumFormat(ProductOutDataGridView.Rows(BeginJ).Cells("出库数量").Value) * InNumFormat(InNumFormat(ProductOutDataGridView.Rows(BeginJ).Cells("入库价").Value.ToString)))) / (InNumFormat(ProductOutDataGridView.Rows(EndJ).Cells("出库数量").Value) + InNumFormat(ProductOutDataGridView.Rows(BeginJ).Cells("出库数量").Value))
                        ProductOutDataGridView.Rows(EndJ).Cells("出库价").Value = ((InNumFormat(ProductOutDataGridView.Rows(EndJ).Cells("出库数量").Value) * InNumFormat(ProductOutDataGridView.Rows(EndJ).Cells("出库价").Value)) + (InNumFormat(ProductOutDataGridView.Rows(BeginJ).Cells("出库数量").Value) * InNumFormat(ProductOutDataGridView.Rows(BeginJ).Cells("出库价").Value))) / (InNumFormat(ProductOutDataGridView.Rows(EndJ).Cells("出库数量").Value) + InNumFormat(ProductOutDataGridView.Rows(BeginJ).Cells("出库数量").Value))
                        ProductOutDataGridView.Rows(EndJ).Cells("出库数量").Value = ProductOutDataGridView.Rows(EndJ).Cells("出库数量").Value + ProductOutDataGridView.Rows(BeginJ).Cells("出库数量").Value

                        ProductOutDataGridView.Rows(BeginJ).DataBoundItem.Delete()

                        rowsRemoveEndIndex = rowsRemoveEndIndex - 1
                        BeginJ = BeginJ - 1
                        Exit For

                    End If
                Next
                ' Same end-of-scan test as in the monthly summary; the bound shrinks with each
                ' deleted row.
                If BeginJ >= rowsRemoveEndIndex Then
                    Exit For
                End If
            Next
            ' Only product-level cells are blanked. 出库单号, 出库日期 and the operator cells are kept, so
            ' each summary row still names its order for the update below.
            For J = 0 To ProductOutDataGridView.Rows.Count - 1
                ProductOutDataGridView.Rows(J).Cells("商品出库ID").Value = 0
                ProductOutDataGridView.Rows(J).Cells("商品ID").Value = 0
                ProductOutDataGridView.Rows(J).Cells("条形码").Value = 0
                ProductOutDataGridView.Rows(J).Cells("商品名称").Value = 0
                ProductOutDataGridView.Rows(J).Cells("商品品牌").Value = 0
                ProductOutDataGridView.Rows(J).Cells("商品型号").Value = 0
                ProductOutDataGridView.Rows(J).Cells("商品规格").Value = 0
                ProductOutDataGridView.Rows(J).Cells("现在入库价").Value = 0
                ProductOutDataGridView.Rows(J).Cells("类别ID").Value = 0
                ProductOutDataGridView.Rows(J).Cells("类别名称").Value = 0
                ProductOutDataGridView.Rows(J).Cells("单位").Value = "总件"
                ProductOutDataGridView.Rows(J).Cells("是否有效").Value = 0
                ' Unlike the monthly summary, 商品描述 holds a text label around the profit figure
                ' rather than a bare number.
                ProductOutDataGridView.Rows(J).Cells("商品描述").Value = "当前利润：" & (InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(J).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库数量").Value.ToString) & "元"
                ProductOutDataGridView.Rows(J).Cells("商品出库备注").Value = "当前单出库数量占当前总数量百分比为：" & InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库数量").Value.ToString) / AllProductCount * 100 & "%  出库金额占当前总金额百分比为：" & InNumFormat(ProductOutDataGridView.Rows(J).Cells("小计").Value.ToString) / AllProductSum * 100 & "% 当前利润为：" & (InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(J).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库数量").Value.ToString) & "元 利润占当前总利润百分比为：" & ((InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(J).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库数量").Value.ToString)) / BondsGain * 100 & "%"
                ProductOutDataGridView.Rows(J).Cells("组成分解深度").Value = 0
            Next
        End If
        ' The grid is collapsed before the operator check, so leaving because nothing is selected
        ' still leaves the summary rows in place.
        ProductCount()


        MyMDB = New ClassData

        ' With no selection nothing is written; a selected entry that is not an item leaves
        ' CreatorID at 0.
        CreatorID = 0
        If CreatorComboBox.SelectedIndex = -1 Then
            MsgBox("请先选择操作员！")
            Exit Sub
        Else
            item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
            If Not item Is Nothing Then
                CreatorID = item.value
            End If
        End If

        ' An OpenDB result of False skips all updates and the count message.
        If MyMDB.OpenDB() Then
            ProductOutCount = 0
            For J = 0 To ProductOutDataGridView.Rows.Count - 1
                ' After the merge, each 出库单号 appears on only one row. Each order therefore gets
                ' one UPDATE, and ProductOutCount counts distinct orders. Rows whose number
                ' InNumFormat reads as 0 are skipped.
                If InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库单号").Value) <> 0 Then
                    MySQLCommandText = "update ProductOutList set CreatorID=" & CreatorID & " where ID=" & InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库单号").Value)
                    MyMDB.ExecuteCommand(MySQLCommandText)
                    ProductOutCount = ProductOutCount + 1
                End If
            Next

            MyMDB.CloseDB()
            MsgBox("成功更新数据库里的  " & ProductOutCount & " 张出库单！可刷新显示新状态。")
        End If

        ' Called a second time, after the database updates.
        ProductCount()

    End Sub

End Class

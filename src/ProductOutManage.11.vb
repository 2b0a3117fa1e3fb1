' Sets one shared note text on every outbound order listed in the grid. After a role check, the
' current row's order note seeds Modcon.ListAccessDescribe; the ListAccessDescribe dialog edits
' that text and reports acceptance through IsListAccessDescribe. Once the edit is accepted and
' confirmed, the grid is collapsed into one summary row per 出库单号, with weighted-average prices and
' profit and percentage text. The note is then written to ProductOutList for each row with a
' nonzero order number, and ProductCount runs both before and after that database pass.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Partial Public Class ProductOutManage
    Inherits System.Windows.Forms.Form

#Region "我的"

    ''' <summary>
    ''' 我的：库单描述
    ''' </summary>
    Private Sub EditAllListAccessDescribeButton_Click(sender As System.Object, e As System.EventArgs) Handles EditAllListAccessDescribeButton.Click
        ' An empty grid has no current row to seed the note from, so the handler stops here.
        If Me.ProductOutDataGridView.RowCount <= 0 Then
            MsgBox("当前没有库单可以编辑！")
            Exit Sub
        End If

        '进行权限判断
        If RoleCheck(UserLevel, "ProductOutManage") = False Then
            MsgBox("对不起，权限不足！")
            Exit Sub
        End If

        ' The dialog reads and writes this shared field. It starts from the selected row's note
        ' and afterwards holds the text written to every order.
        Modcon.ListAccessDescribe = InStringFormat(Me.ProductOutDataGridView.CurrentRow.Cells("库单备注").Value)
        '是否弹出窗体了
        IsListAccessDescribe = False
        My.Forms.ListAccessDescribe.ShowDialog()
        ' Only the dialog can set the flag back to True. Closing it any other way leaves both the
        ' grid and the database untouched.
        If IsListAccessDescribe = True Then
            Dim flag As Boolean
            flag = MessageBox.Show("确定批量编辑当前库单备注？？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel
            '为 true 时退出
            If flag = True Then Exit Sub

            ' Clearing the sort keeps row positions fixed, so changing cell values during the
            ' merge does not move rows out from under the loop's indexes.
            ds.Tables("ProductOut").DefaultView.Sort = ""
            Dim J As Integer = 0

            '总出库数量 和 出库总价
            Dim AllCounts, AllPrices, AllInPrice As Decimal
            ' J tracks the last live row index. A For bound is evaluated once when the loop
            ' starts, so J is what tells the merge loop that the grid has shrunk.
            J = Me.ProductOutDataGridView.Rows.Count - 1

            '用分割的金额方法计算，计算总出库金额、总出库数量、分割后的成本
            If Me.ProductOutDataGridView.Rows.Count > 0 Then
                For I = 0 To Me.ProductOutDataGridView.Rows.Count - 1
                    ' These totals are taken before merging, so they cover the whole grid and
                    ' serve as the denominators for the per-row percentages. AllInPrice holds
                    ' profit: (出库价 minus 入库价) times 出库数量.
                    AllCounts = AllCounts + InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("出库数量").Value.ToString)
                    '总利润
                    AllInPrice = AllInPrice + (InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("入库价").Value.ToString))) * InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("出库数量").Value.ToString)

                    AllPrices = AllPrices + (InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("出库价").Value.ToString) * InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("出库数量").Value.ToString))
                Next


                ' Each later row is merged into the earlier row with the same 出库单号. For example,
                ' quantity 2 at 入库价 10 merged with quantity 3 at 入库价 15 becomes quantity 5 at
                ' (2*10+3*15)/5 = 13. 出库价 is averaged the same way, and 小计 is summed.
                For I = 1 To Me.ProductOutDataGridView.Rows.Count - 1
                    For N = 0 To I - 1
                        If Me.ProductOutDataGridView.Rows(I).Cells("出库单号").Value.ToString = Me.ProductOutDataGridView.Rows(N).Cells("出库单号").Value.ToString Then
                            Me.ProductOutDataGridView.Rows(N).Cells("小计").Value = Me.ProductOutDataGridView.Rows(N).Cells("小计").Value + Me.ProductOutDataGridView.Rows(I).Cells("小计").Value
                            Me.ProductOutDataGridView.Rows(N).Cells("入库价").Value = (InNumFormat(Me.ProductOutDataGridView.Rows(N).Cells("出库数量").Value) * InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(N).Cells("入库价").Value.ToString())) + InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("出库数量").Value) * InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("入库价").Value.ToString()))) / (InNumFormat(Me.ProductOutDataGridView.Rows(N).Cells("出库数量").Value) + InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("出库数量").Value))
                            Me.ProductOutDataGridView.Rows(N).Cells("出库价").Value = (InNumFormat(Me.ProductOutDataGridView.Rows(N).Cells("出库数量").Value) * InNumFormat(Me.ProductOutDataGridView.Rows(N).Cells("出库价").Value) + InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("出库数量").Value) * InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("出库价").Value)) / (InNumFormat(Me.ProductOutDataGridView.Rows(N).Cells("出库数量").Value) + InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("出库数量").Value))
                            ' Quantities are added only after both prices are averaged, because
                            ' each average needs the two rows' separate quantities.
                            Me.ProductOutDataGridView.Rows(N).Cells("出库数量").Value = Me.ProductOutDataGridView.Rows(N).Cells("出库数量").Value + Me.ProductOutDataGridView.Rows(I).Cells("出库数量").Value
                            Me.ProductOutDataGridView.Rows(I).DataBoundItem.Delete()
                            '索引往前挪一位
                            J = J - 1
                            I = I - 1
                            Exit For
                        End If
                    Next
                    If (I >= J) Then
                        Exit For
                    End If
                Next
                '计算重新赋值
                For K = 0 To Me.ProductOutDataGridView.Rows.Count - 1
                    ' Each merged row now stands for a whole order, so the per-product fields are
                    ' set to 0 and the unit to 总件.
                    Me.ProductOutDataGridView.Rows(K).Cells("商品出库ID").Value = 0
                    Me.ProductOutDataGridView.Rows(K).Cells("商品ID").Value = 0
                    Me.ProductOutDataGridView.Rows(K).Cells("条形码").Value = 0
                    Me.ProductOutDataGridView.Rows(K).Cells("商品名称").Value = 0
                    Me.ProductOutDataGridView.Rows(K).Cells("商品品牌").Value = 0
                    Me.ProductOutDataGridView.Rows(K).Cells("商品型号").Value = 0
                    Me.ProductOutDataGridView.Rows(K).Cells("商品规格").Value = 0
                    Me.ProductOutDataGridView.Rows(K).Cells("现在入库价").Value = 0
                    Me.ProductOutDataGridView.Rows(K).Cells("类别ID").Value = 0
                    Me.ProductOutDataGridView.Rows(K).Cells("类别名称").Value = 0
                    Me.ProductOutDataGridView.Rows(K).Cells("单位").Value = "总件"
                    Me.ProductOutDataGridView.Rows(K).Cells("是否有效").Value = 0
                    ' The profit text uses the averaged prices: (出库价 − 入库价) × 出库数量.
                    Me.ProductOutDataGridView.Rows(K).Cells("商品描述").Value = "当前利润：" & (InNumFormat(Me.ProductOutDataGridView.Rows(K).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(K).Cells("入库价").Value.ToString))) * InNumFormat(Me.ProductOutDataGridView.Rows(K).Cells("出库数量").Value.ToString) & "元"

                    ' The shares divide by the pre-merge totals. With a total of 10 pieces, a row
                    ' of 5 reads as 50%.
                    Me.ProductOutDataGridView.Rows(K).Cells("商品出库备注").Value = "当前单出库数量占当前总数量百分比为：" _
                        & InNumFormat(Me.ProductOutDataGridView.Rows(K).Cells("出库数量").Value.ToString) / AllCounts * 100 _
                        & "%" & "  出库金额占当前总金额百分比为：" _
                        & InNumFormat(Me.ProductOutDataGridView.Rows(K).Cells("小计").Value.ToString) / AllPrices * 100 & "%" _
                        & " 当前利润为：" & (InNumFormat(Me.ProductOutDataGridView.Rows(K).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(K).Cells("入库价").Value.ToString))) * InNumFormat(Me.ProductOutDataGridView.Rows(K).Cells("出库数量").Value.ToString) _
                        & "元 利润占当前总利润百分比为：" _
                        & ((InNumFormat(Me.ProductOutDataGridView.Rows(K).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(Me.ProductOutDataGridView.Rows(K).Cells("入库价").Value.ToString))) * InNumFormat(Me.ProductOutDataGridView.Rows(K).Cells("出库数量").Value.ToString)) / AllInPrice * 100 & "%"

                Next
            End If
            Call ProductCount()
            Dim Config As New ClassData
            ' If OpenDB fails, the grid keeps its merged rows, but nothing is written and no
            ' message is shown.
            If Config.OpenDB Then
                Dim Ct As Integer = 0
                Dim MyUpdateExeString As String
                For I = 0 To Me.ProductOutDataGridView.Rows.Count - 1
                    ' Rows whose 出库单号 reads as 0 are skipped and not counted.
                    If Not InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("出库单号").Value) = 0 Then
                        ' The same note is written to every listed order, keyed by 出库单号 as the
                        ' ProductOutList ID. The cell is updated too, so the grid shows the new
                        ' note without a reload.
                        MyUpdateExeString = "Update ProductOutList set MyDescribe='" & InStringFormat(Modcon.ListAccessDescribe) & "' where ID=" & InNumFormat(Me.ProductOutDataGridView.Rows(I).Cells("出库单号").Value.ToString) & ""
                        Config.ExecuteCommand(MyUpdateExeString)
                        Me.ProductOutDataGridView.Rows(I).Cells("库单备注").Value = Modcon.ListAccessDescribe
                        Ct = Ct + 1
                    End If
                Next
                Config.CloseDB()
                ' Ct counts the rows for which an update was issued.
                MsgBox("成功更新数据库里的  " & Ct & " 张出库单！可刷新显示新状态。")
            End If
            Call ProductCount()
        End If

    End Sub

#End Region
End Class

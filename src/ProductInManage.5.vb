' Collapses the stock-in grid into per-supplier or per-receipt totals, writes a theoretical
' maximum stock back to the ProductMain table, and fills the filter combo boxes when their check
' boxes change. The two count handlers edit the rows of the bound "ProductIn" table in place: they
' fold each duplicate row into its first occurrence and delete it, blank the per-product columns,
' write a summary remark, then call ProductCount. The maximum-stock update refuses to run while
' the current row still has a nonzero stock-in ID, so a count has to produce zero-ID rows first.
' Shared state is the form's ds data set, the Obj data object and the IsLoad* flags that stop
' filter lists from reloading.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Partial Public Class ProductInManage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Merges rows that share a supplier ID, then turns each survivor into a summary row whose
    ''' remark gives daily averages over the picker range and shares of the overall quantity and
    ''' amount.
    ''' </summary>
    Private Sub BySupplierCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BySupplierCountButton.Click
        Dim i As Integer, j As Integer, k As Integer
        If ProductInDataGridView.Rows.Count <= 0 Then MsgBox("当前没有入库商品记录！", vbOKOnly) : Exit Sub

        ' With the sort cleared, editing a merged quantity or price cannot move rows in the view
        ' while the loop is still using their indexes.
        ds.Tables("ProductIn").DefaultView.Sort = ""

        ' k tracks the last valid row index as rows are deleted, because a VB For loop reads its
        ' upper bound only once.
        k = ProductInDataGridView.Rows.Count - 1
        If ProductInDataGridView.Rows.Count > 0 Then
            Dim dt1 As DateTime
            Dim dt2 As DateTime
            Dim ts As TimeSpan
            Dim inttime As Integer
            ' Both picker values are cut to midnight, so only whole days count: a range of 7
            ' calendar days apart gives 7, and the end day itself is not added.
            dt1 = Convert.ToDateTime(ByDateTimePicker1.Value.ToString("yyyy-MM-dd 00:00:00"))
            dt2 = Convert.ToDateTime(ByDateTimePicker2.Value.ToString("yyyy-MM-dd 00:00:00"))
            ts = dt2.Subtract(dt1)
            inttime = ModFunction.InStringFormat(ts.Days.ToString)
            ' A same-day range would give zero days, so it is treated as one day to keep the
            ' per-day divisions below valid.
            If inttime = 0 Then inttime = 1
            ' The totals are taken before any merging, and the amount is price times quantity per
            ' row, not the 小计 column.
            Dim allslnum As Decimal = 0
            Dim allmoney As Decimal = 0
            For i = 0 To ProductInDataGridView.Rows.Count - 1
                allslnum += ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value.ToString)
                allmoney += ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库价").Value.ToString) * ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value.ToString)
            Next
            ' A zero total becomes 0.01 only so that the percentage divisions cannot divide by
            ' zero.
            If allslnum = 0 Then allslnum = 0.01
            If allmoney = 0 Then allmoney = 0.01

            ' Each row i is compared with every earlier row j; the first match absorbs row i's
            ' subtotal, quantity and price, and row i is deleted.
            For i = 1 To ProductInDataGridView.Rows.Count - 1
                For j = 0 To i - 1
                    If ProductInDataGridView.Rows(i).Cells.Item("供应商ID").Value.ToString = ProductInDataGridView.Rows(j).Cells.Item("供应商ID").Value.ToString Then
                        ProductInDataGridView.Rows(j).Cells.Item("小计").Value = ProductInDataGridView.Rows(j).Cells.Item("小计").Value + ProductInDataGridView.Rows(i).Cells.Item("小计").Value
                        ' Quantity-weighted average price, computed before the quantity is added
                        ' so it still uses row j's old quantity: 2 at 10 plus 3 at 20 gives (20 +
                        ' 60) / 5 = 16.
                        ProductInDataGridView.Rows(j).Cells.Item("入库价").Value = ((ModFunction.InNumFormat(ProductInDataGridView.Rows(j).Cells.Item("入库数量").Value) * ModFunction.InNumFormat(ProductInDataGridView.Rows(j).Cells.Item("入库价").Value)) + (ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value) * ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库价").Value))) / (ModFunction.InNumFormat(ProductInDataGridView.Rows(j).Cells.Item("入库数量").Value) + ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value))
                        ProductInDataGridView.Rows(j).Cells.Item("入库数量").Value = ProductInDataGridView.Rows(j).Cells.Item("入库数量").Value + ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value
                        ' Deleting the bound row shifts the next row into index i, so i is stepped
                        ' back and the loop's increment revisits the same index.
                        ProductInDataGridView.Rows(i).DataBoundItem.Delete()
                        k = k - 1
                        i = i - 1
                        Exit For
                    End If
                Next
                ' Stops once i reaches the shrinking last index, since the loop's fixed bound
                ' would otherwise run past the remaining rows.
                If i >= k Then Exit For
            Next
            ' Each merged row now stands for a whole supplier, so the per-product columns are
            ' overwritten with 0, the unit with "总件" and the date with the current time.
            For i = 0 To ProductInDataGridView.Rows.Count - 1
                ProductInDataGridView.Rows(i).Cells.Item("商品入库ID").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("商品ID").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("条形码").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("商品名称").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("商品品牌").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("商品型号").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("商品规格").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("现在入库价").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("类别ID").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("类别名称").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("单位").Value = "总件"
                ProductInDataGridView.Rows(i).Cells.Item("入库单号").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("入库日期").Value = Now
                ProductInDataGridView.Rows(i).Cells.Item("操作员ID").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("操作员").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("操作员姓名").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("操作员类别").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("是否有效").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("商品描述").Value = 0
                ' The remark reads the unit just set to "总件"; 50 units and 800 yuan over 10 days,
                ' against totals of 200 and 3200, give 5 per day and 25%, and 80 yuan per day and
                ' 25%.
                ProductInDataGridView.Rows(i).Cells.Item("商品入库备注").Value = "统计由" & ByDateTimePicker1.Value.ToString("yyyy-MM-dd") & "-" & ByDateTimePicker2.Value.ToString("yyyy-MM-dd") & "共计" & inttime & "天  平均日入库量为：" & ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value / inttime & ProductInDataGridView.Rows(i).Cells.Item("单位").Value & "  数量占当前总数量百分比为：" & (ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value.ToString) / allslnum) * 100 & "%" & "  平均日入库金额为：" & ProductInDataGridView.Rows(i).Cells.Item("小计").Value / inttime & "元 入库金额占当前总金额百分比为：" & (ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("小计").Value.ToString) / allmoney) * 100 & "%"
                ProductInDataGridView.Rows(i).Cells.Item("库单备注").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("组成分解深度").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("组成分解级数").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("仓库").Value = 0
            Next
        End If
        ' Runs after the rows are rewritten, so it works on the merged summary rows.
        Call ProductCount()
        MsgBox("统计完成！", vbOKOnly)
    End Sub


    ''' <summary>
    ''' Limits the reference-days box to digits, backspace, a single decimal point and a leading
    ''' minus sign.
    ''' </summary>
    Private Sub ReferDaysTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ReferDaysTextBox.KeyPress
        ' Every key is rejected unless one of the branches below lets it through.
        e.Handled = True
        ' Each key is a single character, so the pattern accepts exactly one digit or one point.
        If Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") OrElse Asc(e.KeyChar) = 8 Then
            ' A point is refused when the text is empty or already has one, so ".5" and "1.2.3"
            ' cannot be typed.
            If CStr(e.KeyChar) = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            ' A minus sign is accepted only as the first character of an empty box.
            If CStr(e.KeyChar) = "-" And sender.Text = "" Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets ProductMain.MaxStoreNum for each qualifying grid row to its average daily stock-in
    ''' quantity times the reference days typed by the user.
    ''' </summary>
    Private Sub ReFreshProductMaxStoreNumButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReFreshProductMaxStoreNumButton.Click

        If ProductInDataGridView.Rows.Count <= 0 Then MsgBox("当前没有入库的商品记录！", vbOKOnly) : Exit Sub

        ' Only the current row is checked; a nonzero stock-in ID there means the grid still holds
        ' raw stock-in rows.
        If ModFunction.InNumFormat(Me.ProductInDataGridView.CurrentRow.Cells.Item("商品入库ID").Value) <> 0 Then MsgBox("请先统计商品！", vbOKOnly) : Exit Sub


        If System.Windows.Forms.MessageBox.Show("确定更新商品表里的理论最高库存？", "注意", System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.OK Then

            Dim dt1 As DateTime
            Dim dt2 As DateTime
            Dim ts As TimeSpan
            Dim inttime As Integer
            ' Same whole-day range rule as the count handlers, with zero days raised to one.
            dt1 = Convert.ToDateTime(ByDateTimePicker1.Value.ToString("yyyy-MM-dd 00:00:00"))
            dt2 = Convert.ToDateTime(ByDateTimePicker2.Value.ToString("yyyy-MM-dd 00:00:00"))
            ts = dt2.Subtract(dt1)
            inttime = ModFunction.InStringFormat(ts.Days.ToString)
            If inttime = 0 Then inttime = 1


            Dim ClassObj As New ClassData
            Dim strSQL As String
            Dim i, j As Integer
            If ClassObj.OpenDB() Then
                j = 0
                Dim intreferdays As Decimal

                ' A reference-days value that is not numeric becomes 0, so every matched product
                ' gets a maximum stock of 0.
                If IsNumeric(Me.ReferDaysTextBox.Text) Then
                    intreferdays = ModFunction.InNumFormat(Me.ReferDaysTextBox.Text)
                Else
                    intreferdays = 0
                End If

                For i = 0 To ProductInDataGridView.Rows.Count - 1
                    ' Only rows with a product ID and a zero stock-in ID are written; the supplier
                    ' and receipt counts in this file zero both IDs, so their rows are not
                    ' written.
                    If Not ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("商品ID").Value) = 0 And ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("商品入库ID").Value) = 0 Then
                        '说明是入库的商品组成和组装的产生的商品组成
                        strSQL = "update ProductMain set MaxStoreNum=" & (ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value) / inttime) * intreferdays & " where ID=" & ModFunction.InNumFormat(CInt(ProductInDataGridView.Rows(i).Cells.Item("商品ID").Value.ToString)) & ""
                        ClassObj.ExecuteCommand(strSQL)
                        ' j counts the update statements sent, which is the number shown in the
                        ' closing message.
                        j = j + 1
                    End If
                Next
                Call ClassObj.CloseDB()
                MsgBox("成功更新商品表里的  " & j & " 条记录！", vbOKOnly)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Each time the box is checked, the receipt list is rebuilt from ProductInList joined to
    ''' operator and supplier names, newest first.
    ''' </summary>
    Private Sub ByListCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByListCheckBox.CheckedChanged
        If ByListCheckBox.Checked = True Then
            ListInComboBox.Items.Clear()
            ListInComboBox.Text = ""
            Dim Obj As New ClassData
            Dim ds As DataSet
            Dim dr As DataRow
            If Obj.OpenDB Then
                ' Users who pass the RoleCheck on "ByCreatorCheckBox" see every receipt; others
                ' see only receipts they created.
                If RoleCheck(UserLevel, "ByCreatorCheckBox") Then
                    ds = Obj.GetDateSet("select distinct A.ID as 入库单号,A.RecordTime as 入库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SupplierID as 供应商ID,C.MyName as 供应商名称,C.ContactName as 供应商联系人,E.ClassName as 供应商类别,A.MyDescribe as 库单备注 from ((ProductInList A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SupplierMain C Left Join SupplierClass E On C.ClassID=E.ClassID) On A.SupplierID=C.ID) order by A.ID Desc", "ProductInList")
                Else
                    ds = Obj.GetDateSet("select distinct A.ID as 入库单号,A.RecordTime as 入库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SupplierID as 供应商ID,C.MyName as 供应商名称,C.ContactName as 供应商联系人,E.ClassName as 供应商类别,A.MyDescribe as 库单备注 from ((ProductInList A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SupplierMain C Left Join SupplierClass E On C.ClassID=E.ClassID) On A.SupplierID=C.ID) where A.CreatorID= " & UserID & " order by A.ID Desc", "ProductInList")
                End If
                For Each dr In ds.Tables("ProductInList").Rows
                    ' The item's value is the receipt ID; its text joins the receipt year and the
                    ' receipt ID formatted by PLIDStringFormat with 8, the operator fields, the
                    ' supplier fields, the time and the receipt remark with "|".
                    ListInComboBox.Items.Add(New item(dr.Item("入库单号").ToString, "I-" & CDate(dr.Item("入库时间").ToString).Year & "-" & ModFunction.PLIDStringFormat(dr.Item("入库单号"), 8) & "|" & dr.Item("操作员类别") & "-" & dr.Item("操作员") & "-" & dr.Item("操作员姓名") & "|" & dr.Item("供应商类别") & "-" & dr.Item("供应商名称") & "-" & dr.Item("供应商联系人") & " |" & CDate(dr.Item("入库时间").ToString) & "|" & dr.Item("库单备注") & ""))
                Next
                Call Obj.CloseDB()
                ' Set only after a successful load; clearing the check box leaves the list in
                ' place.
                IsLoadList = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads only the top-level product classes, with ParentID 0, and only once, through the
    ''' form-level Obj connection.
    ''' </summary>
    Private Sub ByProductClassCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByProductClassCheckBox.CheckedChanged
        If IsLoadClass = False Then
            ClassComboBox.Items.Clear()
            If Obj.OpenDB() Then
                Call LoadClassComboBox("select * from ProductClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
                Call Obj.CloseDB()
                IsLoadClass = True
            End If
        End If
    End Sub

    Private Sub ByCreatorCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByCreatorCheckBox.CheckedChanged
        If IsLoadCreator = False Then
            ' The creator list is loaded on the first change only; the flag is checked here and
            ' not set here.
            Call LoadCreator(0)
        End If
    End Sub

    Private Sub BySupplierCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BySupplierCheckBox.CheckedChanged
        If IsLoadSupplier = False Then
            ' Same one-time loading as the creator list, for suppliers.
            Call LoadSupplier(0)
        End If
    End Sub

    ''' <summary>
    ''' Merges rows that share a receipt number, using the same loop as the supplier count, and
    ''' records each receipt's share of the overall quantity and amount.
    ''' </summary>
    Private Sub ByListCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByListCountButton.Click
        Dim i As Integer, j As Integer, k As Integer
        If Me.ProductInDataGridView.Rows.Count <= 0 Then MsgBox("当前没有入库商品记录！", vbOKOnly) : Exit Sub

        ds.Tables("ProductIn").DefaultView.Sort = ""

        k = ProductInDataGridView.Rows.Count - 1
        If ProductInDataGridView.Rows.Count > 0 Then
            Dim allmoney As Decimal = 0
            Dim allslnum As Decimal = 0
            For i = 0 To ProductInDataGridView.Rows.Count - 1
                allslnum += ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value.ToString)
                allmoney += ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库价").Value.ToString) * ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value.ToString)
            Next
            If allslnum = 0 Then allslnum = 0.01
            If allmoney = 0 Then allmoney = 0.01

            For i = 1 To ProductInDataGridView.Rows.Count - 1
                For j = 0 To i - 1
                    If ProductInDataGridView.Rows(i).Cells.Item("入库单号").Value.ToString = ProductInDataGridView.Rows(j).Cells.Item("入库单号").Value.ToString Then
                        ProductInDataGridView.Rows(j).Cells.Item("小计").Value = ProductInDataGridView.Rows(j).Cells.Item("小计").Value + ProductInDataGridView.Rows(i).Cells.Item("小计").Value
                        ProductInDataGridView.Rows(j).Cells.Item("入库价").Value = ((ModFunction.InNumFormat(ProductInDataGridView.Rows(j).Cells.Item("入库数量").Value) * ModFunction.InNumFormat(ProductInDataGridView.Rows(j).Cells.Item("入库价").Value)) + (ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value) * ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库价").Value))) / (ModFunction.InNumFormat(ProductInDataGridView.Rows(j).Cells.Item("入库数量").Value) + ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value))
                        ProductInDataGridView.Rows(j).Cells.Item("入库数量").Value = ProductInDataGridView.Rows(j).Cells.Item("入库数量").Value + ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value
                        ProductInDataGridView.Rows(i).DataBoundItem.Delete()
                        k = k - 1
                        i = i - 1
                        Exit For
                    End If
                Next
                ' The same shrinking-index stop as in the supplier count.
                If i >= k Then Exit For
            Next
            ' Receipt number, date, operator and supplier columns are left alone here, since every
            ' row folded into a survivor shares its receipt.
            For i = 0 To ProductInDataGridView.Rows.Count - 1
                ProductInDataGridView.Rows(i).Cells.Item("商品入库ID").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("商品ID").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("条形码").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("商品名称").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("商品品牌").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("商品型号").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("商品规格").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("现在入库价").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("类别ID").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("类别名称").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("单位").Value = "总件"
                ProductInDataGridView.Rows(i).Cells.Item("是否有效").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("商品描述").Value = 0
                ' No day count is used here; for example, 30 of 120 units gives 25% of the
                ' quantity.
                ProductInDataGridView.Rows(i).Cells.Item("商品入库备注").Value = "当前入库数量占当前总数量百分比为：" & (ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("入库数量").Value.ToString) / allslnum) * 100 & "% 入库金额占当前总金额百分比为：" & (ModFunction.InNumFormat(ProductInDataGridView.Rows(i).Cells.Item("小计").Value.ToString) / allmoney) * 100 & "%"
                ProductInDataGridView.Rows(i).Cells.Item("组成分解深度").Value = 0
                ProductInDataGridView.Rows(i).Cells.Item("仓库").Value = 0
            Next
        End If
        ' Called after the merge, as in the supplier count.
        Call ProductCount()
        MsgBox("统计完成！", vbOKOnly)
    End Sub
End Class

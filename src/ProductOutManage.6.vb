' Event handlers on the product outbound form that work on the outbound records already loaded
' into ProductOutDataGridView and its backing table ds.Tables("ProductOut"). One button writes a
' per-product minimum stock back to ProductMain from the grid's quantities and the picked date
' range. Two other buttons rewrite the grid in place: one drops rows with a non-positive in-price,
' the other collapses rows into one per outbound list with weighted prices and share percentages.
' The check boxes fill their filter combo boxes from the database, with classes, creators and
' sellers loaded behind IsLoad flags.
Imports System.Text.RegularExpressions

Partial Public Class ProductOutManage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets each product's MinStoreNum to its average daily outbound quantity over the picked date
    ''' range times the reference days. Example: 30 units out between dates 10 days apart, with 7
    ''' reference days, gives 30 / 10 * 7 = 21.
    ''' </summary>
    Private Sub ReFreshProductMinStoreNumButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReFreshProductMinStoreNumButton.Click
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If
        ' Only the current row is checked; a nonzero outbound-record ID there stops the update and
        ' asks the user to run a statistic first.
        If InNumFormat(ProductOutDataGridView.CurrentRow.Cells("商品出库ID").Value) <> 0 Then
            MsgBox("请先统计商品！")
            Exit Sub
        End If
        If MessageBox.Show("确定更新商品表里的理论最低库存？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
            ' Both picker values are cut to midnight, so the span counts whole calendar days
            ' whatever the time-of-day part was.
            Dim ZhiJie1 As DateTime = Convert.ToDateTime(ByDateTimePicker1.Value.ToString("yyyy-MM-dd 00:00:00"))
            Dim ZhiJie2 As DateTime = Convert.ToDateTime(ByDateTimePicker2.Value.ToString("yyyy-MM-dd 00:00:00"))
            Dim TimeDiff As TimeSpan = ZhiJie2.Subtract(ZhiJie1)
            Dim AllDays As Integer = InStringFormat(TimeDiff.Days.ToString)
            ' A same-day range gives zero days; forcing 1 keeps the division below from dividing
            ' by zero and treats the range as one day.
            If AllDays = 0 Then AllDays = 1
            Dim Rst As ClassData
            Rst = New ClassData
            If Rst.OpenDB = True Then
                Dim Count As Integer = 0
                Dim Str As String
                Dim KK As Integer
                Dim ReferDays As Decimal
                ' A non-numeric reference-days entry becomes 0, which writes 0 as the minimum
                ' stock of every matching product.
                If IsNumeric(ReferDaysTextBox.Text) Then ReferDays = InNumFormat(ReferDaysTextBox.Text) Else ReferDays = 0
                For KK = 0 To ProductOutDataGridView.Rows.Count - 1
                    ' Only rows with a product ID and a zero outbound-record ID are written; rows
                    ' merged by ByListCountButton have their product ID set to 0 and are therefore
                    ' skipped.
                    If InNumFormat(ProductOutDataGridView.Rows(KK).Cells("商品ID").Value) <> 0 And InNumFormat(ProductOutDataGridView.Rows(KK).Cells("商品出库ID").Value) = 0 Then
                        Str = "update ProductMain set MinStoreNum=" & (InNumFormat(ProductOutDataGridView.Rows(KK).Cells("出库数量").Value) / AllDays) * ReferDays & " where ID=" & InNumFormat(ProductOutDataGridView.Rows(KK).Cells("商品ID").Value) & ""
                        Rst.ExecuteCommand(Str)
                        Count = Count + 1
                    End If
                Next
                ' If OpenDB fails, nothing is written and no message is shown.
                Rst.CloseDB()
                MsgBox("成功更新商品表里的  " & Count & " 条记录！")
            End If
        End If
    End Sub
    Private Sub ReferDaysTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ReferDaysTextBox.KeyPress
        ' Every key is rejected by default and is only let through by the branches below.
        e.Handled = True
        ' The pattern matches a digit or a dot, and &H8 is backspace. A dot is refused when the
        ' text is empty or already has one: "." into an empty box is rejected, "12" becomes "12.",
        ' and "1.2" refuses a second dot.
        If Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") OrElse Asc(e.KeyChar) = &H8 Then
            If (e.KeyChar = ".") And ((InStr(sender.Text, ".") > 0) Or (sender.Text = "")) Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            ' A minus sign is accepted only while the box is empty; these checks look at the whole
            ' Text, not at the caret position or selection.
            If (e.KeyChar = "-") And (sender.Text = "") Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills ListOutComboBox with one entry per outbound list, keyed by the list ID and labelled
    ''' with the list code, operator, seller, time and remark. Unchecking the box leaves the entries
    ''' in place.
    ''' </summary>
    Private Sub ByListCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByListCheckBox.CheckedChanged
        If ByListCheckBox.Checked = True Then
            ListOutComboBox.Items.Clear()
            ListOutComboBox.Text = ""

            Dim Rst As ClassData
            Rst = New ClassData
            If Rst.OpenDB = True Then
                Dim ListDs As DataSet
                ' Users passing the role check see every list; others see only lists whose
                ' CreatorID equals their own UserID.
                If RoleCheck(UserLevel, "ByCreatorCheckBox") Then
                    ListDs = Rst.GetDateSet("select distinct A.ID as 出库单号,A.RecordTime as 出库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SellerID as 代理商ID,C.MyName as 代理商名称,C.ContactName as 代理商联系人,E.ClassName as 代理商类别,A.MyDescribe as 库单备注 from ((ProductOutList A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SellerMain C Left Join SellerClass E On C.ClassID=E.ClassID) On A.SellerID=C.ID) order by A.ID Desc", "ProductOutList")
                Else
                    ListDs = Rst.GetDateSet("select distinct A.ID as 出库单号,A.RecordTime as 出库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SellerID as 代理商ID,C.MyName as 代理商名称,C.ContactName as 代理商联系人,E.ClassName as 代理商类别,A.MyDescribe as 库单备注 from ((ProductOutList A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SellerMain C Left Join SellerClass E On C.ClassID=E.ClassID) On A.SellerID=C.ID) where A.CreatorID= " & UserID & " order by A.ID Desc", "ProductOutList")
                End If
                Dim Row As DataRow
                For Each Row In ListDs.Tables("ProductOutList").Rows
                    ' The label starts with "O-", the year of the record time and the list ID
                    ' passed through PLIDStringFormat with 8. Operator, seller, time and remark
                    ' parts follow, separated by "|".
                    ListOutComboBox.Items.Add(New item(Row("出库单号").ToString, "O-" & CDate(Row("出库时间").ToString).Year & "-" & PLIDStringFormat(Row("出库单号"), 8) & "|" & Row("操作员类别") & "-" & Row("操作员") & "-" & Row("操作员姓名") & "|" & Row("代理商类别") & "-" & Row("代理商名称") & "-" & Row("代理商联系人") & " |" & CDate(Row("出库时间").ToString) & "|" & Row("库单备注") & ""))
                Next
                Rst.CloseDB()
            End If
        End If
    End Sub

    Private Sub ByProductClassCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ByProductClassCheckBox.CheckedChanged
        ' Top-level classes (ParentID=0) are loaded on the first toggle only, through the shared
        ' Obj connection. IsLoadClass is set only after OpenDB succeeds, so a failed open is
        ' retried on the next toggle.
        If IsLoadClass = False Then
            ClassComboBox.Items.Clear()
            If Obj.OpenDB = True Then
                LoadClassComboBox("select * from ProductClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
                Obj.CloseDB()
                IsLoadClass = True
            End If
        End If
    End Sub
    Private Sub ByCreatorCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ByCreatorCheckBox.CheckedChanged
        ' Loading happens on the first toggle in either direction; this handler does not set
        ' IsLoadCreator itself.
        If IsLoadCreator = False Then
            LoadCreator(0)
        End If
    End Sub

    Private Sub BySellerCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BySellerCheckBox.CheckedChanged
        ' Sellers follow the same pattern; IsLoadSeller is not set here.
        If IsLoadSeller = False Then
            LoadSeller(0)
        End If
    End Sub
    ''' <summary>
    ''' Deletes from the grid's bound table every row whose in-price is zero or negative, then calls
    ''' ProductCount.
    ''' </summary>
    Private Sub DelAbnormalInPriceRecordButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelAbnormalInPriceRecordButton.Click
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If
        ds.Tables("ProductOut").DefaultView.Sort = ""  '首先使用sort方法正序排列  
        Dim Count, i As Integer
        Dim JCount As Integer = 0
        ' Count is the index of the last row and shrinks with each deletion, because the For bound
        ' is fixed at entry and would otherwise run past the end.
        Count = ProductOutDataGridView.Rows.Count - 1  '最初记录数 
        If ProductOutDataGridView.Rows.Count > 0 Then
            For i = 0 To ProductOutDataGridView.Rows.Count - 1
                If InNumFormat((InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString))) <= 0 Then
                    ProductOutDataGridView.Rows(i).DataBoundItem.Delete()
                    Count = Count - 1
                    ' After a delete, the next row shifts into index i, so i is stepped back to
                    ' test it. Example with in-prices 0, 5, 0: the first row is deleted and i
                    ' returns to 0 for the 5. The last 0 is then deleted, Count reaches 0 and the
                    ' loop exits with JCount = 2.
                    i = i - 1
                    JCount = JCount + 1
                End If
                If i >= Count Then Exit For
            Next
        End If
        MsgBox("成功排除  " & JCount & " 条记录！")
        ProductCount()
    End Sub
    ''' <summary>
    ''' Collapses the grid to one row per outbound list number and writes each row's share of the
    ''' overall quantity, amount and profit.
    ''' </summary>
    Private Sub ByListCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByListCountButton.Click
        If ProductOutDataGridView.Rows.Count <= 0 Then
            MsgBox("当前没有出库的商品记录！")
            Exit Sub
        End If
        ds.Tables("ProductOut").DefaultView.Sort = ""  '首先使用sort方法正序排列  
        Dim Count, i, J, YY As Integer
        Count = ProductOutDataGridView.Rows.Count - 1  '最初记录数 
        If ProductOutDataGridView.Rows.Count > 0 Then
            ' Totals are taken over all rows before merging, so the percentages below are shares
            ' of the whole loaded set.
            Dim AllProductAllNum, AllProductAllPrice, AllProductAllEarn As Decimal
            AllProductAllEarn = 0
            AllProductAllNum = 0
            AllProductAllPrice = 0
            For i = 0 To ProductOutDataGridView.Rows.Count - 1
                AllProductAllNum = AllProductAllNum + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                AllProductAllEarn = AllProductAllEarn + (InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) - InNumFormat((InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString)))) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
                AllProductAllPrice = AllProductAllPrice + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
            Next
            ' Zero totals become 0.01 so the percentage divisions cannot divide by zero.
            If AllProductAllEarn = 0 Then AllProductAllEarn = 0.01
            If AllProductAllNum = 0 Then AllProductAllNum = 0.01
            If AllProductAllPrice = 0 Then AllProductAllPrice = 0.01
            ' Each row i is compared with the rows above it; the first earlier row J with the same
            ' list number is the surviving row for that list and absorbs row i.
            For i = 1 To ProductOutDataGridView.Rows.Count - 1
                For J = 0 To i - 1
                    If ProductOutDataGridView.Rows(i).Cells("出库单号").Value.ToString = ProductOutDataGridView.Rows(J).Cells("出库单号").Value.ToString Then
                        ProductOutDataGridView.Rows(J).Cells("小计").Value = ProductOutDataGridView.Rows(J).Cells("小计").Value + ProductOutDataGridView.Rows(i).Cells("小计").Value

                        ' In-price and out-price become quantity-weighted averages, computed
                        ' before J's quantity is increased. Example: J has 2 at in-price 10 and i
                        ' has 3 at 20, giving (2*10 + 3*20) / 5 = 16.
                        ProductOutDataGridView.Rows(J).Cells("入库价").Value = (InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库数量").Value) * InNumFormat((InNumFormat(ProductOutDataGridView.Rows(J).Cells("入库价").Value.ToString))) + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value) * InNumFormat((InNumFormat(ProductOutDataGridView.Rows(i).Cells("入库价").Value.ToString)))) / (InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库数量").Value) + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value))
                        ProductOutDataGridView.Rows(J).Cells("出库价").Value = (InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库数量").Value) * InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库价").Value) + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value)) / (InNumFormat(ProductOutDataGridView.Rows(J).Cells("出库数量").Value) + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value))

                        ProductOutDataGridView.Rows(J).Cells("出库数量").Value = ProductOutDataGridView.Rows(J).Cells("出库数量").Value + ProductOutDataGridView.Rows(i).Cells("出库数量").Value
                        ' Deleting row i shifts the next row into its place, so i is stepped back
                        ' and Count lowered, as in the deletion handler.
                        ProductOutDataGridView.Rows(i).DataBoundItem.Delete()
                        Count = Count - 1
                        i = i - 1
                        Exit For
                    End If
                Next
                If i >= Count Then Exit For
            Next
            ' Product-level columns are zeroed because a merged row no longer describes one
            ' product; zeroing 商品ID also keeps these rows out of the minimum-stock update.
            For YY = 0 To ProductOutDataGridView.Rows.Count - 1
                ProductOutDataGridView.Rows(YY).Cells("商品出库ID").Value = 0
                ProductOutDataGridView.Rows(YY).Cells("商品ID").Value = 0
                ProductOutDataGridView.Rows(YY).Cells("条形码").Value = 0
                ProductOutDataGridView.Rows(YY).Cells("商品名称").Value = 0
                ProductOutDataGridView.Rows(YY).Cells("商品品牌").Value = 0
                ProductOutDataGridView.Rows(YY).Cells("商品型号").Value = 0
                ProductOutDataGridView.Rows(YY).Cells("商品规格").Value = 0
                ProductOutDataGridView.Rows(YY).Cells("现在入库价").Value = 0
                ProductOutDataGridView.Rows(YY).Cells("类别ID").Value = 0
                ProductOutDataGridView.Rows(YY).Cells("类别名称").Value = 0
                ProductOutDataGridView.Rows(YY).Cells("单位").Value = "总件"
                ProductOutDataGridView.Rows(YY).Cells("是否有效").Value = 0

                ' The description column is reused to hold the merged row's profit, (out-price -
                ' in-price) * quantity.
                ProductOutDataGridView.Rows(YY).Cells("商品描述").Value = (InNumFormat(ProductOutDataGridView.Rows(YY).Cells("出库价").Value.ToString) - InNumFormat((InNumFormat(ProductOutDataGridView.Rows(YY).Cells("入库价").Value.ToString)))) * InNumFormat(ProductOutDataGridView.Rows(YY).Cells("出库数量").Value.ToString)

                ' Example: a row with 5 of 20 total units shows 25% as its quantity share; the
                ' amount share divides the summed 小计 by the total out amount.
                ProductOutDataGridView.Rows(YY).Cells("商品出库备注").Value = "当前单出库数量占当前总数量百分比为：" & InNumFormat(ProductOutDataGridView.Rows(YY).Cells("出库数量").Value.ToString) / AllProductAllNum * 100 & "%  出库金额占当前总金额百分比为：" & InNumFormat(ProductOutDataGridView.Rows(YY).Cells("小计").Value.ToString) / AllProductAllPrice * 100 & "% 当前利润为：" & (InNumFormat(ProductOutDataGridView.Rows(YY).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(YY).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(YY).Cells("出库数量").Value.ToString) & "元 利润占当前总利润百分比为：" & ((InNumFormat(ProductOutDataGridView.Rows(YY).Cells("出库价").Value.ToString) - InNumFormat(InNumFormat(ProductOutDataGridView.Rows(YY).Cells("入库价").Value.ToString))) * InNumFormat(ProductOutDataGridView.Rows(YY).Cells("出库数量").Value.ToString) / AllProductAllEarn) * 100 & "%"
                ProductOutDataGridView.Rows(YY).Cells("组成分解深度").Value = 0
                ProductOutDataGridView.Rows(YY).Cells("仓库").Value = 0
            Next
        End If
        ProductCount()
        MsgBox("统计完成！")
    End Sub
End Class

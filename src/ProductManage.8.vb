' Fills a combo box with draft stock-in or stock-out lists, acts as a product picker for the
' in/out management forms, and rewrites product barcodes in bulk. Both draft loaders follow the
' same steps: reset the combo to a single "none" entry with value 0, open the database, pick a
' query by role, add one item per returned row, then close. Picking relies on the shared LastForm
' and LastFormEdit state. A double-click writes the current product ID into the calling form and
' clears that state before closing. FormClosed clears it as well, so a pick that is cancelled
' leaves no stale caller behind.
Partial Public Class ProductManage
    Inherits System.Windows.Forms.Form

    Public Sub LoadInListDraft()
        MakeUpListComboBox.Items.Clear()
        ' The "none" entry with value 0 is added before the database is touched, so it stays
        ' available even when OpenDB fails or the query returns no rows.
        MakeUpListComboBox.Items.Add(New item(0, "无"))
        Dim DS As DataSet
        Dim [MyClass] As New ClassData

        If [MyClass].OpenDB Then
            ' Users who pass the role check see every creator's drafts, while all others see only
            ' drafts whose CreatorID equals UserID.
            If RoleCheck(UserLevel, "ByCreatorCheckBox") Then
                ' Left joins keep drafts whose operator or supplier record is missing, and the
                ' joined columns then come back empty.
                DS = [MyClass].GetDateSet("select distinct A.ID as 入库单号,A.RecordTime as 入库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SupplierID as 供应商ID,C.MyName as 供应商名称,C.ContactName as 供应商联系人,E.ClassName as 供应商类别,A.MyDescribe as 库单备注 from ((ProductInListDraft A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SupplierMain C Left Join SupplierClass E On C.ClassID=E.ClassID) On A.SupplierID=C.ID) order by A.ID Desc", "ProductInListDraft")
            Else
                DS = [MyClass].GetDateSet("select distinct A.ID as 入库单号,A.RecordTime as 入库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SupplierID as 供应商ID,C.MyName as 供应商名称,C.ContactName as 供应商联系人,E.ClassName as 供应商类别,A.MyDescribe as 库单备注 from ((ProductInListDraft A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SupplierMain C Left Join SupplierClass E On C.ClassID=E.ClassID) On A.SupplierID=C.ID) where A.CreatorID= " & UserID & " order by A.ID Desc", "ProductInListDraft")
            End If
            Dim DRow As DataRow

            For Each DRow In DS.Tables("ProductInListDraft").Rows
                ' The item value is the draft ID as text. The display text is "(D)I-", the record
                ' year, the ID formatted by PLIDStringFormat to 8, then the operator, supplier,
                ' full record time and remark, separated by "|".
                MakeUpListComboBox.Items.Add(New item(DRow.Item("入库单号").ToString, "(D)I-" & Year(DRow.Item("入库时间").ToString) & "-" & PLIDStringFormat(DRow.Item("入库单号"), 8) & "|" & DRow.Item("操作员类别") & "-" & DRow.Item("操作员") & "-" & DRow.Item("操作员姓名") & "|" & DRow.Item("供应商类别") & "-" & DRow.Item("供应商名称") & "-" & DRow.Item("供应商联系人") & " |(" & CDate(DRow.Item("入库时间").ToString) & "|" & DRow.Item("库单备注") & ")"))
            Next
            ' CloseDB runs only on the branch where OpenDB succeeded.
            [MyClass].CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors LoadInListDraft for outbound drafts, with the seller tables in place of the supplier
    ''' tables and the prefix "(D)O-".
    ''' </summary>
    Public Sub LoadOutListDraft()

        MakeUpListComboBox.Items.Clear()
        MakeUpListComboBox.Items.Add(New item(0, "无"))
        Dim DS As DataSet
        Dim [MyClass] As New ClassData

        If [MyClass].OpenDB Then
            If RoleCheck(UserLevel, "ByCreatorCheckBox") Then
                DS = [MyClass].GetDateSet("select distinct A.ID as 出库单号,A.RecordTime as 出库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SellerID as 代理商ID,C.MyName as 代理商名称,C.ContactName as 代理商联系人,E.ClassName as 代理商类别,A.MyDescribe as 库单备注 from ((ProductOutListDraft A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SellerMain C Left Join SellerClass E On C.ClassID=E.ClassID) On A.SellerID=C.ID) order by A.ID Desc", "ProductOutListDraft")
            Else
                DS = [MyClass].GetDateSet("select distinct A.ID as 出库单号,A.RecordTime as 出库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SellerID as 代理商ID,C.MyName as 代理商名称,C.ContactName as 代理商联系人,E.ClassName as 代理商类别,A.MyDescribe as 库单备注 from ((ProductOutListDraft A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SellerMain C Left Join SellerClass E On C.ClassID=E.ClassID) On A.SellerID=C.ID) where A.CreatorID= " & UserID & " order by A.ID Desc", "ProductOutListDraft")
            End If
            Dim DRow As DataRow

            For Each DRow In DS.Tables("ProductOutListDraft").Rows
                MakeUpListComboBox.Items.Add(New item(DRow.Item("出库单号").ToString, "(D)O-" & Year(DRow.Item("出库时间").ToString) & "-" & PLIDStringFormat(DRow.Item("出库单号"), 8) & "|" & DRow.Item("操作员类别") & "-" & DRow.Item("操作员") & "-" & DRow.Item("操作员姓名") & "|" & DRow.Item("代理商类别") & "-" & DRow.Item("代理商名称") & "-" & DRow.Item("代理商联系人") & " |(" & CDate(DRow.Item("出库时间").ToString) & "|" & DRow.Item("库单备注") & ")"))
            Next
            [MyClass].CloseDB()
        End If
    End Sub

    Private Sub ProductClassManageShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductClassManageShowButton.Click
        ' Records that the class form was opened from here in edit mode. ShowDialog blocks until
        ' that form closes.
        LastClassForm = "ProductManage"
        LastClassFormEdit = True
        ProductClassManage.ShowDialog()
    End Sub

    Private Sub ProductDataGridView_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ProductDataGridView.MouseDoubleClick
        If ProductDataGridView.RowCount <= 0 Then
            Exit Sub
        End If
        ' The first cell of the current row, the product ID, is copied only when ProductInManage
        ' or ProductOutManage opened this form in edit mode.
        If LastForm = "ProductInManage" And LastFormEdit = True Then
            ProductInManage.ByProductIDTextBox.Text = Convert.ToInt32(InNumFormat(ProductDataGridView.CurrentRow.Cells(0).Value.ToString))
        End If
        If LastForm = "ProductOutManage" And LastFormEdit = True Then
            ProductOutManage.ByProductIDTextBox.Text = Convert.ToInt32(InNumFormat(ProductDataGridView.CurrentRow.Cells(0).Value.ToString))
        End If
        ' Outside edit mode a double-click changes nothing and the form stays open.
        If LastFormEdit = True Then
            LastForm = ""
            LastFormEdit = False
            Me.Close()
        End If
    End Sub

    Private Sub ProductManage_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Resets the shared state when the form is closed without a pick, so the next opening does
        ' not write into an old caller.
        If LastFormEdit = True Then
            LastForm = ""
            LastFormEdit = False
        End If
        Me.Dispose()
    End Sub

    Private Sub ReFreshBarcodeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReFreshBarcodeButton.Click
        If ProductDataGridView.Rows.Count <= 0 Then
            MsgBox("当前商品表没有商品要更新！")
            Exit Sub
        End If
        If MessageBox.Show("确定批量更新当前商品表条形码？按自动创建规则（'C'+商品类ID+'ID'+商品ID）。", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
            Dim [MyClass] As New ClassData
            If [MyClass].OpenDB Then
                Dim xxx As Integer = 0
                Dim m As Integer
                For m = 0 To ProductDataGridView.Rows.Count - 1
                    ' The barcode is built inside SQL from the row's own ClassID and ID. For
                    ' example, ClassID 3 with ID 15 gives "C3ID15". One update is issued per grid
                    ' row.
                    Dim ExecuteStr As String = "update ProductMain set Barcode='C'&ClassID&'ID'&ID where ID=" & InNumFormat(CInt(ProductDataGridView.Rows(m).Cells("商品ID").Value.ToString)) & ""
                    [MyClass].ExecuteCommand(ExecuteStr)
                    ' The counter counts grid rows with a nonzero product ID, not rows the update
                    ' actually changed.
                    If ProductDataGridView.Rows(m).Cells("商品ID").Value <> 0 Then xxx = xxx + 1
                Next
                [MyClass].CloseDB()
                ' The success message appears only when the database opened.
                MsgBox("成功更新商品表里的  " & xxx & " 条记录！")
            End If
        End If
    End Sub

End Class

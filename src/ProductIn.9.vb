' Builds a drop-down of outbound stock lists from the database and opens related management
' dialogs from this form. LoadListOut clears the combo box and refills it with one item per list.
' Users passing the "ByCreatorCheckBox" role check see every list; others see only their own. Most
' dialog buttons set shared flags naming this form before opening their dialog modally.
Partial Public Class ProductIn
    Inherits System.Windows.Forms.Form

    Sub LoadListOut()
        '加载出库表到下拉框
        ListOutComboBox.Items.Clear()
        Dim dsListOut As DataSet
        Dim xdListOut As DataRow
        Dim oListOut As New ClassData
        ' The combo box is already cleared, so a failed open leaves it empty.
        If oListOut.OpenDB() = True Then
            If ModFunction.RoleCheck(UserLevel, "ByCreatorCheckBox") Then
                dsListOut = oListOut.GetDateSet("select distinct A.ID as 出库单号,A.RecordTime as 出库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SellerID as 代理商ID,C.MyName as 代理商名称,C.ContactName as 代理商联系人,E.ClassName as 代理商类别,A.MyDescribe as 库单备注 from ((ProductOutList A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SellerMain C Left Join SellerClass E On C.ClassID=E.ClassID) On A.SellerID=C.ID) order by A.ID Desc", "ProductOutList")
            Else
                ' UserID is concatenated straight into the SQL, so only lists whose CreatorID
                ' equals the current user are returned.
                dsListOut = oListOut.GetDateSet("select distinct A.ID as 出库单号,A.RecordTime as 出库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SellerID as 代理商ID,C.MyName as 代理商名称,C.ContactName as 代理商联系人,E.ClassName as 代理商类别,A.MyDescribe as 库单备注 from ((ProductOutList A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SellerMain C Left Join SellerClass E On C.ClassID=E.ClassID) On A.SellerID=C.ID) where A.CreatorID= " & UserID & " order by A.ID Desc", "ProductOutList")
            End If
            ' The table name must match the one passed to GetDateSet above.
            For Each xdListOut In dsListOut.Tables("ProductOutList").Rows
                ' The item value is the list ID. The text is "O-", the record year and the
                ' formatted ID, then pipe-separated operator, seller, record time and remark.
                Me.ListOutComboBox.Items.Add(New item(xdListOut.Item("出库单号").ToString, "O-" & CDate(xdListOut.Item("出库时间").ToString).Year & "-" & PLIDStringFormat(xdListOut.Item("出库单号"), 8) & "|" & xdListOut.Item("操作员类别") & "-" & xdListOut.Item("操作员") & "-" & xdListOut.Item("操作员姓名") & "|" & xdListOut.Item("代理商类别") & "-" & xdListOut.Item("代理商名称") & "-" & xdListOut.Item("代理商联系人") & " |" & CDate(xdListOut.Item("出库时间").ToString) & "|" & xdListOut.Item("库单备注") & ""))
            Next
            ' CloseDB is reached only when OpenDB succeeded.
            oListOut.CloseDB()
        End If
    End Sub
    '供应商管理按钮外部池
    Private Sub SupplierManageShowButton_Click(sender As Object, e As EventArgs) Handles SupplierManageShowButton.Click
        '调出供应商管理窗体
        LastForm = "ProductIn"
        '返回后,不刷新数据
        LastFormEdit = True
        ' The flags are set before ShowDialog, which blocks until the dialog closes, so the dialog
        ' can read them.
        SupplierManage.ShowDialog()
    End Sub
    '用户管理按钮外部池
    Private Sub UserManageShowButton_Click(sender As Object, e As EventArgs) Handles UserManageShowButton.Click
        '调出用户管理窗体
        LastForm = "ProductIn"
        '返回后,不刷新数据
        LastFormEdit = True
        UserManage.ShowDialog()
    End Sub
    '商品大类管理按钮外部池
    Private Sub ProductClassManageShowButton_Click(sender As Object, e As EventArgs) Handles ProductClassManageShowButton.Click
        '调出商品大类管理窗体
        LastClassForm = "ProductIn"
        '返回后,不刷新数据
        LastClassFormEdit = True
        ' The class dialog uses its own LastClassForm pair of flags.
        ProductClassManage.ShowDialog()
    End Sub
    '商品管理按钮外部池
    Private Sub ProductManageShowButton_Click(sender As Object, e As EventArgs) Handles ProductManageShowButton.Click
        '调出商品管理窗体
        ProductManage.ShowDialog()
    End Sub
End Class

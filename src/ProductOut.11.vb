' Fills the stock-in combo box with one entry per ProductInList record and opens related
' management dialogs from this form. LoadListIn opens a ClassData connection and queries each
' receipt joined to its operator, supplier and their classes, newest ID first. It adds the items
' and then closes the connection; if OpenDB fails, the list is simply left empty. The Class, User
' and Seller buttons first set the shared LastClassForm or LastForm and edit flags, then show the
' dialog modally.
Partial Public Class ProductOut
    Inherits System.Windows.Forms.Form

    Sub LoadListIn()
        ' The list is cleared first, so reloading never duplicates entries even when the database
        ' cannot be opened.
        ListInComboBox.Items.Clear()
        Dim MyData As New ClassData
        Dim DS As DataSet
        If MyData.OpenDB() Then
            ' Users who pass the "ByCreatorCheckBox" role check see every receipt; all others see
            ' only the receipts whose CreatorID equals UserID.
            If ModFunction.RoleCheck(UserLevel, "ByCreatorCheckBox") Then
                DS = MyData.GetDateSet("select distinct A.ID as 入库单号,A.RecordTime as 入库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SupplierID as 供应商ID,C.MyName as 供应商名称,C.ContactName as 供应商联系人,E.ClassName as 供应商类别,A.MyDescribe as 库单备注 from ((ProductInList A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SupplierMain C Left Join SupplierClass E On C.ClassID=E.ClassID) On A.SupplierID=C.ID) order by A.ID Desc", "ProductInList")
            Else
                DS = MyData.GetDateSet("select distinct A.ID as 入库单号,A.RecordTime as 入库时间,A.CreatorID as 操作员ID,B.UserName as 操作员,B.ContactName as 操作员姓名,D.ClassName as 操作员类别,A.SupplierID as 供应商ID,C.MyName as 供应商名称,C.ContactName as 供应商联系人,E.ClassName as 供应商类别,A.MyDescribe as 库单备注 from ((ProductInList A left join (UserMain  B left join UserClass D On B.ClassID=D.ClassID) On A.CreatorID=B.ID) Left Join (SupplierMain C Left Join SupplierClass E On C.ClassID=E.ClassID) On A.SupplierID=C.ID) where A.CreatorID= " & UserID & " order by A.ID Desc", "ProductInList")
            End If
            Dim Row As DataRow
            For Each Row In DS.Tables("ProductInList").Rows
                ' The ID is the item key; the text reads "I-year-ID|operator class-name-full
                ' name|supplier class-name-contact |time|remark", with the ID padded to 8 by
                ' PLIDStringFormat.
                ListInComboBox.Items.Add(New item(Row.Item("入库单号").ToString, "I-" & CDate(Row.Item("入库时间").ToString).Year & "-" & ModFunction.PLIDStringFormat(Row.Item("入库单号"), 8) & "|" & Row.Item("操作员类别") & "-" & Row.Item("操作员") & "-" & Row.Item("操作员姓名") & "|" & Row.Item("供应商类别") & "-" & Row.Item("供应商名称") & "-" & Row.Item("供应商联系人") & " |" & CDate(Row.Item("入库时间").ToString) & "|" & Row.Item("库单备注") & ""))
            Next
            MyData.CloseDB()
        End If
    End Sub
    Private Sub ProductClassManageShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductClassManageShowButton.Click
        LastClassForm = "ProductOut"
        LastClassFormEdit = True
        ProductClassManage.ShowDialog()
    End Sub

    Private Sub ProductManageShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductManageShowButton.Click
        ProductManage.ShowDialog()
    End Sub
    Private Sub UserManageShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserManageShowButton.Click
        LastForm = "ProductOut"
        LastFormEdit = True
        UserManage.ShowDialog()
    End Sub
    Private Sub SellerManageShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SellerManageShowButton.Click
        LastForm = "ProductOut"
        LastFormEdit = True
        SellerManage.ShowDialog()
    End Sub
End Class

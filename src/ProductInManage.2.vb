' A stock-in management form that queries stock-in records and revokes them. The checkboxes and
' combo boxes on the form become SQL conditions on a join of each record with its product, class,
' list, operator and supplier. The result is loaded into the shared ds data set and bound to the
' grid, and ProductCount then totals whatever rows the grid shows. Revoking walks those same grid
' rows, so a query must come first. For each still-valid row it invalidates the record in the
' database, subtracts its quantity from the matching stock column and marks the grid cell invalid.
Partial Public Class ProductInManage
    Inherits System.Windows.Forms.Form

    Private Sub ProductInManage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf

        Me.Icon = New Icon(Windows.Forms.Application.StartupPath & "\ZalmeLia.ico")
        IsLoadList = False
        IsLoadClass = False
        IsLoadSupplier = False
        IsLoadCreator = False

        ByDateCheckBox.Checked = True
        ' With the placeholder new row switched off, Rows.Count counts only data rows. That
        ' matters because ProductCount and the revoke loop call .Value.ToString on every row's
        ' cells, and the placeholder row's empty cells would fail there.
        ProductInDataGridView.AllowUserToAddRows = False


        StoreTypeComboBox.Items.Clear()
        Dim n As Integer
        ' Each item's value is its position in the list. For example, two store names give item 0
        ' for the main store, items 1 and 2 for the named stores, and the total item after them.
        Dim DefaultArray = Split(ModFunction.InStringFormat(Modcon.StoreTypeArray), "|")
        StoreTypeComboBox.Items.Add(New item("0", "库存(主)"))
        For n = 0 To UBound(DefaultArray)
            StoreTypeComboBox.Items.Add(New item(n + 1, "库存" & (n + 1).ToString & "(" & DefaultArray(n).ToString & ")"))
        Next
        ' When the loop ends, n equals UBound+1, so the total item gets UBound+2; with two names
        ' that is 3. ShowButton treats any value above UBound+1 as "no store filter".
        StoreTypeComboBox.Items.Add(New item(n + 1, "库存(总)"))
        ' SelectedIndex is a list position, so the default store type must fall between 0 and the
        ' item count minus one.
        StoreTypeComboBox.SelectedIndex = ModFunction.InNumFormat(Modcon.DefaultStoreType)


        ' Enabling a button here only governs the UI. RevokeButton is enabled for SuperManage, but
        ' its click handler separately requires ProductInManage, so the user needs both roles to
        ' revoke.
        RevokeButton.Enabled = ModFunction.RoleCheck(Modcon.UserLevel, "SuperManage")
        SelectRevokeButton.Enabled = ModFunction.RoleCheck(Modcon.UserLevel, "SuperManage")
        EditButton.Enabled = ModFunction.RoleCheck(Modcon.UserLevel, "ProductInManage")
        EditListAccessDescribeButton.Enabled = ModFunction.RoleCheck(Modcon.UserLevel, "ProductInManageDescribeEdit")
        EditAllListAccessDescribeButton.Enabled = ModFunction.RoleCheck(Modcon.UserLevel, "ProductInManage")
        ByCreatorCheckBox.Enabled = ModFunction.RoleCheck(Modcon.UserLevel, "ByCreatorCheckBox")
        CreatorComboBox.Enabled = ModFunction.RoleCheck(Modcon.UserLevel, "CreatorComboBox")
        ByCreatorCountButton.Enabled = ModFunction.RoleCheck(Modcon.UserLevel, "ByCreatorCountButton")
        UserManageShowButton.Enabled = ModFunction.RoleCheck(Modcon.UserLevel, "UserManage")
        RefreshCreatorButton.Enabled = ModFunction.RoleCheck(Modcon.UserLevel, "SuperManage")
        RefreshSupplierButton.Enabled = ModFunction.RoleCheck(Modcon.UserLevel, "SuperManage")
        ReFreshProductMaxStoreNumButton.Enabled = ModFunction.RoleCheck(Modcon.UserLevel, "SuperManage")


        Me.Text = "商品入库管理" & "-" & Modcon.CompanyName & "-" & Modcon.SoftInfo
    End Sub


    '###################################################################################################################
    Private Sub LoadClassComboBox(ByVal StrSql As String, ByVal HeadStr As String)
        ' Builds the class tree depth-first: each row is added and then its children are loaded by
        ' ParentID before its next sibling. A query with no rows ends that branch.
        Dim Node As String
        Dim NodeHead As String = HeadStr
        Dim Dt As DataTable = Obj.GetDateSetNoName(StrSql).Tables(0)
        Dim n As Integer
        If Dt.Rows.Count = 0 Then
        Else
            For n = 0 To Dt.Rows.Count - 1
                ' The last sibling gets ┗ and its children are indented with blanks; other
                ' siblings get ┣ and their children carry a ┃ guide. For two top classes A and B,
                ' A shows as ┣A with children prefixed ┃, and B shows as ┗B with children prefixed
                ' by two spaces.
                If n = Dt.Rows.Count - 1 Then
                    Node = "┗"
                    NodeHead = HeadStr & "  "
                Else
                    Node = "┣"
                    NodeHead = HeadStr & "┃"
                End If

                ClassComboBox.Items.Add(New item(Dt.Rows(n).Item("ClassID").ToString, HeadStr & Node & Dt.Rows(n).Item("ClassName").ToString))
                LoadClassComboBox("select * from ProductClass where ParentID=" & ModFunction.InNumFormat(Val(Dt.Rows(n).Item("ClassID").ToString)) & " Order By InOrder,ClassName,ClassID", NodeHead)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Has no body, so changing the start date doesn't requery; the date filter applies only on
    ''' ShowButton.
    ''' </summary>
    Private Sub ByDateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByDateTimePicker1.ValueChanged
    End Sub

    Private Sub ShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowButton.Click
        ' The Chinese column aliases are the cell names ProductCount and RevokeButton look up, so
        ' renaming one breaks them. "where A.ID>0" lets every later filter begin with And.
        Dim Sql As String = "select distinct A.ID as 商品入库ID,A.ProductID as 商品ID,B.Barcode as 条形码,B.MyName as 商品名称,B.ClassID as 类别ID,C.ClassName as 类别名称,B.Brand as 商品品牌,B.Model as 商品型号,B.Standard as 商品规格,B.PriceIn as 现在入库价,A.InPrice as 入库价,A.InNum as 入库数量,B.Unit as 单位,A.InPrice*A.InNum as 小计,A.ProductInListID as 入库单号,A.RecordTime as 入库日期,D.CreatorID as 操作员ID,E.UserName as 操作员,E.ContactName as 操作员姓名,G.ClassName as 操作员类别,D.SupplierID as 供应商ID,F.MyName as 供应商,F.ContactName as 供应商联系人,H.ClassName as 供应商类别,A.IsValid as 是否有效,A.MakeUpLevel as 组成分解级数,A.MakeUpLevelDepth as 组成分解深度,B.MyDescribe as 商品描述,A.MyDescribe as 商品入库备注,D.MyDescribe as 库单备注,A.StoreType as 仓库 from (ProductIn A Left join (ProductMain B left join ProductClass C On B.ClassID=C.ClassID) On A.ProductID=B.ID) Left join ((ProductInList D Left join (UserMain E Left Join UserClass G On E.ClassID=G.ClassID) On D.CreatorID=E.ID) Left join (SupplierMain F Left Join SupplierClass H On F.ClassID=H.ClassID) On D.SupplierId=F.ID) On A.ProductInListID=D.ID where A.ID>0 "
        Dim WhereStr As String = ""
        ' Statuses 1 and 2 are always shown. Status 0 is added by IsValidCheckBox, and 8 and 9 are
        ' added by MakeUpCheckBox.
        WhereStr = " A.IsValid=1 or A.IsValid=2 "

        If IsValidCheckBox.Checked = True Then WhereStr += " or A.IsValid=0 "
        If MakeUpCheckBox.Checked = True Then WhereStr += " or A.IsValid=8 or A.IsValid=9 "
        ' The parentheses keep the ORs from binding across the And conditions. InNum>0 drops zero
        ' and negative entries.
        Sql = Sql + " And (" + WhereStr + ") And A.InNum>0 "

        If ByDateCheckBox.Checked = True Then
            ' Both branches build the same range and differ only in the date delimiter. The range
            ' runs from midnight of the start date to the last second of the end date.
            If Modcon.SoftVersion = True Then
                Sql = Sql + " And A.RecordTime Between '" & ByDateTimePicker1.Value.ToString("yyyy-MM-dd '00:00:00'") + "' and '" & ByDateTimePicker2.Value.ToString("yyyy-MM-dd '23:59:59'") + "'"
            Else
                Sql = Sql + " And A.RecordTime Between #" & ByDateTimePicker1.Value.ToString("yyyy-MM-dd '00:00:00'") + "# and #" & ByDateTimePicker2.Value.ToString("yyyy-MM-dd '23:59:59'") + "#"
            End If
        End If
        ' A filter whose checkbox is ticked but which has no selected item adds nothing to the
        ' query.
        If ByListCheckBox.Checked = True Then
            If ListInComboBox.SelectedIndex = -1 Then
            Else
                Dim aa As item = TryCast(ListInComboBox.Items(ListInComboBox.SelectedIndex), item)
                If aa Is Nothing = False Then
                    Sql = Sql + " And A.ProductInListID=" & ModFunction.InNumFormat(CType(aa.value, Integer)) & ""
                End If
            End If
        End If

        If ByProductClassCheckBox.Checked = True Then
            If ClassComboBox.SelectedIndex = -1 Then
            Else
                Dim aa As item = TryCast(ClassComboBox.Items(ClassComboBox.SelectedIndex), item)
                If aa Is Nothing = False Then
                    Sql = Sql + " And B.ClassID= " & CType(aa.value, Integer) & " "
                End If
            End If
        End If

        ' A user without the ByCreatorCheckBox role is always restricted to their own records,
        ' whatever the checkbox state.
        If ModFunction.RoleCheck(Modcon.UserLevel, "ByCreatorCheckBox") = True Then
            If ByCreatorCheckBox.Checked = True Then
                If CreatorComboBox.SelectedIndex = -1 Then
                Else
                    Dim aa As item = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
                    If aa Is Nothing = False Then
                        Sql = Sql + " And D.CreatorID= " & CType(aa.value, Integer) & " "
                    End If
                End If
            End If
        Else
            Sql += " And D.CreatorID= " & Modcon.UserID & " "
        End If


        If BySupplierCheckBox.Checked = True Then
            If SupplierComboBox.SelectedIndex = -1 Then
            Else
                Dim aa As item = TryCast(SupplierComboBox.Items(SupplierComboBox.SelectedIndex), item)
                If aa Is Nothing = False Then
                    Sql = Sql + " And D.SupplierID= " & CType(aa.value, Integer) & " "
                End If
            End If
        End If

        If ByProductIDCheckBox.Checked = True Then
            ' An empty ID box adds no condition. The KeyPress handler lets only digits and
            ' Backspace into this box.
            If ByProductIDTextBox.Text.Trim = "" Or ByProductIDTextBox.Text.Trim = Nothing Then
            Else
                Sql = Sql + " And A.ProductID=" & ModFunction.InNumFormat(ByProductIDTextBox.Text.Trim) & ""
            End If
        End If

        ' The condition is added even when the box is empty, and then it matches only empty
        ' barcodes.
        If ByBarcodeCheckBox.Checked = True Then Sql = Sql + " And B.Barcode='" & ModFunction.InStringFormat(ByBarcodeTextBox.Text.Trim) & "'"

        If ByProductNameCheckBox.Checked = True Then
            Dim n As Integer = 0
            Dim AddSql As String = ""
            ' Splits on single spaces, and each word adds its own And group over seven text
            ' columns, so every word must appear in at least one column. For example, "red pen"
            ' yields two groups.
            Dim SplitStr As Array = Split(ByProductNameTextBox.Text.Trim, " ")
            For n = 0 To UBound(SplitStr)
                AddSql = AddSql & " And (B.MyName like '%" & ModFunction.CommonReplace(SplitStr(n)) & "%' or B.Brand like '%" & ModFunction.CommonReplace(SplitStr(n)) & "%' or B.Model like '%" & ModFunction.CommonReplace(SplitStr(n)) & "%'  or B.MyDescribe like '%" & ModFunction.CommonReplace(SplitStr(n)) & "%' or B.SearchWord like '%" & ModFunction.CommonReplace(SplitStr(n)) & "%' or A.MyDescribe like '%" & ModFunction.CommonReplace(SplitStr(n)) & "%' or D.MyDescribe like '%" & ModFunction.CommonReplace(SplitStr(n)) & "%')"
            Next
            Sql += AddSql
        End If

        ' A value of 0 or less filters StoreType=0, and a value from 1 to UBound+1 filters that
        ' store. A larger value, which is the total item, adds no store condition; with two names,
        ' values 0 to 2 filter and 3 does not.
        Dim StoreTypeArray = Split(ModFunction.InStringFormat(Modcon.StoreTypeArray), "|")
        Dim StoreTypeNum As Integer = 0
        Dim StoreTypeStr As String = ""
        If StoreTypeComboBox.SelectedIndex = -1 Then
            StoreTypeStr = ""
            StoreTypeNum = 0
        Else
            Dim aa As item = TryCast(StoreTypeComboBox.Items(StoreTypeComboBox.SelectedIndex), item)
            If aa Is Nothing = False Then
                If Math.Ceiling(CInt(aa.value)) <= 0 Then
                    StoreTypeStr = " and A.StoreType=0"
                    StoreTypeNum = 0
                ElseIf Math.Ceiling(CInt(aa.value)) > UBound(StoreTypeArray) + 1 Then
                    StoreTypeStr = ""
                    StoreTypeNum = Math.Ceiling(CInt(aa.value))
                Else
                    StoreTypeStr = " and A.StoreType=" & Math.Ceiling(CInt(aa.value))
                    StoreTypeNum = Math.Ceiling(CInt(aa.value))
                End If
            End If
        End If
        Sql += StoreTypeStr


        ' If the connection fails to open, the grid keeps its previous data, yet ProductCount
        ' still recounts it.
        Dim Cn As New ClassData
        If Cn.OpenDB = True Then
            ds = Cn.GetDateSet(Sql, "ProductIn")
            ProductInDataGridView.DataSource = ds.Tables("ProductIn").DefaultView
            Cn.CloseDB()
        End If

        ProductCount()

    End Sub

    ''' <summary>
    ''' Sums only what the grid shows, including rows already revoked, until the next query.
    ''' </summary>
    Sub ProductCount()
        Dim n As Integer = 0
        Dim ProductNum, Count, ProductAllCount As Decimal
        Dim RowCount As Integer = 0
        ProductNum = 0 : Count = 0 : ProductAllCount = 0
        RowCount = ProductInDataGridView.Rows.Count
        For n = 0 To RowCount - 1
            ' Both the total and each row's subtotal are price times quantity; for example, 2.5 ×
            ' 4 = 10. The recomputed value is written back to the 小计 cell.
            Count += ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("入库价").Value.ToString) * ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString)
            ProductNum += ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString)
            ProductInDataGridView.Rows(n).Cells("小计").Value = ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("入库价").Value.ToString) * ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString)
        Next

        ' The total is published to Modcon.MoneyCount and Modcon.MoneyInPut is reset to 0.
        Modcon.MoneyCount = Count : Modcon.MoneyInPut = 0
        ' RowCount is the number of grid rows, so two entries for one product count as two kinds.
        ProductCountLabel.Text = "共 " & RowCount & " 种  " & ProductNum & " 件    总价格为 " & Count.ToString("￥#,##0.00") & " 元  大写：" & ModFunction.CapitalRMB(Count)
    End Sub

    Private Sub ByProductIDTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByProductIDTextBox.KeyPress
        If (Char.IsDigit(e.KeyChar)) Or e.KeyChar = ChrW(Keys.Back) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub RevokeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RevokeButton.Click
        If ModFunction.RoleCheck(Modcon.UserLevel, "ProductInManage") = False Then
            MsgBox("对不起，权限不足！")
            Exit Sub
        End If

        ' Choosing Cancel stops before any database work.
        If MessageBox.Show("确定撤销当前入库商品？！该操作将还原当前商品库存数据！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then Exit Sub

        If Obj.OpenDB = True Then
            Dim n As Integer
            Dim SelectIndex As Integer = 0
            Dim ColumnCount As Integer = 0
            Dim Count As Integer = ProductInDataGridView.Columns.Count
            Dim RowCount As Integer = ProductInDataGridView.Rows.Count
            If RowCount <= 0 Then
                MsgBox("当前没有要处理的商品！")
                Obj.CloseDB()
                Exit Sub
            End If
            ' Clearing the sort keeps rows in place while the loop writes 是否有效. If the view were
            ' sorted on a column being written, rows could move and the index n would skip or
            ' repeat rows.
            ds.Tables("ProductIn").DefaultView.Sort = ""

            Dim DelNum, DelProductNum, DelProductMoney As Decimal
            Dim Sql, StrNum As String
            DelNum = 0 : DelProductNum = 0 : DelProductMoney = 0
            For n = 0 To RowCount - 1
                If ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("是否有效").Value.ToString) = 1 Or ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("是否有效").Value.ToString) = 2 Then
                    Dim InNum As Decimal = 0
                    ' The quantity is re-read from the database under the same status guard. If
                    ' the record is no longer 1 or 2, InNum stays 0: the invalidating update still
                    ' runs, but stock changes by zero.
                    Dim DrProductIn As OleDb.OleDbDataReader = Obj.GetDataReader("select * From ProductIn where ID=" & ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("商品入库ID").Value.ToString) & " and (IsValid=1 or IsValid=2)")
                    If DrProductIn.Read = True Then
                        InNum = ModFunction.InNumFormat(DrProductIn("InNum"))
                    End If
                    DrProductIn.Close()

                    StrNum = ""
                    ' The stock column follows the store number: 0 or less uses StoreNum, and
                    ' store 2, for example, uses StoreNum2.
                    If ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("仓库").Value.ToString) <= 0 Then
                        StrNum = "StoreNum"
                    Else
                        StrNum = "StoreNum" & ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("仓库").Value.ToString)
                    End If

                    ' Appends "(user name,current time)" to the record's note and keeps the first
                    ' 200 characters. Single quotes in the user name are doubled so the SQL string
                    ' stays intact.
                    Sql = "Update ProductIn set IsValid=0,MyDescribe=Left(MyDescribe+'(" & Replace(Modcon.UserName, "'", "''") & "," & Now() & ")',200)  where ID=" & ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("商品入库ID").Value.ToString) & ""
                    Obj.ExecuteCommand(Sql)

                    ' Subtracts the quantity read from the database, not the grid's 入库数量.
                    Sql = "update ProductMain set " & StrNum & "=" & StrNum & "-" & InNum & " where ID=" & ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("商品ID").Value.ToString) & ""
                    Obj.ExecuteCommand(Sql)
                    ProductInDataGridView.Rows(n).Cells("是否有效").Value = 0

                    ' These counters come from grid values and feed only the summary message.
                    DelNum += 1
                    DelProductNum += ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString)
                    DelProductMoney += ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("入库价").Value.ToString) * ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("入库数量").Value.ToString)

                    ' For composed or decomposed entries, the linked outbound list ID is read from
                    ' the stock-in list; it stays 0 if the list row is missing. MakeUpProductDo
                    ' then receives mode 3, the product, the negated quantity, the level and the
                    ' store.
                    If ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("组成分解级数").Value.ToString) > 0 Then
                        Dim DrProductInList As OleDb.OleDbDataReader = Obj.GetDataReader("select * From ProductInList where ID=" & ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("入库单号").Value.ToString) & "")
                        Dim ProductOutListID As Integer
                        If DrProductInList.Read = True Then
                            ProductOutListID = ModFunction.InNumFormat(DrProductInList("ProductOutListId"))
                        End If
                        DrProductInList.Close()
                        '组成分解，处理关联商品
                        MakeUpProductDo(3, ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("商品ID").Value.ToString), -InNum, ProductOutListID, ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("组成分解级数").Value.ToString), 0, ModFunction.InNumFormat(ProductInDataGridView.Rows(n).Cells("仓库").Value.ToString))
                    End If
                End If
            Next n
            MsgBox("操作成功!" & vbLf & "共撤销" & DelNum & "种 " & DelProductNum & "件 总价格： " & DelProductMoney.ToString("￥#,##0.00") & " 元  " & vbLf & "大写：" & ModFunction.CapitalRMB(DelProductMoney))
            Obj.CloseDB()
            ProductInDataGridView.Refresh()
        End If
        ' Runs even when the connection failed to open. The totals still include the revoked rows,
        ' because they stay in the grid with status 0.
        ProductCount()
    End Sub


End Class

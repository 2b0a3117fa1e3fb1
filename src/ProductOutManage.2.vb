' Lists a filtered view of stock-out records and totals it on a Windows form. On load, the form
' fills the store selector with main, numbered and total entries and enables buttons by role.
' ShowButton_Click builds one SQL query from whichever filter boxes are checked and binds the
' result to ProductOutDataGridView. It then calls ProductCount, which adds up the grid's rows and
' writes the totals into the label and into the shared MoneyCount and MoneyInPut values.
' LoadClassComboBox calls itself to fill ClassComboBox as an indented category tree.
Partial Public Class ProductOutManage
    Inherits System.Windows.Forms.Form

    Private Sub ProductOutManage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The sender here is the form itself, so half-width input mode becomes the form's starting
        ' input mode.
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf
        Me.Icon = New Icon(Application.StartupPath + "\ZalmeLia.ico")
        IsLoadList = False
        IsLoadClass = False
        IsLoadSeller = False
        IsLoadCreator = False
        ByDateCheckBox.Checked = True
        ProductOutDataGridView.AllowUserToAddRows = False
        ' The store list has one entry per segment of StoreTypeArray, with main store 0 first and
        ' a total entry last. For example, two segments A|B give values 0, 1 (A), 2 (B) and 3
        ' (total). After the loop i equals the segment count, so the total's value is count+1.
        Dim StoreTypeList
        Dim i As Integer
        StoreTypeComboBox.Items.Clear()
        StoreTypeList = Split(InStringFormat(StoreTypeArray), "|")
        StoreTypeComboBox.Items.Add(New item(0, "库存(主)"))
        For i = 0 To UBound(StoreTypeList)
            StoreTypeComboBox.Items.Add(New item(i + 1, "库存" + (i + 1).ToString + "(" + StoreTypeList(i).ToString + ")"))
        Next
        StoreTypeComboBox.Items.Add(New item(i + 1, "库存(总)"))
        ' Item values run 0..count+1 in list order, so a combo index is also the store value.
        StoreTypeComboBox.SelectedIndex = InNumFormat(Modcon.DefaultStoreType)
        ' Each button's availability follows the RoleCheck result for its permission key. Several
        ' buttons share the SuperManage key.
        RevokeButton.Enabled = RoleCheck(UserLevel, "SuperManage")
        SelectRevokeButton.Enabled = RoleCheck(UserLevel, "SuperManage")
        EditButton.Enabled = RoleCheck(UserLevel, "ProductOutManage")
        CountProfitButton.Enabled = RoleCheck(UserLevel, "ProductOutManageCountProfit")
        EditListAccessDescribeButton.Enabled = RoleCheck(UserLevel, "ProductOutManageDescribeEdit")
        EditAllListAccessDescribeButton.Enabled = RoleCheck(UserLevel, "ProductOutManage")
        ByCreatorCheckBox.Enabled = RoleCheck(UserLevel, "ByCreatorCheckBox")
        CreatorComboBox.Enabled = RoleCheck(UserLevel, "CreatorComboBox")
        ByCreatorCountButton.Enabled = RoleCheck(UserLevel, "ByCreatorCountButton")
        UserManageShowButton.Enabled = RoleCheck(UserLevel, "UserManage")
        RefreshCreatorButton.Enabled = RoleCheck(UserLevel, "SuperManage")
        RefreshSellerButton.Enabled = RoleCheck(UserLevel, "SuperManage")
        RefreshInPriceButton.Enabled = RoleCheck(UserLevel, "SuperManage")
        ReFreshProductMinStoreNumButton.Enabled = RoleCheck(UserLevel, "SuperManage")
        Me.Text = "商品出库管理-" + Modcon.CompanyName + "-" + SoftInfo
    End Sub
    ''' <summary>
    ''' Recursive tree fill: each call adds the children that StrSql returns and then recurses into
    ''' each child's own children. HeadStr is the prefix already drawn for the current depth.
    ''' </summary>
    Private Sub LoadClassComboBox(ByVal StrSql As String, ByVal HeadStr As String)
        Dim TableTemp As DataTable
        Dim TempStr As String
        Dim BasicStr As String
        BasicStr = HeadStr
        TableTemp = Obj.GetDateSetNoName(StrSql).Tables(0)
        ' An empty result ends the recursion for that branch.
        If TableTemp.Rows.Count = 0 Then Exit Sub
        For i = 0 To TableTemp.Rows.Count - 1
            ' The last sibling gets ┗ and passes blank padding down, so no vertical line runs
            ' below it. Earlier siblings get ┣ and pass ┃ down. A child's row under a non-last
            ' parent therefore starts with ┃ followed by its own ┣ or ┗.
            If i = TableTemp.Rows.Count - 1 Then
                TempStr = "┗"
                BasicStr = HeadStr + "  "
            Else
                TempStr = "┣"
                BasicStr = HeadStr + "┃"
            End If
            ClassComboBox.Items.Add(New item(TableTemp.Rows(i).Item("ClassID").ToString(), HeadStr + TempStr + TableTemp.Rows(i).Item("ClassName").ToString()))
            LoadClassComboBox("select * from ProductClass where ParentID=" & Val(TableTemp.Rows(i).Item("ClassID").ToString()) & " Order By InOrder,ClassName,ClassID", BasicStr)
        Next
    End Sub

    Private Sub ByDateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ByDateTimePicker1.ValueChanged

    End Sub
    Private Sub ShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowButton.Click
        Dim Where As String
        Dim SqlStr As String
        ' This local ClassData shadows the Obj used by LoadClassComboBox and is created fresh for
        ' this query.
        Dim Obj As ClassData
        SqlStr = "select distinct A.ID as 商品出库ID,A.ProductID as 商品ID,B.Barcode as 条形码,B.MyName as 商品名称,B.Brand as 商品品牌,B.Model as 商品型号,B.Standard as 商品规格,B.PriceIn as 现在入库价,B.ClassID as 类别ID,C.ClassName as 类别名称,A.ThenInPrice as 入库价,A.OutPrice as 出库价,A.OutNum as 出库数量,B.Unit as 单位,A.OutPrice*A.OutNum as 小计,A.ProductOutListID as 出库单号,A.RecordTime as 出库日期,D.CreatorID as 操作员ID,E.UserName as 操作员,E.ContactName as 操作员姓名,G.ClassName as 操作员类别,D.SellerID as 代理商ID,F.MyName as 代理商名称,F.ContactName as 代理商联系人,H.ClassName as 代理商类别,A.IsValid as 是否有效,A.MakeUpLevel as 组成分解级数,A.MakeUpLevelDepth as 组成分解深度,B.MyDescribe as 商品描述,A.MyDescribe as 商品出库备注,D.MyDescribe as 库单备注,A.StoreType as 仓库 from (ProductOut A left join (ProductMain B Left join ProductClass C On B.ClassID=C.ClassID) On A.ProductID=B.ID) left join ((ProductOutList D  Left join (UserMain  E left join UserClass G On E.ClassID=G.ClassID) On D.CreatorID=E.ID) Left Join (SellerMain F Left Join SellerClass H On F.ClassID=H.ClassID) On D.SellerID=F.ID) On A.ProductOutListID=D.ID Where A.ID>0 "
        Where = ""
        ' Validity states 1 and 2 are always included. States 0 and 8/9 are added only when their
        ' boxes are checked. The whole OR list is wrapped in parentheses below so it does not
        ' break the AND chain.
        Where = " A.IsValid=1 or A.IsValid=2 "
        If IsValidCheckBox.Checked = True Then
            Where = Where + " or A.IsValid=0 "
        End If
        If MakeUpCheckBox.Checked = True Then
            Where = Where + " or A.IsValid=8 or A.IsValid=9 "
        End If
        SqlStr = SqlStr + " And (" + Where + ")  And A.OutNum>0 "
        If ByDateCheckBox.Checked = True Then
            ' The SoftVersion flag picks the date literal style: quoted strings when True, or #…#
            ' delimiters, as Access/Jet SQL expects. Both ends of the range cover whole days, from
            ' 00:00:00 to 23:59:59.
            If SoftVersion = True Then
                SqlStr = SqlStr + " And A.RecordTime Between '" + ByDateTimePicker1.Value.ToString("yyyy-MM-dd '00:00:00'") + "' and '" + ByDateTimePicker2.Value.ToString("yyyy-MM-dd '23:59:59'") + "'"
            Else
                SqlStr = SqlStr + " And A.RecordTime Between #" + ByDateTimePicker1.Value.ToString("yyyy-MM-dd '00:00:00'") + "# and #" + ByDateTimePicker2.Value.ToString("yyyy-MM-dd '23:59:59'") + "#"
            End If
        End If
        If ByListCheckBox.Checked = True Then
            ' A checked filter with no selection leaves the method before any query runs, so the
            ' grid and the totals stay unchanged.
            If ListOutComboBox.SelectedIndex = -1 Then Exit Sub
            Dim ThisList As item
            ThisList = TryCast(ListOutComboBox.Items.Item(ListOutComboBox.SelectedIndex), item)
            If Not ThisList Is Nothing Then
                SqlStr = SqlStr + " And A.ProductOutListID= " + CStr(CInt(ThisList.value)) + ""
            End If
        End If
        If ByProductClassCheckBox.Checked = True Then
            If ClassComboBox.SelectedIndex = -1 Then Exit Sub
            Dim ThisClass As item
            ThisClass = TryCast(ClassComboBox.Items.Item(ClassComboBox.SelectedIndex), item)
            If Not ThisClass Is Nothing Then
                SqlStr = SqlStr + " And B.ClassID= " + CStr(CInt(ThisClass.value)) + " "
            End If
        End If
        ' Users without the ByCreatorCheckBox role always see only their own records, forced
        ' through UserID. Users with the role can filter by any creator, or by none.
        If RoleCheck(UserLevel, "ByCreatorCheckBox") Then
            If ByCreatorCheckBox.Checked = True Then
                If CreatorComboBox.SelectedIndex = -1 Then Exit Sub
                Dim ThisCreator As item
                ThisCreator = TryCast(CreatorComboBox.Items.Item(CreatorComboBox.SelectedIndex), item)
                If Not ThisCreator Is Nothing Then
                    SqlStr = SqlStr + " And D.CreatorID= " + CStr(CInt(ThisCreator.value)) + " "
                End If
            End If
        Else
            SqlStr = SqlStr + " And D.CreatorID= " + CStr(UserID) + " "
        End If
        If BySellerCheckBox.Checked = True Then
            If SellerComboBox.SelectedIndex = -1 Then Exit Sub
            Dim ThisSeller As item
            ThisSeller = TryCast(SellerComboBox.Items.Item(SellerComboBox.SelectedIndex), item)
            If Not ThisSeller Is Nothing Then
                SqlStr = SqlStr + " And D.SellerID= " + CStr(CInt(ThisSeller.value)) + " "
            End If
        End If
        If ByProductIDCheckBox.Checked = True Then
            ' The KeyPress handler below lets only digits into this box. Its trimmed text goes
            ' through CommonReplace and InNumFormat before being used as the product ID.
            If ByProductIDTextBox.Text.Trim = "" Or ByProductIDTextBox.Text.Trim = Nothing Then Exit Sub
            SqlStr = SqlStr + " And A.ProductID=" + CStr(InNumFormat(CommonReplace(ByProductIDTextBox.Text.Trim))) + ""
        End If
        If ByBarcodeCheckBox.Checked = True Then
            SqlStr = SqlStr + " And B.Barcode='" + InStringFormat(ByBarcodeTextBox.Text.Trim) + "'"
        End If
        If ByProductNameCheckBox.Checked = True Then
            Dim i As Integer
            Dim Temp As String
            Dim strarr As Array
            i = 0
            Temp = ""
            ' The text is split on spaces. Every word must match at least one of seven text
            ' columns, so words are ANDed and columns ORed. For example, "red pen" requires both
            ' "red" and "pen" to appear somewhere.
            strarr = Split(ByProductNameTextBox.Text.Trim, " ")
            For i = 0 To UBound(strarr)
                Temp = Temp + " And (B.MyName like '%" & CommonReplace(strarr(i)) & "%' or B.Brand like '%" & CommonReplace(strarr(i)) & "%' or B.Model like '%" & CommonReplace(strarr(i)) & "%' or B.MyDescribe like '%" & CommonReplace(strarr(i)) & "%' or B.SearchWord like '%" & CommonReplace(strarr(i)) & "%' or A.MyDescribe like '%" & CommonReplace(strarr(i)) & "%' or D.MyDescribe like '%" & CommonReplace(strarr(i)) & "%')"
            Next
            SqlStr = SqlStr + Temp
        End If

        Dim StoreTypeList
        Dim StoreType As Integer
        Dim StoreTypeStr As String
        StoreTypeList = Split(InStringFormat(StoreTypeArray), "|")
        StoreType = 0
        StoreTypeStr = ""
        If StoreTypeComboBox.SelectedIndex = -1 Then
            StoreTypeStr = ""
            StoreType = 0
        Else
            Dim ThisStoreType As item
            ThisStoreType = TryCast(StoreTypeComboBox.Items.Item(StoreTypeComboBox.SelectedIndex), item)
            If Not ThisStoreType Is Nothing Then
                ' The store value picks the filter. A value of 0 or less limits to the main store,
                ' StoreType=0. A value above the segment count is the total entry and adds no
                ' filter. Any other value limits to that store. With two segments, value 3 is the
                ' total.
                If Math.Ceiling(CInt(ThisStoreType.value)) <= 0 Then
                    StoreTypeStr = " and A.StoreType=0"
                    StoreType = 0
                ElseIf Math.Ceiling(CInt(ThisStoreType.value)) > UBound(StoreTypeList) + 1 Then
                    StoreTypeStr = ""
                    StoreType = Math.Ceiling(CInt(ThisStoreType.value))
                Else
                    StoreTypeStr = " and A.StoreType=" + CStr(Math.Ceiling(CInt(ThisStoreType.value)))
                    StoreType = Math.Ceiling(CInt(ThisStoreType.value))
                End If
            End If
        End If
        SqlStr = SqlStr + StoreTypeStr

        Obj = New ClassData
        ' The grid is rebound only when the database opens. ProductCount still runs either way, on
        ' whatever the grid already holds.
        If Obj.OpenDB = True Then
            ds = Obj.GetDateSet(SqlStr, "ProductOut")
            ProductOutDataGridView.DataSource = ds.Tables("ProductOut").DefaultView
        End If
        ProductCount()
    End Sub
    ''' <summary>
    ''' Walks every grid row and recomputes each 小计 cell as 出库价 × 出库数量, accumulating money and
    ''' quantity. For example, rows 10×3 and 2.5×4 give 40 in total and 7 pieces. The 种 count is the
    ''' row count, not a count of distinct products.
    ''' </summary>
    Public Sub ProductCount()
        Dim i As Integer
        Dim ProductCountNum As Integer
        Dim ProductNumTotal As Decimal
        Dim MoneyCountV As Decimal
        ProductNumTotal = 0
        MoneyCountV = 0
        i = 0
        ProductCountNum = 0
        ProductCountNum = ProductOutDataGridView.Rows.Count
        For i = 0 To ProductCountNum - 1
            MoneyCountV = MoneyCountV + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
            ProductNumTotal = ProductNumTotal + InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
            ProductOutDataGridView.Rows(i).Cells("小计").Value = InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库价").Value.ToString) * InNumFormat(ProductOutDataGridView.Rows(i).Cells("出库数量").Value.ToString)
        Next
        ' The money total goes into the shared MoneyCount, and MoneyInPut is reset to 0 on every
        ' recount.
        MoneyCount = MoneyCountV
        MoneyInPut = 0
        ' The label shows the row count, the total pieces, the amount formatted with a yuan sign
        ' and thousands separators, and the amount in capital form from CapitalRMB.
        ProductCountLabel.Text = "共 " + CStr(ProductCountNum) + " 种  " + CStr(ProductNumTotal) + " 件    总价格为 " + MoneyCountV.ToString("￥#,##0.00") + " 元  大写：" + CapitalRMB(MoneyCountV)
    End Sub
    Private Sub ByProductIDTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ByProductIDTextBox.KeyPress
        ' Only digit keys and backspace (Chr(8)) are let through; any other key is swallowed by
        ' setting Handled.
        If Char.IsDigit(e.KeyChar) = True Or e.KeyChar = Chr(8) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
End Class

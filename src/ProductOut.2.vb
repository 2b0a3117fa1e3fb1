' Sets up the product-out form when it loads and fills the product grid when a class node is
' selected. The load handler hides management controls by role, builds the twelve columns of the
' outgoing-items grid by hand, and fills the description, make-up level and store combo boxes from
' settings. It also adds one radio button for each extra price type. Both handlers split the same
' pipe-separated PriceTypeArray and StoreTypeArray settings, so the generated price buttons and
' store items match the price and stock columns in the product query.
Imports System.Data.OleDb
Imports System.Web

Partial Public Class ProductOut
    Inherits System.Windows.Forms.Form

    Private Sub ProductOut_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sender.ImeMode = System.Windows.Forms.ImeMode.OnHalf
        Me.Icon = New Icon(Application.StartupPath + "\ZalmeLia.ico")
        Call ShowClassList()
        ByPriceOutRadioButton.Select()
        ByBarcodeTextBox.Text = ""
        ByBarcodeCheckBox.Checked = True
        ByBarcodeTextBox.Focus()
        ' Each RoleCheck result is used directly as a visibility flag, so a control is hidden
        ' whenever the user level lacks the named role.
        CreatorComboBox.Visible = ModFunction.RoleCheck(UserLevel, "UserManage")

        ProductClassManageShowButton.Visible = ModFunction.RoleCheck(UserLevel, "ProductClassManage")
        ProductManageShowButton.Visible = ModFunction.RoleCheck(UserLevel, "ProductManage")
        UserManageShowButton.Visible = ModFunction.RoleCheck(UserLevel, "UserManage")
        ProductDataGridView.AllowUserToAddRows = False


        ' Columns are cleared before being rebuilt so a repeated load does not duplicate them;
        ' DataPropertyName ties each column to a same-named field of any source bound later.
        ProductOutDataGridView.Columns.Clear()
        ProductOutDataGridView.AllowUserToAddRows = False

        Dim column0 As New DataGridViewTextBoxColumn
        Dim column1 As New DataGridViewTextBoxColumn
        Dim column2 As New DataGridViewTextBoxColumn
        Dim column3 As New DataGridViewTextBoxColumn
        Dim column4 As New DataGridViewTextBoxColumn
        Dim column5 As New DataGridViewTextBoxColumn
        Dim column11 As New DataGridViewTextBoxColumn
        Dim column6 As New DataGridViewTextBoxColumn
        Dim column7 As New DataGridViewTextBoxColumn
        Dim column8 As New DataGridViewTextBoxColumn
        Dim column9 As New DataGridViewTextBoxColumn


        Dim column10 As New DataGridViewTextBoxColumn
        column0.DataPropertyName = "ID"
        column0.Name = "ID"
        column0.HeaderText = "商品ID"
        column0.ReadOnly = True

        column1.DataPropertyName = "Name"
        column1.Name = "Name"
        column1.HeaderText = "商品名称"

        column2.DataPropertyName = "ClassID"
        column2.Name = "ClassID"
        column2.HeaderText = "类别"
        column2.ReadOnly = True

        column3.DataPropertyName = "Model"
        column3.Name = "Model"
        column3.HeaderText = "型号"

        column4.DataPropertyName = "PriceOut"
        column4.Name = "PriceOut"
        column4.HeaderText = "出库价"

        column5.DataPropertyName = "OutNum"
        column5.Name = "OutNum"
        column5.HeaderText = "出库数量"
        column11.DataPropertyName = "Unit"
        column11.Name = "Unit"
        column11.HeaderText = "单位"

        column6.DataPropertyName = "PriceCount"
        column6.Name = "PriceCount"
        column6.HeaderText = "小计"
        column6.ReadOnly = True

        column7.DataPropertyName = "Barcode"
        column7.Name = "Barcode"
        column7.HeaderText = "条形码"
        column7.ReadOnly = True

        column8.DataPropertyName = "MyDescribe"
        column8.Name = "MyDescribe"
        column8.HeaderText = "备注"

        column9.DataPropertyName = "StoreType"
        column9.Name = "StoreType"
        column9.HeaderText = "仓库"

        column10.DataPropertyName = "MakeUpLevel"
        column10.Name = "MakeUpLevel"
        column10.HeaderText = "组成分解级数"


        Me.ProductOutDataGridView.Columns.Add(column0)
        Me.ProductOutDataGridView.Columns.Add(column1)
        Me.ProductOutDataGridView.Columns.Add(column2)
        Me.ProductOutDataGridView.Columns.Add(column3)
        Me.ProductOutDataGridView.Columns.Add(column4)
        Me.ProductOutDataGridView.Columns.Add(column5)
        ' column11 (Unit) is added seventh, so the on-screen order and cell indexes follow the
        ' order of Add calls, not the variable numbers.
        Me.ProductOutDataGridView.Columns.Add(column11)
        Me.ProductOutDataGridView.Columns.Add(column6)
        Me.ProductOutDataGridView.Columns.Add(column7)
        Me.ProductOutDataGridView.Columns.Add(column8)
        Me.ProductOutDataGridView.Columns.Add(column9)
        Me.ProductOutDataGridView.Columns.Add(column10)

        Dim Row As New DataGridViewRow
        Row.CreateCells(ProductOutDataGridView)
        '往单元格内添加数据
        Row.Cells(0).Value = "aaa"
        Row.Cells(1).Value = "bbb"
        Row.Cells(2).Value = "ccc"
        Row.Cells(3).Value = "ddd"
        Row.Cells(4).Value = "aaa"

        Dim arr As String() = New String() {"aa", "bb", "cc", "dd", "ss"}

        Call LoadSeller(0)
        Call LoadCreator(0)

        Dim i As Integer
        Dim arrDescribe
        ListDescribeComboBox.Items.Clear()
        arrDescribe = Split(ListDescribe, "|")
        For i = 0 To UBound(arrDescribe)
            ListDescribeComboBox.Items.Add(arrDescribe(i).ToString())
        Next
        ' The first entry of the pipe-separated ListDescribe becomes the default description text.
        ListDescribeComboBox.Text = arrDescribe(0).ToString()

        '商品组成分解级数列表
        MakeUpLevelComboBox.Items.Clear()
        MakeUpLevelComboBox.Text = "0"

        ' The loop is inclusive, so a MakeUpLevel of 3 gives the items 0, 1, 2 and 3, with 0 shown
        ' by default.
        For i = 0 To Convert.ToInt32(MakeUpLevel)
            MakeUpLevelComboBox.Items.Add(i)
        Next


        '单据 仓储信息
        StoreTypeComboBox.Items.Clear()
        Dim arrStoreType = Split(InStringFormat(StoreTypeArray), "|")
        ' Index 0 is the main store and each name in StoreTypeArray becomes store i+1; for "A|B"
        ' the items are 0 main, 1 A, 2 B, lining up with StoreNum, StoreNum1 and StoreNum2 in the
        ' product query.
        StoreTypeComboBox.Items.Add(New item(0, "库存(主)"))
        For i = 0 To UBound(arrStoreType)

            StoreTypeComboBox.Items.Add(New item(i + 1, "库存" & (i + 1).ToString & "(" & arrStoreType(i).ToString() & ")"))
        Next
        ' DefaultStoreType is used as the list index, which works because each item's position
        ' equals its store number.
        StoreTypeComboBox.SelectedIndex = Convert.ToInt32(InNumFormat(DefaultStoreType))

        '单价不同
        Dim arrPriceType = Split(InStringFormat(PriceTypeArray), "|")
        Dim mystr As String = ""
        For i = 0 To UBound(arrPriceType)
            Dim MyRadioButtonPrice As New RadioButton

            Me.Controls.Add(MyRadioButtonPrice)
            ' A control has only one parent, so adding the button to PriceGroupBox after
            ' Me.Controls leaves it inside the group box.
            Me.PriceGroupBox.Controls.Add(MyRadioButtonPrice)

            ' Entry i of PriceRadioButtonList stands for price column i+1.
            PriceRadioButtonList.Add(MyRadioButtonPrice)
            PriceRadioButtonList(i).top = ByPriceOutRadioButton.Location.Y
            ' Buttons share the row of the base price button and sit 100 pixels apart: the first
            ' at X+100, the second at X+200.
            PriceRadioButtonList(i).left = ByPriceOutRadioButton.Location.X + (i + 1) * 100
            PriceRadioButtonList(i).Text = arrPriceType(i).ToString & "(价格" & (i + 1).ToString & ")"
            MyRadioButtonPrice.AutoSize = True
            MyRadioButtonPrice.TabIndex = ByPriceOutRadioButton.TabIndex + i + 1
            MyRadioButtonPrice.TabStop = True
            MyRadioButtonPrice.UseVisualStyleBackColor = True
            ' The box widens by (i+1)*35 on each pass, so three price types add 35+70+105 = 210
            ' pixels in total.
            PriceGroupBox.Size = New Size(PriceGroupBox.Size.Width + (i + 1) * 35, PriceGroupBox.Size.Height)
        Next
        ' A positive PackageNumColumnWidth turns the package-number option on; zero or less turns
        ' it off.
        If PackageNumColumnWidth > 0 Then
            PackageNumCheckBox.Checked = True
        Else

            PackageNumCheckBox.Checked = False
        End If

        Me.Text = "商品出库-" & Modcon.CompanyName & "-" & SoftInfo

    End Sub

    Private Sub ClassTreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ClassTreeView.AfterSelect
        '单价价格价格列表
        Dim ds As DataSet
        Dim i As Integer

        ' PriceStr adds one aliased column per extra price type; two types give ",A.Price1 as 价格1
        ' ,A.Price2 as 价格2 ".
        Dim arrPriceType = Split(InStringFormat(PriceTypeArray), "|")
        Dim PriceStr As String = ""
        For i = 0 To UBound(arrPriceType)
            PriceStr = PriceStr + "," + "A.Price" + (i + 1).ToString + " as 价格" + (i + 1).ToString + " "
        Next

        '仓储库存
        Dim arrStoreType = Split(InStringFormat(StoreTypeArray), "|")
        '单据仓储列表
        Dim StoreNum As String = ""
        Dim StoreSum As String = "A.StoreNum"
        ' With two extra stores, StoreNum lists StoreNum1 and StoreNum2, and StoreSum becomes
        ' A.StoreNum+A.StoreNum1+A.StoreNum2, so the total-stock column adds the main store and
        ' every extra one.
        For i = 0 To UBound(arrStoreType)
            StoreNum = StoreNum + "," + "A.StoreNum" + (i + 1).ToString + " as 库存" + (i + 1).ToString + " "
            StoreSum = StoreSum + "+" + "A.StoreNum" + (i + 1).ToString
        Next

        StoreSum = ",(" + StoreSum + ") as 总库存"

        Dim cd As ClassData
        cd = New ClassData()
        ' If the database cannot be opened, no query runs and the grid keeps whatever it showed
        ' before.
        If cd.OpenDB Then
            ' Only valid products of the selected class are listed; the node's Tag is passed
            ' through Val, so the class filter is always a number and a non-numeric tag gives
            ' class 0.
            ds = cd.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" + StoreNum + StoreSum + ",A.PriceIn as 入库价,A.PriceOut as 出库价" + PriceStr + ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表  from ProductMain A,ProductClass B where A.ClassID=B.ClassID  And A.IsValid=1 And A.ClassID=" + CStr(Val(ClassTreeView.SelectedNode.Tag)), "Product")
            ' Binding the table's DefaultView lets the grid show the aliased column names as its
            ' headers.
            ProductDataGridView.DataSource = ds.Tables("Product").DefaultView
        End If
    End Sub


End Class

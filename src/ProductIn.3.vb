' Lets the user build a list of products to receive into stock. The class tree is filled
' recursively from ProductClass rows. On load, the form builds the twelve-column receiving grid,
' the remark, level and store lists, and one extra price radio button for each entry in
' PriceTypeArray. Double-clicking a product row works out a unit price, a remark, a store slot and
' a unit. It stores them in the ProductAccess values, opens ProductInMsgbox modally and then calls
' ProductCount. The double-click handler indexes PriceRadioButtonList by the same split of
' PriceTypeArray used at load, so the load step has to run first.
Imports System.Data.OleDb
Partial Public Class ProductIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs StrSql and adds one node per row, with ClassName as the text and ClassID as the Tag. It
    ''' then calls itself with a query for rows whose ParentID equals that ClassID, sorted by
    ''' InOrder, ClassName and ClassID. Passing Nothing for TTnode puts the nodes at the root of
    ''' ClassTreeView.
    ''' </summary>
    Private Sub LoadClassTreeView(ByVal StrSql As String, ByVal TTnode As TreeNode)
        '在treeview中添加所有节点
        Dim Updatenode As New TreeNode
        Dim Mytable As New DataTable
        '获取数据
        Mytable = obj.GetDateSetNoName(StrSql).Tables(0)
        '没有数据时
        If Mytable.Rows.Count = 0 Then Exit Sub
        For i As Integer = 0 To Mytable.Rows.Count - 1
            '根节点时
            If TTnode Is Nothing = True Then
                Updatenode = ClassTreeView.Nodes.Add(Mytable.Rows(i).Item("ClassName").ToString) '赋值Text属性
                Updatenode.Tag = Mytable.Rows(i).Item("ClassID").ToString '赋值Tag属性
                ' Val turns the ClassID text into a number, so a tag of "12" gives "where
                ' ParentID=12".
                LoadClassTreeView("select * from ProductClass where ParentID=" & Val(Mytable.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", Updatenode) '递归调用
            Else
                '子节点时
                Updatenode = TTnode.Nodes.Add(Mytable.Rows(i).Item("ClassName").ToString) '赋值Text属性
                Updatenode.Tag = Mytable.Rows(i).Item("ClassID").ToString '赋值Tag属性
                LoadClassTreeView("select * from ProductClass where ParentID=" & Val(Mytable.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", Updatenode) '递归调用
                ' Every node that gets a child is expanded, so the whole tree is shown open.
                TTnode.Expand()
            End If
        Next i
    End Sub

    Private Sub ProductIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Here sender is the form itself, and the property is set through late binding.
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf
        Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\ZalmeLia.ico")
        ShowClassList()

        ' With no blank new-row line, RowCount and Rows.Count count only real rows. The
        ' double-click handler relies on this when it checks for an empty grid and when it scans
        ' Cells(0) for duplicates.
        ProductDataGridView.AllowUserToAddRows = False
        ProductInDataGridView.AllowUserToAddRows = False

        Me.ByPriceInRadioButton.Select()

        Me.ByBarcodeTextBox.Text = ""

        '设置一些控件的可视状态
        ByBarcodeCheckBox.Checked = True
        Me.ByBarcodeTextBox.Focus()
        ' Each management control shows only when RoleCheck grants UserLevel that right.
        CreatorComboBox.Visible = RoleCheck(UserLevel, "UserManage")
        Me.ProductClassManageShowButton.Visible = RoleCheck(UserLevel, "ProductClassManage")
        Me.ProductManageShowButton.Visible = RoleCheck(UserLevel, "ProductManage")
        Me.UserManageShowButton.Visible = RoleCheck(UserLevel, "UserManage")


        ' Clearing first leaves exactly the columns added below, in the order they are added.
        ProductInDataGridView.Columns.Clear()


        Dim ColumnProductID As New DataGridViewTextBoxColumn
        ' DataPropertyName ties each column to the field of the same name in a bound source.
        ColumnProductID.DataPropertyName = "ID"
        ColumnProductID.Name = "ID"
        ColumnProductID.HeaderText = "商品ID"
        ColumnProductID.ReadOnly = True

        Dim ColumnProductName As New DataGridViewTextBoxColumn
        ColumnProductName.DataPropertyName = "Name"
        ColumnProductName.Name = "Name"
        ColumnProductName.HeaderText = "商品名称"

        Dim ColumnClass As New DataGridViewTextBoxColumn
        ColumnClass.DataPropertyName = "ClassID"
        ColumnClass.Name = "ClassID"
        ColumnClass.HeaderText = "类别"
        ColumnClass.ReadOnly = True


        Dim ColumnModel As New DataGridViewTextBoxColumn
        ColumnModel.DataPropertyName = "Model"
        ColumnModel.Name = "Model"
        ColumnModel.HeaderText = "型号"

        Dim ColumnPriceIn As New DataGridViewTextBoxColumn
        ColumnPriceIn.DataPropertyName = "PriceIn"
        ColumnPriceIn.Name = "PriceIn"
        ColumnPriceIn.HeaderText = "入库价"

        Dim ColumnInNum As New DataGridViewTextBoxColumn
        ColumnInNum.DataPropertyName = "InNum"
        ColumnInNum.Name = "InNum"
        ColumnInNum.HeaderText = "入库数量"

        Dim ColumnUnit As New DataGridViewTextBoxColumn
        ColumnUnit.DataPropertyName = "Unit"
        ColumnUnit.Name = "Unit"
        ColumnUnit.HeaderText = "单位"

        Dim ColumnPriceCount As New DataGridViewTextBoxColumn
        ColumnPriceCount.DataPropertyName = "PriceCount"
        ColumnPriceCount.Name = "PriceCount"
        ColumnPriceCount.HeaderText = "小计"
        ColumnPriceCount.ReadOnly = True

        Dim ColumnBarcode As New DataGridViewTextBoxColumn
        ColumnBarcode.DataPropertyName = "Barcode"
        ColumnBarcode.Name = "Barcode"
        ColumnBarcode.HeaderText = "条形码"
        ColumnBarcode.ReadOnly = True

        Dim ColumnMyDescribe As New DataGridViewTextBoxColumn
        ColumnMyDescribe.DataPropertyName = "MyDescribe"
        ColumnMyDescribe.Name = "MyDescribe"
        ColumnMyDescribe.HeaderText = "备注"

        Dim ColumnStoreType As New DataGridViewTextBoxColumn
        ColumnStoreType.DataPropertyName = "StoreType"
        ColumnStoreType.Name = "StoreType"
        ColumnStoreType.HeaderText = "仓库"

        Dim ColumnMakeUpLevel As New DataGridViewTextBoxColumn
        ColumnMakeUpLevel.DataPropertyName = "MakeUpLevel"
        ColumnMakeUpLevel.Name = "MakeUpLevel"
        ColumnMakeUpLevel.HeaderText = "组成分解级数"

        ' The add order fixes the column indexes. ID must stay first, because the duplicate check
        ' in the double-click handler reads Cells(0).
        ProductInDataGridView.Columns.Add(ColumnProductID)
        ProductInDataGridView.Columns.Add(ColumnProductName)
        ProductInDataGridView.Columns.Add(ColumnClass)
        ProductInDataGridView.Columns.Add(ColumnModel)
        ProductInDataGridView.Columns.Add(ColumnPriceIn)
        ProductInDataGridView.Columns.Add(ColumnInNum)
        ProductInDataGridView.Columns.Add(ColumnUnit)
        ProductInDataGridView.Columns.Add(ColumnPriceCount)
        ProductInDataGridView.Columns.Add(ColumnBarcode)
        ProductInDataGridView.Columns.Add(ColumnMyDescribe)
        ProductInDataGridView.Columns.Add(ColumnStoreType)
        ProductInDataGridView.Columns.Add(ColumnMakeUpLevel)


        LoadSupplier(0)
        LoadCreator(0)


        ListDescribeComboBox.Items.Clear()
        Dim s1 As Object
        ' Each "|"-separated part of ListDescribe becomes an entry, and the first part is the
        ' starting text, so "A|B" lists A and B and shows A.
        s1 = Split(ListDescribe, "|")
        For i As Integer = 0 To UBound(s1)
            ListDescribeComboBox.Items.Add(s1(i).ToString)
        Next
        ListDescribeComboBox.Text = (s1(0).ToString)

        MakeUpLevelComboBox.Items.Clear()
        MakeUpLevelComboBox.Text = "0"
        ' The loop is inclusive, so a MakeUpLevel of 2 offers 0, 1 and 2.
        For i As Integer = 0 To CInt(MakeUpLevel)
            MakeUpLevelComboBox.Items.Add(i)
        Next


        '仓库信息
        StoreTypeComboBox.Items.Clear()
        Dim StoreTypeArray As Object
        ' Entry 0 is the main store, and each named store i gets value i+1. With names "East|West"
        ' the values are 0, 1 and 2, which the double-click handler maps to columns 库存, 库存1 and
        ' 库存2.
        StoreTypeArray = Split(InStringFormat(Modcon.StoreTypeArray), "|")

        StoreTypeComboBox.Items.Add(New item(0, "库存(主)"))
        For i As Integer = 0 To UBound(StoreTypeArray)
            StoreTypeComboBox.Items.Add(New item(i + 1, "库存" & (i + 1).ToString & "(" & (StoreTypeArray(i)).ToString & ")"))
        Next
        ' Each item's value equals its index, so DefaultStoreType selects the store slot by
        ' number.
        StoreTypeComboBox.SelectedIndex = CInt(InNumFormat(DefaultStoreType))

        Dim PriceTypeArray As Object
        PriceTypeArray = Split(InStringFormat(Modcon.PriceTypeArray), "|")
        Dim PriceRadioButton As RadioButton


        ' One radio button is added per price type. Its caption ends in "价格n", matching the grid
        ' column the double-click handler reads for that button.
        For i As Integer = 0 To UBound(PriceTypeArray)
            PriceRadioButton = New RadioButton
            ' Adding the button to PriceGroupBox.Controls right after moves it there from the
            ' form, so its position is relative to the group box.
            Me.Controls.Add(PriceRadioButton)
            Me.PriceGroupBox.Controls.Add(PriceRadioButton)
            ' List index i must stay aligned with PriceTypeArray index i, because the double-click
            ' handler finds the checked price by that index.
            PriceRadioButtonList.Add(PriceRadioButton)

            PriceRadioButtonList(i).top = ByPriceOutRadioButton.Location.Y
            ' Each button sits on the same row as ByPriceOutRadioButton, moved 100 pixels further
            ' right per step.
            PriceRadioButtonList(i).left = ByPriceOutRadioButton.Location.X + (i + 1) * 100
            PriceRadioButtonList(i).Text = (PriceTypeArray(i)).ToString & "(" & "价格" & (i + 1).ToString & ")"
            PriceRadioButton.AutoSize = True

            PriceRadioButton.TabIndex = ByPriceOutRadioButton.TabIndex + i + 1
            PriceRadioButton.TabStop = True
            PriceRadioButton.UseVisualStyleBackColor = True
            ' The widening adds up: with three price types the box grows by 35+70+105 = 210
            ' pixels.
            PriceGroupBox.Size = New System.Drawing.Size(PriceGroupBox.Size.Width + (i + 1) * 35, PriceGroupBox.Size.Height)
        Next


        '设置包装数选项
        If PackageNumColumnWidth > 0 Then
            PackageNumCheckBox.Checked = True
        Else
            PackageNumCheckBox.Checked = False
        End If


        Me.Text = "商品入库-" & Modcon.CompanyName & "-" & SoftInfo
    End Sub


    ''' <summary>
    ''' Works in this order: base price, last-receipt price override, checks, last-receipt remark,
    ''' store slot, unit, and finally hand-off to the dialog. Any Cancel stops the handler before
    ''' the dialog opens.
    ''' </summary>
    Private Sub ProductDataGridView_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ProductDataGridView.MouseDoubleClick
        ' Every step below reads ProductDataGridView.CurrentRow, so an empty grid ends the handler
        ' here.
        If ProductDataGridView.RowCount <= 0 Then Exit Sub

        Dim StoreNum As Decimal
        Dim PriceShifa As Decimal = 0
        Dim PriceTypeArray As Object
        PriceTypeArray = Split(InStringFormat(Modcon.PriceTypeArray), "|")
        ' The price comes from the out-price, the in-price or the checked numbered price column.
        ' If no button is checked, it stays 0 and triggers the warning below.
        If ByPriceOutRadioButton.Checked = True Then
            PriceShifa = InNumFormat(ProductDataGridView.CurrentRow.Cells("出库价").Value.ToString)
        ElseIf ByPriceInRadioButton.Checked = True Then
            PriceShifa = InNumFormat(ProductDataGridView.CurrentRow.Cells("入库价").Value.ToString)
        Else
            For i As Integer = 0 To UBound(PriceTypeArray)
                If PriceRadioButtonList(i).Checked = True Then
                    PriceShifa = InNumFormat(ProductDataGridView.CurrentRow.Cells("价格" & (i + 1).ToString).Value.ToString)
                End If
            Next
        End If

        ' Applies the multiplier: a base price of 10 becomes 12 when the box reads as 1.2.
        PriceShifa = PriceShifa * InNumFormat(PriceMultiplierTextBox.Text)

        '得到供应商修改价格的限制字串
        Dim priceEx As String = ""

        If SupplierPriceCheckBox.Checked = True And SupplierComboBox.SelectedIndex <> -1 Then
            Dim supplier As item
            supplier = TryCast(SupplierComboBox.Items(SupplierComboBox.SelectedIndex), item)
            If Not supplier Is Nothing Then
                priceEx &= " And B.SupplierID=" & CInt(supplier.value)
            End If
        End If
        If CreatorPriceCheckBox.Checked = True Then
            If CreatorComboBox.SelectedIndex <> -1 Then
                Dim Creator As item
                Creator = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
                If Not Creator Is Nothing Then
                    priceEx &= " And B.CreatorID=" & CInt(Creator.value)
                End If
            Else
                priceEx &= " And B.CreatorID=" & UserID
            End If

        End If

        ' Colors go back to black on every double-click, so gray and red show only this lookup's
        ' result.
        ByPriceOutRadioButton.ForeColor = System.Drawing.Color.Black
        ByPriceInRadioButton.ForeColor = System.Drawing.Color.Black
        For i As Integer = 0 To UBound(PriceTypeArray)
            PriceRadioButtonList(i).ForeColor = System.Drawing.Color.Black
        Next
        SupplierPriceCheckBox.ForeColor = System.Drawing.Color.Black
        CreatorPriceCheckBox.ForeColor = System.Drawing.Color.Black


        If (SupplierPriceCheckBox.Checked = True And SupplierComboBox.SelectedIndex <> -1) Or (CreatorPriceCheckBox.Checked = True) Then
            Dim StrSql As Object
            ' Takes the newest receipt line (IsValid 1 or 2) for this product, ordered by the
            ' list's RecordTime.
            StrSql = "select top 1 A.InPrice as 最近入库价 from  ProductIn A,ProductInList B where A.ProductInListID=B.ID And (A.IsValid=1 or A.IsValid=2) And A.ProductID=" & InNumFormat(ProductDataGridView.CurrentRow.Cells("商品ID").Value.ToString) & _
                     priceEx & "  order By B.RecordTime Desc"


            Dim tmpObj As New ClassData, StrSqlObject As Object, dr As OleDbDataReader
            StrSqlObject = StrSql
            If tmpObj.OpenDB = True Then
                dr = tmpObj.GetDataReader(StrSqlObject)
                If dr.Read = True Then
                    ' Gray means the computed price already equals the last receipt price, and red
                    ' means it differed. Either way the last price replaces it, and with no
                    ' matching row the computed price and black colors stay.
                    If (PriceShifa = dr.Item("最近入库价")) Then
                        If SupplierPriceCheckBox.Checked = True And SupplierComboBox.SelectedIndex <> -1 Then
                            SupplierPriceCheckBox.ForeColor = System.Drawing.Color.Gray
                        End If
                        If CreatorPriceCheckBox.Checked = True Then
                            CreatorPriceCheckBox.ForeColor = System.Drawing.Color.Gray
                        End If
                    Else
                        If SupplierPriceCheckBox.Checked = True And SupplierComboBox.SelectedIndex <> -1 Then
                            SupplierPriceCheckBox.ForeColor = System.Drawing.Color.Red
                        End If
                        If CreatorPriceCheckBox.Checked = True Then
                            CreatorPriceCheckBox.ForeColor = System.Drawing.Color.Red
                        End If
                    End If
                    PriceShifa = dr.Item("最近入库价")
                End If
                dr.Close()
                tmpObj.CloseDB()
            End If
        End If

        ' A price of zero or less asks before going on, and Cancel leaves the list unchanged.
        If PriceShifa <= 0 Then
            Dim result As DialogResult = MessageBox.Show("该商品价格不正常！！！是否继续入库？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
            If result = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        If ProductInDataGridView.Rows.Count > 0 Then
            For i As Integer = 0 To ProductInDataGridView.Rows.Count - 1
                ' Compares the product ID with column 0 of the receiving list. OK exits the loop
                ' at the first match, so the user is asked only once.
                If InNumFormat(ProductDataGridView.CurrentRow.Cells("商品ID").Value.ToString) = InNumFormat(ProductInDataGridView.Rows(i).Cells(0).Value.ToString) Then
                    Dim result As DialogResult = MessageBox.Show("该商品已在入库列表中！继续入库将再增加一行该商品，是否继续入库？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                    If result = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    Else
                        Exit For
                    End If
                End If
            Next
        End If


        Dim MyDescribeNew As String = ""
        Dim describeEx As String = ""

        ' Builds the remark filter with the same supplier and creator rules as the price filter.
        If SupplierDescribeCheckBox.Checked = True And SupplierComboBox.SelectedIndex <> -1 Then
            Dim supplier As item
            supplier = TryCast(SupplierComboBox.Items(SupplierComboBox.SelectedIndex), item)
            If Not supplier Is Nothing Then
                describeEx &= " And B.SupplierID=" & CInt(supplier.value)
            End If
        End If
        If CreatorDescribeCheckBox.Checked = True Then
            If CreatorComboBox.SelectedIndex <> -1 Then
                Dim Creator As item
                Creator = TryCast(CreatorComboBox.Items(CreatorComboBox.SelectedIndex), item)
                If Not Creator Is Nothing Then
                    describeEx &= " And B.CreatorID=" & CInt(Creator.value)
                End If
            Else
                describeEx &= " And B.CreatorID=" & UserID
            End If
        End If
        SupplierDescribeCheckBox.ForeColor = System.Drawing.Color.Black
        CreatorDescribeCheckBox.ForeColor = System.Drawing.Color.Black


        If (SupplierDescribeCheckBox.Checked = True And SupplierComboBox.SelectedIndex <> -1) Or (CreatorDescribeCheckBox.Checked = True) Then
            Dim StrSql As Object
            StrSql = "select top 1 A.MyDescribe as 最近的入库备注 from  ProductIn A,ProductInList B where A.ProductInListID=B.ID And  (A.IsValid=1 or A.IsValid=2)  And A.ProductID=" & InNumFormat(ProductDataGridView.CurrentRow.Cells("商品ID").Value.ToString) & _
                     describeEx & "  order By B.RecordTime Desc"

            Dim tmpObj As New ClassData, StrSqlObject As Object, dr As OleDbDataReader
            StrSqlObject = StrSql
            If tmpObj.OpenDB = True Then
                dr = tmpObj.GetDataReader(StrSqlObject)
                If dr.Read = True Then
                    ' Only the first 30 characters of the last receipt remark are kept. Gray marks
                    ' that one was found, and there is no red state here.
                    MyDescribeNew = Mid(InStringFormat(dr.Item("最近的入库备注")), 1, 30)
                    If SupplierDescribeCheckBox.Checked = True And SupplierComboBox.SelectedIndex <> -1 Then
                        SupplierDescribeCheckBox.ForeColor = System.Drawing.Color.Gray
                    End If
                    If CreatorDescribeCheckBox.Checked = True Then
                        CreatorDescribeCheckBox.ForeColor = System.Drawing.Color.Gray
                    End If
                End If
                dr.Close()
                tmpObj.CloseDB()
            End If
        End If


        Dim StoreTypeArray As Object
        StoreTypeArray = Split(InStringFormat(Modcon.StoreTypeArray), "|")
        Dim StoreTypeName As String = "主仓库", StoreTypeNum As Integer = 0, StoreTypeString As String = ""

        ' Works out the stock column and store name. No selection or a value of 0 or less means
        ' main stock. A value above the number of named stores means total stock. Otherwise "库存n"
        ' is used with name n, so with "East|West" a value of 2 reads 库存2 and the name West.
        If StoreTypeComboBox.SelectedIndex = -1 Then
            StoreTypeString = "库存"
            StoreTypeNum = 0
        Else
            Dim tmpitem As item
            tmpitem = TryCast(StoreTypeComboBox.Items(StoreTypeComboBox.SelectedIndex), item)
            If Not tmpitem Is Nothing Then
                If Math.Ceiling(CInt(tmpitem.value)) <= 0 Then
                    StoreTypeString = "库存"
                    StoreTypeName = "主仓库"
                    StoreTypeNum = 0
                ElseIf Math.Ceiling(CInt(tmpitem.value)) > (UBound(StoreTypeArray) + 1) Then
                    StoreTypeString = "总库存"
                    StoreTypeName = "总仓库"
                    StoreTypeNum = Math.Ceiling(CInt(tmpitem.value))
                Else
                    StoreTypeString = "库存" & Math.Ceiling(CInt(tmpitem.value))
                    StoreTypeName = StoreTypeArray(Math.Ceiling(CInt(tmpitem.value)) - 1).ToString
                    StoreTypeNum = Math.Ceiling(CInt(tmpitem.value))
                End If
            End If
        End If


        ' The product grid must have a column named 库存, 库存n or 总库存 to match the chosen slot.
        StoreNum = InNumFormat(ProductDataGridView.CurrentRow.Cells(StoreTypeString).Value.ToString)

        If LoadMyDescribeCheckBox.Checked = True Then
            ' Each addition is joined with a space and the product description is capped at 30
            ' characters, so remark "X", description "Y" and store "West" give "X Y West".
            MyDescribeNew &= " " & Mid(InStringFormat(ProductDataGridView.CurrentRow.Cells("商品描述").Value.ToString), 1, 30)
        End If

        If AddStoreTypeInfoCheckBox.Checked = True Then
            MyDescribeNew &= " " & InStringFormat(StoreTypeName)
        End If


        Dim StoreUnit As Object = ""

        If PackageNumCheckBox.Checked = True Then
            ' The package count is added in braces, so unit 箱 with package 12 becomes 箱{12}.
            StoreUnit = "{" & ProductDataGridView.CurrentRow.Cells("包装数").Value.ToString & "}"
        Else
            StoreUnit = ""
        End If


        ' All ProductAccess values, starting with the state reset to 0, are set before the modal
        ' dialog opens. The name joins product name, brand, model and spec with spaces.
        ProductAccessState = 0
        ProductAccessName = (ProductDataGridView.CurrentRow.Cells("商品名称").Value.ToString) & " " & Trim(ProductDataGridView.CurrentRow.Cells("品牌").Value.ToString) & " " & Trim(ProductDataGridView.CurrentRow.Cells("型号").Value.ToString) & " " & Trim(ProductDataGridView.CurrentRow.Cells("规格").Value.ToString)
        ProductAccessPrice = PriceShifa
        ProductAccessUnit = (ProductDataGridView.CurrentRow.Cells("单位").Value.ToString) & StoreUnit
        ProductAccessStoreNum = StoreNum
        ProductAccessDescribe = InStringFormat(MyDescribeNew)
        ProductAccessStoreTypeNum = StoreTypeNum
        ' Math.Ceiling rounds a fractional level upward, so 1.2 becomes 2.
        ProductAccessMakeUpLevel = Math.Ceiling(InNumFormat(MakeUpLevelComboBox.Text.ToString))
        ProductInMsgbox.ShowDialog()

        ' Runs after the dialog closes, whatever the user chose in it.
        ProductCount()
    End Sub

End Class

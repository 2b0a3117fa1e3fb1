' Drives the product-management form. On load it enables buttons by role, fills the unit and
' store-type lists from pipe-separated settings, and creates extra price and stock label/textbox
' pairs beside template controls. A category tree is built recursively from ProductClass rows by
' ParentID, and selecting a node fills the grid from ProductMain with one column per configured
' price and stock slot plus a summed total. The Add and Change buttons set buttonMode, rebuild the
' indented class combo and the make-up type list, and enable the submit button. The tree and combo
' loaders use obj's connection, so callers must open it before them and close it after.
Imports System.Text
Partial Public Class ProductManage
    Inherits System.Windows.Forms.Form

    Private Sub ProductManage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Because this handler handles MyBase.Load, sender is the form itself, and ImeMode is set
        ' through late binding.
        sender.ImeMode = ImeMode.OnHalf
        ' The icon is read from the startup folder; if the file is missing, an exception here
        ' stops the rest of Load.
        Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\ZalmeLia.ico")
        ProductDataGridView.AllowUserToAddRows = False
        ShowClassList()

        '判断权限
        AddButton.Enabled = RoleCheck(UserLevel, "ProductAdd")
        ' Each button is enabled only when RoleCheck returns true for UserLevel and the named
        ' right; the count and reset buttons both need ProductManage.
        ChangeButton.Enabled = RoleCheck(UserLevel, "ProductEdit")
        DeleteButton.Enabled = RoleCheck(UserLevel, "ProductDelete")
        ExcelButton.Enabled = RoleCheck(UserLevel, "ProductExcel")
        CountTotalPriceButton.Enabled = RoleCheck(UserLevel, "ProductManage")
        ProductClassManageShowButton.Enabled = RoleCheck(UserLevel, "ProductClassManage")
        ResetButton.Enabled = RoleCheck(UserLevel, "ProductManage")


        ' The five maintenance refresh buttons all require SuperManage.
        ReFreshSearchWordButton.Enabled = RoleCheck(UserLevel, "SuperManage")
        ReFreshStoreNumButton.Enabled = RoleCheck(UserLevel, "SuperManage")
        ReFreshNormalStroeNumButton.Enabled = RoleCheck(UserLevel, "SuperManage")
        ReFreshBarcodeButton.Enabled = RoleCheck(UserLevel, "SuperManage")
        ReFreshClassButton.Enabled = RoleCheck(UserLevel, "SuperManage")

        '设置单位下拉列表
        UnitComboBox.Items.Clear()
        Dim i As Integer
        ' Each pipe-separated unit becomes one item, and the first becomes the default text; for
        ' example, "个|箱" gives two items with "个" shown.
        Dim arrString = Split(Unit, "|")
        For i = 0 To UBound(arrString)
            UnitComboBox.Items.Add(arrString(i).ToString)
        Next
        UnitComboBox.Text = arrString(0).ToString

        '设置窗口标题
        Me.Text = ("商品管理-" & Modcon.CompanyName & "-" & SoftInfo)

        '设置仓库类型选择下拉列表
        StoreTypeComboBox.Items.Clear()
        ' The list is the main store at value 0, then one entry per configured store type, then
        ' the total; for example, "A|B" gives 库存(主)=0, 库存1(A)=1, 库存2(B)=2, 库存(总)=3.
        Dim StoreTypeArr = Split(InStringFormat(StoreTypeArray), "|")
        StoreTypeComboBox.Items.Add(New item(0, "库存(主)"))
        For i = 0 To UBound(StoreTypeArr)
            StoreTypeComboBox.Items.Add(New item(i + 1, ("库存" & (i + 1).ToString & "(" & StoreTypeArr(i).ToString & ")")))
        Next
        ' After the loop, i equals UBound+1 (2 for "A|B"), so the total entry gets value 3, one
        ' past the last store type.
        StoreTypeComboBox.Items.Add(New item(i + 1, "库存(总)"))

        ' DefaultStoreType must lie between 0 and the store-type count plus one, or setting
        ' SelectedIndex throws.
        StoreTypeComboBox.SelectedIndex = InNumFormat(DefaultStoreType)


        '产生价格和库存的动态呢方法
        Dim PriceTypeArr = Split(InStringFormat(PriceTypeArray), "|")
        ' Each price type gets a label and a textbox, spaced 130 px right of the
        ' PriceOutLabel/PriceOutTextBox templates; list index i corresponds to database column
        ' Price(i+1).
        For i = 0 To UBound(PriceTypeArr)
            Dim e1 As New Label '定义一个Label组件
            Me.Controls.Add(e1) '把新建的 Label 添加到窗体上面
            PriceLabelList.Add(e1)  '把新建的控件存入ArrayList中,用于后面控件事件的调用  
            PriceLabelList.Item(i).top = PriceOutLabel.Location.Y  ' 设置新控件距窗体顶部的像素
            PriceLabelList.Item(i).left = PriceOutLabel.Location.X + (i + 1) * 130 '设置新控件距窗体左边的像素
            PriceLabelList.Item(i).Text = PriceTypeArr(i).ToString & vbCr & "(价格" & (i + 1).ToString & "):"
            e1.AutoSize = True
            Dim t1 As New TextBox '定义一个TextBox组件
            Me.Controls.Add(t1) '把新建的 TextBox 添加到窗体上面
            PriceTextBoxList.Add(t1)  '把新建的控件存入ArrayList中,用于后面控件事件的调用  
            PriceTextBoxList.Item(i).top = PriceOutTextBox.Location.Y  ' 设置新控件距窗体顶部的像素
            PriceTextBoxList.Item(i).left = PriceOutTextBox.Location.X + (i + 1) * 130 '设置新控件距窗体左边的像素
            ' TabIndex continues from PriceOutTextBox, so tabbing runs through the price boxes
            ' left to right.
            t1.TabIndex = PriceOutTextBox.TabIndex + (i + 1)
            t1.Size = PriceOutTextBox.Size
            AddHandler t1.KeyPress, AddressOf TextBox_KeyPress
        Next


        ' Reusing StoreTypeArr keeps the stock boxes in step with the store-type combo; they are
        ' 200 px apart, and index i maps to column StoreNum(i+1).
        For i = 0 To UBound(StoreTypeArr)

            Dim e2 As New System.Windows.Forms.Label '定义一个Label组件
            Me.Controls.Add(e2) '把新建的 Label 添加到窗体上面
            StoreNumLabelList.Add(e2)  '把新建的控件存入ArrayList中,用于后面控件事件的调用  
            StoreNumLabelList.Item(i).top = StoreNumLabel.Location.Y  ' 设置新控件距窗体顶部的像素
            StoreNumLabelList.Item(i).left = StoreNumLabel.Location.X + (i + 1) * 200 '设置新控件距窗体左边的像素
            StoreNumLabelList.Item(i).Text = ("库存" & (i + 1).ToString & "(" & StoreTypeArr(i).ToString & "):")
            e2.AutoSize = True
            Dim t2 As New System.Windows.Forms.TextBox '定义一个TextBox组件
            Me.Controls.Add(t2) '把新建的 TextBox 添加到窗体上面
            StoreNumTextBoxList.Add(t2)  '把新建的控件存入ArrayList中,用于后面控件事件的调用  
            StoreNumTextBoxList.Item(i).top = StoreNumTextBox.Location.Y  ' 设置新控件距窗体顶部的像素
            StoreNumTextBoxList.Item(i).left = StoreNumTextBox.Location.X + (i + 1) * 200 '设置新控件距窗体左边的像素
            t2.TabIndex = StoreNumTextBox.TabIndex + (i + 1)
            t2.Size = StoreNumTextBox.Size
            AddHandler t2.KeyPress, AddressOf StoreNum_KeyPress
        Next
        ' The form opens in barcode-search mode with the cursor in the barcode box.
        ByBarcodeCheckBox.Checked = True
        ByBarcodeTextBox.Text = ""
        ByBarcodeTextBox.Focus()
    End Sub
    '验证数据输入－－价格
    Private Sub TextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Every key starts out rejected; only a digit, a dot or backspace (code 8) can be let
        ' through below.
        e.Handled = True
        '允许输入数字/小数点，其它的忽略
        If System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") OrElse Asc(e.KeyChar) = 8 Then
            '屏蔽小数点为首位的期号和非法多个小数点
            If e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
                ' A dot is refused when the box is empty or already holds a dot, so "1.5" is
                ' accepted but ".5" and "1..5" are not; the check uses the whole text, not the
                ' caret position.
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            e.Handled = True
        End If
    End Sub
    '验证数据输入－－库存
    Private Sub StoreNum_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Stock input follows the same rules as price, with one extra case below.
        e.Handled = True
        '允许输入数字/小数点，其它的忽略
        If System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") OrElse Asc(e.KeyChar) = 8 Then
            '屏蔽小数点为首位的期号和非法多个小数点
            If e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            ' A minus sign is accepted only while the box is empty, which allows negative stock
            ' such as "-3".
            If e.KeyChar = "-" And sender.Text = "" Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub
    '显示商品的结构
    Sub ShowClassList()
        ' The whole recursive load runs inside one open connection, because LoadClassTreeView
        ' queries through obj without opening it.
        ClassTreeView.Nodes.Clear()
        If obj.OpenDB = True Then
            LoadClassTreeView("select * from ProductClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
    End Sub

    '加载分类目录树
    Sub LoadClassTreeView(ByVal StrSql As String, ByVal TTnode As TreeNode)
        Dim TNode As New System.Windows.Forms.TreeNode   '定义节点
        ' Each level issues its own query, and recursion stops at a class with no children, where
        ' Rows.Count is 0. Each node's Tag holds the ClassID string that AfterSelect later reads.
        Dim tempDT = obj.GetDateSetNoName(StrSql).Tables(0)
        If tempDT.Rows.Count = 0 Then Exit Sub   '没有分类记录,则退出
        For i As Integer = 0 To (tempDT.Rows.Count - 1)
            If TTnode Is Nothing Then    '如果是根节点
                TNode = ClassTreeView.Nodes.Add(tempDT.Rows(i)("ClassName").ToString())  '添加
                TNode.Tag = tempDT.Rows(i)("ClassID").ToString()       '设置Tag
                LoadClassTreeView("select * from ProductClass where ParentID=" & Val(tempDT.Rows(i)("ClassID").ToString()) & " Order By InOrder,ClassName,ClassID", TNode)   '遍历此节点的子节点
            Else                        '如果不是根节点
                TNode = TTnode.Nodes.Add(tempDT.Rows(i)("ClassName").ToString())   '添加,此时添加到传入的节点上
                TNode.Tag = tempDT.Rows(i)("ClassID").ToString()       '设置Tag
                LoadClassTreeView("select * from ProductClass where ParentID=" & Val(tempDT.Rows(i)("ClassID").ToString()) & " Order By InOrder,ClassName,ClassID", TNode)   '遍历此节点的子节点
                ' The parent is expanded after each child is added, so every node with children
                ' ends up expanded, roots included.
                TTnode.Expand()        '展开此节点
            End If
        Next
    End Sub

    '当选定一个节点的时候，将显示该结点下的所有商品，如果此节点没有子节点，则返回此节点下的所有商品，如果有子节点，则返回该节点下的所有商品（含子节点下的商品）
    Private Sub ClassTreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ClassTreeView.AfterSelect
        ' With two price types, this builds ",A.Price1 as 价格1,A.Price2 as 价格2".
        Dim arrString = Split(InStringFormat(PriceTypeArray), "|", -1)
        Dim PriceStr = ""
        For i As Integer = 0 To UBound(arrString)
            PriceStr &= ",A.Price" & (i + 1).ToString & " as 价格" & (i + 1).ToString & ""
        Next

        Dim arrString2 = Split(InStringFormat(StoreTypeArray), "|")
        Dim StoreNumStr = ""
        Dim StoreNumAddStr = "A.StoreNum"
        For i As Integer = 0 To UBound(arrString2)
            StoreNumStr &= ",A.StoreNum" & (i + 1).ToString & " as 库存" & (i + 1).ToString & ""
            StoreNumAddStr &= "+A.StoreNum" & (i + 1).ToString
        Next
        ' With two store types, this becomes ",(A.StoreNum+A.StoreNum1+A.StoreNum2) as 总库存".
        StoreNumAddStr = ",(" & StoreNumAddStr & ") as 总库存"
        ' The query runs on a new ClassData instance with its own open/close, separate from obj.
        Dim ProductObj As ClassData
        ProductObj = New ClassData

        Dim Ds As DataSet
        If ProductObj.OpenDB = True Then
            ' Only rows with IsValid=1 and A.ClassID equal to the selected node's Tag are
            ' returned, so products in descendant classes are not included.
            Ds = ProductObj.GetDateSet("select A.ID as 商品ID,A.Barcode as 条形码,A.MyName as 商品名称,A.SearchWord as 搜索关键字,B.ClassName as 类别,A.Brand as 品牌,A.Model as 型号,A.Standard as 规格,A.PackageNum as 包装数,A.Unit as 单位,A.StoreNum as 库存" & StoreNumStr & StoreNumAddStr & ",A.NormalStoreNum as 正常库存,A.MinStoreNum as 最低库存,A.MaxStoreNum As 最高库存,A.PriceIn as 入库价,A.PriceOut as 出库价" & PriceStr & ",A.MyDescribe as 商品描述,A.RecordTime as 录入时间,A.IsValid as 是否有效,A.MakeUpType as 组成分解类型,A.MakeUpList as 组成分解列表   from ProductMain A,ProductClass B where A.ClassID=B.ClassID  And A.IsValid=1 And A.ClassID=" & Val(ClassTreeView.SelectedNode.Tag), "Product")
            ' The grid binds to the DefaultView of the table named "Product".
            ProductDataGridView.DataSource = Ds.Tables("Product").DefaultView
            ProductObj.CloseDB()
        End If
    End Sub

    '加载分类下拉列表
    Private Sub LoadClassComboBox(ByVal StrSql As String, ByVal HeadStr As String)
        ' HeadStr is the prefix inherited from ancestors. The last sibling is drawn with "┗" and
        ' passes spaces to its children; the others use "┣" and pass "┃". For example, roots A and
        ' B show as "┣A" and "┗B", and A's only child shows as "┃┗C".
        Dim HeaderStr = HeadStr
        Dim ClsName As String
        Dim tempDT = obj.GetDateSetNoName(StrSql).Tables(0)
        If tempDT.Rows.Count = 0 Then Exit Sub   '没有分类记录,则退出
        For i As Integer = 0 To (tempDT.Rows.Count - 1)
            If i = (tempDT.Rows.Count - 1) Then
                ClsName = "┗"
                HeaderStr = HeadStr & "  "
            Else
                ClsName = "┣"
                HeaderStr = HeadStr & "┃"
            End If
            ' The item value is the ClassID string, and items are added depth-first, so the combo
            ' order matches the tree.
            ClassComboBox.Items.Add(New item((tempDT.Rows(i)("ClassID").ToString()), (HeadStr & ClsName & tempDT.Rows(i)("ClassName").ToString())))
            LoadClassComboBox("select * from ProductClass where ParentID=" & Val(tempDT.Rows(i)("ClassID").ToString()) & " Order By InOrder,ClassName,ClassID", HeaderStr)   '遍历此节点的子节点
        Next
    End Sub

    '------------------------------------------------------------
    '添加新商品按钮被按下
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        ' buttonMode holds whichever of Add or Change was pressed last.
        buttonMode = "Add"
        '初始化一些数据
        ClassComboBox.Items.Clear()
        ' The text is set to "0" before the class list is reloaded.
        ClassComboBox.Text = "0"
        If obj.OpenDB = True Then
            LoadClassComboBox("select * from ProductClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If

        MakeUpTypeComboBox.Items.Clear()
        ' The make-up types use values 1 and 2, with "无" (0) added last.
        MakeUpTypeComboBox.Items.Add(New item(1, "按所选入库草稿单列表组成分解"))
        MakeUpTypeComboBox.Items.Add(New item(2, "按所选出库草稿单列表组成分解"))
        MakeUpTypeComboBox.Items.Add(New item(0, "无"))

        MakeUpListComboBox.Items.Clear()

        ' Only the ID and barcode are cleared here; the other input fields keep their current
        ' values.
        IDTextBox.Text = ""
        BarcodeTextBox.Text = ""

        IsValidCheckBox.Checked = True
        SubmitButton.Text = "确认提交（录入）"
        SubmitButton.Enabled = True
    End Sub
    '更改商品信息按钮被按下
    Private Sub ChangeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeButton.Click
        ' Change needs an ID already in IDTextBox; otherwise a message is shown and buttonMode is
        ' left unchanged.
        If IDTextBox.Text = "" Or IDTextBox.Text = vbNullString Then
            MsgBox("请选择一个商品！")
            Exit Sub
        End If

        buttonMode = "Change"
        '初始化一些数据
        ClassComboBox.Items.Clear()

        MakeUpTypeComboBox.Items.Clear()
        MakeUpTypeComboBox.Items.Add(New item(1, "按所选入库草稿单列表组成分解"))
        MakeUpTypeComboBox.Items.Add(New item(2, "按所选出库草稿单列表组成分解"))
        MakeUpTypeComboBox.Items.Add(New item(0, "无"))

        MakeUpListComboBox.Items.Clear()

        ' Unlike Add, ClassComboBox.Text is not reset, so the currently shown class text is kept.
        If obj.OpenDB = True Then
            LoadClassComboBox("select * from ProductClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
        SubmitButton.Text = "确认提交（更改）"
        SubmitButton.Enabled = True
    End Sub
End Class

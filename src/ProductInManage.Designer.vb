Partial Class ProductInManage
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SelectRevokeButton = New System.Windows.Forms.Button()
        Me.IsValidCheckBox = New System.Windows.Forms.CheckBox()
        Me.RevokeButton = New System.Windows.Forms.Button()
        Me.ExcelButton = New System.Windows.Forms.Button()
        Me.ClassComboBox = New System.Windows.Forms.ComboBox()
        Me.ProductCountLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ListInComboBox = New System.Windows.Forms.ComboBox()
        Me.ByDateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.ShowButton = New System.Windows.Forms.Button()
        Me.ByDateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.ByProductIDTextBox = New System.Windows.Forms.TextBox()
        Me.ByProductNameTextBox = New System.Windows.Forms.TextBox()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ProductInDataGridView = New System.Windows.Forms.DataGridView()
        Me.ByCreatorCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByProductIDCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByListCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByDateCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BySupplierCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByProductNameCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByProductClassCheckBox = New System.Windows.Forms.CheckBox()
        Me.CreatorComboBox = New System.Windows.Forms.ComboBox()
        Me.SupplierComboBox = New System.Windows.Forms.ComboBox()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.EditListAccessDescribeButton = New System.Windows.Forms.Button()
        Me.ByBarcodeCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByBarcodeTextBox = New System.Windows.Forms.TextBox()
        Me.BySupplierCountButton = New System.Windows.Forms.Button()
        Me.ByCreatorCountButton = New System.Windows.Forms.Button()
        Me.ByProductClassCountButton = New System.Windows.Forms.Button()
        Me.ByProductCountButton = New System.Windows.Forms.Button()
        Me.ReFreshProductMaxStoreNumButton = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ReferDaysTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ByMonthCountButton = New System.Windows.Forms.Button()
        Me.ByYearCountButton = New System.Windows.Forms.Button()
        Me.ByDayCountButton = New System.Windows.Forms.Button()
        Me.ByListCountButton = New System.Windows.Forms.Button()
        Me.RefreshSupplierButton = New System.Windows.Forms.Button()
        Me.RefreshCreatorButton = New System.Windows.Forms.Button()
        Me.DeleteRowButton = New System.Windows.Forms.Button()
        Me.ByCreatorClassCountButton = New System.Windows.Forms.Button()
        Me.BySupplierClassCountButton = New System.Windows.Forms.Button()
        Me.EditAllListAccessDescribeButton = New System.Windows.Forms.Button()
        Me.MakeUpCheckBox = New System.Windows.Forms.CheckBox()
        Me.StoreTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ByStoreTypeCountButton = New System.Windows.Forms.Button()
        Me.UserManageShowButton = New System.Windows.Forms.Button()
        Me.SupplierManageShowButton = New System.Windows.Forms.Button()
        Me.ProductManageShowButton = New System.Windows.Forms.Button()
        CType(Me.ProductInDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SelectRevokeButton
        '
        Me.SelectRevokeButton.Location = New System.Drawing.Point(633, 683)
        Me.SelectRevokeButton.Name = "SelectRevokeButton"
        Me.SelectRevokeButton.Size = New System.Drawing.Size(126, 31)
        Me.SelectRevokeButton.TabIndex = 56
        Me.SelectRevokeButton.Text = "撤销入库(当前选中)"
        Me.SelectRevokeButton.UseVisualStyleBackColor = True
        '
        'IsValidCheckBox
        '
        Me.IsValidCheckBox.AutoSize = True
        Me.IsValidCheckBox.Location = New System.Drawing.Point(172, 156)
        Me.IsValidCheckBox.Name = "IsValidCheckBox"
        Me.IsValidCheckBox.Size = New System.Drawing.Size(132, 16)
        Me.IsValidCheckBox.TabIndex = 36
        Me.IsValidCheckBox.Text = "包含无效或悔单商品"
        Me.IsValidCheckBox.UseVisualStyleBackColor = True
        '
        'RevokeButton
        '
        Me.RevokeButton.Location = New System.Drawing.Point(765, 683)
        Me.RevokeButton.Name = "RevokeButton"
        Me.RevokeButton.Size = New System.Drawing.Size(106, 31)
        Me.RevokeButton.TabIndex = 57
        Me.RevokeButton.Text = "全部撤销入库"
        Me.RevokeButton.UseVisualStyleBackColor = True
        '
        'ExcelButton
        '
        Me.ExcelButton.Location = New System.Drawing.Point(110, 683)
        Me.ExcelButton.Name = "ExcelButton"
        Me.ExcelButton.Size = New System.Drawing.Size(90, 31)
        Me.ExcelButton.TabIndex = 52
        Me.ExcelButton.Text = "导出EXCEL"
        Me.ExcelButton.UseVisualStyleBackColor = True
        '
        'ClassComboBox
        '
        Me.ClassComboBox.DropDownHeight = 500
        Me.ClassComboBox.FormattingEnabled = True
        Me.ClassComboBox.IntegralHeight = False
        Me.ClassComboBox.Location = New System.Drawing.Point(255, 94)
        Me.ClassComboBox.Name = "ClassComboBox"
        Me.ClassComboBox.Size = New System.Drawing.Size(205, 20)
        Me.ClassComboBox.TabIndex = 24
        '
        'ProductCountLabel
        '
        Me.ProductCountLabel.AutoSize = True
        Me.ProductCountLabel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ProductCountLabel.Location = New System.Drawing.Point(170, 175)
        Me.ProductCountLabel.Name = "ProductCountLabel"
        Me.ProductCountLabel.Size = New System.Drawing.Size(265, 12)
        Me.ProductCountLabel.TabIndex = 28
        Me.ProductCountLabel.Text = "共 0 种  0 件 总价格为 0 元  大写：零元"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(29, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "至"
        '
        'ListInComboBox
        '
        Me.ListInComboBox.DropDownHeight = 500
        Me.ListInComboBox.FormattingEnabled = True
        Me.ListInComboBox.IntegralHeight = False
        Me.ListInComboBox.Location = New System.Drawing.Point(95, 128)
        Me.ListInComboBox.Name = "ListInComboBox"
        Me.ListInComboBox.Size = New System.Drawing.Size(885, 20)
        Me.ListInComboBox.TabIndex = 35
        '
        'ByDateTimePicker2
        '
        Me.ByDateTimePicker2.Location = New System.Drawing.Point(29, 94)
        Me.ByDateTimePicker2.Name = "ByDateTimePicker2"
        Me.ByDateTimePicker2.Size = New System.Drawing.Size(190, 21)
        Me.ByDateTimePicker2.TabIndex = 13
        '
        'ShowButton
        '
        Me.ShowButton.Location = New System.Drawing.Point(14, 152)
        Me.ShowButton.Name = "ShowButton"
        Me.ShowButton.Size = New System.Drawing.Size(126, 35)
        Me.ShowButton.TabIndex = 41
        Me.ShowButton.Text = "显示入库信息"
        Me.ShowButton.UseVisualStyleBackColor = True
        '
        'ByDateTimePicker1
        '
        Me.ByDateTimePicker1.Location = New System.Drawing.Point(29, 44)
        Me.ByDateTimePicker1.Name = "ByDateTimePicker1"
        Me.ByDateTimePicker1.Size = New System.Drawing.Size(190, 21)
        Me.ByDateTimePicker1.TabIndex = 12
        '
        'ByProductIDTextBox
        '
        Me.ByProductIDTextBox.Location = New System.Drawing.Point(255, 44)
        Me.ByProductIDTextBox.Name = "ByProductIDTextBox"
        Me.ByProductIDTextBox.Size = New System.Drawing.Size(205, 21)
        Me.ByProductIDTextBox.TabIndex = 22
        '
        'ByProductNameTextBox
        '
        Me.ByProductNameTextBox.Location = New System.Drawing.Point(740, 94)
        Me.ByProductNameTextBox.Name = "ByProductNameTextBox"
        Me.ByProductNameTextBox.Size = New System.Drawing.Size(240, 21)
        Me.ByProductNameTextBox.TabIndex = 33
        '
        'PrintButton
        '
        Me.PrintButton.Location = New System.Drawing.Point(14, 683)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(80, 31)
        Me.PrintButton.TabIndex = 51
        Me.PrintButton.Text = "打印"
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'ProductInDataGridView
        '
        Me.ProductInDataGridView.AllowUserToAddRows = False
        Me.ProductInDataGridView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProductInDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ProductInDataGridView.Location = New System.Drawing.Point(8, 193)
        Me.ProductInDataGridView.Name = "ProductInDataGridView"
        Me.ProductInDataGridView.ReadOnly = True
        Me.ProductInDataGridView.RowTemplate.Height = 23
        Me.ProductInDataGridView.Size = New System.Drawing.Size(1014, 487)
        Me.ProductInDataGridView.TabIndex = 18
        '
        'ByCreatorCheckBox
        '
        Me.ByCreatorCheckBox.AutoSize = True
        Me.ByCreatorCheckBox.Location = New System.Drawing.Point(500, 22)
        Me.ByCreatorCheckBox.Name = "ByCreatorCheckBox"
        Me.ByCreatorCheckBox.Size = New System.Drawing.Size(96, 16)
        Me.ByCreatorCheckBox.TabIndex = 25
        Me.ByCreatorCheckBox.Text = "按入库操作员"
        Me.ByCreatorCheckBox.UseVisualStyleBackColor = True
        '
        'ByProductIDCheckBox
        '
        Me.ByProductIDCheckBox.AutoSize = True
        Me.ByProductIDCheckBox.Location = New System.Drawing.Point(255, 22)
        Me.ByProductIDCheckBox.Name = "ByProductIDCheckBox"
        Me.ByProductIDCheckBox.Size = New System.Drawing.Size(72, 16)
        Me.ByProductIDCheckBox.TabIndex = 21
        Me.ByProductIDCheckBox.Text = "按商品ID"
        Me.ByProductIDCheckBox.UseVisualStyleBackColor = True
        '
        'ByListCheckBox
        '
        Me.ByListCheckBox.AutoSize = True
        Me.ByListCheckBox.Location = New System.Drawing.Point(29, 130)
        Me.ByListCheckBox.Name = "ByListCheckBox"
        Me.ByListCheckBox.Size = New System.Drawing.Size(60, 16)
        Me.ByListCheckBox.TabIndex = 34
        Me.ByListCheckBox.Text = "按单号"
        Me.ByListCheckBox.UseVisualStyleBackColor = True
        '
        'ByDateCheckBox
        '
        Me.ByDateCheckBox.AutoSize = True
        Me.ByDateCheckBox.Location = New System.Drawing.Point(31, 22)
        Me.ByDateCheckBox.Name = "ByDateCheckBox"
        Me.ByDateCheckBox.Size = New System.Drawing.Size(60, 16)
        Me.ByDateCheckBox.TabIndex = 11
        Me.ByDateCheckBox.Text = "按日期"
        Me.ByDateCheckBox.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(29, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "入库统计："
        '
        'BySupplierCheckBox
        '
        Me.BySupplierCheckBox.AutoSize = True
        Me.BySupplierCheckBox.Location = New System.Drawing.Point(500, 71)
        Me.BySupplierCheckBox.Name = "BySupplierCheckBox"
        Me.BySupplierCheckBox.Size = New System.Drawing.Size(72, 16)
        Me.BySupplierCheckBox.TabIndex = 27
        Me.BySupplierCheckBox.Text = "按供应商"
        Me.BySupplierCheckBox.UseVisualStyleBackColor = True
        '
        'ByProductNameCheckBox
        '
        Me.ByProductNameCheckBox.AutoSize = True
        Me.ByProductNameCheckBox.Location = New System.Drawing.Point(740, 71)
        Me.ByProductNameCheckBox.Name = "ByProductNameCheckBox"
        Me.ByProductNameCheckBox.Size = New System.Drawing.Size(222, 16)
        Me.ByProductNameCheckBox.TabIndex = 32
        Me.ByProductNameCheckBox.Text = "按商品名称/品牌规格型号/描述/备注"
        Me.ByProductNameCheckBox.UseVisualStyleBackColor = True
        '
        'ByProductClassCheckBox
        '
        Me.ByProductClassCheckBox.AutoSize = True
        Me.ByProductClassCheckBox.Location = New System.Drawing.Point(255, 71)
        Me.ByProductClassCheckBox.Name = "ByProductClassCheckBox"
        Me.ByProductClassCheckBox.Size = New System.Drawing.Size(60, 16)
        Me.ByProductClassCheckBox.TabIndex = 23
        Me.ByProductClassCheckBox.Text = "按类别"
        Me.ByProductClassCheckBox.UseVisualStyleBackColor = True
        '
        'CreatorComboBox
        '
        Me.CreatorComboBox.DropDownHeight = 500
        Me.CreatorComboBox.FormattingEnabled = True
        Me.CreatorComboBox.IntegralHeight = False
        Me.CreatorComboBox.Location = New System.Drawing.Point(500, 44)
        Me.CreatorComboBox.Name = "CreatorComboBox"
        Me.CreatorComboBox.Size = New System.Drawing.Size(200, 20)
        Me.CreatorComboBox.TabIndex = 26
        '
        'SupplierComboBox
        '
        Me.SupplierComboBox.DropDownHeight = 500
        Me.SupplierComboBox.FormattingEnabled = True
        Me.SupplierComboBox.IntegralHeight = False
        Me.SupplierComboBox.Location = New System.Drawing.Point(500, 94)
        Me.SupplierComboBox.Name = "SupplierComboBox"
        Me.SupplierComboBox.Size = New System.Drawing.Size(200, 20)
        Me.SupplierComboBox.TabIndex = 28
        '
        'EditButton
        '
        Me.EditButton.Location = New System.Drawing.Point(210, 683)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(126, 31)
        Me.EditButton.TabIndex = 53
        Me.EditButton.Text = "编辑入库(当前选中)"
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'EditListAccessDescribeButton
        '
        Me.EditListAccessDescribeButton.Location = New System.Drawing.Point(345, 683)
        Me.EditListAccessDescribeButton.Name = "EditListAccessDescribeButton"
        Me.EditListAccessDescribeButton.Size = New System.Drawing.Size(156, 31)
        Me.EditListAccessDescribeButton.TabIndex = 54
        Me.EditListAccessDescribeButton.Text = "编辑库单备注(当前选中)"
        Me.EditListAccessDescribeButton.UseVisualStyleBackColor = True
        '
        'ByBarcodeCheckBox
        '
        Me.ByBarcodeCheckBox.AutoSize = True
        Me.ByBarcodeCheckBox.Location = New System.Drawing.Point(740, 21)
        Me.ByBarcodeCheckBox.Name = "ByBarcodeCheckBox"
        Me.ByBarcodeCheckBox.Size = New System.Drawing.Size(72, 16)
        Me.ByBarcodeCheckBox.TabIndex = 29
        Me.ByBarcodeCheckBox.Text = "按条形码"
        Me.ByBarcodeCheckBox.UseVisualStyleBackColor = True
        '
        'ByBarcodeTextBox
        '
        Me.ByBarcodeTextBox.Location = New System.Drawing.Point(740, 43)
        Me.ByBarcodeTextBox.Name = "ByBarcodeTextBox"
        Me.ByBarcodeTextBox.Size = New System.Drawing.Size(240, 21)
        Me.ByBarcodeTextBox.TabIndex = 31
        '
        'BySupplierCountButton
        '
        Me.BySupplierCountButton.Location = New System.Drawing.Point(372, 716)
        Me.BySupplierCountButton.Name = "BySupplierCountButton"
        Me.BySupplierCountButton.Size = New System.Drawing.Size(111, 31)
        Me.BySupplierCountButton.TabIndex = 66
        Me.BySupplierCountButton.Text = "按供应商合并统计"
        Me.BySupplierCountButton.UseVisualStyleBackColor = True
        '
        'ByCreatorCountButton
        '
        Me.ByCreatorCountButton.Location = New System.Drawing.Point(138, 716)
        Me.ByCreatorCountButton.Name = "ByCreatorCountButton"
        Me.ByCreatorCountButton.Size = New System.Drawing.Size(109, 31)
        Me.ByCreatorCountButton.TabIndex = 63
        Me.ByCreatorCountButton.Text = "按操作者合并统计"
        Me.ByCreatorCountButton.UseVisualStyleBackColor = True
        '
        'ByProductClassCountButton
        '
        Me.ByProductClassCountButton.Location = New System.Drawing.Point(14, 716)
        Me.ByProductClassCountButton.Name = "ByProductClassCountButton"
        Me.ByProductClassCountButton.Size = New System.Drawing.Size(121, 31)
        Me.ByProductClassCountButton.TabIndex = 61
        Me.ByProductClassCountButton.Text = "按商品类别合并统计"
        Me.ByProductClassCountButton.UseVisualStyleBackColor = True
        '
        'ByProductCountButton
        '
        Me.ByProductCountButton.Location = New System.Drawing.Point(14, 748)
        Me.ByProductCountButton.Name = "ByProductCountButton"
        Me.ByProductCountButton.Size = New System.Drawing.Size(120, 31)
        Me.ByProductCountButton.TabIndex = 73
        Me.ByProductCountButton.Text = "按商品合并统计"
        Me.ByProductCountButton.UseVisualStyleBackColor = True
        '
        'ReFreshProductMaxStoreNumButton
        '
        Me.ReFreshProductMaxStoreNumButton.Location = New System.Drawing.Point(461, 751)
        Me.ReFreshProductMaxStoreNumButton.Name = "ReFreshProductMaxStoreNumButton"
        Me.ReFreshProductMaxStoreNumButton.Size = New System.Drawing.Size(78, 22)
        Me.ReFreshProductMaxStoreNumButton.TabIndex = 76
        Me.ReFreshProductMaxStoreNumButton.Text = "更新商品表"
        Me.ReFreshProductMaxStoreNumButton.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(338, 757)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 12)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "天数作为理论最高库存"
        '
        'ReferDaysTextBox
        '
        Me.ReferDaysTextBox.Location = New System.Drawing.Point(300, 751)
        Me.ReferDaysTextBox.Name = "ReferDaysTextBox"
        Me.ReferDaysTextBox.Size = New System.Drawing.Size(38, 21)
        Me.ReferDaysTextBox.TabIndex = 75
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(140, 757)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(161, 12)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "以当前商品平均日入库量乘以"
        '
        'ByMonthCountButton
        '
        Me.ByMonthCountButton.Location = New System.Drawing.Point(801, 716)
        Me.ByMonthCountButton.Name = "ByMonthCountButton"
        Me.ByMonthCountButton.Size = New System.Drawing.Size(88, 31)
        Me.ByMonthCountButton.TabIndex = 71
        Me.ByMonthCountButton.Text = "按月合并统计"
        Me.ByMonthCountButton.UseVisualStyleBackColor = True
        '
        'ByYearCountButton
        '
        Me.ByYearCountButton.Location = New System.Drawing.Point(704, 716)
        Me.ByYearCountButton.Name = "ByYearCountButton"
        Me.ByYearCountButton.Size = New System.Drawing.Size(94, 31)
        Me.ByYearCountButton.TabIndex = 69
        Me.ByYearCountButton.Text = "按年合并统计"
        Me.ByYearCountButton.UseVisualStyleBackColor = True
        '
        'ByDayCountButton
        '
        Me.ByDayCountButton.Location = New System.Drawing.Point(892, 716)
        Me.ByDayCountButton.Name = "ByDayCountButton"
        Me.ByDayCountButton.Size = New System.Drawing.Size(88, 30)
        Me.ByDayCountButton.TabIndex = 72
        Me.ByDayCountButton.Text = "按日合并统计"
        Me.ByDayCountButton.UseVisualStyleBackColor = True
        '
        'ByListCountButton
        '
        Me.ByListCountButton.Location = New System.Drawing.Point(600, 716)
        Me.ByListCountButton.Name = "ByListCountButton"
        Me.ByListCountButton.Size = New System.Drawing.Size(101, 30)
        Me.ByListCountButton.TabIndex = 68
        Me.ByListCountButton.Text = "按单号合并统计"
        Me.ByListCountButton.UseVisualStyleBackColor = True
        '
        'RefreshSupplierButton
        '
        Me.RefreshSupplierButton.Location = New System.Drawing.Point(344, 783)
        Me.RefreshSupplierButton.Name = "RefreshSupplierButton"
        Me.RefreshSupplierButton.Size = New System.Drawing.Size(303, 24)
        Me.RefreshSupplierButton.TabIndex = 82
        Me.RefreshSupplierButton.Text = "批量按单号更改供应商为(按供应商中所选供应商)"
        Me.RefreshSupplierButton.UseVisualStyleBackColor = True
        '
        'RefreshCreatorButton
        '
        Me.RefreshCreatorButton.Location = New System.Drawing.Point(14, 783)
        Me.RefreshCreatorButton.Name = "RefreshCreatorButton"
        Me.RefreshCreatorButton.Size = New System.Drawing.Size(301, 24)
        Me.RefreshCreatorButton.TabIndex = 81
        Me.RefreshCreatorButton.Text = "批量按单号更改操作员为(按入库操作员所选操作员)"
        Me.RefreshCreatorButton.UseVisualStyleBackColor = True
        '
        'DeleteRowButton
        '
        Me.DeleteRowButton.Location = New System.Drawing.Point(869, 777)
        Me.DeleteRowButton.Name = "DeleteRowButton"
        Me.DeleteRowButton.Size = New System.Drawing.Size(110, 30)
        Me.DeleteRowButton.TabIndex = 83
        Me.DeleteRowButton.Text = "去除当前所选行"
        Me.DeleteRowButton.UseVisualStyleBackColor = True
        '
        'ByCreatorClassCountButton
        '
        Me.ByCreatorClassCountButton.Location = New System.Drawing.Point(250, 716)
        Me.ByCreatorClassCountButton.Name = "ByCreatorClassCountButton"
        Me.ByCreatorClassCountButton.Size = New System.Drawing.Size(119, 31)
        Me.ByCreatorClassCountButton.TabIndex = 65
        Me.ByCreatorClassCountButton.Text = "按操作者类别统计"
        Me.ByCreatorClassCountButton.UseVisualStyleBackColor = True
        '
        'BySupplierClassCountButton
        '
        Me.BySupplierClassCountButton.Location = New System.Drawing.Point(486, 716)
        Me.BySupplierClassCountButton.Name = "BySupplierClassCountButton"
        Me.BySupplierClassCountButton.Size = New System.Drawing.Size(111, 31)
        Me.BySupplierClassCountButton.TabIndex = 67
        Me.BySupplierClassCountButton.Text = "按供应商类别统计"
        Me.BySupplierClassCountButton.UseVisualStyleBackColor = True
        '
        'EditAllListAccessDescribeButton
        '
        Me.EditAllListAccessDescribeButton.Location = New System.Drawing.Point(507, 683)
        Me.EditAllListAccessDescribeButton.Name = "EditAllListAccessDescribeButton"
        Me.EditAllListAccessDescribeButton.Size = New System.Drawing.Size(120, 31)
        Me.EditAllListAccessDescribeButton.TabIndex = 55
        Me.EditAllListAccessDescribeButton.Text = "批量编辑库单备注"
        Me.EditAllListAccessDescribeButton.UseVisualStyleBackColor = True
        '
        'MakeUpCheckBox
        '
        Me.MakeUpCheckBox.AutoSize = True
        Me.MakeUpCheckBox.Location = New System.Drawing.Point(310, 155)
        Me.MakeUpCheckBox.Name = "MakeUpCheckBox"
        Me.MakeUpCheckBox.Size = New System.Drawing.Size(156, 16)
        Me.MakeUpCheckBox.TabIndex = 37
        Me.MakeUpCheckBox.Text = "包含分解(拆卸)得到商品"
        Me.MakeUpCheckBox.UseVisualStyleBackColor = True
        '
        'StoreTypeComboBox
        '
        Me.StoreTypeComboBox.DropDownHeight = 500
        Me.StoreTypeComboBox.FormattingEnabled = True
        Me.StoreTypeComboBox.IntegralHeight = False
        Me.StoreTypeComboBox.Location = New System.Drawing.Point(869, 152)
        Me.StoreTypeComboBox.Name = "StoreTypeComboBox"
        Me.StoreTypeComboBox.Size = New System.Drawing.Size(111, 20)
        Me.StoreTypeComboBox.TabIndex = 38
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(799, 156)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 145
        Me.Label5.Text = "仓库类型："
        '
        'ByStoreTypeCountButton
        '
        Me.ByStoreTypeCountButton.Location = New System.Drawing.Point(869, 746)
        Me.ByStoreTypeCountButton.Name = "ByStoreTypeCountButton"
        Me.ByStoreTypeCountButton.Size = New System.Drawing.Size(111, 31)
        Me.ByStoreTypeCountButton.TabIndex = 77
        Me.ByStoreTypeCountButton.Text = "按仓库合并统计"
        Me.ByStoreTypeCountButton.UseVisualStyleBackColor = True
        '
        'UserManageShowButton
        '
        Me.UserManageShowButton.Location = New System.Drawing.Point(671, 19)
        Me.UserManageShowButton.Name = "UserManageShowButton"
        Me.UserManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.UserManageShowButton.TabIndex = 180
        Me.UserManageShowButton.Text = ">>"
        Me.UserManageShowButton.UseVisualStyleBackColor = True
        '
        'SupplierManageShowButton
        '
        Me.SupplierManageShowButton.Location = New System.Drawing.Point(671, 70)
        Me.SupplierManageShowButton.Name = "SupplierManageShowButton"
        Me.SupplierManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.SupplierManageShowButton.TabIndex = 181
        Me.SupplierManageShowButton.Text = ">>"
        Me.SupplierManageShowButton.UseVisualStyleBackColor = True
        '
        'ProductManageShowButton
        '
        Me.ProductManageShowButton.Location = New System.Drawing.Point(430, 17)
        Me.ProductManageShowButton.Name = "ProductManageShowButton"
        Me.ProductManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.ProductManageShowButton.TabIndex = 182
        Me.ProductManageShowButton.Text = ">>"
        Me.ProductManageShowButton.UseVisualStyleBackColor = True
        '
        'ProductInManage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1033, 746)
        Me.Controls.Add(Me.ProductManageShowButton)
        Me.Controls.Add(Me.SupplierManageShowButton)
        Me.Controls.Add(Me.UserManageShowButton)
        Me.Controls.Add(Me.ByStoreTypeCountButton)
        Me.Controls.Add(Me.StoreTypeComboBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.MakeUpCheckBox)
        Me.Controls.Add(Me.EditAllListAccessDescribeButton)
        Me.Controls.Add(Me.BySupplierClassCountButton)
        Me.Controls.Add(Me.ByCreatorClassCountButton)
        Me.Controls.Add(Me.DeleteRowButton)
        Me.Controls.Add(Me.RefreshSupplierButton)
        Me.Controls.Add(Me.RefreshCreatorButton)
        Me.Controls.Add(Me.ByMonthCountButton)
        Me.Controls.Add(Me.ByYearCountButton)
        Me.Controls.Add(Me.ByDayCountButton)
        Me.Controls.Add(Me.ByListCountButton)
        Me.Controls.Add(Me.ReFreshProductMaxStoreNumButton)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ReferDaysTextBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BySupplierCountButton)
        Me.Controls.Add(Me.ByCreatorCountButton)
        Me.Controls.Add(Me.ByProductClassCountButton)
        Me.Controls.Add(Me.ByProductCountButton)
        Me.Controls.Add(Me.ByBarcodeTextBox)
        Me.Controls.Add(Me.ByBarcodeCheckBox)
        Me.Controls.Add(Me.EditListAccessDescribeButton)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.SupplierComboBox)
        Me.Controls.Add(Me.CreatorComboBox)
        Me.Controls.Add(Me.BySupplierCheckBox)
        Me.Controls.Add(Me.ByProductNameCheckBox)
        Me.Controls.Add(Me.ByProductClassCheckBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ByCreatorCheckBox)
        Me.Controls.Add(Me.ByProductIDCheckBox)
        Me.Controls.Add(Me.ByListCheckBox)
        Me.Controls.Add(Me.ByDateCheckBox)
        Me.Controls.Add(Me.SelectRevokeButton)
        Me.Controls.Add(Me.IsValidCheckBox)
        Me.Controls.Add(Me.RevokeButton)
        Me.Controls.Add(Me.ExcelButton)
        Me.Controls.Add(Me.ClassComboBox)
        Me.Controls.Add(Me.ProductCountLabel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListInComboBox)
        Me.Controls.Add(Me.ByDateTimePicker2)
        Me.Controls.Add(Me.ShowButton)
        Me.Controls.Add(Me.ByDateTimePicker1)
        Me.Controls.Add(Me.ByProductIDTextBox)
        Me.Controls.Add(Me.ByProductNameTextBox)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.ProductInDataGridView)
        Me.Name = "ProductInManage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ProductInManage"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.ProductInDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

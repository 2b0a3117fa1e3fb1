Partial Class ProductOutManage
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ProductOutDataGridView = New System.Windows.Forms.DataGridView()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ByProductNameTextBox = New System.Windows.Forms.TextBox()
        Me.ByProductIDTextBox = New System.Windows.Forms.TextBox()
        Me.ByDateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.ShowButton = New System.Windows.Forms.Button()
        Me.ByDateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.ListOutComboBox = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProductCountLabel = New System.Windows.Forms.Label()
        Me.ClassComboBox = New System.Windows.Forms.ComboBox()
        Me.ExcelButton = New System.Windows.Forms.Button()
        Me.RevokeButton = New System.Windows.Forms.Button()
        Me.IsValidCheckBox = New System.Windows.Forms.CheckBox()
        Me.SelectRevokeButton = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ByDateCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByListCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByProductClassCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByProductIDCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByProductNameCheckBox = New System.Windows.Forms.CheckBox()
        Me.BySellerCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByCreatorCheckBox = New System.Windows.Forms.CheckBox()
        Me.SellerComboBox = New System.Windows.Forms.ComboBox()
        Me.CreatorComboBox = New System.Windows.Forms.ComboBox()
        Me.CountProfitButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.EditListAccessDescribeButton = New System.Windows.Forms.Button()
        Me.ByBarcodeTextBox = New System.Windows.Forms.TextBox()
        Me.ByBarcodeCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByProductCountButton = New System.Windows.Forms.Button()
        Me.ByProductClassCountButton = New System.Windows.Forms.Button()
        Me.ByCreatorCountButton = New System.Windows.Forms.Button()
        Me.BySellerCountButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ReferDaysTextBox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ReFreshProductMinStoreNumButton = New System.Windows.Forms.Button()
        Me.ByListCountButton = New System.Windows.Forms.Button()
        Me.ByDayCountButton = New System.Windows.Forms.Button()
        Me.DelAbnormalInPriceRecordButton = New System.Windows.Forms.Button()
        Me.ByYearCountButton = New System.Windows.Forms.Button()
        Me.ByMonthCountButton = New System.Windows.Forms.Button()
        Me.RefreshInPriceButton = New System.Windows.Forms.Button()
        Me.RefreshCreatorButton = New System.Windows.Forms.Button()
        Me.RefreshSellerButton = New System.Windows.Forms.Button()
        Me.DeleteRowButton = New System.Windows.Forms.Button()
        Me.ByCreatorClassCountButton = New System.Windows.Forms.Button()
        Me.BySellerClassCountButton = New System.Windows.Forms.Button()
        Me.EditAllListAccessDescribeButton = New System.Windows.Forms.Button()
        Me.MakeUpCheckBox = New System.Windows.Forms.CheckBox()
        Me.StoreTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ByStoreTypeCountButton = New System.Windows.Forms.Button()
        Me.UserManageShowButton = New System.Windows.Forms.Button()
        Me.SellerManageShowButton = New System.Windows.Forms.Button()
        Me.ProductManageShowButton = New System.Windows.Forms.Button()
        CType(Me.ProductOutDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProductOutDataGridView
        '
        Me.ProductOutDataGridView.AllowUserToAddRows = False
        Me.ProductOutDataGridView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProductOutDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ProductOutDataGridView.Location = New System.Drawing.Point(8, 192)
        Me.ProductOutDataGridView.Name = "ProductOutDataGridView"
        Me.ProductOutDataGridView.ReadOnly = True
        Me.ProductOutDataGridView.RowTemplate.Height = 23
        Me.ProductOutDataGridView.Size = New System.Drawing.Size(1015, 489)
        Me.ProductOutDataGridView.TabIndex = 1
        '
        'PrintButton
        '
        Me.PrintButton.Location = New System.Drawing.Point(25, 687)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(89, 31)
        Me.PrintButton.TabIndex = 71
        Me.PrintButton.Text = "打印"
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'ByProductNameTextBox
        '
        Me.ByProductNameTextBox.Location = New System.Drawing.Point(773, 89)
        Me.ByProductNameTextBox.Name = "ByProductNameTextBox"
        Me.ByProductNameTextBox.Size = New System.Drawing.Size(211, 21)
        Me.ByProductNameTextBox.TabIndex = 44
        '
        'ByProductIDTextBox
        '
        Me.ByProductIDTextBox.Location = New System.Drawing.Point(273, 43)
        Me.ByProductIDTextBox.Name = "ByProductIDTextBox"
        Me.ByProductIDTextBox.Size = New System.Drawing.Size(208, 21)
        Me.ByProductIDTextBox.TabIndex = 22
        '
        'ByDateTimePicker1
        '
        Me.ByDateTimePicker1.Location = New System.Drawing.Point(40, 44)
        Me.ByDateTimePicker1.Name = "ByDateTimePicker1"
        Me.ByDateTimePicker1.Size = New System.Drawing.Size(189, 21)
        Me.ByDateTimePicker1.TabIndex = 12
        '
        'ShowButton
        '
        Me.ShowButton.Location = New System.Drawing.Point(25, 152)
        Me.ShowButton.Name = "ShowButton"
        Me.ShowButton.Size = New System.Drawing.Size(108, 35)
        Me.ShowButton.TabIndex = 61
        Me.ShowButton.Text = "显示出库信息"
        Me.ShowButton.UseVisualStyleBackColor = True
        '
        'ByDateTimePicker2
        '
        Me.ByDateTimePicker2.Location = New System.Drawing.Point(40, 89)
        Me.ByDateTimePicker2.Name = "ByDateTimePicker2"
        Me.ByDateTimePicker2.Size = New System.Drawing.Size(189, 21)
        Me.ByDateTimePicker2.TabIndex = 13
        '
        'ListOutComboBox
        '
        Me.ListOutComboBox.DropDownHeight = 500
        Me.ListOutComboBox.FormattingEnabled = True
        Me.ListOutComboBox.IntegralHeight = False
        Me.ListOutComboBox.Location = New System.Drawing.Point(108, 122)
        Me.ListOutComboBox.Name = "ListOutComboBox"
        Me.ListOutComboBox.Size = New System.Drawing.Size(876, 20)
        Me.ListOutComboBox.TabIndex = 52
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(40, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "至"
        '
        'ProductCountLabel
        '
        Me.ProductCountLabel.AutoSize = True
        Me.ProductCountLabel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ProductCountLabel.Location = New System.Drawing.Point(273, 175)
        Me.ProductCountLabel.Name = "ProductCountLabel"
        Me.ProductCountLabel.Size = New System.Drawing.Size(265, 12)
        Me.ProductCountLabel.TabIndex = 11
        Me.ProductCountLabel.Text = "共 0 种  0 件 总价格为 0 元  大写：零元"
        '
        'ClassComboBox
        '
        Me.ClassComboBox.DropDownHeight = 500
        Me.ClassComboBox.FormattingEnabled = True
        Me.ClassComboBox.IntegralHeight = False
        Me.ClassComboBox.Location = New System.Drawing.Point(273, 89)
        Me.ClassComboBox.Name = "ClassComboBox"
        Me.ClassComboBox.Size = New System.Drawing.Size(208, 20)
        Me.ClassComboBox.TabIndex = 24
        '
        'ExcelButton
        '
        Me.ExcelButton.Location = New System.Drawing.Point(117, 687)
        Me.ExcelButton.Name = "ExcelButton"
        Me.ExcelButton.Size = New System.Drawing.Size(90, 31)
        Me.ExcelButton.TabIndex = 72
        Me.ExcelButton.Text = "导出EXCEL"
        Me.ExcelButton.UseVisualStyleBackColor = True
        '
        'RevokeButton
        '
        Me.RevokeButton.Location = New System.Drawing.Point(739, 687)
        Me.RevokeButton.Name = "RevokeButton"
        Me.RevokeButton.Size = New System.Drawing.Size(93, 31)
        Me.RevokeButton.TabIndex = 77
        Me.RevokeButton.Text = "全部撤销出库"
        Me.RevokeButton.UseVisualStyleBackColor = True
        '
        'IsValidCheckBox
        '
        Me.IsValidCheckBox.AutoSize = True
        Me.IsValidCheckBox.Location = New System.Drawing.Point(275, 152)
        Me.IsValidCheckBox.Name = "IsValidCheckBox"
        Me.IsValidCheckBox.Size = New System.Drawing.Size(132, 16)
        Me.IsValidCheckBox.TabIndex = 53
        Me.IsValidCheckBox.Text = "包含无效或悔单商品"
        Me.IsValidCheckBox.UseVisualStyleBackColor = True
        '
        'SelectRevokeButton
        '
        Me.SelectRevokeButton.Location = New System.Drawing.Point(610, 687)
        Me.SelectRevokeButton.Name = "SelectRevokeButton"
        Me.SelectRevokeButton.Size = New System.Drawing.Size(124, 31)
        Me.SelectRevokeButton.TabIndex = 76
        Me.SelectRevokeButton.Text = "撤销出库(当前选中)"
        Me.SelectRevokeButton.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(38, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 12)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "出库统计:"
        '
        'ByDateCheckBox
        '
        Me.ByDateCheckBox.AutoSize = True
        Me.ByDateCheckBox.Location = New System.Drawing.Point(42, 25)
        Me.ByDateCheckBox.Name = "ByDateCheckBox"
        Me.ByDateCheckBox.Size = New System.Drawing.Size(60, 16)
        Me.ByDateCheckBox.TabIndex = 11
        Me.ByDateCheckBox.Text = "按日期"
        Me.ByDateCheckBox.UseVisualStyleBackColor = True
        '
        'ByListCheckBox
        '
        Me.ByListCheckBox.AutoSize = True
        Me.ByListCheckBox.Location = New System.Drawing.Point(42, 126)
        Me.ByListCheckBox.Name = "ByListCheckBox"
        Me.ByListCheckBox.Size = New System.Drawing.Size(60, 16)
        Me.ByListCheckBox.TabIndex = 51
        Me.ByListCheckBox.Text = "按单号"
        Me.ByListCheckBox.UseVisualStyleBackColor = True
        '
        'ByProductClassCheckBox
        '
        Me.ByProductClassCheckBox.AutoSize = True
        Me.ByProductClassCheckBox.Location = New System.Drawing.Point(273, 70)
        Me.ByProductClassCheckBox.Name = "ByProductClassCheckBox"
        Me.ByProductClassCheckBox.Size = New System.Drawing.Size(60, 16)
        Me.ByProductClassCheckBox.TabIndex = 23
        Me.ByProductClassCheckBox.Text = "按类别"
        Me.ByProductClassCheckBox.UseVisualStyleBackColor = True
        '
        'ByProductIDCheckBox
        '
        Me.ByProductIDCheckBox.AutoSize = True
        Me.ByProductIDCheckBox.Location = New System.Drawing.Point(273, 24)
        Me.ByProductIDCheckBox.Name = "ByProductIDCheckBox"
        Me.ByProductIDCheckBox.Size = New System.Drawing.Size(72, 16)
        Me.ByProductIDCheckBox.TabIndex = 21
        Me.ByProductIDCheckBox.Text = "按商品ID"
        Me.ByProductIDCheckBox.UseVisualStyleBackColor = True
        '
        'ByProductNameCheckBox
        '
        Me.ByProductNameCheckBox.AutoSize = True
        Me.ByProductNameCheckBox.Location = New System.Drawing.Point(773, 70)
        Me.ByProductNameCheckBox.Name = "ByProductNameCheckBox"
        Me.ByProductNameCheckBox.Size = New System.Drawing.Size(222, 16)
        Me.ByProductNameCheckBox.TabIndex = 43
        Me.ByProductNameCheckBox.Text = "按商品名称/品牌规格型号/描述/备注"
        Me.ByProductNameCheckBox.UseVisualStyleBackColor = True
        '
        'BySellerCheckBox
        '
        Me.BySellerCheckBox.AutoSize = True
        Me.BySellerCheckBox.Location = New System.Drawing.Point(536, 70)
        Me.BySellerCheckBox.Name = "BySellerCheckBox"
        Me.BySellerCheckBox.Size = New System.Drawing.Size(72, 16)
        Me.BySellerCheckBox.TabIndex = 33
        Me.BySellerCheckBox.Text = "按代理商"
        Me.BySellerCheckBox.UseVisualStyleBackColor = True
        '
        'ByCreatorCheckBox
        '
        Me.ByCreatorCheckBox.AutoSize = True
        Me.ByCreatorCheckBox.Location = New System.Drawing.Point(536, 25)
        Me.ByCreatorCheckBox.Name = "ByCreatorCheckBox"
        Me.ByCreatorCheckBox.Size = New System.Drawing.Size(96, 16)
        Me.ByCreatorCheckBox.TabIndex = 31
        Me.ByCreatorCheckBox.Text = "按出库操作员"
        Me.ByCreatorCheckBox.UseVisualStyleBackColor = True
        '
        'SellerComboBox
        '
        Me.SellerComboBox.DropDownHeight = 500
        Me.SellerComboBox.FormattingEnabled = True
        Me.SellerComboBox.IntegralHeight = False
        Me.SellerComboBox.Location = New System.Drawing.Point(536, 89)
        Me.SellerComboBox.Name = "SellerComboBox"
        Me.SellerComboBox.Size = New System.Drawing.Size(197, 20)
        Me.SellerComboBox.TabIndex = 34
        '
        'CreatorComboBox
        '
        Me.CreatorComboBox.DropDownHeight = 500
        Me.CreatorComboBox.FormattingEnabled = True
        Me.CreatorComboBox.IntegralHeight = False
        Me.CreatorComboBox.Location = New System.Drawing.Point(536, 44)
        Me.CreatorComboBox.Name = "CreatorComboBox"
        Me.CreatorComboBox.Size = New System.Drawing.Size(197, 20)
        Me.CreatorComboBox.TabIndex = 32
        '
        'CountProfitButton
        '
        Me.CountProfitButton.Location = New System.Drawing.Point(139, 152)
        Me.CountProfitButton.Name = "CountProfitButton"
        Me.CountProfitButton.Size = New System.Drawing.Size(110, 35)
        Me.CountProfitButton.TabIndex = 63
        Me.CountProfitButton.Text = "统计利润"
        Me.CountProfitButton.UseVisualStyleBackColor = True
        '
        'EditButton
        '
        Me.EditButton.Location = New System.Drawing.Point(210, 687)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(122, 31)
        Me.EditButton.TabIndex = 73
        Me.EditButton.Text = "编辑出库(当前选中)"
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'EditListAccessDescribeButton
        '
        Me.EditListAccessDescribeButton.Location = New System.Drawing.Point(336, 687)
        Me.EditListAccessDescribeButton.Name = "EditListAccessDescribeButton"
        Me.EditListAccessDescribeButton.Size = New System.Drawing.Size(152, 31)
        Me.EditListAccessDescribeButton.TabIndex = 74
        Me.EditListAccessDescribeButton.Text = "编辑库单备注(当前选中)"
        Me.EditListAccessDescribeButton.UseVisualStyleBackColor = True
        '
        'ByBarcodeTextBox
        '
        Me.ByBarcodeTextBox.Location = New System.Drawing.Point(773, 43)
        Me.ByBarcodeTextBox.Name = "ByBarcodeTextBox"
        Me.ByBarcodeTextBox.Size = New System.Drawing.Size(211, 21)
        Me.ByBarcodeTextBox.TabIndex = 42
        '
        'ByBarcodeCheckBox
        '
        Me.ByBarcodeCheckBox.AutoSize = True
        Me.ByBarcodeCheckBox.Location = New System.Drawing.Point(773, 24)
        Me.ByBarcodeCheckBox.Name = "ByBarcodeCheckBox"
        Me.ByBarcodeCheckBox.Size = New System.Drawing.Size(72, 16)
        Me.ByBarcodeCheckBox.TabIndex = 41
        Me.ByBarcodeCheckBox.Text = "按条形码"
        Me.ByBarcodeCheckBox.UseVisualStyleBackColor = True
        '
        'ByProductCountButton
        '
        Me.ByProductCountButton.Location = New System.Drawing.Point(25, 758)
        Me.ByProductCountButton.Name = "ByProductCountButton"
        Me.ByProductCountButton.Size = New System.Drawing.Size(99, 31)
        Me.ByProductCountButton.TabIndex = 91
        Me.ByProductCountButton.Text = "按商品合并统计"
        Me.ByProductCountButton.UseVisualStyleBackColor = True
        '
        'ByProductClassCountButton
        '
        Me.ByProductClassCountButton.Location = New System.Drawing.Point(25, 724)
        Me.ByProductClassCountButton.Name = "ByProductClassCountButton"
        Me.ByProductClassCountButton.Size = New System.Drawing.Size(121, 31)
        Me.ByProductClassCountButton.TabIndex = 81
        Me.ByProductClassCountButton.Text = "按商品类别合并统计"
        Me.ByProductClassCountButton.UseVisualStyleBackColor = True
        '
        'ByCreatorCountButton
        '
        Me.ByCreatorCountButton.Location = New System.Drawing.Point(149, 724)
        Me.ByCreatorCountButton.Name = "ByCreatorCountButton"
        Me.ByCreatorCountButton.Size = New System.Drawing.Size(112, 31)
        Me.ByCreatorCountButton.TabIndex = 82
        Me.ByCreatorCountButton.Text = "按操作者合并统计"
        Me.ByCreatorCountButton.UseVisualStyleBackColor = True
        '
        'BySellerCountButton
        '
        Me.BySellerCountButton.Location = New System.Drawing.Point(379, 724)
        Me.BySellerCountButton.Name = "BySellerCountButton"
        Me.BySellerCountButton.Size = New System.Drawing.Size(114, 31)
        Me.BySellerCountButton.TabIndex = 84
        Me.BySellerCountButton.Text = "按代理商合并统计"
        Me.BySellerCountButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(126, 772)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(161, 12)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "以当前商品平均日出库量乘以"
        '
        'ReferDaysTextBox
        '
        Me.ReferDaysTextBox.Location = New System.Drawing.Point(286, 766)
        Me.ReferDaysTextBox.Name = "ReferDaysTextBox"
        Me.ReferDaysTextBox.Size = New System.Drawing.Size(38, 21)
        Me.ReferDaysTextBox.TabIndex = 92
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(324, 772)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 12)
        Me.Label4.TabIndex = 93
        Me.Label4.Text = "天数作为理论最低库存"
        '
        'ReFreshProductMinStoreNumButton
        '
        Me.ReFreshProductMinStoreNumButton.Location = New System.Drawing.Point(447, 766)
        Me.ReFreshProductMinStoreNumButton.Name = "ReFreshProductMinStoreNumButton"
        Me.ReFreshProductMinStoreNumButton.Size = New System.Drawing.Size(78, 22)
        Me.ReFreshProductMinStoreNumButton.TabIndex = 94
        Me.ReFreshProductMinStoreNumButton.Text = "更新商品表"
        Me.ReFreshProductMinStoreNumButton.UseVisualStyleBackColor = True
        '
        'ByListCountButton
        '
        Me.ByListCountButton.Location = New System.Drawing.Point(613, 724)
        Me.ByListCountButton.Name = "ByListCountButton"
        Me.ByListCountButton.Size = New System.Drawing.Size(98, 30)
        Me.ByListCountButton.TabIndex = 86
        Me.ByListCountButton.Text = "按单号合并统计"
        Me.ByListCountButton.UseVisualStyleBackColor = True
        '
        'ByDayCountButton
        '
        Me.ByDayCountButton.Location = New System.Drawing.Point(894, 724)
        Me.ByDayCountButton.Name = "ByDayCountButton"
        Me.ByDayCountButton.Size = New System.Drawing.Size(89, 30)
        Me.ByDayCountButton.TabIndex = 89
        Me.ByDayCountButton.Text = "按日合并统计"
        Me.ByDayCountButton.UseVisualStyleBackColor = True
        '
        'DelAbnormalInPriceRecordButton
        '
        Me.DelAbnormalInPriceRecordButton.Location = New System.Drawing.Point(840, 683)
        Me.DelAbnormalInPriceRecordButton.Name = "DelAbnormalInPriceRecordButton"
        Me.DelAbnormalInPriceRecordButton.Size = New System.Drawing.Size(143, 40)
        Me.DelAbnormalInPriceRecordButton.TabIndex = 78
        Me.DelAbnormalInPriceRecordButton.Text = "排除不正常入库价记录" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(入库价空或小于等于0)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.DelAbnormalInPriceRecordButton.UseVisualStyleBackColor = True
        '
        'ByYearCountButton
        '
        Me.ByYearCountButton.Location = New System.Drawing.Point(714, 724)
        Me.ByYearCountButton.Name = "ByYearCountButton"
        Me.ByYearCountButton.Size = New System.Drawing.Size(90, 31)
        Me.ByYearCountButton.TabIndex = 87
        Me.ByYearCountButton.Text = "按年合并统计"
        Me.ByYearCountButton.UseVisualStyleBackColor = True
        '
        'ByMonthCountButton
        '
        Me.ByMonthCountButton.Location = New System.Drawing.Point(807, 724)
        Me.ByMonthCountButton.Name = "ByMonthCountButton"
        Me.ByMonthCountButton.Size = New System.Drawing.Size(85, 31)
        Me.ByMonthCountButton.TabIndex = 88
        Me.ByMonthCountButton.Text = "按月合并统计"
        Me.ByMonthCountButton.UseVisualStyleBackColor = True
        '
        'RefreshInPriceButton
        '
        Me.RefreshInPriceButton.Location = New System.Drawing.Point(653, 794)
        Me.RefreshInPriceButton.Name = "RefreshInPriceButton"
        Me.RefreshInPriceButton.Size = New System.Drawing.Size(203, 24)
        Me.RefreshInPriceButton.TabIndex = 113
        Me.RefreshInPriceButton.Text = "批量更新(入库价)为(现在入库价)"
        Me.RefreshInPriceButton.UseVisualStyleBackColor = True
        '
        'RefreshCreatorButton
        '
        Me.RefreshCreatorButton.Location = New System.Drawing.Point(25, 795)
        Me.RefreshCreatorButton.Name = "RefreshCreatorButton"
        Me.RefreshCreatorButton.Size = New System.Drawing.Size(307, 24)
        Me.RefreshCreatorButton.TabIndex = 111
        Me.RefreshCreatorButton.Text = "批量按单号更改操作员为(按出库操作员所选操作员)"
        Me.RefreshCreatorButton.UseVisualStyleBackColor = True
        '
        'RefreshSellerButton
        '
        Me.RefreshSellerButton.Location = New System.Drawing.Point(347, 795)
        Me.RefreshSellerButton.Name = "RefreshSellerButton"
        Me.RefreshSellerButton.Size = New System.Drawing.Size(292, 24)
        Me.RefreshSellerButton.TabIndex = 112
        Me.RefreshSellerButton.Text = "批量按单号更改代理商为(按代理商中所选代理商)"
        Me.RefreshSellerButton.UseVisualStyleBackColor = True
        '
        'DeleteRowButton
        '
        Me.DeleteRowButton.Location = New System.Drawing.Point(874, 788)
        Me.DeleteRowButton.Name = "DeleteRowButton"
        Me.DeleteRowButton.Size = New System.Drawing.Size(110, 30)
        Me.DeleteRowButton.TabIndex = 114
        Me.DeleteRowButton.Text = "去除当前所选行"
        Me.DeleteRowButton.UseVisualStyleBackColor = True
        '
        'ByCreatorClassCountButton
        '
        Me.ByCreatorClassCountButton.Location = New System.Drawing.Point(264, 724)
        Me.ByCreatorClassCountButton.Name = "ByCreatorClassCountButton"
        Me.ByCreatorClassCountButton.Size = New System.Drawing.Size(112, 31)
        Me.ByCreatorClassCountButton.TabIndex = 83
        Me.ByCreatorClassCountButton.Text = "按操作者类别统计"
        Me.ByCreatorClassCountButton.UseVisualStyleBackColor = True
        '
        'BySellerClassCountButton
        '
        Me.BySellerClassCountButton.Location = New System.Drawing.Point(496, 724)
        Me.BySellerClassCountButton.Name = "BySellerClassCountButton"
        Me.BySellerClassCountButton.Size = New System.Drawing.Size(114, 31)
        Me.BySellerClassCountButton.TabIndex = 85
        Me.BySellerClassCountButton.Text = "按代理商类别统计"
        Me.BySellerClassCountButton.UseVisualStyleBackColor = True
        '
        'EditAllListAccessDescribeButton
        '
        Me.EditAllListAccessDescribeButton.Location = New System.Drawing.Point(492, 687)
        Me.EditAllListAccessDescribeButton.Name = "EditAllListAccessDescribeButton"
        Me.EditAllListAccessDescribeButton.Size = New System.Drawing.Size(112, 31)
        Me.EditAllListAccessDescribeButton.TabIndex = 75
        Me.EditAllListAccessDescribeButton.Text = "批量编辑库单备注"
        Me.EditAllListAccessDescribeButton.UseVisualStyleBackColor = True
        '
        'MakeUpCheckBox
        '
        Me.MakeUpCheckBox.AutoSize = True
        Me.MakeUpCheckBox.Location = New System.Drawing.Point(413, 150)
        Me.MakeUpCheckBox.Name = "MakeUpCheckBox"
        Me.MakeUpCheckBox.Size = New System.Drawing.Size(156, 16)
        Me.MakeUpCheckBox.TabIndex = 54
        Me.MakeUpCheckBox.Text = "包含组成(组装)消耗商品"
        Me.MakeUpCheckBox.UseVisualStyleBackColor = True
        '
        'StoreTypeComboBox
        '
        Me.StoreTypeComboBox.DropDownHeight = 500
        Me.StoreTypeComboBox.FormattingEnabled = True
        Me.StoreTypeComboBox.IntegralHeight = False
        Me.StoreTypeComboBox.Location = New System.Drawing.Point(873, 146)
        Me.StoreTypeComboBox.Name = "StoreTypeComboBox"
        Me.StoreTypeComboBox.Size = New System.Drawing.Size(111, 20)
        Me.StoreTypeComboBox.TabIndex = 55
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(803, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 147
        Me.Label5.Text = "仓库类型："
        '
        'ByStoreTypeCountButton
        '
        Me.ByStoreTypeCountButton.Location = New System.Drawing.Point(872, 756)
        Me.ByStoreTypeCountButton.Name = "ByStoreTypeCountButton"
        Me.ByStoreTypeCountButton.Size = New System.Drawing.Size(111, 31)
        Me.ByStoreTypeCountButton.TabIndex = 95
        Me.ByStoreTypeCountButton.Text = "按仓库合并统计"
        Me.ByStoreTypeCountButton.UseVisualStyleBackColor = True
        '
        'UserManageShowButton
        '
        Me.UserManageShowButton.Location = New System.Drawing.Point(704, 21)
        Me.UserManageShowButton.Name = "UserManageShowButton"
        Me.UserManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.UserManageShowButton.TabIndex = 185
        Me.UserManageShowButton.Text = ">>"
        Me.UserManageShowButton.UseVisualStyleBackColor = True
        '
        'SellerManageShowButton
        '
        Me.SellerManageShowButton.Location = New System.Drawing.Point(704, 67)
        Me.SellerManageShowButton.Name = "SellerManageShowButton"
        Me.SellerManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.SellerManageShowButton.TabIndex = 186
        Me.SellerManageShowButton.Text = ">>"
        Me.SellerManageShowButton.UseVisualStyleBackColor = True
        '
        'ProductManageShowButton
        '
        Me.ProductManageShowButton.Location = New System.Drawing.Point(451, 20)
        Me.ProductManageShowButton.Name = "ProductManageShowButton"
        Me.ProductManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.ProductManageShowButton.TabIndex = 187
        Me.ProductManageShowButton.Text = ">>"
        Me.ProductManageShowButton.UseVisualStyleBackColor = True
        '
        'ProductOutManage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1033, 746)
        Me.Controls.Add(Me.ProductManageShowButton)
        Me.Controls.Add(Me.SellerManageShowButton)
        Me.Controls.Add(Me.UserManageShowButton)
        Me.Controls.Add(Me.ByStoreTypeCountButton)
        Me.Controls.Add(Me.StoreTypeComboBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.MakeUpCheckBox)
        Me.Controls.Add(Me.EditAllListAccessDescribeButton)
        Me.Controls.Add(Me.BySellerClassCountButton)
        Me.Controls.Add(Me.ByCreatorClassCountButton)
        Me.Controls.Add(Me.DeleteRowButton)
        Me.Controls.Add(Me.RefreshSellerButton)
        Me.Controls.Add(Me.RefreshCreatorButton)
        Me.Controls.Add(Me.RefreshInPriceButton)
        Me.Controls.Add(Me.ByMonthCountButton)
        Me.Controls.Add(Me.ByYearCountButton)
        Me.Controls.Add(Me.DelAbnormalInPriceRecordButton)
        Me.Controls.Add(Me.ByDayCountButton)
        Me.Controls.Add(Me.ByListCountButton)
        Me.Controls.Add(Me.ReFreshProductMinStoreNumButton)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ReferDaysTextBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BySellerCountButton)
        Me.Controls.Add(Me.ByCreatorCountButton)
        Me.Controls.Add(Me.ByProductClassCountButton)
        Me.Controls.Add(Me.ByProductCountButton)
        Me.Controls.Add(Me.ByBarcodeTextBox)
        Me.Controls.Add(Me.ByBarcodeCheckBox)
        Me.Controls.Add(Me.EditListAccessDescribeButton)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.CountProfitButton)
        Me.Controls.Add(Me.BySellerCheckBox)
        Me.Controls.Add(Me.ByCreatorCheckBox)
        Me.Controls.Add(Me.SellerComboBox)
        Me.Controls.Add(Me.CreatorComboBox)
        Me.Controls.Add(Me.ByProductNameCheckBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ByProductIDCheckBox)
        Me.Controls.Add(Me.SelectRevokeButton)
        Me.Controls.Add(Me.ByProductClassCheckBox)
        Me.Controls.Add(Me.IsValidCheckBox)
        Me.Controls.Add(Me.ByListCheckBox)
        Me.Controls.Add(Me.RevokeButton)
        Me.Controls.Add(Me.ByDateCheckBox)
        Me.Controls.Add(Me.ExcelButton)
        Me.Controls.Add(Me.ClassComboBox)
        Me.Controls.Add(Me.ProductCountLabel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListOutComboBox)
        Me.Controls.Add(Me.ByDateTimePicker2)
        Me.Controls.Add(Me.ShowButton)
        Me.Controls.Add(Me.ByDateTimePicker1)
        Me.Controls.Add(Me.ByProductIDTextBox)
        Me.Controls.Add(Me.ByProductNameTextBox)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.ProductOutDataGridView)
        Me.Name = "ProductOutManage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ProductOutManage"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.ProductOutDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

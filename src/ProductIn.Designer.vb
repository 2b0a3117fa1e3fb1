Partial Class ProductIn
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ByPriceInTextBox2 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.ByPriceInTextBox1 = New System.Windows.Forms.TextBox
        Me.ByIDTextBox = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.ByNameTextBox = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ByIDCheckBox = New System.Windows.Forms.CheckBox
        Me.ByStoreNumCheckBox = New System.Windows.Forms.CheckBox
        Me.ByPriceInCheckBox = New System.Windows.Forms.CheckBox
        Me.ByBarcodeCheckBox = New System.Windows.Forms.CheckBox
        Me.ByNameCheckBox = New System.Windows.Forms.CheckBox
        Me.ByClassCheckBox = New System.Windows.Forms.CheckBox
        Me.ShowAllButton = New System.Windows.Forms.Button
        Me.ShowButton = New System.Windows.Forms.Button
        Me.ProductDataGridView = New System.Windows.Forms.DataGridView
        Me.ClassTreeView = New System.Windows.Forms.TreeView
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ProductInDataGridView = New System.Windows.Forms.DataGridView
        Me.InSubmitButton = New System.Windows.Forms.Button
        Me.DeleteProductInButton = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.ProductCountLabel = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.SupplierComboBox = New System.Windows.Forms.ComboBox
        Me.ByBarcodeTextBox = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ExcelButton = New System.Windows.Forms.Button
        Me.PrintButton = New System.Windows.Forms.Button
        Me.CreatorComboBox = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.ByStoreNumTextBox2 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ByStoreNumTextBox1 = New System.Windows.Forms.TextBox
        Me.MoneyCountButton = New System.Windows.Forms.Button
        Me.LoadMyDescribeCheckBox = New System.Windows.Forms.CheckBox
        Me.SupplierPriceCheckBox = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.CreatorPriceCheckBox = New System.Windows.Forms.CheckBox
        Me.SupplierDescribeCheckBox = New System.Windows.Forms.CheckBox
        Me.CreatorDescribeCheckBox = New System.Windows.Forms.CheckBox
        Me.ClearProductButton = New System.Windows.Forms.Button
        Me.SaveAsDraftButton = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.LoadListInButton = New System.Windows.Forms.Button
        Me.LoadListDraftDataButton = New System.Windows.Forms.Button
        Me.RefreshListInButton = New System.Windows.Forms.Button
        Me.RefreshListDraftButton = New System.Windows.Forms.Button
        Me.ListInComboBox = New System.Windows.Forms.ComboBox
        Me.ListDraftComboBox = New System.Windows.Forms.ComboBox
        Me.PageCountLabel = New System.Windows.Forms.Label
        Me.PLIDLabel = New System.Windows.Forms.Label
        Me.ListDescribeComboBox = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.ProductPictureBox = New System.Windows.Forms.PictureBox
        Me.MakeUpLevelComboBox = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.LoadListOutButton = New System.Windows.Forms.Button
        Me.RefreshListOutButton = New System.Windows.Forms.Button
        Me.ListOutComboBox = New System.Windows.Forms.ComboBox
        Me.ByPriceOutRadioButton = New System.Windows.Forms.RadioButton
        Me.ByPriceInRadioButton = New System.Windows.Forms.RadioButton
        Me.PriceMultiplierTextBox = New System.Windows.Forms.TextBox
        Me.PriceGroupBox = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.StoreTypeComboBox = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.AddStoreTypeInfoCheckBox = New System.Windows.Forms.CheckBox
        Me.PackageNumCheckBox = New System.Windows.Forms.CheckBox
        Me.ProductClassManageShowButton = New System.Windows.Forms.Button
        Me.UserManageShowButton = New System.Windows.Forms.Button
        Me.SupplierManageShowButton = New System.Windows.Forms.Button
        Me.ProductManageShowButton = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.ProductDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductInDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PriceGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'ByPriceInTextBox2
        '
        Me.ByPriceInTextBox2.Location = New System.Drawing.Point(709, 32)
        Me.ByPriceInTextBox2.Name = "ByPriceInTextBox2"
        Me.ByPriceInTextBox2.Size = New System.Drawing.Size(52, 21)
        Me.ByPriceInTextBox2.TabIndex = 25
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(675, 37)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 12)
        Me.Label10.TabIndex = 88
        Me.Label10.Text = "=><="
        '
        'ByPriceInTextBox1
        '
        Me.ByPriceInTextBox1.Location = New System.Drawing.Point(617, 33)
        Me.ByPriceInTextBox1.Name = "ByPriceInTextBox1"
        Me.ByPriceInTextBox1.Size = New System.Drawing.Size(52, 21)
        Me.ByPriceInTextBox1.TabIndex = 24
        '
        'ByIDTextBox
        '
        Me.ByIDTextBox.Location = New System.Drawing.Point(146, 34)
        Me.ByIDTextBox.Name = "ByIDTextBox"
        Me.ByIDTextBox.Size = New System.Drawing.Size(41, 21)
        Me.ByIDTextBox.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(98, 38)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 85
        Me.Label11.Text = "商品ID："
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(572, 38)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 12)
        Me.Label12.TabIndex = 84
        Me.Label12.Text = "价格："
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(180, 36)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 12)
        Me.Label13.TabIndex = 83
        Me.Label13.Text = "名称："
        '
        'ByNameTextBox
        '
        Me.ByNameTextBox.Location = New System.Drawing.Point(239, 34)
        Me.ByNameTextBox.Name = "ByNameTextBox"
        Me.ByNameTextBox.Size = New System.Drawing.Size(129, 21)
        Me.ByNameTextBox.TabIndex = 22
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ByIDCheckBox)
        Me.GroupBox1.Controls.Add(Me.ByStoreNumCheckBox)
        Me.GroupBox1.Controls.Add(Me.ByPriceInCheckBox)
        Me.GroupBox1.Controls.Add(Me.ByBarcodeCheckBox)
        Me.GroupBox1.Controls.Add(Me.ByNameCheckBox)
        Me.GroupBox1.Controls.Add(Me.ByClassCheckBox)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(958, 53)
        Me.GroupBox1.TabIndex = 81
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "查找商品"
        '
        'ByIDCheckBox
        '
        Me.ByIDCheckBox.AutoSize = True
        Me.ByIDCheckBox.Location = New System.Drawing.Point(82, 15)
        Me.ByIDCheckBox.Name = "ByIDCheckBox"
        Me.ByIDCheckBox.Size = New System.Drawing.Size(72, 16)
        Me.ByIDCheckBox.TabIndex = 12
        Me.ByIDCheckBox.Text = "按商品ID"
        Me.ByIDCheckBox.UseVisualStyleBackColor = True
        '
        'ByStoreNumCheckBox
        '
        Me.ByStoreNumCheckBox.AutoSize = True
        Me.ByStoreNumCheckBox.Location = New System.Drawing.Point(763, 15)
        Me.ByStoreNumCheckBox.Name = "ByStoreNumCheckBox"
        Me.ByStoreNumCheckBox.Size = New System.Drawing.Size(60, 16)
        Me.ByStoreNumCheckBox.TabIndex = 16
        Me.ByStoreNumCheckBox.Text = "按库存"
        Me.ByStoreNumCheckBox.UseVisualStyleBackColor = True
        '
        'ByPriceInCheckBox
        '
        Me.ByPriceInCheckBox.AutoSize = True
        Me.ByPriceInCheckBox.Location = New System.Drawing.Point(556, 15)
        Me.ByPriceInCheckBox.Name = "ByPriceInCheckBox"
        Me.ByPriceInCheckBox.Size = New System.Drawing.Size(108, 16)
        Me.ByPriceInCheckBox.TabIndex = 15
        Me.ByPriceInCheckBox.Text = "按价格(入库价)"
        Me.ByPriceInCheckBox.UseVisualStyleBackColor = True
        '
        'ByBarcodeCheckBox
        '
        Me.ByBarcodeCheckBox.AutoSize = True
        Me.ByBarcodeCheckBox.Location = New System.Drawing.Point(364, 15)
        Me.ByBarcodeCheckBox.Name = "ByBarcodeCheckBox"
        Me.ByBarcodeCheckBox.Size = New System.Drawing.Size(60, 16)
        Me.ByBarcodeCheckBox.TabIndex = 14
        Me.ByBarcodeCheckBox.Text = "按条码"
        Me.ByBarcodeCheckBox.UseVisualStyleBackColor = True
        '
        'ByNameCheckBox
        '
        Me.ByNameCheckBox.AutoSize = True
        Me.ByNameCheckBox.Location = New System.Drawing.Point(185, 15)
        Me.ByNameCheckBox.Name = "ByNameCheckBox"
        Me.ByNameCheckBox.Size = New System.Drawing.Size(168, 16)
        Me.ByNameCheckBox.TabIndex = 13
        Me.ByNameCheckBox.Text = "按名称/品牌规格型号/描述"
        Me.ByNameCheckBox.UseVisualStyleBackColor = True
        '
        'ByClassCheckBox
        '
        Me.ByClassCheckBox.AutoSize = True
        Me.ByClassCheckBox.Location = New System.Drawing.Point(5, 19)
        Me.ByClassCheckBox.Name = "ByClassCheckBox"
        Me.ByClassCheckBox.Size = New System.Drawing.Size(72, 28)
        Me.ByClassCheckBox.TabIndex = 11
        Me.ByClassCheckBox.Text = "按分类表" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "所选类别"
        Me.ByClassCheckBox.UseVisualStyleBackColor = True
        '
        'ShowAllButton
        '
        Me.ShowAllButton.Location = New System.Drawing.Point(307, 64)
        Me.ShowAllButton.Name = "ShowAllButton"
        Me.ShowAllButton.Size = New System.Drawing.Size(131, 26)
        Me.ShowAllButton.TabIndex = 32
        Me.ShowAllButton.Text = "显示所有(包含无效）"
        Me.ShowAllButton.UseVisualStyleBackColor = True
        '
        'ShowButton
        '
        Me.ShowButton.Location = New System.Drawing.Point(202, 64)
        Me.ShowButton.Name = "ShowButton"
        Me.ShowButton.Size = New System.Drawing.Size(99, 26)
        Me.ShowButton.TabIndex = 31
        Me.ShowButton.Text = "按查找条件显示"
        Me.ShowButton.UseVisualStyleBackColor = True
        '
        'ProductDataGridView
        '
        Me.ProductDataGridView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ProductDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.ProductDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ProductDataGridView.DefaultCellStyle = DataGridViewCellStyle8
        Me.ProductDataGridView.Location = New System.Drawing.Point(202, 92)
        Me.ProductDataGridView.Name = "ProductDataGridView"
        Me.ProductDataGridView.ReadOnly = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ProductDataGridView.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.ProductDataGridView.RowTemplate.Height = 23
        Me.ProductDataGridView.Size = New System.Drawing.Size(808, 251)
        Me.ProductDataGridView.TabIndex = 78
        '
        'ClassTreeView
        '
        Me.ClassTreeView.Location = New System.Drawing.Point(6, 75)
        Me.ClassTreeView.Name = "ClassTreeView"
        Me.ClassTreeView.Size = New System.Drawing.Size(190, 292)
        Me.ClassTreeView.TabIndex = 77
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 76
        Me.Label1.Text = "分类表"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(205, 396)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "当前入库单："
        '
        'ProductInDataGridView
        '
        Me.ProductInDataGridView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ProductInDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.ProductInDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ProductInDataGridView.DefaultCellStyle = DataGridViewCellStyle3
        Me.ProductInDataGridView.Location = New System.Drawing.Point(202, 411)
        Me.ProductInDataGridView.Name = "ProductInDataGridView"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ProductInDataGridView.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.ProductInDataGridView.RowTemplate.Height = 23
        Me.ProductInDataGridView.Size = New System.Drawing.Size(808, 508)
        Me.ProductInDataGridView.TabIndex = 91
        '
        'InSubmitButton
        '
        Me.InSubmitButton.Location = New System.Drawing.Point(906, 924)
        Me.InSubmitButton.Name = "InSubmitButton"
        Me.InSubmitButton.Size = New System.Drawing.Size(92, 30)
        Me.InSubmitButton.TabIndex = 132
        Me.InSubmitButton.Text = "确认入库"
        Me.InSubmitButton.UseVisualStyleBackColor = True
        '
        'DeleteProductInButton
        '
        Me.DeleteProductInButton.Location = New System.Drawing.Point(74, 647)
        Me.DeleteProductInButton.Name = "DeleteProductInButton"
        Me.DeleteProductInButton.Size = New System.Drawing.Size(121, 34)
        Me.DeleteProductInButton.TabIndex = 76
        Me.DeleteProductInButton.Text = "删除当前所选商品"
        Me.DeleteProductInButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(479, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(203, 14)
        Me.Label3.TabIndex = 94
        Me.Label3.Text = "(双击商品可加入当前入库单)"
        '
        'ProductCountLabel
        '
        Me.ProductCountLabel.AutoSize = True
        Me.ProductCountLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ProductCountLabel.Location = New System.Drawing.Point(288, 393)
        Me.ProductCountLabel.Name = "ProductCountLabel"
        Me.ProductCountLabel.Size = New System.Drawing.Size(306, 14)
        Me.ProductCountLabel.TabIndex = 95
        Me.ProductCountLabel.Text = "共 0 种  0 件 总价格为 0 元  大写：零元"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 604)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 118
        Me.Label4.Text = "选择供应商："
        '
        'SupplierComboBox
        '
        Me.SupplierComboBox.DropDownHeight = 500
        Me.SupplierComboBox.FormattingEnabled = True
        Me.SupplierComboBox.IntegralHeight = False
        Me.SupplierComboBox.Location = New System.Drawing.Point(3, 623)
        Me.SupplierComboBox.Name = "SupplierComboBox"
        Me.SupplierComboBox.Size = New System.Drawing.Size(193, 20)
        Me.SupplierComboBox.TabIndex = 74
        '
        'ByBarcodeTextBox
        '
        Me.ByBarcodeTextBox.Location = New System.Drawing.Point(441, 33)
        Me.ByBarcodeTextBox.Name = "ByBarcodeTextBox"
        Me.ByBarcodeTextBox.Size = New System.Drawing.Size(114, 21)
        Me.ByBarcodeTextBox.TabIndex = 23
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(381, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 121
        Me.Label5.Text = "条形码："
        '
        'ExcelButton
        '
        Me.ExcelButton.Location = New System.Drawing.Point(808, 924)
        Me.ExcelButton.Name = "ExcelButton"
        Me.ExcelButton.Size = New System.Drawing.Size(92, 30)
        Me.ExcelButton.TabIndex = 131
        Me.ExcelButton.Text = "Excel打开"
        Me.ExcelButton.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.Location = New System.Drawing.Point(905, 960)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(92, 30)
        Me.PrintButton.TabIndex = 134
        Me.PrintButton.Text = "打印当前单"
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'CreatorComboBox
        '
        Me.CreatorComboBox.DropDownHeight = 500
        Me.CreatorComboBox.FormattingEnabled = True
        Me.CreatorComboBox.IntegralHeight = False
        Me.CreatorComboBox.Location = New System.Drawing.Point(3, 567)
        Me.CreatorComboBox.Name = "CreatorComboBox"
        Me.CreatorComboBox.Size = New System.Drawing.Size(193, 20)
        Me.CreatorComboBox.TabIndex = 72
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 543)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 12)
        Me.Label6.TabIndex = 126
        Me.Label6.Text = "选择操作者："
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(780, 38)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 12)
        Me.Label22.TabIndex = 129
        Me.Label22.Text = "库存："
        '
        'ByStoreNumTextBox2
        '
        Me.ByStoreNumTextBox2.Location = New System.Drawing.Point(913, 32)
        Me.ByStoreNumTextBox2.Name = "ByStoreNumTextBox2"
        Me.ByStoreNumTextBox2.Size = New System.Drawing.Size(52, 21)
        Me.ByStoreNumTextBox2.TabIndex = 27
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(878, 39)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 12)
        Me.Label7.TabIndex = 130
        Me.Label7.Text = "=><="
        '
        'ByStoreNumTextBox1
        '
        Me.ByStoreNumTextBox1.Location = New System.Drawing.Point(823, 33)
        Me.ByStoreNumTextBox1.Name = "ByStoreNumTextBox1"
        Me.ByStoreNumTextBox1.Size = New System.Drawing.Size(52, 21)
        Me.ByStoreNumTextBox1.TabIndex = 26
        '
        'MoneyCountButton
        '
        Me.MoneyCountButton.Location = New System.Drawing.Point(808, 960)
        Me.MoneyCountButton.Name = "MoneyCountButton"
        Me.MoneyCountButton.Size = New System.Drawing.Size(92, 30)
        Me.MoneyCountButton.TabIndex = 133
        Me.MoneyCountButton.Text = "结算"
        Me.MoneyCountButton.UseVisualStyleBackColor = True
        '
        'LoadMyDescribeCheckBox
        '
        Me.LoadMyDescribeCheckBox.AutoSize = True
        Me.LoadMyDescribeCheckBox.Location = New System.Drawing.Point(694, 61)
        Me.LoadMyDescribeCheckBox.Name = "LoadMyDescribeCheckBox"
        Me.LoadMyDescribeCheckBox.Size = New System.Drawing.Size(132, 16)
        Me.LoadMyDescribeCheckBox.TabIndex = 41
        Me.LoadMyDescribeCheckBox.Text = "导入商品描述到备注"
        Me.LoadMyDescribeCheckBox.UseVisualStyleBackColor = True
        '
        'SupplierPriceCheckBox
        '
        Me.SupplierPriceCheckBox.AutoSize = True
        Me.SupplierPriceCheckBox.Location = New System.Drawing.Point(7, 390)
        Me.SupplierPriceCheckBox.Name = "SupplierPriceCheckBox"
        Me.SupplierPriceCheckBox.Size = New System.Drawing.Size(132, 16)
        Me.SupplierPriceCheckBox.TabIndex = 46
        Me.SupplierPriceCheckBox.Text = "所选供应商价格优先"
        Me.SupplierPriceCheckBox.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(137, 384)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 136
        Me.Label8.Text = "[关于]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'CreatorPriceCheckBox
        '
        Me.CreatorPriceCheckBox.AutoSize = True
        Me.CreatorPriceCheckBox.Location = New System.Drawing.Point(7, 373)
        Me.CreatorPriceCheckBox.Name = "CreatorPriceCheckBox"
        Me.CreatorPriceCheckBox.Size = New System.Drawing.Size(132, 16)
        Me.CreatorPriceCheckBox.TabIndex = 45
        Me.CreatorPriceCheckBox.Text = "所选操作者价格优先"
        Me.CreatorPriceCheckBox.UseVisualStyleBackColor = True
        '
        'SupplierDescribeCheckBox
        '
        Me.SupplierDescribeCheckBox.AutoSize = True
        Me.SupplierDescribeCheckBox.Location = New System.Drawing.Point(835, 75)
        Me.SupplierDescribeCheckBox.Name = "SupplierDescribeCheckBox"
        Me.SupplierDescribeCheckBox.Size = New System.Drawing.Size(168, 16)
        Me.SupplierDescribeCheckBox.TabIndex = 44
        Me.SupplierDescribeCheckBox.Text = "导入所选供应商备注(优先)"
        Me.SupplierDescribeCheckBox.UseVisualStyleBackColor = True
        '
        'CreatorDescribeCheckBox
        '
        Me.CreatorDescribeCheckBox.AutoSize = True
        Me.CreatorDescribeCheckBox.Location = New System.Drawing.Point(835, 59)
        Me.CreatorDescribeCheckBox.Name = "CreatorDescribeCheckBox"
        Me.CreatorDescribeCheckBox.Size = New System.Drawing.Size(168, 16)
        Me.CreatorDescribeCheckBox.TabIndex = 43
        Me.CreatorDescribeCheckBox.Text = "导入所选操作者备注(优先)"
        Me.CreatorDescribeCheckBox.UseVisualStyleBackColor = True
        '
        'ClearProductButton
        '
        Me.ClearProductButton.Location = New System.Drawing.Point(2, 647)
        Me.ClearProductButton.Name = "ClearProductButton"
        Me.ClearProductButton.Size = New System.Drawing.Size(66, 34)
        Me.ClearProductButton.TabIndex = 75
        Me.ClearProductButton.Text = "清空列表"
        Me.ClearProductButton.UseVisualStyleBackColor = True
        '
        'SaveAsDraftButton
        '
        Me.SaveAsDraftButton.Location = New System.Drawing.Point(1, 765)
        Me.SaveAsDraftButton.Name = "SaveAsDraftButton"
        Me.SaveAsDraftButton.Size = New System.Drawing.Size(195, 27)
        Me.SaveAsDraftButton.TabIndex = 82
        Me.SaveAsDraftButton.Text = "保存列表商品为草稿单"
        Me.SaveAsDraftButton.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(4, 952)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 12)
        Me.Label14.TabIndex = 160
        Me.Label14.Text = "入库单："
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(4, 928)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 159
        Me.Label9.Text = "草稿单："
        '
        'LoadListInButton
        '
        Me.LoadListInButton.Location = New System.Drawing.Point(752, 946)
        Me.LoadListInButton.Name = "LoadListInButton"
        Me.LoadListInButton.Size = New System.Drawing.Size(41, 21)
        Me.LoadListInButton.TabIndex = 113
        Me.LoadListInButton.Text = "载入"
        Me.LoadListInButton.UseVisualStyleBackColor = True
        '
        'LoadListDraftDataButton
        '
        Me.LoadListDraftDataButton.Location = New System.Drawing.Point(752, 923)
        Me.LoadListDraftDataButton.Name = "LoadListDraftDataButton"
        Me.LoadListDraftDataButton.Size = New System.Drawing.Size(41, 21)
        Me.LoadListDraftDataButton.TabIndex = 103
        Me.LoadListDraftDataButton.Text = "载入"
        Me.LoadListDraftDataButton.UseVisualStyleBackColor = True
        '
        'RefreshListInButton
        '
        Me.RefreshListInButton.Location = New System.Drawing.Point(709, 947)
        Me.RefreshListInButton.Name = "RefreshListInButton"
        Me.RefreshListInButton.Size = New System.Drawing.Size(41, 21)
        Me.RefreshListInButton.TabIndex = 112
        Me.RefreshListInButton.Text = "刷新"
        Me.RefreshListInButton.UseVisualStyleBackColor = True
        '
        'RefreshListDraftButton
        '
        Me.RefreshListDraftButton.Location = New System.Drawing.Point(709, 923)
        Me.RefreshListDraftButton.Name = "RefreshListDraftButton"
        Me.RefreshListDraftButton.Size = New System.Drawing.Size(41, 21)
        Me.RefreshListDraftButton.TabIndex = 102
        Me.RefreshListDraftButton.Text = "刷新"
        Me.RefreshListDraftButton.UseVisualStyleBackColor = True
        '
        'ListInComboBox
        '
        Me.ListInComboBox.DropDownHeight = 500
        Me.ListInComboBox.FormattingEnabled = True
        Me.ListInComboBox.IntegralHeight = False
        Me.ListInComboBox.Location = New System.Drawing.Point(63, 949)
        Me.ListInComboBox.Name = "ListInComboBox"
        Me.ListInComboBox.Size = New System.Drawing.Size(640, 20)
        Me.ListInComboBox.TabIndex = 111
        '
        'ListDraftComboBox
        '
        Me.ListDraftComboBox.DropDownHeight = 500
        Me.ListDraftComboBox.FormattingEnabled = True
        Me.ListDraftComboBox.IntegralHeight = False
        Me.ListDraftComboBox.Location = New System.Drawing.Point(63, 925)
        Me.ListDraftComboBox.Name = "ListDraftComboBox"
        Me.ListDraftComboBox.Size = New System.Drawing.Size(640, 20)
        Me.ListDraftComboBox.TabIndex = 101
        '
        'PageCountLabel
        '
        Me.PageCountLabel.AutoSize = True
        Me.PageCountLabel.Location = New System.Drawing.Point(6, 701)
        Me.PageCountLabel.Name = "PageCountLabel"
        Me.PageCountLabel.Size = New System.Drawing.Size(119, 12)
        Me.PageCountLabel.TabIndex = 161
        Me.PageCountLabel.Text = "预计打印页数： 1 页"
        '
        'PLIDLabel
        '
        Me.PLIDLabel.AutoSize = True
        Me.PLIDLabel.Location = New System.Drawing.Point(6, 684)
        Me.PLIDLabel.Name = "PLIDLabel"
        Me.PLIDLabel.Size = New System.Drawing.Size(65, 12)
        Me.PLIDLabel.TabIndex = 162
        Me.PLIDLabel.Text = "当单单号："
        '
        'ListDescribeComboBox
        '
        Me.ListDescribeComboBox.DropDownHeight = 500
        Me.ListDescribeComboBox.DropDownWidth = 193
        Me.ListDescribeComboBox.FormattingEnabled = True
        Me.ListDescribeComboBox.IntegralHeight = False
        Me.ListDescribeComboBox.ItemHeight = 12
        Me.ListDescribeComboBox.Location = New System.Drawing.Point(4, 740)
        Me.ListDescribeComboBox.Name = "ListDescribeComboBox"
        Me.ListDescribeComboBox.Size = New System.Drawing.Size(192, 20)
        Me.ListDescribeComboBox.TabIndex = 81
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 720)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(77, 12)
        Me.Label19.TabIndex = 163
        Me.Label19.Text = "当前单备注："
        '
        'ProductPictureBox
        '
        Me.ProductPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProductPictureBox.Location = New System.Drawing.Point(6, 411)
        Me.ProductPictureBox.Name = "ProductPictureBox"
        Me.ProductPictureBox.Size = New System.Drawing.Size(160, 120)
        Me.ProductPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ProductPictureBox.TabIndex = 165
        Me.ProductPictureBox.TabStop = False
        '
        'MakeUpLevelComboBox
        '
        Me.MakeUpLevelComboBox.DropDownHeight = 500
        Me.MakeUpLevelComboBox.FormattingEnabled = True
        Me.MakeUpLevelComboBox.IntegralHeight = False
        Me.MakeUpLevelComboBox.Location = New System.Drawing.Point(5, 890)
        Me.MakeUpLevelComboBox.Name = "MakeUpLevelComboBox"
        Me.MakeUpLevelComboBox.Size = New System.Drawing.Size(50, 20)
        Me.MakeUpLevelComboBox.TabIndex = 92
        Me.MakeUpLevelComboBox.Text = "否"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(3, 874)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(185, 12)
        Me.Label15.TabIndex = 169
        Me.Label15.Text = "入库商品组成(组装)级数[关于]："
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(4, 839)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 12)
        Me.Label16.TabIndex = 170
        Me.Label16.Text = "高级选项："
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(4, 979)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 12)
        Me.Label17.TabIndex = 174
        Me.Label17.Text = "出库单："
        '
        'LoadListOutButton
        '
        Me.LoadListOutButton.Location = New System.Drawing.Point(752, 970)
        Me.LoadListOutButton.Name = "LoadListOutButton"
        Me.LoadListOutButton.Size = New System.Drawing.Size(41, 21)
        Me.LoadListOutButton.TabIndex = 123
        Me.LoadListOutButton.Text = "载入"
        Me.LoadListOutButton.UseVisualStyleBackColor = True
        '
        'RefreshListOutButton
        '
        Me.RefreshListOutButton.Location = New System.Drawing.Point(709, 971)
        Me.RefreshListOutButton.Name = "RefreshListOutButton"
        Me.RefreshListOutButton.Size = New System.Drawing.Size(41, 21)
        Me.RefreshListOutButton.TabIndex = 122
        Me.RefreshListOutButton.Text = "刷新"
        Me.RefreshListOutButton.UseVisualStyleBackColor = True
        '
        'ListOutComboBox
        '
        Me.ListOutComboBox.DropDownHeight = 500
        Me.ListOutComboBox.FormattingEnabled = True
        Me.ListOutComboBox.IntegralHeight = False
        Me.ListOutComboBox.Location = New System.Drawing.Point(63, 973)
        Me.ListOutComboBox.Name = "ListOutComboBox"
        Me.ListOutComboBox.Size = New System.Drawing.Size(640, 20)
        Me.ListOutComboBox.TabIndex = 121
        '
        'ByPriceOutRadioButton
        '
        Me.ByPriceOutRadioButton.AutoSize = True
        Me.ByPriceOutRadioButton.Location = New System.Drawing.Point(173, 15)
        Me.ByPriceOutRadioButton.Name = "ByPriceOutRadioButton"
        Me.ByPriceOutRadioButton.Size = New System.Drawing.Size(47, 16)
        Me.ByPriceOutRadioButton.TabIndex = 53
        Me.ByPriceOutRadioButton.TabStop = True
        Me.ByPriceOutRadioButton.Text = "出库"
        Me.ByPriceOutRadioButton.UseVisualStyleBackColor = True
        '
        'ByPriceInRadioButton
        '
        Me.ByPriceInRadioButton.AutoSize = True
        Me.ByPriceInRadioButton.Location = New System.Drawing.Point(109, 15)
        Me.ByPriceInRadioButton.Name = "ByPriceInRadioButton"
        Me.ByPriceInRadioButton.Size = New System.Drawing.Size(47, 16)
        Me.ByPriceInRadioButton.TabIndex = 52
        Me.ByPriceInRadioButton.TabStop = True
        Me.ByPriceInRadioButton.Text = "入库"
        Me.ByPriceInRadioButton.UseVisualStyleBackColor = True
        '
        'PriceMultiplierTextBox
        '
        Me.PriceMultiplierTextBox.Location = New System.Drawing.Point(47, 13)
        Me.PriceMultiplierTextBox.Name = "PriceMultiplierTextBox"
        Me.PriceMultiplierTextBox.Size = New System.Drawing.Size(42, 21)
        Me.PriceMultiplierTextBox.TabIndex = 51
        Me.PriceMultiplierTextBox.Text = "1"
        '
        'PriceGroupBox
        '
        Me.PriceGroupBox.Controls.Add(Me.Label18)
        Me.PriceGroupBox.Controls.Add(Me.PriceMultiplierTextBox)
        Me.PriceGroupBox.Controls.Add(Me.ByPriceInRadioButton)
        Me.PriceGroupBox.Controls.Add(Me.ByPriceOutRadioButton)
        Me.PriceGroupBox.Location = New System.Drawing.Point(202, 349)
        Me.PriceGroupBox.Name = "PriceGroupBox"
        Me.PriceGroupBox.Size = New System.Drawing.Size(298, 38)
        Me.PriceGroupBox.TabIndex = 166
        Me.PriceGroupBox.TabStop = False
        Me.PriceGroupBox.Text = "入库价格选择"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(4, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(41, 12)
        Me.Label18.TabIndex = 175
        Me.Label18.Text = "乘数："
        '
        'StoreTypeComboBox
        '
        Me.StoreTypeComboBox.DropDownHeight = 500
        Me.StoreTypeComboBox.FormattingEnabled = True
        Me.StoreTypeComboBox.IntegralHeight = False
        Me.StoreTypeComboBox.Location = New System.Drawing.Point(73, 852)
        Me.StoreTypeComboBox.Name = "StoreTypeComboBox"
        Me.StoreTypeComboBox.Size = New System.Drawing.Size(111, 20)
        Me.StoreTypeComboBox.TabIndex = 91
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(3, 856)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 12)
        Me.Label20.TabIndex = 175
        Me.Label20.Text = "仓库类型："
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(61, 895)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(17, 12)
        Me.Label21.TabIndex = 177
        Me.Label21.Text = "级"
        '
        'AddStoreTypeInfoCheckBox
        '
        Me.AddStoreTypeInfoCheckBox.AutoSize = True
        Me.AddStoreTypeInfoCheckBox.Location = New System.Drawing.Point(694, 75)
        Me.AddStoreTypeInfoCheckBox.Name = "AddStoreTypeInfoCheckBox"
        Me.AddStoreTypeInfoCheckBox.Size = New System.Drawing.Size(132, 16)
        Me.AddStoreTypeInfoCheckBox.TabIndex = 42
        Me.AddStoreTypeInfoCheckBox.Text = "增加仓库信息到备注"
        Me.AddStoreTypeInfoCheckBox.UseVisualStyleBackColor = True
        '
        'PackageNumCheckBox
        '
        Me.PackageNumCheckBox.AutoSize = True
        Me.PackageNumCheckBox.Location = New System.Drawing.Point(6, 798)
        Me.PackageNumCheckBox.Name = "PackageNumCheckBox"
        Me.PackageNumCheckBox.Size = New System.Drawing.Size(96, 16)
        Me.PackageNumCheckBox.TabIndex = 83
        Me.PackageNumCheckBox.Text = "使用包装数量"
        Me.PackageNumCheckBox.UseVisualStyleBackColor = True
        '
        'ProductClassManageShowButton
        '
        Me.ProductClassManageShowButton.Location = New System.Drawing.Point(166, 55)
        Me.ProductClassManageShowButton.Name = "ProductClassManageShowButton"
        Me.ProductClassManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.ProductClassManageShowButton.TabIndex = 178
        Me.ProductClassManageShowButton.Text = ">>"
        Me.ProductClassManageShowButton.UseVisualStyleBackColor = True
        '
        'UserManageShowButton
        '
        Me.UserManageShowButton.Location = New System.Drawing.Point(166, 539)
        Me.UserManageShowButton.Name = "UserManageShowButton"
        Me.UserManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.UserManageShowButton.TabIndex = 179
        Me.UserManageShowButton.Text = ">>"
        Me.UserManageShowButton.UseVisualStyleBackColor = True
        '
        'SupplierManageShowButton
        '
        Me.SupplierManageShowButton.Location = New System.Drawing.Point(167, 596)
        Me.SupplierManageShowButton.Name = "SupplierManageShowButton"
        Me.SupplierManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.SupplierManageShowButton.TabIndex = 180
        Me.SupplierManageShowButton.Text = ">>"
        Me.SupplierManageShowButton.UseVisualStyleBackColor = True
        '
        'ProductManageShowButton
        '
        Me.ProductManageShowButton.Location = New System.Drawing.Point(444, 69)
        Me.ProductManageShowButton.Name = "ProductManageShowButton"
        Me.ProductManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.ProductManageShowButton.TabIndex = 181
        Me.ProductManageShowButton.Text = ">>"
        Me.ProductManageShowButton.UseVisualStyleBackColor = True
        '
        'ProductIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1016, 726)
        Me.Controls.Add(Me.ProductManageShowButton)
        Me.Controls.Add(Me.SupplierManageShowButton)
        Me.Controls.Add(Me.UserManageShowButton)
        Me.Controls.Add(Me.ProductClassManageShowButton)
        Me.Controls.Add(Me.PackageNumCheckBox)
        Me.Controls.Add(Me.AddStoreTypeInfoCheckBox)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.StoreTypeComboBox)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.LoadListOutButton)
        Me.Controls.Add(Me.RefreshListOutButton)
        Me.Controls.Add(Me.ListOutComboBox)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.MakeUpLevelComboBox)
        Me.Controls.Add(Me.PriceGroupBox)
        Me.Controls.Add(Me.ProductPictureBox)
        Me.Controls.Add(Me.ListDescribeComboBox)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.PLIDLabel)
        Me.Controls.Add(Me.PageCountLabel)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.LoadListInButton)
        Me.Controls.Add(Me.LoadListDraftDataButton)
        Me.Controls.Add(Me.RefreshListInButton)
        Me.Controls.Add(Me.RefreshListDraftButton)
        Me.Controls.Add(Me.ListInComboBox)
        Me.Controls.Add(Me.ListDraftComboBox)
        Me.Controls.Add(Me.SaveAsDraftButton)
        Me.Controls.Add(Me.ClearProductButton)
        Me.Controls.Add(Me.CreatorDescribeCheckBox)
        Me.Controls.Add(Me.SupplierDescribeCheckBox)
        Me.Controls.Add(Me.CreatorPriceCheckBox)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.SupplierPriceCheckBox)
        Me.Controls.Add(Me.LoadMyDescribeCheckBox)
        Me.Controls.Add(Me.MoneyCountButton)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.ByStoreNumTextBox2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ByStoreNumTextBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CreatorComboBox)
        Me.Controls.Add(Me.ExcelButton)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.ByBarcodeTextBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.SupplierComboBox)
        Me.Controls.Add(Me.ProductCountLabel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DeleteProductInButton)
        Me.Controls.Add(Me.InSubmitButton)
        Me.Controls.Add(Me.ProductInDataGridView)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ByPriceInTextBox2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ByPriceInTextBox1)
        Me.Controls.Add(Me.ByIDTextBox)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ByNameTextBox)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ShowAllButton)
        Me.Controls.Add(Me.ShowButton)
        Me.Controls.Add(Me.ProductDataGridView)
        Me.Controls.Add(Me.ClassTreeView)
        Me.Controls.Add(Me.Label1)
        Me.KeyPreview = True
        Me.Name = "ProductIn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ProductIn"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ProductDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductInDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PriceGroupBox.ResumeLayout(False)
        Me.PriceGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

Partial Class ProductOut
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DeleteProductInButton = New System.Windows.Forms.Button()
        Me.ProductOutDataGridView = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProductGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ByStoreNumTextBox2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ByStoreNumTextBox1 = New System.Windows.Forms.TextBox()
        Me.ByBarcodeTextBox = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ByPriceInTextBox2 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ByPriceInTextBox1 = New System.Windows.Forms.TextBox()
        Me.ByIDTextBox = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ByNameTextBox = New System.Windows.Forms.TextBox()
        Me.ByIDCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByStoreNumCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByPriceInCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByBarcodeCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByNameCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByClassCheckBox = New System.Windows.Forms.CheckBox()
        Me.ShowAllButton = New System.Windows.Forms.Button()
        Me.ShowButton = New System.Windows.Forms.Button()
        Me.ProductDataGridView = New System.Windows.Forms.DataGridView()
        Me.ClassTreeView = New System.Windows.Forms.TreeView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OutSubmitButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.SellerComboBox = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ProductCountLabel = New System.Windows.Forms.Label()
        Me.ExcelButton = New System.Windows.Forms.Button()
        Me.PriceGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.PriceMultiplierTextBox = New System.Windows.Forms.TextBox()
        Me.ByPriceInRadioButton = New System.Windows.Forms.RadioButton()
        Me.ByPriceOutRadioButton = New System.Windows.Forms.RadioButton()
        Me.CreatorComboBox = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MoneyCountButton = New System.Windows.Forms.Button()
        Me.LoadMyDescribeCheckBox = New System.Windows.Forms.CheckBox()
        Me.CreatorPriceCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SellerPriceCheckBox = New System.Windows.Forms.CheckBox()
        Me.CreatorDescribeCheckBox = New System.Windows.Forms.CheckBox()
        Me.SellerDescribeCheckBox = New System.Windows.Forms.CheckBox()
        Me.ClearProductButton = New System.Windows.Forms.Button()
        Me.ListDraftComboBox = New System.Windows.Forms.ComboBox()
        Me.ListOutComboBox = New System.Windows.Forms.ComboBox()
        Me.SaveAsDraftButton = New System.Windows.Forms.Button()
        Me.RefreshListDraftButton = New System.Windows.Forms.Button()
        Me.RefreshListOutButton = New System.Windows.Forms.Button()
        Me.LoadListDraftDataButton = New System.Windows.Forms.Button()
        Me.LoadListOutButton = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PageCountLabel = New System.Windows.Forms.Label()
        Me.PLIDLabel = New System.Windows.Forms.Label()
        Me.ListDescribeComboBox = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ProductPictureBox = New System.Windows.Forms.PictureBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.MakeUpLevelComboBox = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.LoadListInButton = New System.Windows.Forms.Button()
        Me.RefreshListInButton = New System.Windows.Forms.Button()
        Me.ListInComboBox = New System.Windows.Forms.ComboBox()
        Me.StoreTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.AddStoreTypeInfoCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.PackageNumCheckBox = New System.Windows.Forms.CheckBox()
        Me.ProductClassManageShowButton = New System.Windows.Forms.Button()
        Me.ProductManageShowButton = New System.Windows.Forms.Button()
        Me.UserManageShowButton = New System.Windows.Forms.Button()
        Me.SellerManageShowButton = New System.Windows.Forms.Button()
        CType(Me.ProductOutDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProductGroupBox.SuspendLayout()
        CType(Me.ProductDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PriceGroupBox.SuspendLayout()
        CType(Me.ProductPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(489, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(203, 14)
        Me.Label3.TabIndex = 112
        Me.Label3.Text = "(双击商品可加入当前出库单)"
        '
        'DeleteProductInButton
        '
        Me.DeleteProductInButton.Location = New System.Drawing.Point(74, 647)
        Me.DeleteProductInButton.Name = "DeleteProductInButton"
        Me.DeleteProductInButton.Size = New System.Drawing.Size(117, 28)
        Me.DeleteProductInButton.TabIndex = 92
        Me.DeleteProductInButton.Text = "删除当前所选商品"
        Me.DeleteProductInButton.UseVisualStyleBackColor = True
        '
        'ProductOutDataGridView
        '
        Me.ProductOutDataGridView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ProductOutDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.ProductOutDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ProductOutDataGridView.DefaultCellStyle = DataGridViewCellStyle2
        Me.ProductOutDataGridView.Location = New System.Drawing.Point(197, 402)
        Me.ProductOutDataGridView.Name = "ProductOutDataGridView"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ProductOutDataGridView.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.ProductOutDataGridView.RowTemplate.Height = 23
        Me.ProductOutDataGridView.Size = New System.Drawing.Size(815, 500)
        Me.ProductOutDataGridView.TabIndex = 110
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(202, 386)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 109
        Me.Label2.Text = "当前出库单："
        '
        'ProductGroupBox
        '
        Me.ProductGroupBox.Controls.Add(Me.Label22)
        Me.ProductGroupBox.Controls.Add(Me.ByStoreNumTextBox2)
        Me.ProductGroupBox.Controls.Add(Me.Label7)
        Me.ProductGroupBox.Controls.Add(Me.ByStoreNumTextBox1)
        Me.ProductGroupBox.Controls.Add(Me.ByBarcodeTextBox)
        Me.ProductGroupBox.Controls.Add(Me.Label5)
        Me.ProductGroupBox.Controls.Add(Me.ByPriceInTextBox2)
        Me.ProductGroupBox.Controls.Add(Me.Label10)
        Me.ProductGroupBox.Controls.Add(Me.ByPriceInTextBox1)
        Me.ProductGroupBox.Controls.Add(Me.ByIDTextBox)
        Me.ProductGroupBox.Controls.Add(Me.Label11)
        Me.ProductGroupBox.Controls.Add(Me.Label12)
        Me.ProductGroupBox.Controls.Add(Me.Label13)
        Me.ProductGroupBox.Controls.Add(Me.ByNameTextBox)
        Me.ProductGroupBox.Controls.Add(Me.ByIDCheckBox)
        Me.ProductGroupBox.Controls.Add(Me.ByStoreNumCheckBox)
        Me.ProductGroupBox.Controls.Add(Me.ByPriceInCheckBox)
        Me.ProductGroupBox.Controls.Add(Me.ByBarcodeCheckBox)
        Me.ProductGroupBox.Controls.Add(Me.ByNameCheckBox)
        Me.ProductGroupBox.Controls.Add(Me.ByClassCheckBox)
        Me.ProductGroupBox.Location = New System.Drawing.Point(8, 3)
        Me.ProductGroupBox.Name = "ProductGroupBox"
        Me.ProductGroupBox.Size = New System.Drawing.Size(989, 52)
        Me.ProductGroupBox.TabIndex = 100
        Me.ProductGroupBox.TabStop = False
        Me.ProductGroupBox.Text = "查找商品"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(778, 30)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 12)
        Me.Label22.TabIndex = 147
        Me.Label22.Text = "库存："
        '
        'ByStoreNumTextBox2
        '
        Me.ByStoreNumTextBox2.Location = New System.Drawing.Point(918, 26)
        Me.ByStoreNumTextBox2.Name = "ByStoreNumTextBox2"
        Me.ByStoreNumTextBox2.Size = New System.Drawing.Size(52, 21)
        Me.ByStoreNumTextBox2.TabIndex = 27
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(883, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 12)
        Me.Label7.TabIndex = 148
        Me.Label7.Text = "=><="
        '
        'ByStoreNumTextBox1
        '
        Me.ByStoreNumTextBox1.Location = New System.Drawing.Point(825, 26)
        Me.ByStoreNumTextBox1.Name = "ByStoreNumTextBox1"
        Me.ByStoreNumTextBox1.Size = New System.Drawing.Size(52, 21)
        Me.ByStoreNumTextBox1.TabIndex = 26
        '
        'ByBarcodeTextBox
        '
        Me.ByBarcodeTextBox.Location = New System.Drawing.Point(412, 26)
        Me.ByBarcodeTextBox.Name = "ByBarcodeTextBox"
        Me.ByBarcodeTextBox.Size = New System.Drawing.Size(151, 21)
        Me.ByBarcodeTextBox.TabIndex = 23
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(358, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 143
        Me.Label5.Text = "条形码："
        '
        'ByPriceInTextBox2
        '
        Me.ByPriceInTextBox2.Location = New System.Drawing.Point(714, 26)
        Me.ByPriceInTextBox2.Name = "ByPriceInTextBox2"
        Me.ByPriceInTextBox2.Size = New System.Drawing.Size(52, 21)
        Me.ByPriceInTextBox2.TabIndex = 25
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(680, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 12)
        Me.Label10.TabIndex = 141
        Me.Label10.Text = "=><="
        '
        'ByPriceInTextBox1
        '
        Me.ByPriceInTextBox1.Location = New System.Drawing.Point(622, 26)
        Me.ByPriceInTextBox1.Name = "ByPriceInTextBox1"
        Me.ByPriceInTextBox1.Size = New System.Drawing.Size(52, 21)
        Me.ByPriceInTextBox1.TabIndex = 24
        '
        'ByIDTextBox
        '
        Me.ByIDTextBox.Location = New System.Drawing.Point(134, 26)
        Me.ByIDTextBox.Name = "ByIDTextBox"
        Me.ByIDTextBox.Size = New System.Drawing.Size(41, 21)
        Me.ByIDTextBox.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(82, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 138
        Me.Label11.Text = "商品ID："
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(575, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 12)
        Me.Label12.TabIndex = 137
        Me.Label12.Text = "价格："
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(187, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 12)
        Me.Label13.TabIndex = 136
        Me.Label13.Text = "名称："
        '
        'ByNameTextBox
        '
        Me.ByNameTextBox.Location = New System.Drawing.Point(232, 26)
        Me.ByNameTextBox.Name = "ByNameTextBox"
        Me.ByNameTextBox.Size = New System.Drawing.Size(112, 21)
        Me.ByNameTextBox.TabIndex = 22
        '
        'ByIDCheckBox
        '
        Me.ByIDCheckBox.AutoSize = True
        Me.ByIDCheckBox.Location = New System.Drawing.Point(87, 11)
        Me.ByIDCheckBox.Name = "ByIDCheckBox"
        Me.ByIDCheckBox.Size = New System.Drawing.Size(72, 16)
        Me.ByIDCheckBox.TabIndex = 12
        Me.ByIDCheckBox.Text = "按商品ID"
        Me.ByIDCheckBox.UseVisualStyleBackColor = True
        '
        'ByStoreNumCheckBox
        '
        Me.ByStoreNumCheckBox.AutoSize = True
        Me.ByStoreNumCheckBox.Location = New System.Drawing.Point(780, 10)
        Me.ByStoreNumCheckBox.Name = "ByStoreNumCheckBox"
        Me.ByStoreNumCheckBox.Size = New System.Drawing.Size(60, 16)
        Me.ByStoreNumCheckBox.TabIndex = 16
        Me.ByStoreNumCheckBox.Text = "按库存"
        Me.ByStoreNumCheckBox.UseVisualStyleBackColor = True
        '
        'ByPriceInCheckBox
        '
        Me.ByPriceInCheckBox.AutoSize = True
        Me.ByPriceInCheckBox.Location = New System.Drawing.Point(577, 10)
        Me.ByPriceInCheckBox.Name = "ByPriceInCheckBox"
        Me.ByPriceInCheckBox.Size = New System.Drawing.Size(108, 16)
        Me.ByPriceInCheckBox.TabIndex = 15
        Me.ByPriceInCheckBox.Text = "按价格(入库价)"
        Me.ByPriceInCheckBox.UseVisualStyleBackColor = True
        '
        'ByBarcodeCheckBox
        '
        Me.ByBarcodeCheckBox.AutoSize = True
        Me.ByBarcodeCheckBox.Location = New System.Drawing.Point(361, 10)
        Me.ByBarcodeCheckBox.Name = "ByBarcodeCheckBox"
        Me.ByBarcodeCheckBox.Size = New System.Drawing.Size(60, 16)
        Me.ByBarcodeCheckBox.TabIndex = 14
        Me.ByBarcodeCheckBox.Text = "按条码"
        Me.ByBarcodeCheckBox.UseVisualStyleBackColor = True
        '
        'ByNameCheckBox
        '
        Me.ByNameCheckBox.AutoSize = True
        Me.ByNameCheckBox.Location = New System.Drawing.Point(191, 10)
        Me.ByNameCheckBox.Name = "ByNameCheckBox"
        Me.ByNameCheckBox.Size = New System.Drawing.Size(168, 16)
        Me.ByNameCheckBox.TabIndex = 13
        Me.ByNameCheckBox.Text = "按名称/品牌规格型号/描述"
        Me.ByNameCheckBox.UseVisualStyleBackColor = True
        '
        'ByClassCheckBox
        '
        Me.ByClassCheckBox.AutoSize = True
        Me.ByClassCheckBox.Location = New System.Drawing.Point(11, 20)
        Me.ByClassCheckBox.Name = "ByClassCheckBox"
        Me.ByClassCheckBox.Size = New System.Drawing.Size(72, 28)
        Me.ByClassCheckBox.TabIndex = 11
        Me.ByClassCheckBox.Text = "按分类表" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "所选类别"
        Me.ByClassCheckBox.UseVisualStyleBackColor = True
        '
        'ShowAllButton
        '
        Me.ShowAllButton.Location = New System.Drawing.Point(319, 59)
        Me.ShowAllButton.Name = "ShowAllButton"
        Me.ShowAllButton.Size = New System.Drawing.Size(128, 26)
        Me.ShowAllButton.TabIndex = 32
        Me.ShowAllButton.Text = "显示所有(包含无效）"
        Me.ShowAllButton.UseVisualStyleBackColor = True
        '
        'ShowButton
        '
        Me.ShowButton.Location = New System.Drawing.Point(200, 59)
        Me.ShowButton.Name = "ShowButton"
        Me.ShowButton.Size = New System.Drawing.Size(112, 26)
        Me.ShowButton.TabIndex = 31
        Me.ShowButton.Text = "按查找条件显示"
        Me.ShowButton.UseVisualStyleBackColor = True
        '
        'ProductDataGridView
        '
        Me.ProductDataGridView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ProductDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.ProductDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ProductDataGridView.DefaultCellStyle = DataGridViewCellStyle5
        Me.ProductDataGridView.Location = New System.Drawing.Point(200, 89)
        Me.ProductDataGridView.Name = "ProductDataGridView"
        Me.ProductDataGridView.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ProductDataGridView.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.ProductDataGridView.RowTemplate.Height = 23
        Me.ProductDataGridView.Size = New System.Drawing.Size(812, 246)
        Me.ProductDataGridView.TabIndex = 97
        '
        'ClassTreeView
        '
        Me.ClassTreeView.Location = New System.Drawing.Point(4, 75)
        Me.ClassTreeView.Name = "ClassTreeView"
        Me.ClassTreeView.Size = New System.Drawing.Size(190, 284)
        Me.ClassTreeView.TabIndex = 96
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 95
        Me.Label1.Text = "分类表"
        '
        'OutSubmitButton
        '
        Me.OutSubmitButton.Location = New System.Drawing.Point(906, 904)
        Me.OutSubmitButton.Name = "OutSubmitButton"
        Me.OutSubmitButton.Size = New System.Drawing.Size(87, 31)
        Me.OutSubmitButton.TabIndex = 142
        Me.OutSubmitButton.Text = "确认出库"
        Me.OutSubmitButton.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.Location = New System.Drawing.Point(906, 938)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(87, 31)
        Me.PrintButton.TabIndex = 144
        Me.PrintButton.Text = "打印当前单"
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'SellerComboBox
        '
        Me.SellerComboBox.DropDownHeight = 500
        Me.SellerComboBox.FormattingEnabled = True
        Me.SellerComboBox.IntegralHeight = False
        Me.SellerComboBox.Location = New System.Drawing.Point(3, 619)
        Me.SellerComboBox.Name = "SellerComboBox"
        Me.SellerComboBox.Size = New System.Drawing.Size(188, 20)
        Me.SellerComboBox.TabIndex = 84
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 593)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 116
        Me.Label4.Text = "选择代理商："
        '
        'ProductCountLabel
        '
        Me.ProductCountLabel.AutoSize = True
        Me.ProductCountLabel.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ProductCountLabel.Location = New System.Drawing.Point(277, 386)
        Me.ProductCountLabel.Name = "ProductCountLabel"
        Me.ProductCountLabel.Size = New System.Drawing.Size(306, 14)
        Me.ProductCountLabel.TabIndex = 117
        Me.ProductCountLabel.Text = "共 0 种  0 件 总价格为 0 元  大写：零元"
        '
        'ExcelButton
        '
        Me.ExcelButton.Location = New System.Drawing.Point(813, 904)
        Me.ExcelButton.Name = "ExcelButton"
        Me.ExcelButton.Size = New System.Drawing.Size(87, 31)
        Me.ExcelButton.TabIndex = 141
        Me.ExcelButton.Text = "Excel打开"
        Me.ExcelButton.UseVisualStyleBackColor = True
        '
        'PriceGroupBox
        '
        Me.PriceGroupBox.Controls.Add(Me.Label18)
        Me.PriceGroupBox.Controls.Add(Me.PriceMultiplierTextBox)
        Me.PriceGroupBox.Controls.Add(Me.ByPriceInRadioButton)
        Me.PriceGroupBox.Controls.Add(Me.ByPriceOutRadioButton)
        Me.PriceGroupBox.Location = New System.Drawing.Point(202, 341)
        Me.PriceGroupBox.Name = "PriceGroupBox"
        Me.PriceGroupBox.Size = New System.Drawing.Size(293, 38)
        Me.PriceGroupBox.TabIndex = 101
        Me.PriceGroupBox.TabStop = False
        Me.PriceGroupBox.Text = "出库价格选择"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(41, 12)
        Me.Label18.TabIndex = 176
        Me.Label18.Text = "乘数："
        '
        'PriceMultiplierTextBox
        '
        Me.PriceMultiplierTextBox.Location = New System.Drawing.Point(48, 14)
        Me.PriceMultiplierTextBox.Name = "PriceMultiplierTextBox"
        Me.PriceMultiplierTextBox.Size = New System.Drawing.Size(43, 21)
        Me.PriceMultiplierTextBox.TabIndex = 61
        Me.PriceMultiplierTextBox.Text = "1"
        '
        'ByPriceInRadioButton
        '
        Me.ByPriceInRadioButton.AutoSize = True
        Me.ByPriceInRadioButton.Location = New System.Drawing.Point(109, 16)
        Me.ByPriceInRadioButton.Name = "ByPriceInRadioButton"
        Me.ByPriceInRadioButton.Size = New System.Drawing.Size(47, 16)
        Me.ByPriceInRadioButton.TabIndex = 62
        Me.ByPriceInRadioButton.TabStop = True
        Me.ByPriceInRadioButton.Text = "入库"
        Me.ByPriceInRadioButton.UseVisualStyleBackColor = True
        '
        'ByPriceOutRadioButton
        '
        Me.ByPriceOutRadioButton.AutoSize = True
        Me.ByPriceOutRadioButton.Location = New System.Drawing.Point(173, 16)
        Me.ByPriceOutRadioButton.Name = "ByPriceOutRadioButton"
        Me.ByPriceOutRadioButton.Size = New System.Drawing.Size(47, 16)
        Me.ByPriceOutRadioButton.TabIndex = 63
        Me.ByPriceOutRadioButton.TabStop = True
        Me.ByPriceOutRadioButton.Text = "出库"
        Me.ByPriceOutRadioButton.UseVisualStyleBackColor = True
        '
        'CreatorComboBox
        '
        Me.CreatorComboBox.DropDownHeight = 500
        Me.CreatorComboBox.FormattingEnabled = True
        Me.CreatorComboBox.IntegralHeight = False
        Me.CreatorComboBox.Location = New System.Drawing.Point(4, 559)
        Me.CreatorComboBox.Name = "CreatorComboBox"
        Me.CreatorComboBox.Size = New System.Drawing.Size(187, 20)
        Me.CreatorComboBox.TabIndex = 82
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 534)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 12)
        Me.Label6.TabIndex = 122
        Me.Label6.Text = "选择操作者："
        '
        'MoneyCountButton
        '
        Me.MoneyCountButton.Location = New System.Drawing.Point(813, 938)
        Me.MoneyCountButton.Name = "MoneyCountButton"
        Me.MoneyCountButton.Size = New System.Drawing.Size(87, 31)
        Me.MoneyCountButton.TabIndex = 143
        Me.MoneyCountButton.Text = "结算"
        Me.MoneyCountButton.UseVisualStyleBackColor = True
        '
        'LoadMyDescribeCheckBox
        '
        Me.LoadMyDescribeCheckBox.AutoSize = True
        Me.LoadMyDescribeCheckBox.Location = New System.Drawing.Point(697, 57)
        Me.LoadMyDescribeCheckBox.Name = "LoadMyDescribeCheckBox"
        Me.LoadMyDescribeCheckBox.Size = New System.Drawing.Size(132, 16)
        Me.LoadMyDescribeCheckBox.TabIndex = 41
        Me.LoadMyDescribeCheckBox.Text = "导入商品描述到备注"
        Me.LoadMyDescribeCheckBox.UseVisualStyleBackColor = True
        '
        'CreatorPriceCheckBox
        '
        Me.CreatorPriceCheckBox.AutoSize = True
        Me.CreatorPriceCheckBox.Location = New System.Drawing.Point(13, 363)
        Me.CreatorPriceCheckBox.Name = "CreatorPriceCheckBox"
        Me.CreatorPriceCheckBox.Size = New System.Drawing.Size(132, 16)
        Me.CreatorPriceCheckBox.TabIndex = 51
        Me.CreatorPriceCheckBox.Text = "所选操作者价格优先"
        Me.CreatorPriceCheckBox.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(145, 375)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 139
        Me.Label8.Text = "[关于]"
        '
        'SellerPriceCheckBox
        '
        Me.SellerPriceCheckBox.AutoSize = True
        Me.SellerPriceCheckBox.Location = New System.Drawing.Point(13, 382)
        Me.SellerPriceCheckBox.Name = "SellerPriceCheckBox"
        Me.SellerPriceCheckBox.Size = New System.Drawing.Size(132, 16)
        Me.SellerPriceCheckBox.TabIndex = 52
        Me.SellerPriceCheckBox.Text = "所选代理商价格优先"
        Me.SellerPriceCheckBox.UseVisualStyleBackColor = True
        '
        'CreatorDescribeCheckBox
        '
        Me.CreatorDescribeCheckBox.AutoSize = True
        Me.CreatorDescribeCheckBox.Location = New System.Drawing.Point(835, 57)
        Me.CreatorDescribeCheckBox.Name = "CreatorDescribeCheckBox"
        Me.CreatorDescribeCheckBox.Size = New System.Drawing.Size(168, 16)
        Me.CreatorDescribeCheckBox.TabIndex = 43
        Me.CreatorDescribeCheckBox.Text = "导入所选操作者备注(优先)"
        Me.CreatorDescribeCheckBox.UseVisualStyleBackColor = True
        '
        'SellerDescribeCheckBox
        '
        Me.SellerDescribeCheckBox.AutoSize = True
        Me.SellerDescribeCheckBox.Location = New System.Drawing.Point(835, 73)
        Me.SellerDescribeCheckBox.Name = "SellerDescribeCheckBox"
        Me.SellerDescribeCheckBox.Size = New System.Drawing.Size(168, 16)
        Me.SellerDescribeCheckBox.TabIndex = 44
        Me.SellerDescribeCheckBox.Text = "导入所选代理商备注(优先)"
        Me.SellerDescribeCheckBox.UseVisualStyleBackColor = True
        '
        'ClearProductButton
        '
        Me.ClearProductButton.Location = New System.Drawing.Point(4, 647)
        Me.ClearProductButton.Name = "ClearProductButton"
        Me.ClearProductButton.Size = New System.Drawing.Size(64, 28)
        Me.ClearProductButton.TabIndex = 91
        Me.ClearProductButton.Text = "清空列表"
        Me.ClearProductButton.UseVisualStyleBackColor = True
        '
        'ListDraftComboBox
        '
        Me.ListDraftComboBox.DropDownHeight = 500
        Me.ListDraftComboBox.FormattingEnabled = True
        Me.ListDraftComboBox.IntegralHeight = False
        Me.ListDraftComboBox.Location = New System.Drawing.Point(60, 904)
        Me.ListDraftComboBox.Name = "ListDraftComboBox"
        Me.ListDraftComboBox.Size = New System.Drawing.Size(645, 20)
        Me.ListDraftComboBox.TabIndex = 111
        '
        'ListOutComboBox
        '
        Me.ListOutComboBox.DropDownHeight = 500
        Me.ListOutComboBox.FormattingEnabled = True
        Me.ListOutComboBox.IntegralHeight = False
        Me.ListOutComboBox.Location = New System.Drawing.Point(60, 927)
        Me.ListOutComboBox.Name = "ListOutComboBox"
        Me.ListOutComboBox.Size = New System.Drawing.Size(645, 20)
        Me.ListOutComboBox.TabIndex = 121
        '
        'SaveAsDraftButton
        '
        Me.SaveAsDraftButton.Location = New System.Drawing.Point(2, 756)
        Me.SaveAsDraftButton.Name = "SaveAsDraftButton"
        Me.SaveAsDraftButton.Size = New System.Drawing.Size(191, 29)
        Me.SaveAsDraftButton.TabIndex = 94
        Me.SaveAsDraftButton.Text = "保存列表商品为草稿单"
        Me.SaveAsDraftButton.UseVisualStyleBackColor = True
        '
        'RefreshListDraftButton
        '
        Me.RefreshListDraftButton.Location = New System.Drawing.Point(711, 903)
        Me.RefreshListDraftButton.Name = "RefreshListDraftButton"
        Me.RefreshListDraftButton.Size = New System.Drawing.Size(41, 21)
        Me.RefreshListDraftButton.TabIndex = 112
        Me.RefreshListDraftButton.Text = "刷新"
        Me.RefreshListDraftButton.UseVisualStyleBackColor = True
        '
        'RefreshListOutButton
        '
        Me.RefreshListOutButton.Location = New System.Drawing.Point(711, 925)
        Me.RefreshListOutButton.Name = "RefreshListOutButton"
        Me.RefreshListOutButton.Size = New System.Drawing.Size(41, 21)
        Me.RefreshListOutButton.TabIndex = 122
        Me.RefreshListOutButton.Text = "刷新"
        Me.RefreshListOutButton.UseVisualStyleBackColor = True
        '
        'LoadListDraftDataButton
        '
        Me.LoadListDraftDataButton.Location = New System.Drawing.Point(754, 903)
        Me.LoadListDraftDataButton.Name = "LoadListDraftDataButton"
        Me.LoadListDraftDataButton.Size = New System.Drawing.Size(41, 21)
        Me.LoadListDraftDataButton.TabIndex = 113
        Me.LoadListDraftDataButton.Text = "载入"
        Me.LoadListDraftDataButton.UseVisualStyleBackColor = True
        '
        'LoadListOutButton
        '
        Me.LoadListOutButton.Location = New System.Drawing.Point(754, 925)
        Me.LoadListOutButton.Name = "LoadListOutButton"
        Me.LoadListOutButton.Size = New System.Drawing.Size(41, 21)
        Me.LoadListOutButton.TabIndex = 123
        Me.LoadListOutButton.Text = "载入"
        Me.LoadListOutButton.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(1, 907)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 151
        Me.Label9.Text = "草稿单："
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(1, 930)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 12)
        Me.Label14.TabIndex = 152
        Me.Label14.Text = "出库单："
        '
        'PageCountLabel
        '
        Me.PageCountLabel.AutoSize = True
        Me.PageCountLabel.Location = New System.Drawing.Point(9, 696)
        Me.PageCountLabel.Name = "PageCountLabel"
        Me.PageCountLabel.Size = New System.Drawing.Size(119, 12)
        Me.PageCountLabel.TabIndex = 153
        Me.PageCountLabel.Text = "预计打印页数： 1 页"
        '
        'PLIDLabel
        '
        Me.PLIDLabel.AutoSize = True
        Me.PLIDLabel.Location = New System.Drawing.Point(10, 678)
        Me.PLIDLabel.Name = "PLIDLabel"
        Me.PLIDLabel.Size = New System.Drawing.Size(65, 12)
        Me.PLIDLabel.TabIndex = 154
        Me.PLIDLabel.Text = "当前单号："
        '
        'ListDescribeComboBox
        '
        Me.ListDescribeComboBox.DropDownHeight = 500
        Me.ListDescribeComboBox.DropDownWidth = 188
        Me.ListDescribeComboBox.FormattingEnabled = True
        Me.ListDescribeComboBox.IntegralHeight = False
        Me.ListDescribeComboBox.Location = New System.Drawing.Point(4, 734)
        Me.ListDescribeComboBox.Name = "ListDescribeComboBox"
        Me.ListDescribeComboBox.Size = New System.Drawing.Size(189, 20)
        Me.ListDescribeComboBox.TabIndex = 93
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(9, 716)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(77, 12)
        Me.Label19.TabIndex = 155
        Me.Label19.Text = "当前单备注："
        '
        'ProductPictureBox
        '
        Me.ProductPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProductPictureBox.Location = New System.Drawing.Point(14, 402)
        Me.ProductPictureBox.Name = "ProductPictureBox"
        Me.ProductPictureBox.Size = New System.Drawing.Size(160, 120)
        Me.ProductPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ProductPictureBox.TabIndex = 166
        Me.ProductPictureBox.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(5, 831)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 12)
        Me.Label16.TabIndex = 173
        Me.Label16.Text = "高级选项："
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(5, 866)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(185, 12)
        Me.Label15.TabIndex = 172
        Me.Label15.Text = "出库商品分解(拆卸)级数[关于]："
        '
        'MakeUpLevelComboBox
        '
        Me.MakeUpLevelComboBox.DropDownHeight = 500
        Me.MakeUpLevelComboBox.FormattingEnabled = True
        Me.MakeUpLevelComboBox.IntegralHeight = False
        Me.MakeUpLevelComboBox.Location = New System.Drawing.Point(6, 882)
        Me.MakeUpLevelComboBox.Name = "MakeUpLevelComboBox"
        Me.MakeUpLevelComboBox.Size = New System.Drawing.Size(52, 20)
        Me.MakeUpLevelComboBox.TabIndex = 102
        Me.MakeUpLevelComboBox.Text = "否"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(1, 952)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 12)
        Me.Label17.TabIndex = 177
        Me.Label17.Text = "入库单："
        '
        'LoadListInButton
        '
        Me.LoadListInButton.Location = New System.Drawing.Point(755, 947)
        Me.LoadListInButton.Name = "LoadListInButton"
        Me.LoadListInButton.Size = New System.Drawing.Size(41, 21)
        Me.LoadListInButton.TabIndex = 133
        Me.LoadListInButton.Text = "载入"
        Me.LoadListInButton.UseVisualStyleBackColor = True
        '
        'RefreshListInButton
        '
        Me.RefreshListInButton.Location = New System.Drawing.Point(712, 947)
        Me.RefreshListInButton.Name = "RefreshListInButton"
        Me.RefreshListInButton.Size = New System.Drawing.Size(41, 21)
        Me.RefreshListInButton.TabIndex = 132
        Me.RefreshListInButton.Text = "刷新"
        Me.RefreshListInButton.UseVisualStyleBackColor = True
        '
        'ListInComboBox
        '
        Me.ListInComboBox.DropDownHeight = 500
        Me.ListInComboBox.FormattingEnabled = True
        Me.ListInComboBox.IntegralHeight = False
        Me.ListInComboBox.Location = New System.Drawing.Point(60, 949)
        Me.ListInComboBox.Name = "ListInComboBox"
        Me.ListInComboBox.Size = New System.Drawing.Size(646, 20)
        Me.ListInComboBox.TabIndex = 131
        '
        'StoreTypeComboBox
        '
        Me.StoreTypeComboBox.DropDownHeight = 500
        Me.StoreTypeComboBox.FormattingEnabled = True
        Me.StoreTypeComboBox.IntegralHeight = False
        Me.StoreTypeComboBox.Location = New System.Drawing.Point(75, 843)
        Me.StoreTypeComboBox.Name = "StoreTypeComboBox"
        Me.StoreTypeComboBox.Size = New System.Drawing.Size(111, 20)
        Me.StoreTypeComboBox.TabIndex = 101
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(5, 847)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 12)
        Me.Label20.TabIndex = 178
        Me.Label20.Text = "仓库类型："
        '
        'AddStoreTypeInfoCheckBox
        '
        Me.AddStoreTypeInfoCheckBox.AutoSize = True
        Me.AddStoreTypeInfoCheckBox.Location = New System.Drawing.Point(697, 73)
        Me.AddStoreTypeInfoCheckBox.Name = "AddStoreTypeInfoCheckBox"
        Me.AddStoreTypeInfoCheckBox.Size = New System.Drawing.Size(132, 16)
        Me.AddStoreTypeInfoCheckBox.TabIndex = 42
        Me.AddStoreTypeInfoCheckBox.Text = "增加仓库信息到备注"
        Me.AddStoreTypeInfoCheckBox.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(64, 885)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(17, 12)
        Me.Label21.TabIndex = 181
        Me.Label21.Text = "级"
        '
        'PackageNumCheckBox
        '
        Me.PackageNumCheckBox.AutoSize = True
        Me.PackageNumCheckBox.Location = New System.Drawing.Point(8, 791)
        Me.PackageNumCheckBox.Name = "PackageNumCheckBox"
        Me.PackageNumCheckBox.Size = New System.Drawing.Size(96, 16)
        Me.PackageNumCheckBox.TabIndex = 95
        Me.PackageNumCheckBox.Text = "使用包装数量"
        Me.PackageNumCheckBox.UseVisualStyleBackColor = True
        '
        'ProductClassManageShowButton
        '
        Me.ProductClassManageShowButton.Location = New System.Drawing.Point(165, 55)
        Me.ProductClassManageShowButton.Name = "ProductClassManageShowButton"
        Me.ProductClassManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.ProductClassManageShowButton.TabIndex = 182
        Me.ProductClassManageShowButton.Text = ">>"
        Me.ProductClassManageShowButton.UseVisualStyleBackColor = True
        '
        'ProductManageShowButton
        '
        Me.ProductManageShowButton.Location = New System.Drawing.Point(453, 64)
        Me.ProductManageShowButton.Name = "ProductManageShowButton"
        Me.ProductManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.ProductManageShowButton.TabIndex = 183
        Me.ProductManageShowButton.Text = ">>"
        Me.ProductManageShowButton.UseVisualStyleBackColor = True
        '
        'UserManageShowButton
        '
        Me.UserManageShowButton.Location = New System.Drawing.Point(163, 531)
        Me.UserManageShowButton.Name = "UserManageShowButton"
        Me.UserManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.UserManageShowButton.TabIndex = 184
        Me.UserManageShowButton.Text = ">>"
        Me.UserManageShowButton.UseVisualStyleBackColor = True
        '
        'SellerManageShowButton
        '
        Me.SellerManageShowButton.Location = New System.Drawing.Point(164, 590)
        Me.SellerManageShowButton.Name = "SellerManageShowButton"
        Me.SellerManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.SellerManageShowButton.TabIndex = 185
        Me.SellerManageShowButton.Text = ">>"
        Me.SellerManageShowButton.UseVisualStyleBackColor = True
        '
        'ProductOut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1016, 726)
        Me.Controls.Add(Me.SellerManageShowButton)
        Me.Controls.Add(Me.UserManageShowButton)
        Me.Controls.Add(Me.ProductManageShowButton)
        Me.Controls.Add(Me.ProductClassManageShowButton)
        Me.Controls.Add(Me.PackageNumCheckBox)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.AddStoreTypeInfoCheckBox)
        Me.Controls.Add(Me.StoreTypeComboBox)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.LoadListInButton)
        Me.Controls.Add(Me.RefreshListInButton)
        Me.Controls.Add(Me.ListInComboBox)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.MakeUpLevelComboBox)
        Me.Controls.Add(Me.ProductPictureBox)
        Me.Controls.Add(Me.ListDescribeComboBox)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.PLIDLabel)
        Me.Controls.Add(Me.PageCountLabel)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.LoadListOutButton)
        Me.Controls.Add(Me.LoadListDraftDataButton)
        Me.Controls.Add(Me.RefreshListOutButton)
        Me.Controls.Add(Me.RefreshListDraftButton)
        Me.Controls.Add(Me.SaveAsDraftButton)
        Me.Controls.Add(Me.ListOutComboBox)
        Me.Controls.Add(Me.ListDraftComboBox)
        Me.Controls.Add(Me.ClearProductButton)
        Me.Controls.Add(Me.CreatorDescribeCheckBox)
        Me.Controls.Add(Me.SellerDescribeCheckBox)
        Me.Controls.Add(Me.CreatorPriceCheckBox)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.SellerPriceCheckBox)
        Me.Controls.Add(Me.LoadMyDescribeCheckBox)
        Me.Controls.Add(Me.MoneyCountButton)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CreatorComboBox)
        Me.Controls.Add(Me.PriceGroupBox)
        Me.Controls.Add(Me.ExcelButton)
        Me.Controls.Add(Me.ProductCountLabel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.SellerComboBox)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.OutSubmitButton)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DeleteProductInButton)
        Me.Controls.Add(Me.ProductOutDataGridView)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ProductGroupBox)
        Me.Controls.Add(Me.ShowAllButton)
        Me.Controls.Add(Me.ShowButton)
        Me.Controls.Add(Me.ProductDataGridView)
        Me.Controls.Add(Me.ClassTreeView)
        Me.Controls.Add(Me.Label1)
        Me.KeyPreview = True
        Me.Name = "ProductOut"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ProductOut"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.ProductOutDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProductGroupBox.ResumeLayout(False)
        Me.ProductGroupBox.PerformLayout()
        CType(Me.ProductDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PriceGroupBox.ResumeLayout(False)
        Me.PriceGroupBox.PerformLayout()
        CType(Me.ProductPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

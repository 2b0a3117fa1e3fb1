Partial Class ProductManage
    Inherits System.Windows.Forms.Form

    'NOTE: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.IDTextBox = New System.Windows.Forms.TextBox()
        Me.DescribeTextBox = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ClassTreeView = New System.Windows.Forms.TreeView()
        Me.ProductDataGridView = New System.Windows.Forms.DataGridView()
        Me.ShowButton = New System.Windows.Forms.Button()
        Me.ShowAllButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.DisplayButton = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChangeButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ClassComboBox = New System.Windows.Forms.ComboBox()
        Me.SubmitButton = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ByIDTextBox = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ByBarcodeTextBox = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ByPriceInTextBox1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ByPriceInTextBox2 = New System.Windows.Forms.TextBox()
        Me.ByStoreNumTextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ByStoreNumTextBox2 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ByNameTextBox = New System.Windows.Forms.TextBox()
        Me.ByClassCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByNameCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByBarcodeCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ByProductPictureCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ByIDCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByStoreNumCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByPriceInCheckBox = New System.Windows.Forms.CheckBox()
        Me.PackageNumTextBox = New System.Windows.Forms.TextBox()
        Me.PriceInTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ModelTextBox = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.StandardTextBox = New System.Windows.Forms.TextBox()
        Me.StoreNumLabel = New System.Windows.Forms.Label()
        Me.StoreNumTextBox = New System.Windows.Forms.TextBox()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.BarcodeTextBox = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.UnitComboBox = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.NormalStoreNumTextBox = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ExcelButton = New System.Windows.Forms.Button()
        Me.IsValidCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.BrandTextBox = New System.Windows.Forms.TextBox()
        Me.CountTotalPriceButton = New System.Windows.Forms.Button()
        Me.ProductPictureOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ProductPictureSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.MinStoreNumTextBox = New System.Windows.Forms.TextBox()
        Me.MaxStoreNumTextBox = New System.Windows.Forms.TextBox()
        Me.ByMaxStoreNumCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByMinStoreNumCheckBox = New System.Windows.Forms.CheckBox()
        Me.ByLessNormalStoreCheckBox = New System.Windows.Forms.CheckBox()
        Me.SearchWordTextBox = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.ReFreshStoreNumButton = New System.Windows.Forms.Button()
        Me.ReFreshSearchWordButton = New System.Windows.Forms.Button()
        Me.ReFreshNormalStroeNumButton = New System.Windows.Forms.Button()
        Me.ProductPictureBox = New System.Windows.Forms.PictureBox()
        Me.OpenPictureFileButton = New System.Windows.Forms.Button()
        Me.SaveProductPictureButton = New System.Windows.Forms.Button()
        Me.ReFreshClassButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.ResetPicButton = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.PriceOutTextBox = New System.Windows.Forms.TextBox()
        Me.PriceOutLabel = New System.Windows.Forms.Label()
        Me.MakeUpTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.MakeUpListComboBox = New System.Windows.Forms.ComboBox()
        Me.ByLessZeroStoreCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StoreTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.ProductClassManageShowButton = New System.Windows.Forms.Button()
        Me.ReFreshBarcodeButton = New System.Windows.Forms.Button()
        CType(Me.ProductDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ProductPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'IDTextBox
        '
        Me.IDTextBox.Location = New System.Drawing.Point(530, 420)
        Me.IDTextBox.Name = "IDTextBox"
        Me.IDTextBox.ReadOnly = True
        Me.IDTextBox.Size = New System.Drawing.Size(57, 21)
        Me.IDTextBox.TabIndex = 72
        '
        'DescribeTextBox
        '
        Me.DescribeTextBox.Location = New System.Drawing.Point(131, 642)
        Me.DescribeTextBox.Multiline = True
        Me.DescribeTextBox.Name = "DescribeTextBox"
        Me.DescribeTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DescribeTextBox.Size = New System.Drawing.Size(857, 62)
        Me.DescribeTextBox.TabIndex = 110
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(277, 538)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(53, 12)
        Me.Label20.TabIndex = 79
        Me.Label20.Text = "包装数："
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(75, 538)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 12)
        Me.Label19.TabIndex = 80
        Me.Label19.Text = "单位："
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(75, 644)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(41, 12)
        Me.Label18.TabIndex = 81
        Me.Label18.Text = "备注："
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(63, 617)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 12)
        Me.Label17.TabIndex = 82
        Me.Label17.Text = "入库价："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "分类表"
        '
        'ClassTreeView
        '
        Me.ClassTreeView.Location = New System.Drawing.Point(6, 103)
        Me.ClassTreeView.Name = "ClassTreeView"
        Me.ClassTreeView.Size = New System.Drawing.Size(190, 250)
        Me.ClassTreeView.TabIndex = 45
        '
        'ProductDataGridView
        '
        Me.ProductDataGridView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ProductDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.ProductDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ProductDataGridView.DefaultCellStyle = DataGridViewCellStyle2
        Me.ProductDataGridView.Location = New System.Drawing.Point(202, 115)
        Me.ProductDataGridView.Name = "ProductDataGridView"
        Me.ProductDataGridView.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ProductDataGridView.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.ProductDataGridView.RowTemplate.Height = 23
        Me.ProductDataGridView.Size = New System.Drawing.Size(808, 238)
        Me.ProductDataGridView.TabIndex = 46
        '
        'ShowButton
        '
        Me.ShowButton.Location = New System.Drawing.Point(202, 87)
        Me.ShowButton.Name = "ShowButton"
        Me.ShowButton.Size = New System.Drawing.Size(101, 25)
        Me.ShowButton.TabIndex = 41
        Me.ShowButton.Text = "按查找条件显示"
        Me.ShowButton.UseVisualStyleBackColor = True
        '
        'ShowAllButton
        '
        Me.ShowAllButton.Location = New System.Drawing.Point(308, 87)
        Me.ShowAllButton.Name = "ShowAllButton"
        Me.ShowAllButton.Size = New System.Drawing.Size(63, 25)
        Me.ShowAllButton.TabIndex = 42
        Me.ShowAllButton.Text = "显示所有"
        Me.ShowAllButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(267, 14)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(96, 26)
        Me.DeleteButton.TabIndex = 53
        Me.DeleteButton.Text = "删除"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'DisplayButton
        '
        Me.DisplayButton.Location = New System.Drawing.Point(595, 14)
        Me.DisplayButton.Name = "DisplayButton"
        Me.DisplayButton.Size = New System.Drawing.Size(98, 26)
        Me.DisplayButton.TabIndex = 54
        Me.DisplayButton.Text = "去除当前所选行"
        Me.DisplayButton.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DisplayButton)
        Me.GroupBox2.Controls.Add(Me.DeleteButton)
        Me.GroupBox2.Controls.Add(Me.ChangeButton)
        Me.GroupBox2.Controls.Add(Me.AddButton)
        Me.GroupBox2.Location = New System.Drawing.Point(22, 357)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(719, 56)
        Me.GroupBox2.TabIndex = 49
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "商品管理"
        '
        'ChangeButton
        '
        Me.ChangeButton.Location = New System.Drawing.Point(147, 14)
        Me.ChangeButton.Name = "ChangeButton"
        Me.ChangeButton.Size = New System.Drawing.Size(96, 26)
        Me.ChangeButton.TabIndex = 52
        Me.ChangeButton.Text = "更改"
        Me.ChangeButton.UseVisualStyleBackColor = True
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(23, 14)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(96, 26)
        Me.AddButton.TabIndex = 51
        Me.AddButton.Text = "录入"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(51, 452)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 53
        Me.Label5.Text = "所属分类："
        '
        'ClassComboBox
        '
        Me.ClassComboBox.DropDownHeight = 500
        Me.ClassComboBox.FormattingEnabled = True
        Me.ClassComboBox.IntegralHeight = False
        Me.ClassComboBox.Location = New System.Drawing.Point(130, 449)
        Me.ClassComboBox.Name = "ClassComboBox"
        Me.ClassComboBox.Size = New System.Drawing.Size(296, 20)
        Me.ClassComboBox.TabIndex = 76
        '
        'SubmitButton
        '
        Me.SubmitButton.Enabled = False
        Me.SubmitButton.Location = New System.Drawing.Point(131, 729)
        Me.SubmitButton.Name = "SubmitButton"
        Me.SubmitButton.Size = New System.Drawing.Size(180, 36)
        Me.SubmitButton.TabIndex = 131
        Me.SubmitButton.Text = "确认提交"
        Me.SubmitButton.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(506, 424)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 12)
        Me.Label9.TabIndex = 65
        Me.Label9.Text = "ID："
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(91, 46)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 71
        Me.Label11.Text = "商品ID："
        '
        'ByIDTextBox
        '
        Me.ByIDTextBox.Location = New System.Drawing.Point(143, 42)
        Me.ByIDTextBox.Name = "ByIDTextBox"
        Me.ByIDTextBox.Size = New System.Drawing.Size(68, 21)
        Me.ByIDTextBox.TabIndex = 21
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(285, 46)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(41, 12)
        Me.Label23.TabIndex = 106
        Me.Label23.Text = "条码："
        '
        'ByBarcodeTextBox
        '
        Me.ByBarcodeTextBox.Location = New System.Drawing.Point(437, 42)
        Me.ByBarcodeTextBox.Name = "ByBarcodeTextBox"
        Me.ByBarcodeTextBox.Size = New System.Drawing.Size(126, 21)
        Me.ByBarcodeTextBox.TabIndex = 23
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(567, 46)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 12)
        Me.Label12.TabIndex = 70
        Me.Label12.Text = "价格："
        '
        'ByPriceInTextBox1
        '
        Me.ByPriceInTextBox1.Location = New System.Drawing.Point(611, 42)
        Me.ByPriceInTextBox1.Name = "ByPriceInTextBox1"
        Me.ByPriceInTextBox1.Size = New System.Drawing.Size(52, 21)
        Me.ByPriceInTextBox1.TabIndex = 24
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(669, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 12)
        Me.Label10.TabIndex = 74
        Me.Label10.Text = "=><="
        '
        'ByPriceInTextBox2
        '
        Me.ByPriceInTextBox2.Location = New System.Drawing.Point(704, 42)
        Me.ByPriceInTextBox2.Name = "ByPriceInTextBox2"
        Me.ByPriceInTextBox2.Size = New System.Drawing.Size(52, 21)
        Me.ByPriceInTextBox2.TabIndex = 25
        '
        'ByStoreNumTextBox1
        '
        Me.ByStoreNumTextBox1.Location = New System.Drawing.Point(822, 42)
        Me.ByStoreNumTextBox1.Name = "ByStoreNumTextBox1"
        Me.ByStoreNumTextBox1.Size = New System.Drawing.Size(52, 21)
        Me.ByStoreNumTextBox1.TabIndex = 26
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(880, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 104
        Me.Label2.Text = "=><="
        '
        'ByStoreNumTextBox2
        '
        Me.ByStoreNumTextBox2.Location = New System.Drawing.Point(915, 42)
        Me.ByStoreNumTextBox2.Name = "ByStoreNumTextBox2"
        Me.ByStoreNumTextBox2.Size = New System.Drawing.Size(52, 21)
        Me.ByStoreNumTextBox2.TabIndex = 27
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(775, 46)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 12)
        Me.Label22.TabIndex = 102
        Me.Label22.Text = "库存："
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(223, 46)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 12)
        Me.Label13.TabIndex = 69
        Me.Label13.Text = "名称："
        '
        'ByNameTextBox
        '
        Me.ByNameTextBox.Location = New System.Drawing.Point(264, 42)
        Me.ByNameTextBox.Name = "ByNameTextBox"
        Me.ByNameTextBox.Size = New System.Drawing.Size(126, 21)
        Me.ByNameTextBox.TabIndex = 22
        '
        'ByClassCheckBox
        '
        Me.ByClassCheckBox.AutoSize = True
        Me.ByClassCheckBox.Location = New System.Drawing.Point(6, 10)
        Me.ByClassCheckBox.Name = "ByClassCheckBox"
        Me.ByClassCheckBox.Size = New System.Drawing.Size(72, 28)
        Me.ByClassCheckBox.TabIndex = 11
        Me.ByClassCheckBox.Text = "按分类表" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "所选类别"
        Me.ByClassCheckBox.UseVisualStyleBackColor = True
        '
        'ByNameCheckBox
        '
        Me.ByNameCheckBox.AutoSize = True
        Me.ByNameCheckBox.Location = New System.Drawing.Point(228, 16)
        Me.ByNameCheckBox.Name = "ByNameCheckBox"
        Me.ByNameCheckBox.Size = New System.Drawing.Size(168, 16)
        Me.ByNameCheckBox.TabIndex = 13
        Me.ByNameCheckBox.Text = "按名称/品牌规格型号/描述"
        Me.ByNameCheckBox.UseVisualStyleBackColor = True
        '
        'ByBarcodeCheckBox
        '
        Me.ByBarcodeCheckBox.AutoSize = True
        Me.ByBarcodeCheckBox.Location = New System.Drawing.Point(400, 16)
        Me.ByBarcodeCheckBox.Name = "ByBarcodeCheckBox"
        Me.ByBarcodeCheckBox.Size = New System.Drawing.Size(60, 16)
        Me.ByBarcodeCheckBox.TabIndex = 14
        Me.ByBarcodeCheckBox.Text = "按条码"
        Me.ByBarcodeCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ByProductPictureCheckBox)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.ByIDCheckBox)
        Me.GroupBox1.Controls.Add(Me.ByStoreNumCheckBox)
        Me.GroupBox1.Controls.Add(Me.ByPriceInCheckBox)
        Me.GroupBox1.Controls.Add(Me.ByBarcodeCheckBox)
        Me.GroupBox1.Controls.Add(Me.ByNameCheckBox)
        Me.GroupBox1.Controls.Add(Me.ByClassCheckBox)
        Me.GroupBox1.Controls.Add(Me.ByNameTextBox)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.ByStoreNumTextBox2)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ByStoreNumTextBox1)
        Me.GroupBox1.Controls.Add(Me.ByPriceInTextBox2)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.ByPriceInTextBox1)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.ByBarcodeTextBox)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.ByIDTextBox)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Location = New System.Drawing.Point(22, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(980, 75)
        Me.GroupBox1.TabIndex = 67
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "查找商品"
        '
        'ByProductPictureCheckBox
        '
        Me.ByProductPictureCheckBox.AutoSize = True
        Me.ByProductPictureCheckBox.Location = New System.Drawing.Point(6, 41)
        Me.ByProductPictureCheckBox.Name = "ByProductPictureCheckBox"
        Me.ByProductPictureCheckBox.Size = New System.Drawing.Size(72, 28)
        Me.ByProductPictureCheckBox.TabIndex = 17
        Me.ByProductPictureCheckBox.Text = "显示图片" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(速度慢)"
        Me.ByProductPictureCheckBox.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(396, 46)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(41, 12)
        Me.Label28.TabIndex = 123
        Me.Label28.Text = "条码："
        '
        'ByIDCheckBox
        '
        Me.ByIDCheckBox.AutoSize = True
        Me.ByIDCheckBox.Location = New System.Drawing.Point(98, 16)
        Me.ByIDCheckBox.Name = "ByIDCheckBox"
        Me.ByIDCheckBox.Size = New System.Drawing.Size(72, 16)
        Me.ByIDCheckBox.TabIndex = 12
        Me.ByIDCheckBox.Text = "按商品ID"
        Me.ByIDCheckBox.UseVisualStyleBackColor = True
        '
        'ByStoreNumCheckBox
        '
        Me.ByStoreNumCheckBox.AutoSize = True
        Me.ByStoreNumCheckBox.Location = New System.Drawing.Point(777, 16)
        Me.ByStoreNumCheckBox.Name = "ByStoreNumCheckBox"
        Me.ByStoreNumCheckBox.Size = New System.Drawing.Size(60, 16)
        Me.ByStoreNumCheckBox.TabIndex = 16
        Me.ByStoreNumCheckBox.Text = "按库存"
        Me.ByStoreNumCheckBox.UseVisualStyleBackColor = True
        '
        'ByPriceInCheckBox
        '
        Me.ByPriceInCheckBox.AutoSize = True
        Me.ByPriceInCheckBox.Location = New System.Drawing.Point(571, 16)
        Me.ByPriceInCheckBox.Name = "ByPriceInCheckBox"
        Me.ByPriceInCheckBox.Size = New System.Drawing.Size(108, 16)
        Me.ByPriceInCheckBox.TabIndex = 15
        Me.ByPriceInCheckBox.Text = "按价格(入库价)"
        Me.ByPriceInCheckBox.UseVisualStyleBackColor = True
        '
        'PackageNumTextBox
        '
        Me.PackageNumTextBox.Location = New System.Drawing.Point(338, 533)
        Me.PackageNumTextBox.Name = "PackageNumTextBox"
        Me.PackageNumTextBox.Size = New System.Drawing.Size(69, 21)
        Me.PackageNumTextBox.TabIndex = 82
        Me.PackageNumTextBox.Text = "1"
        '
        'PriceInTextBox
        '
        Me.PriceInTextBox.Location = New System.Drawing.Point(131, 616)
        Me.PriceInTextBox.Name = "PriceInTextBox"
        Me.PriceInTextBox.Size = New System.Drawing.Size(61, 21)
        Me.PriceInTextBox.TabIndex = 100
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(313, 508)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 94
        Me.Label3.Text = "型号："
        '
        'ModelTextBox
        '
        Me.ModelTextBox.Location = New System.Drawing.Point(360, 504)
        Me.ModelTextBox.Name = "ModelTextBox"
        Me.ModelTextBox.Size = New System.Drawing.Size(175, 21)
        Me.ModelTextBox.TabIndex = 79
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(558, 508)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 12)
        Me.Label14.TabIndex = 96
        Me.Label14.Text = "规格："
        '
        'StandardTextBox
        '
        Me.StandardTextBox.Location = New System.Drawing.Point(605, 505)
        Me.StandardTextBox.Name = "StandardTextBox"
        Me.StandardTextBox.Size = New System.Drawing.Size(153, 21)
        Me.StandardTextBox.TabIndex = 80
        '
        'StoreNumLabel
        '
        Me.StoreNumLabel.AutoSize = True
        Me.StoreNumLabel.Location = New System.Drawing.Point(32, 591)
        Me.StoreNumLabel.Name = "StoreNumLabel"
        Me.StoreNumLabel.Size = New System.Drawing.Size(83, 12)
        Me.StoreNumLabel.TabIndex = 98
        Me.StoreNumLabel.Text = "库存 （主）："
        '
        'StoreNumTextBox
        '
        Me.StoreNumTextBox.Location = New System.Drawing.Point(131, 588)
        Me.StoreNumTextBox.Name = "StoreNumTextBox"
        Me.StoreNumTextBox.Size = New System.Drawing.Size(69, 21)
        Me.StoreNumTextBox.TabIndex = 90
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(130, 422)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(297, 21)
        Me.NameTextBox.TabIndex = 71
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(50, 476)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(65, 12)
        Me.Label21.TabIndex = 101
        Me.Label21.Text = "商品条码："
        '
        'BarcodeTextBox
        '
        Me.BarcodeTextBox.Location = New System.Drawing.Point(130, 473)
        Me.BarcodeTextBox.Name = "BarcodeTextBox"
        Me.BarcodeTextBox.Size = New System.Drawing.Size(297, 21)
        Me.BarcodeTextBox.TabIndex = 77
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(51, 427)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 12)
        Me.Label24.TabIndex = 109
        Me.Label24.Text = "商品名称："
        '
        'UnitComboBox
        '
        Me.UnitComboBox.DropDownHeight = 500
        Me.UnitComboBox.FormattingEnabled = True
        Me.UnitComboBox.IntegralHeight = False
        Me.UnitComboBox.Location = New System.Drawing.Point(131, 533)
        Me.UnitComboBox.Name = "UnitComboBox"
        Me.UnitComboBox.Size = New System.Drawing.Size(90, 20)
        Me.UnitComboBox.TabIndex = 81
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(26, 564)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(89, 12)
        Me.Label25.TabIndex = 111
        Me.Label25.Text = "正常库存数量："
        '
        'NormalStoreNumTextBox
        '
        Me.NormalStoreNumTextBox.Location = New System.Drawing.Point(131, 560)
        Me.NormalStoreNumTextBox.Name = "NormalStoreNumTextBox"
        Me.NormalStoreNumTextBox.Size = New System.Drawing.Size(73, 21)
        Me.NormalStoreNumTextBox.TabIndex = 83
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(604, 424)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(65, 12)
        Me.Label26.TabIndex = 74
        Me.Label26.Text = "商品属性："
        '
        'ExcelButton
        '
        Me.ExcelButton.Location = New System.Drawing.Point(482, 87)
        Me.ExcelButton.Name = "ExcelButton"
        Me.ExcelButton.Size = New System.Drawing.Size(75, 25)
        Me.ExcelButton.TabIndex = 44
        Me.ExcelButton.Text = "导出Excel"
        Me.ExcelButton.UseVisualStyleBackColor = True
        '
        'IsValidCheckBox
        '
        Me.IsValidCheckBox.AutoSize = True
        Me.IsValidCheckBox.Location = New System.Drawing.Point(667, 422)
        Me.IsValidCheckBox.Name = "IsValidCheckBox"
        Me.IsValidCheckBox.Size = New System.Drawing.Size(48, 16)
        Me.IsValidCheckBox.TabIndex = 75
        Me.IsValidCheckBox.Text = "有效"
        Me.IsValidCheckBox.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(75, 508)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(41, 12)
        Me.Label27.TabIndex = 119
        Me.Label27.Text = "品牌："
        '
        'BrandTextBox
        '
        Me.BrandTextBox.Location = New System.Drawing.Point(131, 504)
        Me.BrandTextBox.Name = "BrandTextBox"
        Me.BrandTextBox.Size = New System.Drawing.Size(155, 21)
        Me.BrandTextBox.TabIndex = 78
        '
        'CountTotalPriceButton
        '
        Me.CountTotalPriceButton.Location = New System.Drawing.Point(376, 87)
        Me.CountTotalPriceButton.Name = "CountTotalPriceButton"
        Me.CountTotalPriceButton.Size = New System.Drawing.Size(101, 25)
        Me.CountTotalPriceButton.TabIndex = 43
        Me.CountTotalPriceButton.Text = "统计(按入库价)"
        Me.CountTotalPriceButton.UseVisualStyleBackColor = True
        '
        'ProductPictureOpenFileDialog
        '
        Me.ProductPictureOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(282, 564)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(113, 12)
        Me.Label29.TabIndex = 122
        Me.Label29.Text = "理论最低库存数量："
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(555, 564)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(113, 12)
        Me.Label30.TabIndex = 124
        Me.Label30.Text = "理论最高库存数量："
        '
        'MinStoreNumTextBox
        '
        Me.MinStoreNumTextBox.Location = New System.Drawing.Point(401, 560)
        Me.MinStoreNumTextBox.Name = "MinStoreNumTextBox"
        Me.MinStoreNumTextBox.Size = New System.Drawing.Size(73, 21)
        Me.MinStoreNumTextBox.TabIndex = 84
        '
        'MaxStoreNumTextBox
        '
        Me.MaxStoreNumTextBox.Location = New System.Drawing.Point(673, 560)
        Me.MaxStoreNumTextBox.Name = "MaxStoreNumTextBox"
        Me.MaxStoreNumTextBox.Size = New System.Drawing.Size(71, 21)
        Me.MaxStoreNumTextBox.TabIndex = 85
        '
        'ByMaxStoreNumCheckBox
        '
        Me.ByMaxStoreNumCheckBox.AutoSize = True
        Me.ByMaxStoreNumCheckBox.Location = New System.Drawing.Point(879, 83)
        Me.ByMaxStoreNumCheckBox.Name = "ByMaxStoreNumCheckBox"
        Me.ByMaxStoreNumCheckBox.Size = New System.Drawing.Size(120, 16)
        Me.ByMaxStoreNumCheckBox.TabIndex = 34
        Me.ByMaxStoreNumCheckBox.Text = "高于理论最高库存"
        Me.ByMaxStoreNumCheckBox.UseVisualStyleBackColor = True
        '
        'ByMinStoreNumCheckBox
        '
        Me.ByMinStoreNumCheckBox.AutoSize = True
        Me.ByMinStoreNumCheckBox.Location = New System.Drawing.Point(879, 99)
        Me.ByMinStoreNumCheckBox.Name = "ByMinStoreNumCheckBox"
        Me.ByMinStoreNumCheckBox.Size = New System.Drawing.Size(120, 16)
        Me.ByMinStoreNumCheckBox.TabIndex = 35
        Me.ByMinStoreNumCheckBox.Text = "低于理论最低库存"
        Me.ByMinStoreNumCheckBox.UseVisualStyleBackColor = True
        '
        'ByLessNormalStoreCheckBox
        '
        Me.ByLessNormalStoreCheckBox.AutoSize = True
        Me.ByLessNormalStoreCheckBox.Location = New System.Drawing.Point(762, 99)
        Me.ByLessNormalStoreCheckBox.Name = "ByLessNormalStoreCheckBox"
        Me.ByLessNormalStoreCheckBox.Size = New System.Drawing.Size(96, 16)
        Me.ByLessNormalStoreCheckBox.TabIndex = 33
        Me.ByLessNormalStoreCheckBox.Text = "低于正常库存"
        Me.ByLessNormalStoreCheckBox.UseVisualStyleBackColor = True
        '
        'SearchWordTextBox
        '
        Me.SearchWordTextBox.Location = New System.Drawing.Point(617, 454)
        Me.SearchWordTextBox.Name = "SearchWordTextBox"
        Me.SearchWordTextBox.Size = New System.Drawing.Size(141, 21)
        Me.SearchWordTextBox.TabIndex = 76
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(510, 458)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(101, 12)
        Me.Label31.TabIndex = 128
        Me.Label31.Text = "拼音搜索关键字："
        '
        'ReFreshStoreNumButton
        '
        Me.ReFreshStoreNumButton.Location = New System.Drawing.Point(281, 812)
        Me.ReFreshStoreNumButton.Name = "ReFreshStoreNumButton"
        Me.ReFreshStoreNumButton.Size = New System.Drawing.Size(265, 28)
        Me.ReFreshStoreNumButton.TabIndex = 144
        Me.ReFreshStoreNumButton.Text = "批量更新当前商品表库存为当前库存(所选仓库)"
        Me.ReFreshStoreNumButton.UseVisualStyleBackColor = True
        '
        'ReFreshSearchWordButton
        '
        Me.ReFreshSearchWordButton.Location = New System.Drawing.Point(793, 779)
        Me.ReFreshSearchWordButton.Name = "ReFreshSearchWordButton"
        Me.ReFreshSearchWordButton.Size = New System.Drawing.Size(186, 27)
        Me.ReFreshSearchWordButton.TabIndex = 141
        Me.ReFreshSearchWordButton.Text = "批量更新当前商品表拼音关键字"
        Me.ReFreshSearchWordButton.UseVisualStyleBackColor = True
        '
        'ReFreshNormalStroeNumButton
        '
        Me.ReFreshNormalStroeNumButton.Location = New System.Drawing.Point(9, 812)
        Me.ReFreshNormalStroeNumButton.Name = "ReFreshNormalStroeNumButton"
        Me.ReFreshNormalStroeNumButton.Size = New System.Drawing.Size(266, 28)
        Me.ReFreshNormalStroeNumButton.TabIndex = 143
        Me.ReFreshNormalStroeNumButton.Text = "批量更新当前商品表正常库存为当前正常库存"
        Me.ReFreshNormalStroeNumButton.UseVisualStyleBackColor = True
        '
        'ProductPictureBox
        '
        Me.ProductPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProductPictureBox.Location = New System.Drawing.Point(770, 359)
        Me.ProductPictureBox.Name = "ProductPictureBox"
        Me.ProductPictureBox.Size = New System.Drawing.Size(224, 175)
        Me.ProductPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ProductPictureBox.TabIndex = 132
        Me.ProductPictureBox.TabStop = False
        '
        'OpenPictureFileButton
        '
        Me.OpenPictureFileButton.Location = New System.Drawing.Point(767, 539)
        Me.OpenPictureFileButton.Name = "OpenPictureFileButton"
        Me.OpenPictureFileButton.Size = New System.Drawing.Size(88, 25)
        Me.OpenPictureFileButton.TabIndex = 61
        Me.OpenPictureFileButton.Text = "选择本地图片"
        Me.OpenPictureFileButton.UseVisualStyleBackColor = True
        '
        'SaveProductPictureButton
        '
        Me.SaveProductPictureButton.Location = New System.Drawing.Point(858, 539)
        Me.SaveProductPictureButton.Name = "SaveProductPictureButton"
        Me.SaveProductPictureButton.Size = New System.Drawing.Size(73, 24)
        Me.SaveProductPictureButton.TabIndex = 62
        Me.SaveProductPictureButton.Text = "图片另存为"
        Me.SaveProductPictureButton.UseVisualStyleBackColor = True
        '
        'ReFreshClassButton
        '
        Me.ReFreshClassButton.Location = New System.Drawing.Point(556, 811)
        Me.ReFreshClassButton.Name = "ReFreshClassButton"
        Me.ReFreshClassButton.Size = New System.Drawing.Size(232, 28)
        Me.ReFreshClassButton.TabIndex = 142
        Me.ReFreshClassButton.Text = "批量更新当前商品表分类为当前所选分类"
        Me.ReFreshClassButton.UseVisualStyleBackColor = True
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(327, 729)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Size = New System.Drawing.Size(66, 36)
        Me.ResetButton.TabIndex = 132
        Me.ResetButton.Text = "重置"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'ResetPicButton
        '
        Me.ResetPicButton.Location = New System.Drawing.Point(933, 539)
        Me.ResetPicButton.Name = "ResetPicButton"
        Me.ResetPicButton.Size = New System.Drawing.Size(63, 23)
        Me.ResetPicButton.TabIndex = 63
        Me.ResetPicButton.Text = "重置图片"
        Me.ResetPicButton.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(4, 712)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(113, 12)
        Me.Label32.TabIndex = 138
        Me.Label32.Text = "商品组成分解类型："
        '
        'PriceOutTextBox
        '
        Me.PriceOutTextBox.Location = New System.Drawing.Point(270, 616)
        Me.PriceOutTextBox.Name = "PriceOutTextBox"
        Me.PriceOutTextBox.Size = New System.Drawing.Size(60, 21)
        Me.PriceOutTextBox.TabIndex = 101
        '
        'PriceOutLabel
        '
        Me.PriceOutLabel.AutoSize = True
        Me.PriceOutLabel.Location = New System.Drawing.Point(213, 617)
        Me.PriceOutLabel.Name = "PriceOutLabel"
        Me.PriceOutLabel.Size = New System.Drawing.Size(53, 12)
        Me.PriceOutLabel.TabIndex = 86
        Me.PriceOutLabel.Text = "出库价："
        '
        'MakeUpTypeComboBox
        '
        Me.MakeUpTypeComboBox.DropDownHeight = 500
        Me.MakeUpTypeComboBox.FormattingEnabled = True
        Me.MakeUpTypeComboBox.IntegralHeight = False
        Me.MakeUpTypeComboBox.Location = New System.Drawing.Point(130, 707)
        Me.MakeUpTypeComboBox.Name = "MakeUpTypeComboBox"
        Me.MakeUpTypeComboBox.Size = New System.Drawing.Size(166, 20)
        Me.MakeUpTypeComboBox.TabIndex = 121
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(298, 711)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(89, 12)
        Me.Label33.TabIndex = 140
        Me.Label33.Text = "组成分解列表："
        '
        'MakeUpListComboBox
        '
        Me.MakeUpListComboBox.DropDownHeight = 500
        Me.MakeUpListComboBox.FormattingEnabled = True
        Me.MakeUpListComboBox.IntegralHeight = False
        Me.MakeUpListComboBox.Location = New System.Drawing.Point(385, 707)
        Me.MakeUpListComboBox.Name = "MakeUpListComboBox"
        Me.MakeUpListComboBox.Size = New System.Drawing.Size(605, 20)
        Me.MakeUpListComboBox.TabIndex = 122
        '
        'ByLessZeroStoreCheckBox
        '
        Me.ByLessZeroStoreCheckBox.AutoSize = True
        Me.ByLessZeroStoreCheckBox.Location = New System.Drawing.Point(762, 84)
        Me.ByLessZeroStoreCheckBox.Name = "ByLessZeroStoreCheckBox"
        Me.ByLessZeroStoreCheckBox.Size = New System.Drawing.Size(114, 16)
        Me.ByLessZeroStoreCheckBox.TabIndex = 32
        Me.ByLessZeroStoreCheckBox.Text = "小于或等于0库存"
        Me.ByLessZeroStoreCheckBox.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(563, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 143
        Me.Label4.Text = "仓库类型："
        '
        'StoreTypeComboBox
        '
        Me.StoreTypeComboBox.DropDownHeight = 500
        Me.StoreTypeComboBox.FormattingEnabled = True
        Me.StoreTypeComboBox.IntegralHeight = False
        Me.StoreTypeComboBox.Location = New System.Drawing.Point(633, 89)
        Me.StoreTypeComboBox.Name = "StoreTypeComboBox"
        Me.StoreTypeComboBox.Size = New System.Drawing.Size(111, 20)
        Me.StoreTypeComboBox.TabIndex = 31
        '
        'ProductClassManageShowButton
        '
        Me.ProductClassManageShowButton.Location = New System.Drawing.Point(167, 83)
        Me.ProductClassManageShowButton.Name = "ProductClassManageShowButton"
        Me.ProductClassManageShowButton.Size = New System.Drawing.Size(30, 20)
        Me.ProductClassManageShowButton.TabIndex = 145
        Me.ProductClassManageShowButton.Text = ">>"
        Me.ProductClassManageShowButton.UseVisualStyleBackColor = True
        '
        'ReFreshBarcodeButton
        '
        Me.ReFreshBarcodeButton.Location = New System.Drawing.Point(799, 811)
        Me.ReFreshBarcodeButton.Name = "ReFreshBarcodeButton"
        Me.ReFreshBarcodeButton.Size = New System.Drawing.Size(180, 27)
        Me.ReFreshBarcodeButton.TabIndex = 146
        Me.ReFreshBarcodeButton.Text = "批量更新当前商品表条形码"
        Me.ReFreshBarcodeButton.UseVisualStyleBackColor = True
        '
        'ProductManage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1016, 716)
        Me.Controls.Add(Me.ReFreshBarcodeButton)
        Me.Controls.Add(Me.ProductClassManageShowButton)
        Me.Controls.Add(Me.StoreTypeComboBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ByLessZeroStoreCheckBox)
        Me.Controls.Add(Me.MakeUpListComboBox)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.MakeUpTypeComboBox)
        Me.Controls.Add(Me.PriceOutLabel)
        Me.Controls.Add(Me.PriceOutTextBox)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.ResetPicButton)
        Me.Controls.Add(Me.ResetButton)
        Me.Controls.Add(Me.ReFreshClassButton)
        Me.Controls.Add(Me.SaveProductPictureButton)
        Me.Controls.Add(Me.OpenPictureFileButton)
        Me.Controls.Add(Me.ProductPictureBox)
        Me.Controls.Add(Me.ReFreshNormalStroeNumButton)
        Me.Controls.Add(Me.ReFreshSearchWordButton)
        Me.Controls.Add(Me.ReFreshStoreNumButton)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.SearchWordTextBox)
        Me.Controls.Add(Me.ByLessNormalStoreCheckBox)
        Me.Controls.Add(Me.ByMinStoreNumCheckBox)
        Me.Controls.Add(Me.ByMaxStoreNumCheckBox)
        Me.Controls.Add(Me.MaxStoreNumTextBox)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.MinStoreNumTextBox)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.CountTotalPriceButton)
        Me.Controls.Add(Me.BrandTextBox)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.IsValidCheckBox)
        Me.Controls.Add(Me.ExcelButton)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.NormalStoreNumTextBox)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.UnitComboBox)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.BarcodeTextBox)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.NameTextBox)
        Me.Controls.Add(Me.StoreNumTextBox)
        Me.Controls.Add(Me.StoreNumLabel)
        Me.Controls.Add(Me.StandardTextBox)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.ModelTextBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PriceInTextBox)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.PackageNumTextBox)
        Me.Controls.Add(Me.DescribeTextBox)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.IDTextBox)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.SubmitButton)
        Me.Controls.Add(Me.ClassComboBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ShowAllButton)
        Me.Controls.Add(Me.ShowButton)
        Me.Controls.Add(Me.ProductDataGridView)
        Me.Controls.Add(Me.ClassTreeView)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ProductManage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ProductManage"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.ProductDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ProductPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

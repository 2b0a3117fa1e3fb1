<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Config
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.CompanyNameTextBox = New System.Windows.Forms.TextBox
        Me.ContactNameTextBox = New System.Windows.Forms.TextBox
        Me.TelephoneTextBox = New System.Windows.Forms.TextBox
        Me.MobileTelephoneTextBox = New System.Windows.Forms.TextBox
        Me.PostalCodeTextBox = New System.Windows.Forms.TextBox
        Me.AddressTextBox = New System.Windows.Forms.TextBox
        Me.EditButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.WebAddressTextBox = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.FacsimileTextBox = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.MyDescribeTextBox = New System.Windows.Forms.TextBox
        Me.MyNoteTextBox = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.OtherInfoTextBox = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.LeftMarginTextBox = New System.Windows.Forms.TextBox
        Me.TopMarginTextBox = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.UnitTextBox = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.ListDescribeTextBox = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.PrintTypeBigCheckBox = New System.Windows.Forms.CheckBox
        Me.PrintTypeSmallCheckBox = New System.Windows.Forms.CheckBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.IDColumnWidthTextBox = New System.Windows.Forms.TextBox
        Me.BarcodeColumnWidthTextBox = New System.Windows.Forms.TextBox
        Me.NameColumnWidthTextBox = New System.Windows.Forms.TextBox
        Me.TypeColumnWidthTextBox = New System.Windows.Forms.TextBox
        Me.ModelStandardColumnWidthTextBox = New System.Windows.Forms.TextBox
        Me.PriceColumnWidthTextBox = New System.Windows.Forms.TextBox
        Me.NumColumnWidthTextBox = New System.Windows.Forms.TextBox
        Me.UnitColumnWidthTextBox = New System.Windows.Forms.TextBox
        Me.SubtotalColumnWidthTextBox = New System.Windows.Forms.TextBox
        Me.DescribeColumnWidthTextBox = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.DescribeColumnInOrderTextBox = New System.Windows.Forms.TextBox
        Me.SubtotalColumnInOrderTextBox = New System.Windows.Forms.TextBox
        Me.UnitColumnInOrderTextBox = New System.Windows.Forms.TextBox
        Me.NumColumnInOrderTextBox = New System.Windows.Forms.TextBox
        Me.PriceColumnInOrderTextBox = New System.Windows.Forms.TextBox
        Me.ModelStandardColumnInOrderTextBox = New System.Windows.Forms.TextBox
        Me.TypeColumnInOrderTextBox = New System.Windows.Forms.TextBox
        Me.NameColumnInOrderTextBox = New System.Windows.Forms.TextBox
        Me.BarcodeColumnInOrderTextBox = New System.Windows.Forms.TextBox
        Me.IDColumnInOrderTextBox = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.CreatorComboBox = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.SupplierComboBox = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.SellerComboBox = New System.Windows.Forms.ComboBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.PriceTypeArrayTextBox = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.StoreTypeArrayTextBox = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.StoreTypeComboBox = New System.Windows.Forms.ComboBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.PackageNumCheckBox = New System.Windows.Forms.CheckBox
        Me.LockScreenPasswordTextBox = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.LockScreenPasswordNoteTextBox = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.BarcodeAutoCreateCheckBox = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "公司名称："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(31, 119)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "负责人："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(31, 149)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "办公电话："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(31, 210)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "手机："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(31, 264)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "地址："
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(31, 237)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "邮编："
        '
        'CompanyNameTextBox
        '
        Me.CompanyNameTextBox.Location = New System.Drawing.Point(93, 81)
        Me.CompanyNameTextBox.Name = "CompanyNameTextBox"
        Me.CompanyNameTextBox.Size = New System.Drawing.Size(671, 21)
        Me.CompanyNameTextBox.TabIndex = 21
        '
        'ContactNameTextBox
        '
        Me.ContactNameTextBox.Location = New System.Drawing.Point(93, 114)
        Me.ContactNameTextBox.Name = "ContactNameTextBox"
        Me.ContactNameTextBox.Size = New System.Drawing.Size(184, 21)
        Me.ContactNameTextBox.TabIndex = 22
        '
        'TelephoneTextBox
        '
        Me.TelephoneTextBox.Location = New System.Drawing.Point(93, 145)
        Me.TelephoneTextBox.Name = "TelephoneTextBox"
        Me.TelephoneTextBox.Size = New System.Drawing.Size(349, 21)
        Me.TelephoneTextBox.TabIndex = 23
        '
        'MobileTelephoneTextBox
        '
        Me.MobileTelephoneTextBox.Location = New System.Drawing.Point(93, 208)
        Me.MobileTelephoneTextBox.Name = "MobileTelephoneTextBox"
        Me.MobileTelephoneTextBox.Size = New System.Drawing.Size(349, 21)
        Me.MobileTelephoneTextBox.TabIndex = 25
        '
        'PostalCodeTextBox
        '
        Me.PostalCodeTextBox.Location = New System.Drawing.Point(93, 235)
        Me.PostalCodeTextBox.Name = "PostalCodeTextBox"
        Me.PostalCodeTextBox.Size = New System.Drawing.Size(184, 21)
        Me.PostalCodeTextBox.TabIndex = 26
        '
        'AddressTextBox
        '
        Me.AddressTextBox.Location = New System.Drawing.Point(93, 262)
        Me.AddressTextBox.Name = "AddressTextBox"
        Me.AddressTextBox.Size = New System.Drawing.Size(671, 21)
        Me.AddressTextBox.TabIndex = 27
        '
        'EditButton
        '
        Me.EditButton.Location = New System.Drawing.Point(272, 942)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(77, 25)
        Me.EditButton.TabIndex = 131
        Me.EditButton.Text = "修改"
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(387, 942)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(77, 25)
        Me.CloseButton.TabIndex = 132
        Me.CloseButton.Text = "关闭"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(31, 291)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "网址："
        '
        'WebAddressTextBox
        '
        Me.WebAddressTextBox.Location = New System.Drawing.Point(93, 289)
        Me.WebAddressTextBox.Name = "WebAddressTextBox"
        Me.WebAddressTextBox.Size = New System.Drawing.Size(671, 21)
        Me.WebAddressTextBox.TabIndex = 28
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(337, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 12)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "公司信息设置"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(31, 181)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "传真号码："
        '
        'FacsimileTextBox
        '
        Me.FacsimileTextBox.Location = New System.Drawing.Point(93, 175)
        Me.FacsimileTextBox.Name = "FacsimileTextBox"
        Me.FacsimileTextBox.Size = New System.Drawing.Size(349, 21)
        Me.FacsimileTextBox.TabIndex = 24
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(258, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(233, 12)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "（与打印信息关联，请用80列打印纸打印）"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(28, 324)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 36)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "备注：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(显示在打" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "印底部）"
        '
        'MyDescribeTextBox
        '
        Me.MyDescribeTextBox.Location = New System.Drawing.Point(93, 320)
        Me.MyDescribeTextBox.Multiline = True
        Me.MyDescribeTextBox.Name = "MyDescribeTextBox"
        Me.MyDescribeTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MyDescribeTextBox.Size = New System.Drawing.Size(671, 77)
        Me.MyDescribeTextBox.TabIndex = 31
        '
        'MyNoteTextBox
        '
        Me.MyNoteTextBox.Location = New System.Drawing.Point(93, 403)
        Me.MyNoteTextBox.Multiline = True
        Me.MyNoteTextBox.Name = "MyNoteTextBox"
        Me.MyNoteTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MyNoteTextBox.Size = New System.Drawing.Size(671, 73)
        Me.MyNoteTextBox.TabIndex = 32
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(28, 407)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(65, 36)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "通知：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(显示在打" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "印右上角）"
        '
        'OtherInfoTextBox
        '
        Me.OtherInfoTextBox.Location = New System.Drawing.Point(93, 482)
        Me.OtherInfoTextBox.Multiline = True
        Me.OtherInfoTextBox.Name = "OtherInfoTextBox"
        Me.OtherInfoTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.OtherInfoTextBox.Size = New System.Drawing.Size(671, 77)
        Me.OtherInfoTextBox.TabIndex = 33
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(28, 486)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 36)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "其它：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(显示在打" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "印右下角）"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 710)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(221, 12)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "打印机设置(单位：像素)：    左边距："
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(319, 710)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 12)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "上边距："
        '
        'LeftMarginTextBox
        '
        Me.LeftMarginTextBox.Location = New System.Drawing.Point(240, 705)
        Me.LeftMarginTextBox.Name = "LeftMarginTextBox"
        Me.LeftMarginTextBox.Size = New System.Drawing.Size(63, 21)
        Me.LeftMarginTextBox.TabIndex = 52
        '
        'TopMarginTextBox
        '
        Me.TopMarginTextBox.Location = New System.Drawing.Point(368, 705)
        Me.TopMarginTextBox.Name = "TopMarginTextBox"
        Me.TopMarginTextBox.Size = New System.Drawing.Size(61, 21)
        Me.TopMarginTextBox.TabIndex = 53
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(39, 737)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(89, 12)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "打印类型设置："
        '
        'UnitTextBox
        '
        Me.UnitTextBox.Location = New System.Drawing.Point(240, 569)
        Me.UnitTextBox.Name = "UnitTextBox"
        Me.UnitTextBox.Size = New System.Drawing.Size(524, 21)
        Me.UnitTextBox.TabIndex = 41
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(28, 575)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(203, 12)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "商品单位列表(请用""|""隔开区分类)："
        '
        'ListDescribeTextBox
        '
        Me.ListDescribeTextBox.Location = New System.Drawing.Point(240, 596)
        Me.ListDescribeTextBox.Name = "ListDescribeTextBox"
        Me.ListDescribeTextBox.Size = New System.Drawing.Size(524, 21)
        Me.ListDescribeTextBox.TabIndex = 42
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(28, 601)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(203, 12)
        Me.Label18.TabIndex = 33
        Me.Label18.Text = "库单备注列表(请用""|""隔开区分类)："
        '
        'PrintTypeBigCheckBox
        '
        Me.PrintTypeBigCheckBox.AutoSize = True
        Me.PrintTypeBigCheckBox.Location = New System.Drawing.Point(128, 736)
        Me.PrintTypeBigCheckBox.Name = "PrintTypeBigCheckBox"
        Me.PrintTypeBigCheckBox.Size = New System.Drawing.Size(84, 16)
        Me.PrintTypeBigCheckBox.TabIndex = 61
        Me.PrintTypeBigCheckBox.Text = "80列A4打印"
        Me.PrintTypeBigCheckBox.UseVisualStyleBackColor = True
        '
        'PrintTypeSmallCheckBox
        '
        Me.PrintTypeSmallCheckBox.AutoSize = True
        Me.PrintTypeSmallCheckBox.Location = New System.Drawing.Point(216, 735)
        Me.PrintTypeSmallCheckBox.Name = "PrintTypeSmallCheckBox"
        Me.PrintTypeSmallCheckBox.Size = New System.Drawing.Size(72, 16)
        Me.PrintTypeSmallCheckBox.TabIndex = 62
        Me.PrintTypeSmallCheckBox.Text = "小票打印"
        Me.PrintTypeSmallCheckBox.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(12, 765)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(749, 12)
        Me.Label19.TabIndex = 37
        Me.Label19.Text = "打印列设置(80列)：    ID       条形码    商品名称    类别    品牌规格型号   价格      " & _
            "数量      单位       小计        备注 "
        '
        'IDColumnWidthTextBox
        '
        Me.IDColumnWidthTextBox.Location = New System.Drawing.Point(132, 780)
        Me.IDColumnWidthTextBox.Name = "IDColumnWidthTextBox"
        Me.IDColumnWidthTextBox.Size = New System.Drawing.Size(43, 21)
        Me.IDColumnWidthTextBox.TabIndex = 71
        '
        'BarcodeColumnWidthTextBox
        '
        Me.BarcodeColumnWidthTextBox.Location = New System.Drawing.Point(197, 780)
        Me.BarcodeColumnWidthTextBox.Name = "BarcodeColumnWidthTextBox"
        Me.BarcodeColumnWidthTextBox.Size = New System.Drawing.Size(43, 21)
        Me.BarcodeColumnWidthTextBox.TabIndex = 72
        '
        'NameColumnWidthTextBox
        '
        Me.NameColumnWidthTextBox.Location = New System.Drawing.Point(262, 780)
        Me.NameColumnWidthTextBox.Name = "NameColumnWidthTextBox"
        Me.NameColumnWidthTextBox.Size = New System.Drawing.Size(43, 21)
        Me.NameColumnWidthTextBox.TabIndex = 73
        '
        'TypeColumnWidthTextBox
        '
        Me.TypeColumnWidthTextBox.Location = New System.Drawing.Point(327, 780)
        Me.TypeColumnWidthTextBox.Name = "TypeColumnWidthTextBox"
        Me.TypeColumnWidthTextBox.Size = New System.Drawing.Size(43, 21)
        Me.TypeColumnWidthTextBox.TabIndex = 74
        '
        'ModelStandardColumnWidthTextBox
        '
        Me.ModelStandardColumnWidthTextBox.Location = New System.Drawing.Point(392, 780)
        Me.ModelStandardColumnWidthTextBox.Name = "ModelStandardColumnWidthTextBox"
        Me.ModelStandardColumnWidthTextBox.Size = New System.Drawing.Size(43, 21)
        Me.ModelStandardColumnWidthTextBox.TabIndex = 75
        '
        'PriceColumnWidthTextBox
        '
        Me.PriceColumnWidthTextBox.Location = New System.Drawing.Point(457, 780)
        Me.PriceColumnWidthTextBox.Name = "PriceColumnWidthTextBox"
        Me.PriceColumnWidthTextBox.Size = New System.Drawing.Size(43, 21)
        Me.PriceColumnWidthTextBox.TabIndex = 76
        '
        'NumColumnWidthTextBox
        '
        Me.NumColumnWidthTextBox.Location = New System.Drawing.Point(522, 780)
        Me.NumColumnWidthTextBox.Name = "NumColumnWidthTextBox"
        Me.NumColumnWidthTextBox.Size = New System.Drawing.Size(43, 21)
        Me.NumColumnWidthTextBox.TabIndex = 77
        '
        'UnitColumnWidthTextBox
        '
        Me.UnitColumnWidthTextBox.Location = New System.Drawing.Point(587, 780)
        Me.UnitColumnWidthTextBox.Name = "UnitColumnWidthTextBox"
        Me.UnitColumnWidthTextBox.Size = New System.Drawing.Size(43, 21)
        Me.UnitColumnWidthTextBox.TabIndex = 78
        '
        'SubtotalColumnWidthTextBox
        '
        Me.SubtotalColumnWidthTextBox.Location = New System.Drawing.Point(652, 780)
        Me.SubtotalColumnWidthTextBox.Name = "SubtotalColumnWidthTextBox"
        Me.SubtotalColumnWidthTextBox.Size = New System.Drawing.Size(43, 21)
        Me.SubtotalColumnWidthTextBox.TabIndex = 79
        '
        'DescribeColumnWidthTextBox
        '
        Me.DescribeColumnWidthTextBox.Location = New System.Drawing.Point(717, 780)
        Me.DescribeColumnWidthTextBox.Name = "DescribeColumnWidthTextBox"
        Me.DescribeColumnWidthTextBox.Size = New System.Drawing.Size(43, 21)
        Me.DescribeColumnWidthTextBox.TabIndex = 80
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(25, 785)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(101, 12)
        Me.Label20.TabIndex = 48
        Me.Label20.Text = "打印宽度[关于]："
        '
        'DescribeColumnInOrderTextBox
        '
        Me.DescribeColumnInOrderTextBox.Location = New System.Drawing.Point(717, 807)
        Me.DescribeColumnInOrderTextBox.Name = "DescribeColumnInOrderTextBox"
        Me.DescribeColumnInOrderTextBox.Size = New System.Drawing.Size(43, 21)
        Me.DescribeColumnInOrderTextBox.TabIndex = 100
        '
        'SubtotalColumnInOrderTextBox
        '
        Me.SubtotalColumnInOrderTextBox.Location = New System.Drawing.Point(652, 806)
        Me.SubtotalColumnInOrderTextBox.Name = "SubtotalColumnInOrderTextBox"
        Me.SubtotalColumnInOrderTextBox.Size = New System.Drawing.Size(43, 21)
        Me.SubtotalColumnInOrderTextBox.TabIndex = 99
        '
        'UnitColumnInOrderTextBox
        '
        Me.UnitColumnInOrderTextBox.Location = New System.Drawing.Point(587, 806)
        Me.UnitColumnInOrderTextBox.Name = "UnitColumnInOrderTextBox"
        Me.UnitColumnInOrderTextBox.Size = New System.Drawing.Size(43, 21)
        Me.UnitColumnInOrderTextBox.TabIndex = 98
        '
        'NumColumnInOrderTextBox
        '
        Me.NumColumnInOrderTextBox.Location = New System.Drawing.Point(522, 806)
        Me.NumColumnInOrderTextBox.Name = "NumColumnInOrderTextBox"
        Me.NumColumnInOrderTextBox.Size = New System.Drawing.Size(43, 21)
        Me.NumColumnInOrderTextBox.TabIndex = 97
        '
        'PriceColumnInOrderTextBox
        '
        Me.PriceColumnInOrderTextBox.Location = New System.Drawing.Point(457, 806)
        Me.PriceColumnInOrderTextBox.Name = "PriceColumnInOrderTextBox"
        Me.PriceColumnInOrderTextBox.Size = New System.Drawing.Size(43, 21)
        Me.PriceColumnInOrderTextBox.TabIndex = 96
        '
        'ModelStandardColumnInOrderTextBox
        '
        Me.ModelStandardColumnInOrderTextBox.Location = New System.Drawing.Point(392, 806)
        Me.ModelStandardColumnInOrderTextBox.Name = "ModelStandardColumnInOrderTextBox"
        Me.ModelStandardColumnInOrderTextBox.Size = New System.Drawing.Size(43, 21)
        Me.ModelStandardColumnInOrderTextBox.TabIndex = 95
        '
        'TypeColumnInOrderTextBox
        '
        Me.TypeColumnInOrderTextBox.Location = New System.Drawing.Point(327, 806)
        Me.TypeColumnInOrderTextBox.Name = "TypeColumnInOrderTextBox"
        Me.TypeColumnInOrderTextBox.Size = New System.Drawing.Size(43, 21)
        Me.TypeColumnInOrderTextBox.TabIndex = 94
        '
        'NameColumnInOrderTextBox
        '
        Me.NameColumnInOrderTextBox.Location = New System.Drawing.Point(262, 806)
        Me.NameColumnInOrderTextBox.Name = "NameColumnInOrderTextBox"
        Me.NameColumnInOrderTextBox.Size = New System.Drawing.Size(43, 21)
        Me.NameColumnInOrderTextBox.TabIndex = 93
        '
        'BarcodeColumnInOrderTextBox
        '
        Me.BarcodeColumnInOrderTextBox.Location = New System.Drawing.Point(197, 806)
        Me.BarcodeColumnInOrderTextBox.Name = "BarcodeColumnInOrderTextBox"
        Me.BarcodeColumnInOrderTextBox.Size = New System.Drawing.Size(43, 21)
        Me.BarcodeColumnInOrderTextBox.TabIndex = 92
        '
        'IDColumnInOrderTextBox
        '
        Me.IDColumnInOrderTextBox.Location = New System.Drawing.Point(132, 806)
        Me.IDColumnInOrderTextBox.Name = "IDColumnInOrderTextBox"
        Me.IDColumnInOrderTextBox.Size = New System.Drawing.Size(43, 21)
        Me.IDColumnInOrderTextBox.TabIndex = 91
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(25, 809)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(101, 12)
        Me.Label21.TabIndex = 59
        Me.Label21.Text = "打印排序[关于]："
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(25, 867)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(401, 12)
        Me.Label22.TabIndex = 128
        Me.Label22.Text = "默认用户设置(组成时的默认代理商起作用，分解时的默认供应商起作用)："
        '
        'CreatorComboBox
        '
        Me.CreatorComboBox.DropDownHeight = 500
        Me.CreatorComboBox.FormattingEnabled = True
        Me.CreatorComboBox.IntegralHeight = False
        Me.CreatorComboBox.Location = New System.Drawing.Point(85, 884)
        Me.CreatorComboBox.Name = "CreatorComboBox"
        Me.CreatorComboBox.Size = New System.Drawing.Size(180, 20)
        Me.CreatorComboBox.TabIndex = 121
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(272, 888)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(53, 12)
        Me.Label23.TabIndex = 130
        Me.Label23.Text = "供应商："
        '
        'SupplierComboBox
        '
        Me.SupplierComboBox.DropDownHeight = 500
        Me.SupplierComboBox.FormattingEnabled = True
        Me.SupplierComboBox.IntegralHeight = False
        Me.SupplierComboBox.Location = New System.Drawing.Point(332, 884)
        Me.SupplierComboBox.Name = "SupplierComboBox"
        Me.SupplierComboBox.Size = New System.Drawing.Size(180, 20)
        Me.SupplierComboBox.TabIndex = 122
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(519, 888)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(53, 12)
        Me.Label24.TabIndex = 132
        Me.Label24.Text = "代理商："
        '
        'SellerComboBox
        '
        Me.SellerComboBox.DropDownHeight = 500
        Me.SellerComboBox.FormattingEnabled = True
        Me.SellerComboBox.IntegralHeight = False
        Me.SellerComboBox.Location = New System.Drawing.Point(579, 884)
        Me.SellerComboBox.Name = "SellerComboBox"
        Me.SellerComboBox.Size = New System.Drawing.Size(180, 20)
        Me.SellerComboBox.TabIndex = 123
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(25, 888)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(53, 12)
        Me.Label25.TabIndex = 133
        Me.Label25.Text = "操作者："
        '
        'PriceTypeArrayTextBox
        '
        Me.PriceTypeArrayTextBox.Location = New System.Drawing.Point(240, 623)
        Me.PriceTypeArrayTextBox.Name = "PriceTypeArrayTextBox"
        Me.PriceTypeArrayTextBox.Size = New System.Drawing.Size(524, 21)
        Me.PriceTypeArrayTextBox.TabIndex = 43
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(28, 629)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(203, 12)
        Me.Label26.TabIndex = 134
        Me.Label26.Text = "价格类型列表(请用""|""隔开区分类)："
        '
        'StoreTypeArrayTextBox
        '
        Me.StoreTypeArrayTextBox.Location = New System.Drawing.Point(240, 649)
        Me.StoreTypeArrayTextBox.Name = "StoreTypeArrayTextBox"
        Me.StoreTypeArrayTextBox.Size = New System.Drawing.Size(524, 21)
        Me.StoreTypeArrayTextBox.TabIndex = 44
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(28, 654)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(203, 12)
        Me.Label27.TabIndex = 136
        Me.Label27.Text = "仓库类型列表(请用""|""隔开区分类)："
        '
        'StoreTypeComboBox
        '
        Me.StoreTypeComboBox.DropDownHeight = 500
        Me.StoreTypeComboBox.FormattingEnabled = True
        Me.StoreTypeComboBox.IntegralHeight = False
        Me.StoreTypeComboBox.Location = New System.Drawing.Point(240, 678)
        Me.StoreTypeComboBox.Name = "StoreTypeComboBox"
        Me.StoreTypeComboBox.Size = New System.Drawing.Size(189, 20)
        Me.StoreTypeComboBox.TabIndex = 51
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(118, 681)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(113, 12)
        Me.Label28.TabIndex = 145
        Me.Label28.Text = "设置默认仓库类型："
        '
        'PackageNumCheckBox
        '
        Me.PackageNumCheckBox.AutoSize = True
        Me.PackageNumCheckBox.Location = New System.Drawing.Point(27, 835)
        Me.PackageNumCheckBox.Name = "PackageNumCheckBox"
        Me.PackageNumCheckBox.Size = New System.Drawing.Size(144, 16)
        Me.PackageNumCheckBox.TabIndex = 111
        Me.PackageNumCheckBox.Text = "使用包装数量（打印）"
        Me.PackageNumCheckBox.UseVisualStyleBackColor = True
        '
        'LockScreenPasswordTextBox
        '
        Me.LockScreenPasswordTextBox.Location = New System.Drawing.Point(120, 915)
        Me.LockScreenPasswordTextBox.Name = "LockScreenPasswordTextBox"
        Me.LockScreenPasswordTextBox.Size = New System.Drawing.Size(145, 21)
        Me.LockScreenPasswordTextBox.TabIndex = 147
        Me.LockScreenPasswordTextBox.UseSystemPasswordChar = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(25, 918)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(89, 12)
        Me.Label29.TabIndex = 146
        Me.Label29.Text = "屏幕解锁密码："
        '
        'LockScreenPasswordNoteTextBox
        '
        Me.LockScreenPasswordNoteTextBox.Location = New System.Drawing.Point(409, 915)
        Me.LockScreenPasswordNoteTextBox.Name = "LockScreenPasswordNoteTextBox"
        Me.LockScreenPasswordNoteTextBox.Size = New System.Drawing.Size(145, 21)
        Me.LockScreenPasswordNoteTextBox.TabIndex = 149
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(292, 918)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(113, 12)
        Me.Label30.TabIndex = 148
        Me.Label30.Text = "屏幕解锁密码提示："
        '
        'BarcodeAutoCreateCheckBox
        '
        Me.BarcodeAutoCreateCheckBox.AutoSize = True
        Me.BarcodeAutoCreateCheckBox.Location = New System.Drawing.Point(192, 835)
        Me.BarcodeAutoCreateCheckBox.Name = "BarcodeAutoCreateCheckBox"
        Me.BarcodeAutoCreateCheckBox.Size = New System.Drawing.Size(180, 16)
        Me.BarcodeAutoCreateCheckBox.TabIndex = 150
        Me.BarcodeAutoCreateCheckBox.Text = "条形码自动生成（商品管理）"
        Me.BarcodeAutoCreateCheckBox.UseVisualStyleBackColor = True
        '
        'Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(792, 707)
        Me.Controls.Add(Me.BarcodeAutoCreateCheckBox)
        Me.Controls.Add(Me.LockScreenPasswordNoteTextBox)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.LockScreenPasswordTextBox)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.PackageNumCheckBox)
        Me.Controls.Add(Me.StoreTypeComboBox)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.StoreTypeArrayTextBox)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.PriceTypeArrayTextBox)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.SellerComboBox)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.SupplierComboBox)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.CreatorComboBox)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.DescribeColumnInOrderTextBox)
        Me.Controls.Add(Me.SubtotalColumnInOrderTextBox)
        Me.Controls.Add(Me.UnitColumnInOrderTextBox)
        Me.Controls.Add(Me.NumColumnInOrderTextBox)
        Me.Controls.Add(Me.PriceColumnInOrderTextBox)
        Me.Controls.Add(Me.ModelStandardColumnInOrderTextBox)
        Me.Controls.Add(Me.TypeColumnInOrderTextBox)
        Me.Controls.Add(Me.NameColumnInOrderTextBox)
        Me.Controls.Add(Me.BarcodeColumnInOrderTextBox)
        Me.Controls.Add(Me.IDColumnInOrderTextBox)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.DescribeColumnWidthTextBox)
        Me.Controls.Add(Me.SubtotalColumnWidthTextBox)
        Me.Controls.Add(Me.UnitColumnWidthTextBox)
        Me.Controls.Add(Me.NumColumnWidthTextBox)
        Me.Controls.Add(Me.PriceColumnWidthTextBox)
        Me.Controls.Add(Me.ModelStandardColumnWidthTextBox)
        Me.Controls.Add(Me.TypeColumnWidthTextBox)
        Me.Controls.Add(Me.NameColumnWidthTextBox)
        Me.Controls.Add(Me.BarcodeColumnWidthTextBox)
        Me.Controls.Add(Me.IDColumnWidthTextBox)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.PrintTypeSmallCheckBox)
        Me.Controls.Add(Me.PrintTypeBigCheckBox)
        Me.Controls.Add(Me.ListDescribeTextBox)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.UnitTextBox)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TopMarginTextBox)
        Me.Controls.Add(Me.LeftMarginTextBox)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.OtherInfoTextBox)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.MyNoteTextBox)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.MyDescribeTextBox)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.FacsimileTextBox)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.WebAddressTextBox)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.AddressTextBox)
        Me.Controls.Add(Me.PostalCodeTextBox)
        Me.Controls.Add(Me.MobileTelephoneTextBox)
        Me.Controls.Add(Me.TelephoneTextBox)
        Me.Controls.Add(Me.ContactNameTextBox)
        Me.Controls.Add(Me.CompanyNameTextBox)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Config"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Config"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CompanyNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContactNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TelephoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MobileTelephoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PostalCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents WebAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents FacsimileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MyDescribeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MyNoteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents OtherInfoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LeftMarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TopMarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents UnitTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ListDescribeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents PrintTypeBigCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrintTypeSmallCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents IDColumnWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BarcodeColumnWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameColumnWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TypeColumnWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ModelStandardColumnWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PriceColumnWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NumColumnWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UnitColumnWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SubtotalColumnWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescribeColumnWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents DescribeColumnInOrderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SubtotalColumnInOrderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UnitColumnInOrderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NumColumnInOrderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PriceColumnInOrderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ModelStandardColumnInOrderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TypeColumnInOrderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameColumnInOrderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BarcodeColumnInOrderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IDColumnInOrderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents CreatorComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents SupplierComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents SellerComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PriceTypeArrayTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents StoreTypeArrayTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents StoreTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents PackageNumCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LockScreenPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents LockScreenPasswordNoteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents BarcodeAutoCreateCheckBox As System.Windows.Forms.CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainManage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainManage))
        Me.ProductClassManageButton = New System.Windows.Forms.Button()
        Me.TopMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.TopNormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductInToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductOutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopProductToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductClassManageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductManageToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductInToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductOutToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductInManageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductOutManageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopUserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SellerClassManageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SellerManageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupplierClassManageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupplierManageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserClassManageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserManageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TopOtherToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataBaseBackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataBaseRevertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatabaseConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasswordManageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SoftInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegisterInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LockScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductManageButton = New System.Windows.Forms.Button()
        Me.SellerClassManageButton = New System.Windows.Forms.Button()
        Me.SellerManageButton = New System.Windows.Forms.Button()
        Me.ConfigButton = New System.Windows.Forms.Button()
        Me.PasswordManageButton = New System.Windows.Forms.Button()
        Me.ProductOutManageButton = New System.Windows.Forms.Button()
        Me.UserInfoLabel = New System.Windows.Forms.Label()
        Me.UserClassManageButton = New System.Windows.Forms.Button()
        Me.UserManageButton = New System.Windows.Forms.Button()
        Me.ProductInManageButton = New System.Windows.Forms.Button()
        Me.SupplierManageButton = New System.Windows.Forms.Button()
        Me.SupplierClassManageButton = New System.Windows.Forms.Button()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.NormalTabPage = New System.Windows.Forms.TabPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TotalDataCountLabel = New System.Windows.Forms.Label()
        Me.ProductInfoLabel = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProductInButton = New System.Windows.Forms.Button()
        Me.ProductOutButton = New System.Windows.Forms.Button()
        Me.ProductTabPage = New System.Windows.Forms.TabPage()
        Me.UserTabPage = New System.Windows.Forms.TabPage()
        Me.OtherTabPage = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DataBaseRevertButton = New System.Windows.Forms.Button()
        Me.DataBaseBackupButton = New System.Windows.Forms.Button()
        Me.RegisterInfoButton = New System.Windows.Forms.Button()
        Me.DatabaseConfigButton = New System.Windows.Forms.Button()
        Me.SoftInfoButton = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ColsWebBrowser = New System.Windows.Forms.WebBrowser()
        Me.RowsWebBrowser = New System.Windows.Forms.WebBrowser()
        Me.UserInfoLabel2 = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TopMenuStrip.SuspendLayout()
        Me.MainTabControl.SuspendLayout()
        Me.NormalTabPage.SuspendLayout()
        Me.ProductTabPage.SuspendLayout()
        Me.UserTabPage.SuspendLayout()
        Me.OtherTabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProductClassManageButton
        '
        Me.ProductClassManageButton.Location = New System.Drawing.Point(182, 144)
        Me.ProductClassManageButton.Name = "ProductClassManageButton"
        Me.ProductClassManageButton.Size = New System.Drawing.Size(118, 38)
        Me.ProductClassManageButton.TabIndex = 0
        Me.ProductClassManageButton.Text = "商品类别管理"
        Me.ProductClassManageButton.UseVisualStyleBackColor = True
        '
        'TopMenuStrip
        '
        Me.TopMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TopNormalToolStripMenuItem, Me.TopProductToolStripMenuItem, Me.TopUserToolStripMenuItem, Me.TopOtherToolStripMenuItem})
        Me.TopMenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.TopMenuStrip.Name = "TopMenuStrip"
        Me.TopMenuStrip.Size = New System.Drawing.Size(1016, 24)
        Me.TopMenuStrip.TabIndex = 1
        Me.TopMenuStrip.Text = "MenuStrip1"
        '
        'TopNormalToolStripMenuItem
        '
        Me.TopNormalToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProductInToolStripMenuItem, Me.ProductOutToolStripMenuItem})
        Me.TopNormalToolStripMenuItem.Name = "TopNormalToolStripMenuItem"
        Me.TopNormalToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.TopNormalToolStripMenuItem.Text = "常用"
        '
        'ProductInToolStripMenuItem
        '
        Me.ProductInToolStripMenuItem.Name = "ProductInToolStripMenuItem"
        Me.ProductInToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.ProductInToolStripMenuItem.Text = "商品入库"
        '
        'ProductOutToolStripMenuItem
        '
        Me.ProductOutToolStripMenuItem.Name = "ProductOutToolStripMenuItem"
        Me.ProductOutToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.ProductOutToolStripMenuItem.Text = "商品出库"
        '
        'TopProductToolStripMenuItem
        '
        Me.TopProductToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProductClassManageToolStripMenuItem, Me.ProductManageToolStripMenuItem1, Me.ProductInToolStripMenuItem2, Me.ProductOutToolStripMenuItem2, Me.ProductInManageToolStripMenuItem, Me.ProductOutManageToolStripMenuItem})
        Me.TopProductToolStripMenuItem.Name = "TopProductToolStripMenuItem"
        Me.TopProductToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.TopProductToolStripMenuItem.Text = "商品管理"
        '
        'ProductClassManageToolStripMenuItem
        '
        Me.ProductClassManageToolStripMenuItem.Name = "ProductClassManageToolStripMenuItem"
        Me.ProductClassManageToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.ProductClassManageToolStripMenuItem.Text = "商品类别管理"
        '
        'ProductManageToolStripMenuItem1
        '
        Me.ProductManageToolStripMenuItem1.Name = "ProductManageToolStripMenuItem1"
        Me.ProductManageToolStripMenuItem1.Size = New System.Drawing.Size(142, 22)
        Me.ProductManageToolStripMenuItem1.Text = "商品管理"
        '
        'ProductInToolStripMenuItem2
        '
        Me.ProductInToolStripMenuItem2.Name = "ProductInToolStripMenuItem2"
        Me.ProductInToolStripMenuItem2.Size = New System.Drawing.Size(142, 22)
        Me.ProductInToolStripMenuItem2.Text = "商品入库"
        '
        'ProductOutToolStripMenuItem2
        '
        Me.ProductOutToolStripMenuItem2.Name = "ProductOutToolStripMenuItem2"
        Me.ProductOutToolStripMenuItem2.Size = New System.Drawing.Size(142, 22)
        Me.ProductOutToolStripMenuItem2.Text = "商品出库"
        '
        'ProductInManageToolStripMenuItem
        '
        Me.ProductInManageToolStripMenuItem.Name = "ProductInManageToolStripMenuItem"
        Me.ProductInManageToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.ProductInManageToolStripMenuItem.Text = "商品入库管理"
        '
        'ProductOutManageToolStripMenuItem
        '
        Me.ProductOutManageToolStripMenuItem.Name = "ProductOutManageToolStripMenuItem"
        Me.ProductOutManageToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.ProductOutManageToolStripMenuItem.Text = "商品出库管理"
        '
        'TopUserToolStripMenuItem
        '
        Me.TopUserToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SellerClassManageToolStripMenuItem, Me.SellerManageToolStripMenuItem, Me.SupplierClassManageToolStripMenuItem, Me.SupplierManageToolStripMenuItem, Me.UserClassManageToolStripMenuItem, Me.UserManageToolStripMenuItem})
        Me.TopUserToolStripMenuItem.Name = "TopUserToolStripMenuItem"
        Me.TopUserToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.TopUserToolStripMenuItem.Text = "用户管理"
        '
        'SellerClassManageToolStripMenuItem
        '
        Me.SellerClassManageToolStripMenuItem.Name = "SellerClassManageToolStripMenuItem"
        Me.SellerClassManageToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.SellerClassManageToolStripMenuItem.Text = "代理商类别管理"
        '
        'SellerManageToolStripMenuItem
        '
        Me.SellerManageToolStripMenuItem.Name = "SellerManageToolStripMenuItem"
        Me.SellerManageToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.SellerManageToolStripMenuItem.Text = "代理商管理"
        '
        'SupplierClassManageToolStripMenuItem
        '
        Me.SupplierClassManageToolStripMenuItem.Name = "SupplierClassManageToolStripMenuItem"
        Me.SupplierClassManageToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.SupplierClassManageToolStripMenuItem.Text = "供应商类别管理"
        '
        'SupplierManageToolStripMenuItem
        '
        Me.SupplierManageToolStripMenuItem.Name = "SupplierManageToolStripMenuItem"
        Me.SupplierManageToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.SupplierManageToolStripMenuItem.Text = "供应商管理"
        '
        'UserClassManageToolStripMenuItem
        '
        Me.UserClassManageToolStripMenuItem.Name = "UserClassManageToolStripMenuItem"
        Me.UserClassManageToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.UserClassManageToolStripMenuItem.Text = "用户类别管理"
        '
        'UserManageToolStripMenuItem
        '
        Me.UserManageToolStripMenuItem.Name = "UserManageToolStripMenuItem"
        Me.UserManageToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.UserManageToolStripMenuItem.Text = "用户管理"
        '
        'TopOtherToolStripMenuItem
        '
        Me.TopOtherToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DataBaseBackupToolStripMenuItem, Me.DataBaseRevertToolStripMenuItem, Me.DatabaseConfigToolStripMenuItem, Me.ConfigToolStripMenuItem, Me.PasswordManageToolStripMenuItem, Me.SoftInfoToolStripMenuItem, Me.RegisterInfoToolStripMenuItem, Me.LockScreenToolStripMenuItem})
        Me.TopOtherToolStripMenuItem.Name = "TopOtherToolStripMenuItem"
        Me.TopOtherToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.TopOtherToolStripMenuItem.Text = "其它"
        '
        'DataBaseBackupToolStripMenuItem
        '
        Me.DataBaseBackupToolStripMenuItem.Name = "DataBaseBackupToolStripMenuItem"
        Me.DataBaseBackupToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DataBaseBackupToolStripMenuItem.Text = "数据库备份"
        '
        'DataBaseRevertToolStripMenuItem
        '
        Me.DataBaseRevertToolStripMenuItem.Name = "DataBaseRevertToolStripMenuItem"
        Me.DataBaseRevertToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DataBaseRevertToolStripMenuItem.Text = "数据库还原"
        '
        'DatabaseConfigToolStripMenuItem
        '
        Me.DatabaseConfigToolStripMenuItem.Name = "DatabaseConfigToolStripMenuItem"
        Me.DatabaseConfigToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DatabaseConfigToolStripMenuItem.Text = "数据库配置"
        '
        'ConfigToolStripMenuItem
        '
        Me.ConfigToolStripMenuItem.Name = "ConfigToolStripMenuItem"
        Me.ConfigToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ConfigToolStripMenuItem.Text = "软件信息配置"
        '
        'PasswordManageToolStripMenuItem
        '
        Me.PasswordManageToolStripMenuItem.Name = "PasswordManageToolStripMenuItem"
        Me.PasswordManageToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.PasswordManageToolStripMenuItem.Text = "修改密码"
        '
        'SoftInfoToolStripMenuItem
        '
        Me.SoftInfoToolStripMenuItem.Name = "SoftInfoToolStripMenuItem"
        Me.SoftInfoToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SoftInfoToolStripMenuItem.Text = "软件信息"
        '
        'RegisterInfoToolStripMenuItem
        '
        Me.RegisterInfoToolStripMenuItem.Name = "RegisterInfoToolStripMenuItem"
        Me.RegisterInfoToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.RegisterInfoToolStripMenuItem.Text = "软件注册"
        '
        'LockScreenToolStripMenuItem
        '
        Me.LockScreenToolStripMenuItem.Name = "LockScreenToolStripMenuItem"
        Me.LockScreenToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.LockScreenToolStripMenuItem.Text = "软件屏幕锁定"
        '
        'ProductManageButton
        '
        Me.ProductManageButton.Location = New System.Drawing.Point(337, 144)
        Me.ProductManageButton.Name = "ProductManageButton"
        Me.ProductManageButton.Size = New System.Drawing.Size(118, 38)
        Me.ProductManageButton.TabIndex = 2
        Me.ProductManageButton.Text = "商品管理"
        Me.ProductManageButton.UseVisualStyleBackColor = True
        '
        'SellerClassManageButton
        '
        Me.SellerClassManageButton.Location = New System.Drawing.Point(150, 202)
        Me.SellerClassManageButton.Name = "SellerClassManageButton"
        Me.SellerClassManageButton.Size = New System.Drawing.Size(118, 39)
        Me.SellerClassManageButton.TabIndex = 3
        Me.SellerClassManageButton.Text = "代理商类别管理"
        Me.SellerClassManageButton.UseVisualStyleBackColor = True
        '
        'SellerManageButton
        '
        Me.SellerManageButton.Location = New System.Drawing.Point(305, 202)
        Me.SellerManageButton.Name = "SellerManageButton"
        Me.SellerManageButton.Size = New System.Drawing.Size(118, 39)
        Me.SellerManageButton.TabIndex = 4
        Me.SellerManageButton.Text = "代理商管理"
        Me.SellerManageButton.UseVisualStyleBackColor = True
        '
        'ConfigButton
        '
        Me.ConfigButton.Location = New System.Drawing.Point(319, 148)
        Me.ConfigButton.Name = "ConfigButton"
        Me.ConfigButton.Size = New System.Drawing.Size(118, 40)
        Me.ConfigButton.TabIndex = 7
        Me.ConfigButton.Text = "软件信息配置"
        Me.ConfigButton.UseVisualStyleBackColor = True
        '
        'PasswordManageButton
        '
        Me.PasswordManageButton.Location = New System.Drawing.Point(173, 212)
        Me.PasswordManageButton.Name = "PasswordManageButton"
        Me.PasswordManageButton.Size = New System.Drawing.Size(118, 42)
        Me.PasswordManageButton.TabIndex = 8
        Me.PasswordManageButton.Text = "修改密码"
        Me.PasswordManageButton.UseVisualStyleBackColor = True
        '
        'ProductOutManageButton
        '
        Me.ProductOutManageButton.Location = New System.Drawing.Point(337, 206)
        Me.ProductOutManageButton.Name = "ProductOutManageButton"
        Me.ProductOutManageButton.Size = New System.Drawing.Size(118, 42)
        Me.ProductOutManageButton.TabIndex = 9
        Me.ProductOutManageButton.Text = "出库管理"
        Me.ProductOutManageButton.UseVisualStyleBackColor = True
        '
        'UserInfoLabel
        '
        Me.UserInfoLabel.AutoSize = True
        Me.UserInfoLabel.Location = New System.Drawing.Point(24, 33)
        Me.UserInfoLabel.Name = "UserInfoLabel"
        Me.UserInfoLabel.Size = New System.Drawing.Size(53, 12)
        Me.UserInfoLabel.TabIndex = 10
        Me.UserInfoLabel.Text = "用户信息"
        '
        'UserClassManageButton
        '
        Me.UserClassManageButton.Location = New System.Drawing.Point(150, 129)
        Me.UserClassManageButton.Name = "UserClassManageButton"
        Me.UserClassManageButton.Size = New System.Drawing.Size(118, 38)
        Me.UserClassManageButton.TabIndex = 11
        Me.UserClassManageButton.Text = "用户类别管理"
        Me.UserClassManageButton.UseVisualStyleBackColor = True
        '
        'UserManageButton
        '
        Me.UserManageButton.Location = New System.Drawing.Point(305, 129)
        Me.UserManageButton.Name = "UserManageButton"
        Me.UserManageButton.Size = New System.Drawing.Size(118, 38)
        Me.UserManageButton.TabIndex = 12
        Me.UserManageButton.Text = "用户管理"
        Me.UserManageButton.UseVisualStyleBackColor = True
        '
        'ProductInManageButton
        '
        Me.ProductInManageButton.Location = New System.Drawing.Point(182, 206)
        Me.ProductInManageButton.Name = "ProductInManageButton"
        Me.ProductInManageButton.Size = New System.Drawing.Size(118, 42)
        Me.ProductInManageButton.TabIndex = 13
        Me.ProductInManageButton.Text = "入库管理"
        Me.ProductInManageButton.UseVisualStyleBackColor = True
        '
        'SupplierManageButton
        '
        Me.SupplierManageButton.Location = New System.Drawing.Point(305, 273)
        Me.SupplierManageButton.Name = "SupplierManageButton"
        Me.SupplierManageButton.Size = New System.Drawing.Size(118, 38)
        Me.SupplierManageButton.TabIndex = 15
        Me.SupplierManageButton.Text = "供应商管理"
        Me.SupplierManageButton.UseVisualStyleBackColor = True
        '
        'SupplierClassManageButton
        '
        Me.SupplierClassManageButton.Location = New System.Drawing.Point(150, 273)
        Me.SupplierClassManageButton.Name = "SupplierClassManageButton"
        Me.SupplierClassManageButton.Size = New System.Drawing.Size(118, 38)
        Me.SupplierClassManageButton.TabIndex = 14
        Me.SupplierClassManageButton.Text = "供应商类别管理"
        Me.SupplierClassManageButton.UseVisualStyleBackColor = True
        '
        'MainTabControl
        '
        Me.MainTabControl.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.MainTabControl.Controls.Add(Me.NormalTabPage)
        Me.MainTabControl.Controls.Add(Me.ProductTabPage)
        Me.MainTabControl.Controls.Add(Me.UserTabPage)
        Me.MainTabControl.Controls.Add(Me.OtherTabPage)
        Me.MainTabControl.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.MainTabControl.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.MainTabControl.Location = New System.Drawing.Point(12, 66)
        Me.MainTabControl.Multiline = True
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(655, 413)
        Me.MainTabControl.TabIndex = 17
        '
        'NormalTabPage
        '
        Me.NormalTabPage.Controls.Add(Me.Label7)
        Me.NormalTabPage.Controls.Add(Me.TotalDataCountLabel)
        Me.NormalTabPage.Controls.Add(Me.ProductInfoLabel)
        Me.NormalTabPage.Controls.Add(Me.Label6)
        Me.NormalTabPage.Controls.Add(Me.Label5)
        Me.NormalTabPage.Controls.Add(Me.Label4)
        Me.NormalTabPage.Controls.Add(Me.Label3)
        Me.NormalTabPage.Controls.Add(Me.Label2)
        Me.NormalTabPage.Controls.Add(Me.Label1)
        Me.NormalTabPage.Controls.Add(Me.ProductInButton)
        Me.NormalTabPage.Controls.Add(Me.ProductOutButton)
        Me.NormalTabPage.Location = New System.Drawing.Point(22, 4)
        Me.NormalTabPage.Name = "NormalTabPage"
        Me.NormalTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.NormalTabPage.Size = New System.Drawing.Size(629, 405)
        Me.NormalTabPage.TabIndex = 0
        Me.NormalTabPage.Text = "常用"
        Me.NormalTabPage.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.Location = New System.Drawing.Point(7, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 12)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "商品信息："
        '
        'TotalDataCountLabel
        '
        Me.TotalDataCountLabel.AutoSize = True
        Me.TotalDataCountLabel.Location = New System.Drawing.Point(7, 46)
        Me.TotalDataCountLabel.Name = "TotalDataCountLabel"
        Me.TotalDataCountLabel.Size = New System.Drawing.Size(89, 12)
        Me.TotalDataCountLabel.TabIndex = 22
        Me.TotalDataCountLabel.Text = "TotalDataCount"
        '
        'ProductInfoLabel
        '
        Me.ProductInfoLabel.AutoSize = True
        Me.ProductInfoLabel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ProductInfoLabel.Location = New System.Drawing.Point(6, 28)
        Me.ProductInfoLabel.Name = "ProductInfoLabel"
        Me.ProductInfoLabel.Size = New System.Drawing.Size(12, 12)
        Me.ProductInfoLabel.TabIndex = 21
        Me.ProductInfoLabel.Text = "!"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(72, 381)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(275, 12)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "按商品名称搜索商品时,可以用空格区分多个条件。"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(72, 351)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(305, 12)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "在商品入库面板或商品出库面板按F6可以快捷结算金额。"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(72, 367)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(263, 12)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "在结算面板按F9可快捷入库，按F10可快捷出库。"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(72, 334)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(485, 12)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "在商品入库面板或商品出库面板按F5可以快捷选中条码框（带条码扫描仪时使用更方便）。"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(25, 294)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(550, 14)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "注意！！！请定时备份数据库。步骤：其它->备份数据库->选择保存地址->确定。"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 317)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(599, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "小提示：当前面板激活时，按F1、F2、F3快捷键可分别进入商品入库、商品出库及商品管理面板。Alt+L键锁屏。"
        '
        'ProductInButton
        '
        Me.ProductInButton.Image = Global.ZalmeLia.My.Resources.Resources._IN
        Me.ProductInButton.Location = New System.Drawing.Point(167, 133)
        Me.ProductInButton.Name = "ProductInButton"
        Me.ProductInButton.Size = New System.Drawing.Size(100, 100)
        Me.ProductInButton.TabIndex = 5
        Me.ProductInButton.Text = "商品入库"
        Me.ProductInButton.UseVisualStyleBackColor = True
        '
        'ProductOutButton
        '
        Me.ProductOutButton.Image = Global.ZalmeLia.My.Resources.Resources.OUT
        Me.ProductOutButton.Location = New System.Drawing.Point(374, 133)
        Me.ProductOutButton.Name = "ProductOutButton"
        Me.ProductOutButton.Size = New System.Drawing.Size(100, 100)
        Me.ProductOutButton.TabIndex = 6
        Me.ProductOutButton.Text = "商品出库"
        Me.ProductOutButton.UseVisualStyleBackColor = True
        '
        'ProductTabPage
        '
        Me.ProductTabPage.Controls.Add(Me.ProductClassManageButton)
        Me.ProductTabPage.Controls.Add(Me.ProductManageButton)
        Me.ProductTabPage.Controls.Add(Me.ProductOutManageButton)
        Me.ProductTabPage.Controls.Add(Me.ProductInManageButton)
        Me.ProductTabPage.Location = New System.Drawing.Point(22, 4)
        Me.ProductTabPage.Name = "ProductTabPage"
        Me.ProductTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ProductTabPage.Size = New System.Drawing.Size(629, 405)
        Me.ProductTabPage.TabIndex = 1
        Me.ProductTabPage.Text = "商品管理"
        Me.ProductTabPage.UseVisualStyleBackColor = True
        '
        'UserTabPage
        '
        Me.UserTabPage.Controls.Add(Me.SellerClassManageButton)
        Me.UserTabPage.Controls.Add(Me.SellerManageButton)
        Me.UserTabPage.Controls.Add(Me.UserManageButton)
        Me.UserTabPage.Controls.Add(Me.SupplierManageButton)
        Me.UserTabPage.Controls.Add(Me.SupplierClassManageButton)
        Me.UserTabPage.Controls.Add(Me.UserClassManageButton)
        Me.UserTabPage.Location = New System.Drawing.Point(22, 4)
        Me.UserTabPage.Name = "UserTabPage"
        Me.UserTabPage.Size = New System.Drawing.Size(629, 405)
        Me.UserTabPage.TabIndex = 2
        Me.UserTabPage.Text = "用户管理"
        Me.UserTabPage.UseVisualStyleBackColor = True
        '
        'OtherTabPage
        '
        Me.OtherTabPage.Controls.Add(Me.Button1)
        Me.OtherTabPage.Controls.Add(Me.DataBaseRevertButton)
        Me.OtherTabPage.Controls.Add(Me.DataBaseBackupButton)
        Me.OtherTabPage.Controls.Add(Me.RegisterInfoButton)
        Me.OtherTabPage.Controls.Add(Me.DatabaseConfigButton)
        Me.OtherTabPage.Controls.Add(Me.SoftInfoButton)
        Me.OtherTabPage.Controls.Add(Me.ConfigButton)
        Me.OtherTabPage.Controls.Add(Me.PasswordManageButton)
        Me.OtherTabPage.Location = New System.Drawing.Point(22, 4)
        Me.OtherTabPage.Name = "OtherTabPage"
        Me.OtherTabPage.Size = New System.Drawing.Size(629, 405)
        Me.OtherTabPage.TabIndex = 3
        Me.OtherTabPage.Text = "其它"
        Me.OtherTabPage.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(319, 287)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(118, 40)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "软件屏幕锁定"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DataBaseRevertButton
        '
        Me.DataBaseRevertButton.Location = New System.Drawing.Point(320, 73)
        Me.DataBaseRevertButton.Name = "DataBaseRevertButton"
        Me.DataBaseRevertButton.Size = New System.Drawing.Size(117, 42)
        Me.DataBaseRevertButton.TabIndex = 13
        Me.DataBaseRevertButton.Text = "数据库还原"
        Me.DataBaseRevertButton.UseVisualStyleBackColor = True
        '
        'DataBaseBackupButton
        '
        Me.DataBaseBackupButton.Location = New System.Drawing.Point(173, 74)
        Me.DataBaseBackupButton.Name = "DataBaseBackupButton"
        Me.DataBaseBackupButton.Size = New System.Drawing.Size(118, 42)
        Me.DataBaseBackupButton.TabIndex = 12
        Me.DataBaseBackupButton.Text = "数据库备份"
        Me.DataBaseBackupButton.UseVisualStyleBackColor = True
        '
        'RegisterInfoButton
        '
        Me.RegisterInfoButton.Location = New System.Drawing.Point(173, 287)
        Me.RegisterInfoButton.Name = "RegisterInfoButton"
        Me.RegisterInfoButton.Size = New System.Drawing.Size(118, 40)
        Me.RegisterInfoButton.TabIndex = 11
        Me.RegisterInfoButton.Text = "软件注册"
        Me.RegisterInfoButton.UseVisualStyleBackColor = True
        '
        'DatabaseConfigButton
        '
        Me.DatabaseConfigButton.Location = New System.Drawing.Point(173, 148)
        Me.DatabaseConfigButton.Name = "DatabaseConfigButton"
        Me.DatabaseConfigButton.Size = New System.Drawing.Size(118, 40)
        Me.DatabaseConfigButton.TabIndex = 10
        Me.DatabaseConfigButton.Text = "数据库配置"
        Me.DatabaseConfigButton.UseVisualStyleBackColor = True
        '
        'SoftInfoButton
        '
        Me.SoftInfoButton.Location = New System.Drawing.Point(320, 212)
        Me.SoftInfoButton.Name = "SoftInfoButton"
        Me.SoftInfoButton.Size = New System.Drawing.Size(118, 40)
        Me.SoftInfoButton.TabIndex = 9
        Me.SoftInfoButton.Text = "软件信息"
        Me.SoftInfoButton.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ColsWebBrowser
        '
        Me.ColsWebBrowser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColsWebBrowser.Location = New System.Drawing.Point(673, 27)
        Me.ColsWebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.ColsWebBrowser.Name = "ColsWebBrowser"
        Me.ColsWebBrowser.ScrollBarsEnabled = False
        Me.ColsWebBrowser.Size = New System.Drawing.Size(331, 452)
        Me.ColsWebBrowser.TabIndex = 18
        '
        'RowsWebBrowser
        '
        Me.RowsWebBrowser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RowsWebBrowser.Location = New System.Drawing.Point(12, 481)
        Me.RowsWebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.RowsWebBrowser.Name = "RowsWebBrowser"
        Me.RowsWebBrowser.ScrollBarsEnabled = False
        Me.RowsWebBrowser.Size = New System.Drawing.Size(992, 247)
        Me.RowsWebBrowser.TabIndex = 19
        '
        'UserInfoLabel2
        '
        Me.UserInfoLabel2.AutoSize = True
        Me.UserInfoLabel2.Location = New System.Drawing.Point(23, 51)
        Me.UserInfoLabel2.Name = "UserInfoLabel2"
        Me.UserInfoLabel2.Size = New System.Drawing.Size(77, 12)
        Me.UserInfoLabel2.TabIndex = 20
        Me.UserInfoLabel2.Text = "用户其它信息"
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        '
        'MainManage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 734)
        Me.Controls.Add(Me.UserInfoLabel2)
        Me.Controls.Add(Me.RowsWebBrowser)
        Me.Controls.Add(Me.ColsWebBrowser)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.UserInfoLabel)
        Me.Controls.Add(Me.TopMenuStrip)
        Me.Enabled = False
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.TopMenuStrip
        Me.Name = "MainManage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "管理窗口"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TopMenuStrip.ResumeLayout(False)
        Me.TopMenuStrip.PerformLayout()
        Me.MainTabControl.ResumeLayout(False)
        Me.NormalTabPage.ResumeLayout(False)
        Me.NormalTabPage.PerformLayout()
        Me.ProductTabPage.ResumeLayout(False)
        Me.UserTabPage.ResumeLayout(False)
        Me.OtherTabPage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProductClassManageButton As System.Windows.Forms.Button
    Friend WithEvents TopMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents TopNormalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductManageButton As System.Windows.Forms.Button
    Friend WithEvents SellerClassManageButton As System.Windows.Forms.Button
    Friend WithEvents SellerManageButton As System.Windows.Forms.Button
    Friend WithEvents ProductInButton As System.Windows.Forms.Button
    Friend WithEvents ProductOutButton As System.Windows.Forms.Button
    Friend WithEvents ConfigButton As System.Windows.Forms.Button
    Friend WithEvents ProductInToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductOutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopProductToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductClassManageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductManageToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopUserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SellerClassManageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SellerManageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TopOtherToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasswordManageButton As System.Windows.Forms.Button
    Friend WithEvents ProductOutManageButton As System.Windows.Forms.Button
    Friend WithEvents UserInfoLabel As System.Windows.Forms.Label
    Friend WithEvents UserClassManageButton As System.Windows.Forms.Button
    Friend WithEvents UserManageButton As System.Windows.Forms.Button
    Friend WithEvents ProductInManageButton As System.Windows.Forms.Button
    Friend WithEvents SupplierManageButton As System.Windows.Forms.Button
    Friend WithEvents SupplierClassManageButton As System.Windows.Forms.Button
    Friend WithEvents ProductInToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductOutToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupplierClassManageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupplierManageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UserClassManageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UserManageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasswordManageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents NormalTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ProductTabPage As System.Windows.Forms.TabPage
    Friend WithEvents UserTabPage As System.Windows.Forms.TabPage
    Friend WithEvents OtherTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ProductInManageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductOutManageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SoftInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SoftInfoButton As System.Windows.Forms.Button
    Friend WithEvents RegisterInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatabaseConfigToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegisterInfoButton As System.Windows.Forms.Button
    Friend WithEvents DatabaseConfigButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DataBaseBackupButton As System.Windows.Forms.Button
    Friend WithEvents DataBaseRevertButton As System.Windows.Forms.Button
    Friend WithEvents DataBaseBackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataBaseRevertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ColsWebBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents RowsWebBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents UserInfoLabel2 As System.Windows.Forms.Label
    Friend WithEvents ProductInfoLabel As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents TotalDataCountLabel As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LockScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class

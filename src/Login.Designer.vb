<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LoginButton = New System.Windows.Forms.Button()
        Me.DatabaseRevertButton = New System.Windows.Forms.Button()
        Me.CreateTableButton = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.DatabaseConfigButton = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ManageRadioButton = New System.Windows.Forms.RadioButton()
        Me.SupplierRadioButton = New System.Windows.Forms.RadioButton()
        Me.SellerRadioButton = New System.Windows.Forms.RadioButton()
        Me.UserRadioButton = New System.Windows.Forms.RadioButton()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ConfigDatabaseLabel = New System.Windows.Forms.Label()
        Me.RegisterLabel = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(109, 100)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(102, 21)
        Me.TextBox1.TabIndex = 0
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(110, 136)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(100, 21)
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.UseSystemPasswordChar = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 102)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "用户名"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(29, 138)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "密码"
        '
        'LoginButton
        '
        Me.LoginButton.Location = New System.Drawing.Point(109, 187)
        Me.LoginButton.Name = "LoginButton"
        Me.LoginButton.Size = New System.Drawing.Size(80, 23)
        Me.LoginButton.TabIndex = 4
        Me.LoginButton.Text = "登录"
        Me.LoginButton.UseVisualStyleBackColor = True
        '
        'DatabaseRevertButton
        '
        Me.DatabaseRevertButton.Location = New System.Drawing.Point(25, 187)
        Me.DatabaseRevertButton.Name = "DatabaseRevertButton"
        Me.DatabaseRevertButton.Size = New System.Drawing.Size(78, 21)
        Me.DatabaseRevertButton.TabIndex = 5
        Me.DatabaseRevertButton.Text = "还原数据库"
        Me.DatabaseRevertButton.UseVisualStyleBackColor = True
        Me.DatabaseRevertButton.Visible = False
        '
        'CreateTableButton
        '
        Me.CreateTableButton.Location = New System.Drawing.Point(220, 98)
        Me.CreateTableButton.Name = "CreateTableButton"
        Me.CreateTableButton.Size = New System.Drawing.Size(75, 23)
        Me.CreateTableButton.TabIndex = 6
        Me.CreateTableButton.Text = "创建数据库或表"
        Me.CreateTableButton.UseVisualStyleBackColor = True
        Me.CreateTableButton.Visible = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(220, 121)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 7
        Me.Button4.Text = "testPrint"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'DatabaseConfigButton
        '
        Me.DatabaseConfigButton.Location = New System.Drawing.Point(220, 143)
        Me.DatabaseConfigButton.Name = "DatabaseConfigButton"
        Me.DatabaseConfigButton.Size = New System.Drawing.Size(75, 23)
        Me.DatabaseConfigButton.TabIndex = 8
        Me.DatabaseConfigButton.Text = "配置数据库"
        Me.DatabaseConfigButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ManageRadioButton)
        Me.GroupBox1.Controls.Add(Me.SupplierRadioButton)
        Me.GroupBox1.Controls.Add(Me.SellerRadioButton)
        Me.GroupBox1.Controls.Add(Me.UserRadioButton)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 58)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(286, 35)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "用户类型"
        '
        'ManageRadioButton
        '
        Me.ManageRadioButton.AutoSize = True
        Me.ManageRadioButton.Location = New System.Drawing.Point(208, 13)
        Me.ManageRadioButton.Name = "ManageRadioButton"
        Me.ManageRadioButton.Size = New System.Drawing.Size(59, 16)
        Me.ManageRadioButton.TabIndex = 3
        Me.ManageRadioButton.TabStop = True
        Me.ManageRadioButton.Text = "管理员"
        Me.ManageRadioButton.UseVisualStyleBackColor = True
        '
        'SupplierRadioButton
        '
        Me.SupplierRadioButton.AutoSize = True
        Me.SupplierRadioButton.Location = New System.Drawing.Point(140, 13)
        Me.SupplierRadioButton.Name = "SupplierRadioButton"
        Me.SupplierRadioButton.Size = New System.Drawing.Size(59, 16)
        Me.SupplierRadioButton.TabIndex = 2
        Me.SupplierRadioButton.TabStop = True
        Me.SupplierRadioButton.Text = "供应商"
        Me.SupplierRadioButton.UseVisualStyleBackColor = True
        '
        'SellerRadioButton
        '
        Me.SellerRadioButton.AutoSize = True
        Me.SellerRadioButton.Location = New System.Drawing.Point(75, 13)
        Me.SellerRadioButton.Name = "SellerRadioButton"
        Me.SellerRadioButton.Size = New System.Drawing.Size(59, 16)
        Me.SellerRadioButton.TabIndex = 1
        Me.SellerRadioButton.TabStop = True
        Me.SellerRadioButton.Text = "代理商"
        Me.SellerRadioButton.UseVisualStyleBackColor = True
        '
        'UserRadioButton
        '
        Me.UserRadioButton.AutoSize = True
        Me.UserRadioButton.Location = New System.Drawing.Point(22, 13)
        Me.UserRadioButton.Name = "UserRadioButton"
        Me.UserRadioButton.Size = New System.Drawing.Size(47, 16)
        Me.UserRadioButton.TabIndex = 0
        Me.UserRadioButton.TabStop = True
        Me.UserRadioButton.Text = "用户"
        Me.UserRadioButton.UseVisualStyleBackColor = True
        '
        'InfoLabel
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Location = New System.Drawing.Point(25, 169)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(227, 12)
        Me.InfoLabel.TabIndex = 10
        Me.InfoLabel.Text = "默认管理用户名为：admin 默认密码为123"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(202, 232)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(74, 18)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "XmlTest"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.LoginBG
        Me.PictureBox1.Location = New System.Drawing.Point(-3, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(338, 54)
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(246, 201)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "软件信息>>"
        '
        'ConfigDatabaseLabel
        '
        Me.ConfigDatabaseLabel.AutoSize = True
        Me.ConfigDatabaseLabel.Location = New System.Drawing.Point(246, 186)
        Me.ConfigDatabaseLabel.Name = "ConfigDatabaseLabel"
        Me.ConfigDatabaseLabel.Size = New System.Drawing.Size(65, 12)
        Me.ConfigDatabaseLabel.TabIndex = 16
        Me.ConfigDatabaseLabel.Text = "数据库配置"
        '
        'RegisterLabel
        '
        Me.RegisterLabel.AutoSize = True
        Me.RegisterLabel.Location = New System.Drawing.Point(268, 169)
        Me.RegisterLabel.Name = "RegisterLabel"
        Me.RegisterLabel.Size = New System.Drawing.Size(41, 12)
        Me.RegisterLabel.TabIndex = 17
        Me.RegisterLabel.Text = "注册>>"
        '
        'Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(321, 217)
        Me.Controls.Add(Me.RegisterLabel)
        Me.Controls.Add(Me.ConfigDatabaseLabel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DatabaseConfigButton)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.CreateTableButton)
        Me.Controls.Add(Me.DatabaseRevertButton)
        Me.Controls.Add(Me.LoginButton)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Login"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "登录框"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LoginButton As System.Windows.Forms.Button
    Friend WithEvents DatabaseRevertButton As System.Windows.Forms.Button
    Friend WithEvents CreateTableButton As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents DatabaseConfigButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ManageRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SupplierRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SellerRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents UserRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ConfigDatabaseLabel As System.Windows.Forms.Label
    Friend WithEvents RegisterLabel As System.Windows.Forms.Label

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatabaseConfig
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
        Me.DatabaseAddressLabel = New System.Windows.Forms.Label()
        Me.DatabaseAddressTextBox = New System.Windows.Forms.TextBox()
        Me.TestConnectButton = New System.Windows.Forms.Button()
        Me.DatabaseNameTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DatabaseUserTextBox = New System.Windows.Forms.TextBox()
        Me.DatabaseUserLabel = New System.Windows.Forms.Label()
        Me.DatabasePasswordTextBox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CreateDatabaseButton = New System.Windows.Forms.Button()
        Me.CreateTableButton = New System.Windows.Forms.Button()
        Me.DataBaseAddressInfoLabel = New System.Windows.Forms.Label()
        Me.DataBaseNameInfoLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'DatabaseAddressLabel
        '
        Me.DatabaseAddressLabel.AutoSize = True
        Me.DatabaseAddressLabel.Location = New System.Drawing.Point(59, 55)
        Me.DatabaseAddressLabel.Name = "DatabaseAddressLabel"
        Me.DatabaseAddressLabel.Size = New System.Drawing.Size(77, 12)
        Me.DatabaseAddressLabel.TabIndex = 0
        Me.DatabaseAddressLabel.Text = "数据库地址："
        '
        'DatabaseAddressTextBox
        '
        Me.DatabaseAddressTextBox.Location = New System.Drawing.Point(142, 52)
        Me.DatabaseAddressTextBox.Name = "DatabaseAddressTextBox"
        Me.DatabaseAddressTextBox.Size = New System.Drawing.Size(172, 21)
        Me.DatabaseAddressTextBox.TabIndex = 11
        '
        'TestConnectButton
        '
        Me.TestConnectButton.Location = New System.Drawing.Point(131, 243)
        Me.TestConnectButton.Name = "TestConnectButton"
        Me.TestConnectButton.Size = New System.Drawing.Size(82, 35)
        Me.TestConnectButton.TabIndex = 21
        Me.TestConnectButton.Text = "测试连接"
        Me.TestConnectButton.UseVisualStyleBackColor = True
        '
        'DatabaseNameTextBox
        '
        Me.DatabaseNameTextBox.Location = New System.Drawing.Point(142, 98)
        Me.DatabaseNameTextBox.Name = "DatabaseNameTextBox"
        Me.DatabaseNameTextBox.Size = New System.Drawing.Size(172, 21)
        Me.DatabaseNameTextBox.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(59, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "数据库名称："
        '
        'DatabaseUserTextBox
        '
        Me.DatabaseUserTextBox.Location = New System.Drawing.Point(142, 149)
        Me.DatabaseUserTextBox.Name = "DatabaseUserTextBox"
        Me.DatabaseUserTextBox.Size = New System.Drawing.Size(172, 21)
        Me.DatabaseUserTextBox.TabIndex = 13
        '
        'DatabaseUserLabel
        '
        Me.DatabaseUserLabel.AutoSize = True
        Me.DatabaseUserLabel.Location = New System.Drawing.Point(59, 152)
        Me.DatabaseUserLabel.Name = "DatabaseUserLabel"
        Me.DatabaseUserLabel.Size = New System.Drawing.Size(77, 12)
        Me.DatabaseUserLabel.TabIndex = 5
        Me.DatabaseUserLabel.Text = "数据库用户："
        '
        'DatabasePasswordTextBox
        '
        Me.DatabasePasswordTextBox.Location = New System.Drawing.Point(142, 180)
        Me.DatabasePasswordTextBox.Name = "DatabasePasswordTextBox"
        Me.DatabasePasswordTextBox.Size = New System.Drawing.Size(172, 21)
        Me.DatabasePasswordTextBox.TabIndex = 14
        Me.DatabasePasswordTextBox.UseSystemPasswordChar = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(59, 183)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "数据库密码："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(59, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "数据库配置状态"
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(220, 243)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(82, 35)
        Me.SaveButton.TabIndex = 22
        Me.SaveButton.Text = "保存配置"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'CreateDatabaseButton
        '
        Me.CreateDatabaseButton.Location = New System.Drawing.Point(12, 278)
        Me.CreateDatabaseButton.Name = "CreateDatabaseButton"
        Me.CreateDatabaseButton.Size = New System.Drawing.Size(171, 35)
        Me.CreateDatabaseButton.TabIndex = 11
        Me.CreateDatabaseButton.Text = "创建数据库及表"
        Me.CreateDatabaseButton.UseVisualStyleBackColor = True
        '
        'CreateTableButton
        '
        Me.CreateTableButton.Location = New System.Drawing.Point(299, 278)
        Me.CreateTableButton.Name = "CreateTableButton"
        Me.CreateTableButton.Size = New System.Drawing.Size(100, 34)
        Me.CreateTableButton.TabIndex = 12
        Me.CreateTableButton.Text = "创建表"
        Me.CreateTableButton.UseVisualStyleBackColor = True
        '
        'DataBaseAddressInfoLabel
        '
        Me.DataBaseAddressInfoLabel.AutoSize = True
        Me.DataBaseAddressInfoLabel.Location = New System.Drawing.Point(137, 75)
        Me.DataBaseAddressInfoLabel.Name = "DataBaseAddressInfoLabel"
        Me.DataBaseAddressInfoLabel.Size = New System.Drawing.Size(167, 12)
        Me.DataBaseAddressInfoLabel.TabIndex = 13
        Me.DataBaseAddressInfoLabel.Text = "(数据库所在地址，以""\""结尾)"
        '
        'DataBaseNameInfoLabel
        '
        Me.DataBaseNameInfoLabel.AutoSize = True
        Me.DataBaseNameInfoLabel.Location = New System.Drawing.Point(136, 122)
        Me.DataBaseNameInfoLabel.Name = "DataBaseNameInfoLabel"
        Me.DataBaseNameInfoLabel.Size = New System.Drawing.Size(161, 12)
        Me.DataBaseNameInfoLabel.TabIndex = 14
        Me.DataBaseNameInfoLabel.Text = "(数据库文件名，不用带后辍)"
        '
        'DatabaseConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(411, 312)
        Me.Controls.Add(Me.DataBaseNameInfoLabel)
        Me.Controls.Add(Me.DataBaseAddressInfoLabel)
        Me.Controls.Add(Me.CreateTableButton)
        Me.Controls.Add(Me.CreateDatabaseButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DatabasePasswordTextBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DatabaseUserTextBox)
        Me.Controls.Add(Me.DatabaseUserLabel)
        Me.Controls.Add(Me.DatabaseNameTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TestConnectButton)
        Me.Controls.Add(Me.DatabaseAddressTextBox)
        Me.Controls.Add(Me.DatabaseAddressLabel)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Name = "DatabaseConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DatabaseConfig"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DatabaseAddressLabel As System.Windows.Forms.Label
    Friend WithEvents DatabaseAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TestConnectButton As System.Windows.Forms.Button
    Friend WithEvents DatabaseNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DatabaseUserTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DatabaseUserLabel As System.Windows.Forms.Label
    Friend WithEvents DatabasePasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CreateDatabaseButton As System.Windows.Forms.Button
    Friend WithEvents CreateTableButton As System.Windows.Forms.Button
    Friend WithEvents DataBaseAddressInfoLabel As System.Windows.Forms.Label
    Friend WithEvents DataBaseNameInfoLabel As System.Windows.Forms.Label
End Class

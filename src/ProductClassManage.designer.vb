<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductClassManage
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ClassNameLabel = New System.Windows.Forms.Label()
        Me.ParentIDTextBox = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ParentIDSetCheckBox = New System.Windows.Forms.CheckBox()
        Me.ClassComboBox = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ClassIDTextBox = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.InOrderTextBox = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ClassDescribeTextBox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ClassSubmitButton = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ClassNameTextBox = New System.Windows.Forms.TextBox()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.ClassTreeView = New System.Windows.Forms.TreeView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(253, 417)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(137, 12)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "(设置后不选则作为主类)"
        '
        'ClassNameLabel
        '
        Me.ClassNameLabel.AutoSize = True
        Me.ClassNameLabel.Location = New System.Drawing.Point(253, 323)
        Me.ClassNameLabel.Name = "ClassNameLabel"
        Me.ClassNameLabel.Size = New System.Drawing.Size(29, 12)
        Me.ClassNameLabel.TabIndex = 61
        Me.ClassNameLabel.Text = "未选"
        '
        'ParentIDTextBox
        '
        Me.ParentIDTextBox.Location = New System.Drawing.Point(638, 315)
        Me.ParentIDTextBox.Name = "ParentIDTextBox"
        Me.ParentIDTextBox.ReadOnly = True
        Me.ParentIDTextBox.Size = New System.Drawing.Size(40, 21)
        Me.ParentIDTextBox.TabIndex = 62
        Me.ParentIDTextBox.Text = "0"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(565, 323)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 12)
        Me.Label14.TabIndex = 61
        Me.Label14.Text = "所属类别ID："
        '
        'ParentIDSetCheckBox
        '
        Me.ParentIDSetCheckBox.AutoSize = True
        Me.ParentIDSetCheckBox.Location = New System.Drawing.Point(567, 397)
        Me.ParentIDSetCheckBox.Name = "ParentIDSetCheckBox"
        Me.ParentIDSetCheckBox.Size = New System.Drawing.Size(96, 16)
        Me.ParentIDSetCheckBox.TabIndex = 67
        Me.ParentIDSetCheckBox.Text = "设置所属分类"
        Me.ParentIDSetCheckBox.UseVisualStyleBackColor = True
        '
        'ClassComboBox
        '
        Me.ClassComboBox.DropDownHeight = 500
        Me.ClassComboBox.FormattingEnabled = True
        Me.ClassComboBox.IntegralHeight = False
        Me.ClassComboBox.Location = New System.Drawing.Point(255, 394)
        Me.ClassComboBox.Name = "ClassComboBox"
        Me.ClassComboBox.Size = New System.Drawing.Size(296, 20)
        Me.ClassComboBox.TabIndex = 66
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(184, 397)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 12)
        Me.Label11.TabIndex = 59
        Me.Label11.Text = "所属类别："
        '
        'ClassIDTextBox
        '
        Me.ClassIDTextBox.Location = New System.Drawing.Point(255, 342)
        Me.ClassIDTextBox.Name = "ClassIDTextBox"
        Me.ClassIDTextBox.ReadOnly = True
        Me.ClassIDTextBox.Size = New System.Drawing.Size(50, 21)
        Me.ClassIDTextBox.TabIndex = 64
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(194, 345)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 57
        Me.Label7.Text = "类别ID："
        '
        'InOrderTextBox
        '
        Me.InOrderTextBox.Location = New System.Drawing.Point(255, 441)
        Me.InOrderTextBox.Name = "InOrderTextBox"
        Me.InOrderTextBox.Size = New System.Drawing.Size(76, 21)
        Me.InOrderTextBox.TabIndex = 68
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(206, 444)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 55
        Me.Label5.Text = "排序："
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(170, 323)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 12)
        Me.Label8.TabIndex = 54
        Me.Label8.Text = "当前选项为："
        '
        'ClassDescribeTextBox
        '
        Me.ClassDescribeTextBox.Location = New System.Drawing.Point(255, 471)
        Me.ClassDescribeTextBox.Multiline = True
        Me.ClassDescribeTextBox.Name = "ClassDescribeTextBox"
        Me.ClassDescribeTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ClassDescribeTextBox.Size = New System.Drawing.Size(296, 58)
        Me.ClassDescribeTextBox.TabIndex = 69
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(182, 474)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "类别描述："
        '
        'ClassSubmitButton
        '
        Me.ClassSubmitButton.Enabled = False
        Me.ClassSubmitButton.Location = New System.Drawing.Point(255, 532)
        Me.ClassSubmitButton.Name = "ClassSubmitButton"
        Me.ClassSubmitButton.Size = New System.Drawing.Size(150, 30)
        Me.ClassSubmitButton.TabIndex = 71
        Me.ClassSubmitButton.Text = "确认提交"
        Me.ClassSubmitButton.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(184, 371)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.TabIndex = 50
        Me.Label10.Text = "类别名称："
        '
        'ClassNameTextBox
        '
        Me.ClassNameTextBox.Location = New System.Drawing.Point(255, 368)
        Me.ClassNameTextBox.Name = "ClassNameTextBox"
        Me.ClassNameTextBox.Size = New System.Drawing.Size(296, 21)
        Me.ClassNameTextBox.TabIndex = 65
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(494, 260)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(133, 37)
        Me.DeleteButton.TabIndex = 47
        Me.DeleteButton.Text = "删除"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'EditButton
        '
        Me.EditButton.Location = New System.Drawing.Point(311, 260)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(133, 37)
        Me.EditButton.TabIndex = 46
        Me.EditButton.Text = "修改"
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(138, 260)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(133, 37)
        Me.AddButton.TabIndex = 45
        Me.AddButton.Text = "添加"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'ClassTreeView
        '
        Me.ClassTreeView.Location = New System.Drawing.Point(138, 12)
        Me.ClassTreeView.Name = "ClassTreeView"
        Me.ClassTreeView.Size = New System.Drawing.Size(613, 242)
        Me.ClassTreeView.TabIndex = 44
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(64, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "分类表"
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(424, 532)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Size = New System.Drawing.Size(66, 30)
        Me.ResetButton.TabIndex = 72
        Me.ResetButton.Text = "重置"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'ProductClassManage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.ResetButton)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ClassNameLabel)
        Me.Controls.Add(Me.ParentIDTextBox)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.ParentIDSetCheckBox)
        Me.Controls.Add(Me.ClassComboBox)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ClassIDTextBox)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.InOrderTextBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ClassDescribeTextBox)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ClassSubmitButton)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ClassNameTextBox)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.ClassTreeView)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ProductClassManage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ProductClassManage"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ClassNameLabel As System.Windows.Forms.Label
    Friend WithEvents ParentIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ParentIDSetCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ClassComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ClassIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents InOrderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ClassDescribeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ClassSubmitButton As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ClassNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents ClassTreeView As System.Windows.Forms.TreeView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ResetButton As System.Windows.Forms.Button
End Class

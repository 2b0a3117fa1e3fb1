<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductInMsgbox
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SubmitButton = New System.Windows.Forms.Button
        Me.PriceInTextBox = New System.Windows.Forms.TextBox
        Me.InNumTextBox = New System.Windows.Forms.TextBox
        Me.CancleButton = New System.Windows.Forms.Button
        Me.NameLabel = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ProductUnitLabel = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.DescribeTextBox = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'SubmitButton
        '
        Me.SubmitButton.Location = New System.Drawing.Point(38, 109)
        Me.SubmitButton.Name = "SubmitButton"
        Me.SubmitButton.Size = New System.Drawing.Size(65, 25)
        Me.SubmitButton.TabIndex = 0
        Me.SubmitButton.Text = "确认"
        Me.SubmitButton.UseVisualStyleBackColor = True
        '
        'PriceInTextBox
        '
        Me.PriceInTextBox.Location = New System.Drawing.Point(91, 29)
        Me.PriceInTextBox.Name = "PriceInTextBox"
        Me.PriceInTextBox.Size = New System.Drawing.Size(68, 21)
        Me.PriceInTextBox.TabIndex = 1
        '
        'InNumTextBox
        '
        Me.InNumTextBox.Location = New System.Drawing.Point(91, 58)
        Me.InNumTextBox.Name = "InNumTextBox"
        Me.InNumTextBox.Size = New System.Drawing.Size(68, 21)
        Me.InNumTextBox.TabIndex = 2
        '
        'CancleButton
        '
        Me.CancleButton.Location = New System.Drawing.Point(109, 109)
        Me.CancleButton.Name = "CancleButton"
        Me.CancleButton.Size = New System.Drawing.Size(67, 25)
        Me.CancleButton.TabIndex = 3
        Me.CancleButton.Text = "取消"
        Me.CancleButton.UseVisualStyleBackColor = True
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(89, 9)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(29, 12)
        Me.NameLabel.TabIndex = 4
        Me.NameLabel.Text = "Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "入库数量："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "入库价格："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "商品名称："
        '
        'ProductUnitLabel
        '
        Me.ProductUnitLabel.AutoSize = True
        Me.ProductUnitLabel.Location = New System.Drawing.Point(164, 63)
        Me.ProductUnitLabel.Name = "ProductUnitLabel"
        Me.ProductUnitLabel.Size = New System.Drawing.Size(29, 12)
        Me.ProductUnitLabel.TabIndex = 8
        Me.ProductUnitLabel.Text = "Uint"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "备注："
        '
        'DescribeTextBox
        '
        Me.DescribeTextBox.BackColor = System.Drawing.SystemColors.MenuBar
        Me.DescribeTextBox.Location = New System.Drawing.Point(61, 85)
        Me.DescribeTextBox.Name = "DescribeTextBox"
        Me.DescribeTextBox.Size = New System.Drawing.Size(153, 21)
        Me.DescribeTextBox.TabIndex = 11
        '
        'ProductInMsgbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(222, 135)
        Me.Controls.Add(Me.DescribeTextBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ProductUnitLabel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.CancleButton)
        Me.Controls.Add(Me.InNumTextBox)
        Me.Controls.Add(Me.PriceInTextBox)
        Me.Controls.Add(Me.SubmitButton)
        Me.Name = "ProductInMsgbox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ProductInMsgbox"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SubmitButton As System.Windows.Forms.Button
    Friend WithEvents PriceInTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InNumTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CancleButton As System.Windows.Forms.Button
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProductUnitLabel As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DescribeTextBox As System.Windows.Forms.TextBox
End Class

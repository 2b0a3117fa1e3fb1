<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MoneyCountForm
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MoneyCountTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.InPutMoneyTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MoneyResultTextBox = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MoneyCountLabel = New System.Windows.Forms.Label()
        Me.InPutMoneyLabel = New System.Windows.Forms.Label()
        Me.MoneyResultLabel = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.MoneyCountOKButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(66, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "价格合计："
        '
        'MoneyCountTextBox
        '
        Me.MoneyCountTextBox.Location = New System.Drawing.Point(142, 31)
        Me.MoneyCountTextBox.Name = "MoneyCountTextBox"
        Me.MoneyCountTextBox.Size = New System.Drawing.Size(286, 21)
        Me.MoneyCountTextBox.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(66, 127)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "输入金额："
        '
        'InPutMoneyTextBox
        '
        Me.InPutMoneyTextBox.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.InPutMoneyTextBox.Location = New System.Drawing.Point(142, 123)
        Me.InPutMoneyTextBox.Name = "InPutMoneyTextBox"
        Me.InPutMoneyTextBox.Size = New System.Drawing.Size(286, 21)
        Me.InPutMoneyTextBox.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(66, 218)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "结算金额："
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(263, 288)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(74, 34)
        Me.CloseButton.TabIndex = 5
        Me.CloseButton.Text = "关闭"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(42, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "价格合计大写："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(42, 153)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "输入金额大写："
        '
        'MoneyResultTextBox
        '
        Me.MoneyResultTextBox.Location = New System.Drawing.Point(142, 214)
        Me.MoneyResultTextBox.Name = "MoneyResultTextBox"
        Me.MoneyResultTextBox.Size = New System.Drawing.Size(286, 21)
        Me.MoneyResultTextBox.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(42, 249)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 12)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "结算金额大写："
        '
        'MoneyCountLabel
        '
        Me.MoneyCountLabel.AutoSize = True
        Me.MoneyCountLabel.Location = New System.Drawing.Point(142, 64)
        Me.MoneyCountLabel.Name = "MoneyCountLabel"
        Me.MoneyCountLabel.Size = New System.Drawing.Size(17, 12)
        Me.MoneyCountLabel.TabIndex = 10
        Me.MoneyCountLabel.Text = "零"
        '
        'InPutMoneyLabel
        '
        Me.InPutMoneyLabel.AutoSize = True
        Me.InPutMoneyLabel.Location = New System.Drawing.Point(142, 153)
        Me.InPutMoneyLabel.Name = "InPutMoneyLabel"
        Me.InPutMoneyLabel.Size = New System.Drawing.Size(17, 12)
        Me.InPutMoneyLabel.TabIndex = 11
        Me.InPutMoneyLabel.Text = "零"
        '
        'MoneyResultLabel
        '
        Me.MoneyResultLabel.AutoSize = True
        Me.MoneyResultLabel.Location = New System.Drawing.Point(142, 249)
        Me.MoneyResultLabel.Name = "MoneyResultLabel"
        Me.MoneyResultLabel.Size = New System.Drawing.Size(17, 12)
        Me.MoneyResultLabel.TabIndex = 12
        Me.MoneyResultLabel.Text = "零"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(158, 333)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(203, 12)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "小提示：按ESC键可快捷关闭本窗口。"
        '
        'MoneyCountOKButton
        '
        Me.MoneyCountOKButton.Location = New System.Drawing.Point(160, 288)
        Me.MoneyCountOKButton.Name = "MoneyCountOKButton"
        Me.MoneyCountOKButton.Size = New System.Drawing.Size(84, 33)
        Me.MoneyCountOKButton.TabIndex = 14
        Me.MoneyCountOKButton.Text = "确定结算"
        Me.MoneyCountOKButton.UseVisualStyleBackColor = True
        '
        'MoneyCountForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 366)
        Me.Controls.Add(Me.MoneyCountOKButton)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.MoneyResultLabel)
        Me.Controls.Add(Me.InPutMoneyLabel)
        Me.Controls.Add(Me.MoneyCountLabel)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.MoneyResultTextBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.InPutMoneyTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MoneyCountTextBox)
        Me.Controls.Add(Me.Label1)
        Me.Name = "MoneyCountForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "InPutMoney"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MoneyCountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents InPutMoneyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MoneyResultTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MoneyCountLabel As System.Windows.Forms.Label
    Friend WithEvents InPutMoneyLabel As System.Windows.Forms.Label
    Friend WithEvents MoneyResultLabel As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MoneyCountOKButton As System.Windows.Forms.Button
End Class

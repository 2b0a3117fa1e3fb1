<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegisterInfo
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
        Me.MachineCodeTextBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.RegisterCodeTextBox = New System.Windows.Forms.TextBox
        Me.RegisterButton = New System.Windows.Forms.Button
        Me.TryButton = New System.Windows.Forms.Button
        Me.RegisterInfoLabel = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'MachineCodeTextBox
        '
        Me.MachineCodeTextBox.Location = New System.Drawing.Point(163, 128)
        Me.MachineCodeTextBox.Name = "MachineCodeTextBox"
        Me.MachineCodeTextBox.Size = New System.Drawing.Size(125, 21)
        Me.MachineCodeTextBox.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(104, 133)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "本机码："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(104, 165)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "注册码："
        '
        'RegisterCodeTextBox
        '
        Me.RegisterCodeTextBox.Location = New System.Drawing.Point(163, 160)
        Me.RegisterCodeTextBox.Name = "RegisterCodeTextBox"
        Me.RegisterCodeTextBox.Size = New System.Drawing.Size(125, 21)
        Me.RegisterCodeTextBox.TabIndex = 2
        '
        'RegisterButton
        '
        Me.RegisterButton.Location = New System.Drawing.Point(83, 198)
        Me.RegisterButton.Name = "RegisterButton"
        Me.RegisterButton.Size = New System.Drawing.Size(106, 31)
        Me.RegisterButton.TabIndex = 4
        Me.RegisterButton.Text = "注册"
        Me.RegisterButton.UseVisualStyleBackColor = True
        '
        'TryButton
        '
        Me.TryButton.Location = New System.Drawing.Point(195, 198)
        Me.TryButton.Name = "TryButton"
        Me.TryButton.Size = New System.Drawing.Size(116, 31)
        Me.TryButton.TabIndex = 5
        Me.TryButton.Text = "取消"
        Me.TryButton.UseVisualStyleBackColor = True
        '
        'RegisterInfoLabel
        '
        Me.RegisterInfoLabel.AutoSize = True
        Me.RegisterInfoLabel.Location = New System.Drawing.Point(28, 9)
        Me.RegisterInfoLabel.Name = "RegisterInfoLabel"
        Me.RegisterInfoLabel.Size = New System.Drawing.Size(53, 12)
        Me.RegisterInfoLabel.TabIndex = 6
        Me.RegisterInfoLabel.Text = "软件信息"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(28, 79)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(179, 12)
        Me.LinkLabel1.TabIndex = 7
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "示例科技(www.zalmelia.example)"
        '
        'RegisterInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 266)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.RegisterInfoLabel)
        Me.Controls.Add(Me.TryButton)
        Me.Controls.Add(Me.RegisterButton)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RegisterCodeTextBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MachineCodeTextBox)
        Me.Name = "RegisterInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "RegisterInfo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MachineCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RegisterCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RegisterButton As System.Windows.Forms.Button
    Friend WithEvents TryButton As System.Windows.Forms.Button
    Friend WithEvents RegisterInfoLabel As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LockScreen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.InputPasswordNoteLabel = New System.Windows.Forms.Label()
        Me.LockPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.LockPasswordButton = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Location = New System.Drawing.Point(137, 85)
        Me.NoteLabel.Name = "NoteLabel"
        Me.NoteLabel.Size = New System.Drawing.Size(203, 12)
        Me.NoteLabel.TabIndex = 0
        Me.NoteLabel.Text = "程序已锁，可同时按下Alt+L键解锁。"
        '
        'InputPasswordNoteLabel
        '
        Me.InputPasswordNoteLabel.AutoSize = True
        Me.InputPasswordNoteLabel.Location = New System.Drawing.Point(75, 114)
        Me.InputPasswordNoteLabel.Name = "InputPasswordNoteLabel"
        Me.InputPasswordNoteLabel.Size = New System.Drawing.Size(101, 12)
        Me.InputPasswordNoteLabel.TabIndex = 1
        Me.InputPasswordNoteLabel.Text = "靖输入密码解锁："
        '
        'LockPasswordTextBox
        '
        Me.LockPasswordTextBox.Location = New System.Drawing.Point(182, 109)
        Me.LockPasswordTextBox.Name = "LockPasswordTextBox"
        Me.LockPasswordTextBox.Size = New System.Drawing.Size(100, 21)
        Me.LockPasswordTextBox.TabIndex = 2
        Me.LockPasswordTextBox.UseSystemPasswordChar = True
        '
        'LockPasswordButton
        '
        Me.LockPasswordButton.Location = New System.Drawing.Point(300, 109)
        Me.LockPasswordButton.Name = "LockPasswordButton"
        Me.LockPasswordButton.Size = New System.Drawing.Size(75, 23)
        Me.LockPasswordButton.TabIndex = 3
        Me.LockPasswordButton.Text = "确定"
        Me.LockPasswordButton.UseVisualStyleBackColor = True
        '
        'LockSreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.ClientSize = New System.Drawing.Size(492, 216)
        Me.Controls.Add(Me.LockPasswordButton)
        Me.Controls.Add(Me.LockPasswordTextBox)
        Me.Controls.Add(Me.InputPasswordNoteLabel)
        Me.Controls.Add(Me.NoteLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LockSreen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "LockSreen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents InputPasswordNoteLabel As System.Windows.Forms.Label
    Friend WithEvents LockPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LockPasswordButton As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class

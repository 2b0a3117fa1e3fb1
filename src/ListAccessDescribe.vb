' A fixed-size dialog that shows the current note in a text box when it loads and writes the
' edited text back to Modcon only when the submit button is clicked. The constructor builds the
' three controls in code. Load fills the box from Modcon.ListAccessDescribe, and
' SubmitButton_Click stores the text, then sets the flag before closing. Escape and the cancel
' button close the form without touching Modcon. The flag is only ever set here and never cleared.
Namespace Dialogs
    ''' <summary>
    ''' Edits a list's note (库单备注) for the record forms, which open it as
    ''' My.Forms.ListAccessDescribe. The text goes in and comes back through
    ''' Modcon.ListAccessDescribe; only OK sets Modcon.IsListAccessDescribe, cancel leaves it False.
    ''' It sits in a nested namespace because the bare name means Modcon's String in other files.
    ''' </summary>
    Public Class ListAccessDescribe
        Inherits System.Windows.Forms.Form

        Friend WithEvents DescribeTextBox As System.Windows.Forms.TextBox
        Friend WithEvents SubmitButton As System.Windows.Forms.Button
        Friend WithEvents CancleButton As System.Windows.Forms.Button

        Public Sub New()
            Me.DescribeTextBox = New System.Windows.Forms.TextBox()
            Me.SubmitButton = New System.Windows.Forms.Button()
            Me.CancleButton = New System.Windows.Forms.Button()
            Me.SuspendLayout()
            '
            'DescribeTextBox
            '
            Me.DescribeTextBox.Location = New System.Drawing.Point(20, 20)
            ' MaxLength limits only what the user types or pastes. A longer note assigned in Load
            ' is shown whole, and it is saved whole if OK is pressed.
            Me.DescribeTextBox.MaxLength = 50
            Me.DescribeTextBox.Name = "DescribeTextBox"
            Me.DescribeTextBox.Size = New System.Drawing.Size(300, 21)
            Me.DescribeTextBox.TabIndex = 0
            '
            'SubmitButton
            '
            Me.SubmitButton.Location = New System.Drawing.Point(90, 55)
            Me.SubmitButton.Name = "SubmitButton"
            Me.SubmitButton.Size = New System.Drawing.Size(65, 25)
            Me.SubmitButton.TabIndex = 1
            Me.SubmitButton.Text = "确认"
            Me.SubmitButton.UseVisualStyleBackColor = True
            '
            'CancleButton
            '
            Me.CancleButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.CancleButton.Location = New System.Drawing.Point(180, 55)
            Me.CancleButton.Name = "CancleButton"
            Me.CancleButton.Size = New System.Drawing.Size(65, 25)
            Me.CancleButton.TabIndex = 2
            Me.CancleButton.Text = "取消"
            Me.CancleButton.UseVisualStyleBackColor = True
            '
            'ListAccessDescribe
            '
            Me.AcceptButton = Me.SubmitButton
            Me.CancelButton = Me.CancleButton
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(340, 95)
            Me.Controls.Add(Me.DescribeTextBox)
            Me.Controls.Add(Me.SubmitButton)
            Me.Controls.Add(Me.CancleButton)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "ListAccessDescribe"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "库单备注"
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Sub

        '每次打开都显示当前备注
        Private Sub ListAccessDescribe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' If the icon file is missing or unreadable, this constructor throws and Load stops
            ' before the text box is filled.
            Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\ZalmeLia.ico")
            DescribeTextBox.Text = Modcon.ListAccessDescribe
        End Sub

        '确认：写回备注并置标志
        Private Sub SubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitButton.Click
            ' The text is stored before the flag is set, so a caller that sees the flag also finds
            ' the new note.
            Modcon.ListAccessDescribe = DescribeTextBox.Text
            Modcon.IsListAccessDescribe = True
            ' DialogResult is not set on this path, so the caller learns that OK was pressed from
            ' IsListAccessDescribe, not from the dialog's result.
            Me.Close()
        End Sub
    End Class
End Namespace

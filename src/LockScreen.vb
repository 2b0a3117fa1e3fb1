' Locks the application behind a form that is dismissed either with Alt+L or with a stored
' password, depending on whether a password is set and RoleCheck(UserLevel, "EditConfig") passes.
' Load picks the mode by showing or hiding the password controls, and FormClosing reads the
' button's visibility to block user closes until PasswordUnlocked is set. Wrong entries count down
' the shared TryUnLockLockScreenNum; once it drops below zero, Timer1 disables the button for 60
' seconds, ticking TryUnLockLockWrongWaitTime, then restores five attempts.
Imports System.Drawing.Bitmap

Public Class LockScreen

    ''' <summary>
    ''' Set only after a correct password so the following Me.Close is not cancelled; Load resets it
    ''' so a reused form starts locked.
    ''' </summary>
    Private PasswordUnlocked As Boolean = False

    Private Sub LockSreen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The password box shows only when Load found that a password is needed.
        If e.CloseReason = CloseReason.UserClosing And Not PasswordUnlocked And LockPasswordButton.Visible Then
            ' Me.Close from code also reports UserClosing, which is why the password path sets
            ' PasswordUnlocked first, while the Alt+L path passes because the button is hidden.
            e.Cancel = True
        End If
    End Sub

    Private Sub LockSreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        PasswordUnlocked = False
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf
        Me.Icon = New Icon(Application.StartupPath & "\" & "ZalmeLia.ico")
        Me.Text = "系统锁定 -" & SoftInfo
        Me.LockPasswordTextBox.Text = ""

        ' Or evaluates every operand, so RoleCheck runs even when no password is set.
        If LockScreenPassword = "" Or LockScreenPassword Is Nothing Or RoleCheck(UserLevel, "EditConfig") = False Then
            Me.InputPasswordNoteLabel.Visible = False
            Me.LockPasswordTextBox.Visible = False
            Me.LockPasswordButton.Visible = False
            Me.NoteLabel.Text = "程序已锁，可同时按下Alt+L键解锁。"
        Else
            Me.InputPasswordNoteLabel.Visible = True
            Me.LockPasswordTextBox.Visible = True
            Me.LockPasswordButton.Visible = True
            Me.NoteLabel.Text = "程序已锁，请输入解锁密码解锁。提示：" & LockScreenPasswordNote
            ' The message shows the count before decrementing, so six wrong entries are allowed:
            ' 5,4,3,2,1,0, then -1 triggers the wait.
            TryUnLockLockScreenNum = 5
        End If
    End Sub

    Private Sub LockSreen_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Same test as Load, so Alt+L works only when the password box is hidden.
        If LockScreenPassword = "" Or LockScreenPassword Is Nothing Or RoleCheck(UserLevel, "EditConfig") = False Then
            If e.Alt And e.KeyCode = Keys.L Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub LockPasswordButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LockPasswordButton.Click
        If LockScreenPassword = LockPasswordTextBox.Text Then
            LockPasswordTextBox.Text = ""
            Timer1.Enabled = False
            Timer1.Stop()
            PasswordUnlocked = True
            Me.Close()
        Else
            MsgBox("解锁密码错误，请重新输入！你还可以尝试" & TryUnLockLockScreenNum & "次。")
            TryUnLockLockScreenNum = TryUnLockLockScreenNum - 1
            LockPasswordTextBox.Text = ""
        End If

        ' Checked after either branch; after a correct password the counter is unchanged and the
        ' form is already closing.
        If TryUnLockLockScreenNum < 0 Then
            LockPasswordButton.Enabled = False
            TryUnLockLockWrongWaitTime = 60
            Me.NoteLabel.Text = "尝试解锁失败，请稍侯再试。还剩下 " & TryUnLockLockWrongWaitTime & " 秒."
            Timer1.Enabled = True
            Timer1.Interval = 1000
            Timer1.Start()
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' From 60 the label reaches 0 after 60 ticks, and the next tick re-enables the button.
        If TryUnLockLockWrongWaitTime <= 0 Then
            Me.NoteLabel.Text = "程序已锁，请输入解锁密码解锁。提示：" & LockScreenPasswordNote
            LockPasswordButton.Enabled = True
            TryUnLockLockScreenNum = 5
            Timer1.Enabled = False
            Timer1.Stop()
            Exit Sub
        End If

        TryUnLockLockWrongWaitTime = TryUnLockLockWrongWaitTime - 1
        Me.NoteLabel.Text = "尝试解锁失败，请稍侯再试。还剩下 " & TryUnLockLockWrongWaitTime & " 秒."
    End Sub
End Class

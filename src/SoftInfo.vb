Namespace Dialogs
    ''' <summary>
    ''' The about window (软件信息), opened as My.Forms.SoftInfo from Login and MainManage. It sits in
    ''' a nested namespace because the bare name SoftInfo means the String Modcon.SoftInfo in other
    ''' files. It opens before login too, so it reads only Modcon's variables, never the database.
    ''' </summary>
    Public Class SoftInfo
        Inherits System.Windows.Forms.Form

        Friend WithEvents InfoLabel As System.Windows.Forms.Label
        Friend WithEvents OKButton As System.Windows.Forms.Button

        Public Sub New()
            Me.InfoLabel = New System.Windows.Forms.Label()
            Me.OKButton = New System.Windows.Forms.Button()
            Me.SuspendLayout()
            '
            'InfoLabel
            '
            Me.InfoLabel.Location = New System.Drawing.Point(20, 20)
            Me.InfoLabel.Name = "InfoLabel"
            Me.InfoLabel.Size = New System.Drawing.Size(360, 110)
            '
            'OKButton
            '
            Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.OKButton.Location = New System.Drawing.Point(160, 140)
            Me.OKButton.Name = "OKButton"
            Me.OKButton.Size = New System.Drawing.Size(75, 25)
            Me.OKButton.Text = "确定"
            Me.OKButton.UseVisualStyleBackColor = True
            '
            'SoftInfo
            '
            Me.AcceptButton = Me.OKButton
            Me.CancelButton = Me.OKButton
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(400, 180)
            Me.Controls.Add(Me.InfoLabel)
            Me.Controls.Add(Me.OKButton)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "SoftInfo"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "软件信息"
            Me.ResumeLayout(False)
        End Sub

        Private Sub SoftInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\ZalmeLia.ico")
            Me.Text = "软件信息-" & Modcon.SoftInfo
            InfoLabel.Text = Modcon.SoftInfo & Chr(10) & Chr(10) & "版本：" & Modcon.SoftInfoVersion & Chr(10) & _
                "注册状态：" & IIf(Modcon.IsRegister, "已注册", "未注册") & Chr(10) & "机器码：" & Modcon.MachineCode
        End Sub
    End Class
End Namespace

''' <summary>
''' Modeless wait window that the SQL Server backup and restore show, with one DoEvents, around
''' their blocking call; the caller closes and disposes it. It does nothing else.
''' </summary>
Public Class frmWaiting
    Inherits System.Windows.Forms.Form

    Friend WithEvents WaitingLabel As System.Windows.Forms.Label

    Public Sub New()
        Me.WaitingLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'WaitingLabel
        '
        Me.WaitingLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WaitingLabel.Name = "WaitingLabel"
        Me.WaitingLabel.Text = "正在处理数据库，请稍候......"
        Me.WaitingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmWaiting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 80)
        Me.Controls.Add(Me.WaitingLabel)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmWaiting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "请稍候"
        Me.TopMost = True
        Me.ResumeLayout(False)
    End Sub
End Class

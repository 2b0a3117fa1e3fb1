' Changes the signed-in user's password after confirming the old one against the database. The
' click handler validates the three text boxes, finds the row matching UserID and the old
' password, then updates that row, using the Manager table with MD5(..., 16) values when UserName
' is "admin" and the UserMain table with values as entered otherwise. When IsConfig is False, it
' also sets the IsConfig entry in config.xml to "Yes" and closes the form.
Imports System.Data.OleDb
Imports System.Xml
Public Class PasswordManage

    Private Sub EditSubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditSubmitButton.Click
        ' Single quotes are refused because every value is spliced between single quotes in the
        ' SQL text built below.
        If InStr(OldPasswordTextBox.Text.Trim, "'") >= 1 Or InStr(NewPasswordTextBox.Text.Trim, "'") >= 1 Or InStr(NewPasswordTextBox2.Text.Trim, "'") >= 1 Then
            MsgBox("不要包含单引号!", MsgBoxStyle.Information, "警告")
            Exit Sub
        End If
        If NewPasswordTextBox.Text.Trim = "" Or NewPasswordTextBox.Text.Trim = Nothing Then
            MsgBox("新密码不能为空！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        If NewPasswordTextBox.Text.Trim <> NewPasswordTextBox2.Text.Trim Then
            MsgBox("新密码与确认密码不一致！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If

        Dim mSQLstr As String
        Dim RS As OleDbDataReader
        ' This branch must match the one before the update: the table and MD5 step used to check
        ' must also be used to store, or the stored value would not match this lookup next time.
        If UserName = "admin" Then
            mSQLstr = "select * From Manager where ID=" & InNumFormat(UserID) & " and UserPassWord='" & MD5(Trim(InStringFormat(OldPasswordTextBox.Text.Trim)), 16) & "'"
        Else
            mSQLstr = "select * From UserMain where ID=" & InNumFormat(UserID) & " and UserPassWord='" & InStringFormat(OldPasswordTextBox.Text.Trim) & "'"
        End If

        Dim mpDB As New ClassData
        If mpDB.OpenDB() Then
            RS = mpDB.GetDataReader(mSQLstr)
            ' A row here proves the old password. The reader is closed on both paths before the
            ' update reuses the same connection.
            If RS.Read Then
            Else
                MsgBox("旧密码不正确！", MsgBoxStyle.Information, "更改失败")
                RS.Close()
                mpDB.CloseDB()
                Exit Sub
            End If
            RS.Close()
            If UserName = "admin" Then
                mSQLstr = "update Manager set UserPassWord='" & MD5(InStringFormat(NewPasswordTextBox.Text.Trim), 16) & "' where ID=" & InNumFormat(UserID) & " "
            Else
                mSQLstr = "update UserMain set UserPassWord='" & InStringFormat(NewPasswordTextBox.Text.Trim) & "' where ID=" & InNumFormat(UserID) & " "
            End If

            ' The fields are cleared and the config step runs whether or not the update succeeded.
            If mpDB.ExecuteCommand(mSQLstr) Then
                MsgBox("SQL操作成功!")
            Else
                MsgBox("SQL操作失败!")
            End If
            mpDB.CloseDB()
            OldPasswordTextBox.Text = ""
            NewPasswordTextBox.Text = ""
            NewPasswordTextBox2.Text = ""
            If Not IsConfig Then
                Dim myxmlpath As String = Application.StartupPath & "\config.xml"
                Dim myxmldoc As New XmlDocument
                myxmldoc.XmlResolver = Nothing
                Dim xn As XmlNode
                Dim xnl As XmlNodeList
                If System.IO.File.Exists(myxmlpath) Then
                    myxmldoc.Load(myxmlpath)
                    ' Only direct children of the root Config element are searched. A missing root
                    ' makes SelectSingleNode return Nothing, and this line then throws.
                    xnl = myxmldoc.SelectSingleNode("Config").ChildNodes
                    For Each xn In xnl
                        If xn.Name = "IsConfig" Then
                            xn.InnerText = Trim("Yes")
                        End If
                    Next
                    myxmldoc.Save(myxmlpath)
                End If
                ' The form closes even when config.xml is absent, in which case nothing is saved.
                Me.Close()
            End If
        End If

    End Sub

    Private Sub PasswordManage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' sender is typed Object, so ImeMode is set through late binding on the form raising Load.
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf
        Me.Icon = New System.Drawing.Icon((Application.StartupPath) & "\ZalmeLia.ico")
        OldPasswordTextBox.Text = ""
        NewPasswordTextBox.Text = ""
        NewPasswordTextBox2.Text = ""
        Me.Text = "密码管理-" & Modcon.CompanyName & "-" & SoftInfo
    End Sub
End Class

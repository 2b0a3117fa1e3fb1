' Shows this machine's code and any stored registration code, and lets the user enter a code to
' register. On load, SoftVersion picks the prompt text, an existing registration locks the form,
' and an exhausted TryRegisterNum closes it. Register builds the expected code from MachineCode
' through NoFormatRegisterCode, BuildRegisterCode and FormatRegisterCode, then compares it with
' the entry. A match sets IsRegister and RegisterCode and writes the code into config.xml in the
' startup folder. A mismatch uses up one of the TryRegisterNum attempts, which Load checks again
' the next time the form opens.
Imports System.Xml
Imports System.Web

Public Class RegisterInfo


    Private Sub RegisterInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' sender is the form raising Load, and ImeMode is set on it late-bound.
        sender.ImeMode = ImeMode.OnHalf
        Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\" & "ZalmeLia.ico")

        If SoftVersion = True Then
            RegisterInfoLabel.Text = "您好，软件属于未注册状态，请联系客服购买注册码！" & Chr(10)
        Else
            RegisterInfoLabel.Text = "您好，免费版不要求注册！免费只为方便中小企业更方便管理仓库。" & Chr(10) & "免费版在打开软件时会有商机信息弹窗，谢谢支持与谅解。" & Chr(10) & "另外，可自由选择联系客服购买注册码去除商机信息弹窗。" & Chr(10)
        End If

        MachineCodeTextBox.Text = MachineCode
        RegisterCodeTextBox.Text = RegisterCode
        MachineCodeTextBox.ReadOnly = True

        ' A registered state replaces the label text chosen above and disables both buttons.
        If IsRegister Then
            RegisterCodeTextBox.ReadOnly = True
            RegisterButton.Enabled = False
            TryButton.Enabled = False
            RegisterInfoLabel.Text = "软件已注册，谢谢支持！"
        End If
        ' Closing inside Load ends the form before it is used when no attempts remain.
        If TryRegisterNum <= 0 Then
            RegisterButton.Enabled = False
            Me.Close()
        End If
        Me.Text = "注册信息-" & Modcon.CompanyName & "-" & SoftInfo

    End Sub

    Private Sub RigisterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterButton.Click
        Dim tmpStringOne As String
        ' Both sides get the same "ZS8" suffix, so the result is the same as comparing the trimmed
        ' entry with the formatted expected code.
        Dim tmpString As String = Trim(RegisterCodeTextBox.Text) & "ZS8"
        tmpStringOne = FormatRegisterCode(BuildRegisterCode(NoFormatRegisterCode(MachineCode))) & "ZS8"

        If tmpString = tmpStringOne Then
            IsRegister = True
            RegisterCode = Trim(RegisterCodeTextBox.Text)

            Dim xmlFile As String
            xmlFile = Application.StartupPath + "\" + "config.xml"
            Dim doc As New XmlDocument
            doc.Load(xmlFile)

            If System.IO.File.Exists(xmlFile) = True Then
                Dim Config As XmlNodeList
                ' Only direct children of the root Config element named RegisterCode are
                ' rewritten. If there are none, the file is saved unchanged.
                Config = doc.SelectSingleNode("Config").ChildNodes

                For Each rsnode As XmlNode In Config
                    If rsnode.Name = "RegisterCode" Then
                        rsnode.InnerText = Trim(RegisterCodeTextBox.Text)
                    End If
                Next
            End If

            doc.Save(xmlFile)
            MsgBox("注册成功！谢谢您的支持！")

            Me.Close()
        Else

            ' With 3 attempts left, a wrong code leaves 2. At 1 left, the form closes and the
            ' message still reports 0.
            TryRegisterNum -= 1
            If TryRegisterNum <= 0 Then
                Me.Close()
            End If
            MsgBox("注册失败！请输入正确的注册码或联系软件客服！" & Chr(10) & "你还可以再尝试：" & TryRegisterNum & " 次。")
        End If

    End Sub

    Private Sub TryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TryButton.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LinkLabel1.MouseClick
        Try

            ' The company name and version are URL-encoded as GB2312 for the query string, and any
            ' failure to start the browser is ignored.
            System.Diagnostics.Process.Start("http://www.zalmelia.example/?source=" & HttpUtility.UrlEncode(Modcon.CompanyName, System.Text.Encoding.GetEncoding("GB2312")) & "&SoftVersion=" & HttpUtility.UrlEncode(SoftInfoVersion, System.Text.Encoding.GetEncoding("GB2312")))
        Catch ex As Exception

        End Try


    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

    End Sub
End Class

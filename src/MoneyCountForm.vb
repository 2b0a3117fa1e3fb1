' Settles a payment. The form shows the amount due (MoneyCount) and takes the amount received, and
' every edit recomputes the change and its capitalised text into the shared MoneyInPut and
' MoneyResult. Enter, F9, F10 and the OK button all call MoneyCountDataBasePrint. That method
' warns on underpayment and then, depending on MoneyCountType, saves and prints the list on the
' ProductIn or ProductOut form and closes.
Imports System.Text.RegularExpressions
Public Class MoneyCountForm

    Private Sub MoneyCount_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        sender.ImeMode = ImeMode.OnHalf
        Me.Icon = New Icon(Application.StartupPath & "\ZalmeLia.ico")
        ' Both totals are read-only, so the received amount is the only editable value.
        Me.MoneyCountTextBox.ReadOnly = True
        Me.MoneyResultTextBox.ReadOnly = True
        Me.MoneyCountTextBox.Text = MoneyCount.ToString("#,##0.00")
        Me.MoneyCountLabel.Text = CapitalRMB(MoneyCount)
        ' Starting at 0 makes the change negative at first, e.g. a MoneyCount of 85.5 shows -85.50
        ' until the user types.
        Me.InPutMoneyTextBox.Text = 0
        Me.InPutMoneyLabel.Text = CapitalRMB(InNumFormat(Me.InPutMoneyTextBox.Text))
        Me.MoneyResultTextBox.Text = (InNumFormat(Me.InPutMoneyTextBox.Text) - MoneyCount).ToString("#,##0.00")
        Me.MoneyResultLabel.Text = CapitalRMB(InNumFormat(Me.InPutMoneyTextBox.Text) - MoneyCount)
        Me.InPutMoneyTextBox.Focus()
        ' Escape triggers CloseButton, and KeyPreview lets the form's KeyUp see F9/F10 even while
        ' the text box has focus.
        Me.CancelButton = CloseButton
        Me.KeyPreview = True
        Me.Text = "金额结算(找零)-" & Modcon.CompanyName & "-" & SoftInfo
        Me.InPutMoneyTextBox.Focus()

    End Sub
    '绑定关闭
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
    '绑定输入金额控件事件
    Private Sub InPutMoneyTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles InPutMoneyTextBox.KeyPress
        ' Every key is rejected unless it is allowed below: digits, backspace (code 8), a decimal
        ' point when the box is non-empty and has none yet, and a minus sign only while the box is
        ' empty. Enter is swallowed and starts settlement.
        e.Handled = True
        If Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") Or Asc(e.KeyChar) = 8 Then
            If e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        ElseIf e.KeyChar = Chr(13) Then
            e.Handled = True
            MoneyCountDataBasePrint()
        ElseIf e.KeyChar = "-" And sender.Text = "" Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
    '绑定输入金额显示
    Private Sub InPutMoneyTextBox_TextChanged(sender As Object, e As EventArgs) Handles InPutMoneyTextBox.TextChanged
        '处理输入金额
        Me.InPutMoneyLabel.Text = CapitalRMB(InNumFormat(Me.InPutMoneyTextBox.Text))
        ' MoneyResult is received minus due, so 100 received against 85.5 due gives 14.5, shown as
        ' 14.50.
        MoneyInPut = InNumFormat(Me.InPutMoneyTextBox.Text)
        '处理结果金额
        MoneyResult = InNumFormat(Me.InPutMoneyTextBox.Text) - MoneyCount
        Me.MoneyResultTextBox.Text = MoneyResult.ToString("#,##0.00")
        Me.MoneyResultLabel.Text = CapitalRMB(InNumFormat(Me.InPutMoneyTextBox.Text) - MoneyCount)

    End Sub
    '全局快捷键
    Private Sub MoneyCountForm_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F9 Or e.KeyCode = Keys.F10 Then
            MoneyCountDataBasePrint()
        End If
    End Sub
    '绑定确定结算按钮
    Private Sub MoneyCountOKButton_Click(sender As Object, e As EventArgs) Handles MoneyCountOKButton.Click
        MoneyCountDataBasePrint()
    End Sub

    Private Sub MoneyCountDataBasePrint()
        '如果实款小于应付，出现提示
        If InNumFormat(Me.InPutMoneyTextBox.Text) < MoneyCount Then
            If MessageBox.Show("实款金额小于应款金额，是否继续？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
            Else
                Exit Sub
            End If
        End If
        '入库提交
        If MoneyCountType = "IN" Then
            ' An empty grid or a declined confirmation exits before ProductInDatabase is called,
            ' so nothing is saved.
            If ProductIn.ProductInDataGridView.Rows.Count <= 0 Then
                MsgBox("当前没有入库的商品！")
                Exit Sub
            End If
            If MessageBox.Show("确认入库并打印？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
            Else
                Exit Sub
            End If
            If ProductIn.ProductInDatabase = True Then
                '打印分析
                Select Case PrintType
                    Case 1
                        ProductIn.ProductListPrintSmall()
                    Case 2
                        ProductIn.ProductListPrint()
                        ProductIn.ProductListPrintSmall()
                    Case 3
                        MsgBox("请到信息配置设置选择打印机类型！")
                    Case Else
                        ProductIn.ProductListPrint()
                End Select

                If MessageBox.Show("是否清空当前入库表单再进行下一单？", "注意", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                    ProductIn.ResetFormCofig()
                End If
                ' The form closes only after a successful save, and on failure it stays open.
                Me.Close()
            Else
                MsgBox("入库失败！")
            End If
        End If

        '出库提交
        If MoneyCountType = "OUT" Then
            ' Same steps as stock-in, applied to ProductOut. If MoneyCountType is neither "IN" nor
            ' "OUT", nothing happens after the underpayment check.
            If ProductOut.ProductOutDataGridView.Rows.Count <= 0 Then
                MsgBox("当前没有出库的商品！")
                Exit Sub
            End If
            If MessageBox.Show("确认出库并打印？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
            Else
                Exit Sub
            End If
            If ProductOut.ProductOutDatabase = True Then
                '打印分析
                Select Case PrintType
                    Case 1
                        ProductOut.ProductListPrintSmall()
                    Case 2
                        ProductOut.ProductListPrint()
                        ProductOut.ProductListPrintSmall()
                    Case 3
                        MsgBox("请到信息配置设置选择打印机类型！")
                    Case Else
                        ProductOut.ProductListPrint()
                End Select

                If MessageBox.Show("是否清空当前出库表单再进行下一单？", "注意", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                    '清空表单数据
                    ProductOut.ResetFormCofig()
                End If
                Me.Close()
            Else
                MsgBox("出库失败！")
            End If
        End If
    End Sub
End Class

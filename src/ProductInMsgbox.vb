' Edits a product's price, quantity and remark. On load it fills its fields from the shared
' ProductAccess* values, so these must be set before the form opens. On confirm it checks both
' numbers, writes them and the remark back to those values, and then hands off to ProductIn or
' ProductInManage according to ProductAccessState. Key handlers limit typing to digits, one dot
' and backspace.
Imports System.Text.RegularExpressions

Public Class ProductInMsgbox

    '加载
    Private Sub ProductInMsgbox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf
        ' The icon file must exist in the application's startup folder, or loading it throws.
        Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\ZalmeLia.ico")

        PriceInTextBox.Text = ProductAccessPrice '价格

        ' State 0 starts the quantity at 1; every other state shows the stored quantity.
        If ProductAccessState = 0 Then '数量
            InNumTextBox.Text = 1
        Else
            InNumTextBox.Text = ProductAccessNum
        End If

        NameLabel.Text = ProductAccessName '名称
        ProductUnitLabel.Text = ProductAccessUnit '单位
        DescribeTextBox.Text = ProductAccessDescribe '备注
    End Sub

    '确认按钮
    Private Sub SubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitButton.Click

        '价格校验
        If Not IsNumeric(PriceInTextBox.Text) Or PriceInTextBox.Text = "" Or PriceInTextBox.Text = Nothing Or InNumFormat(InNumFormat(PriceInTextBox.Text)) < 0 Then
            MsgBox("价格不正确!")
            Exit Sub
        Else
            ' A price of zero passes because only negatives are rejected, while the quantity must
            ' be above zero.
            ProductAccessPrice = InNumFormat(PriceInTextBox.Text) '带入全局变量
        End If

        '数量校验
        If Not IsNumeric(InNumTextBox.Text) Or InNumTextBox.Text = "" Or InNumTextBox.Text = Nothing Or InNumFormat(InNumFormat(InNumTextBox.Text)) <= 0 Then
            MsgBox("数量不正确!")
            Exit Sub
        Else
            ProductAccessNum = InNumFormat(InNumTextBox.Text) '带入全局变量
        End If

        '备注
        ProductAccessDescribe = DescribeTextBox.Text

        '入库、修改、出货数量修改
        If ProductAccessState = 0 Then
            ' State 0 adds, 1 edits and 2 updates through ProductInManage; any other state only
            ' stores the values and closes.
            ProductIn.AddProductIn()   '调用入库增加数据方法
        ElseIf ProductAccessState = 1 Then
            ProductIn.EditProductIn()
        ElseIf ProductAccessState = 2 Then
            ProductInManage.SelectEdit()   '出库 管理界面刷新，仅仅是修改数据库数据
        End If

        Me.Close()
    End Sub

    '取消按钮
    Private Sub CancleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancleButton.Click
        Me.Close()
    End Sub

    '价格
    Private Sub PriceInTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PriceInTextBox.KeyPress
        '设置可输入字符和按键
        If Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") OrElse Asc(e.KeyChar) = 8 Then
            '设置一个小数点
            If e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
                ' A dot is refused when the box already holds one or is still empty, so text
                ' cannot start with a dot. Backspace, key code 8, always passes.
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            e.Handled = True
        End If
    End Sub

    '数量
    Private Sub InNumTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InNumTextBox.KeyPress
        '设置可输入字符和按键
        If Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") OrElse Asc(e.KeyChar) = 8 Then
            '设置一个小数点
            If e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
                ' The same rules as for price apply, so a fractional quantity can be typed.
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub PriceInTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PriceInTextBox.TextChanged

    End Sub
End Class

' A dialog for entering or editing one outgoing product line, exchanging its values with the form
' through shared ProductAccess variables. Load fills the fields from those variables. Submit
' checks price and quantity and writes them back, then hands off by ProductAccessState: 0 adds
' through ProductOut, 1 edits through ProductOut, 2 goes to ProductOutManage.SelectEdit. Both
' number boxes filter keystrokes down to digits, one dot and backspace.
Imports System.Text.RegularExpressions
Public Class ProductOutMsgbox

    Private Sub ProductOutMsgbox_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf
        Me.Icon = New Icon(Application.StartupPath & "\ZalmeLia.ico")

        '价格
        PriceOutTextBox.Text = ProductAccessPrice

        '数量
        If ProductAccessState = 0 Then
            ' A new entry (state 0) starts at quantity 1; edits show the stored quantity instead.
            OutNumTextBox.Text = 1
        Else
            OutNumTextBox.Text = ProductAccessNum
        End If

        '商品名称
        NameLabel.Text = ProductAccessName

        '商品单位
        ProductUnitLabel.Text = ProductAccessUnit

        '备注
        DescribeTextBox.Text = ProductAccessDescribe

    End Sub

    Private Sub SubmitButton_Click(sender As System.Object, e As System.EventArgs) Handles SubmitButton.Click

        '验证价格
        If Not IsNumeric(PriceOutTextBox.Text) Or PriceOutTextBox.Text = "" Or PriceOutTextBox.Text = Nothing Or InNumFormat(InNumFormat(PriceOutTextBox.Text)) < 0 Then
            MsgBox("价格不正确!")
            Exit Sub
        Else
            ProductAccessPrice = InNumFormat(PriceOutTextBox.Text)
        End If

        '验证数量
        If Not IsNumeric(OutNumTextBox.Text) Or OutNumTextBox.Text = "" Or OutNumTextBox.Text = Nothing Or InNumFormat(InNumFormat(OutNumTextBox.Text)) <= 0 Then
            MsgBox("数量不正确!")
            Exit Sub
        Else
            ProductAccessNum = InNumFormat(OutNumTextBox.Text)
        End If

        '备注
        ProductAccessDescribe = DescribeTextBox.Text

        '验证是添加修改还是编辑
        If InNumFormat(OutNumTextBox.Text) > ProductAccessStoreNum And ProductAccessState = 0 Then
            If MessageBox.Show("出库数量大于库存,是否继续？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        ' For any other state value, nothing is saved, yet the dialog still closes.
        If ProductAccessState = 0 Then
            ProductOut.AddProductOut()
        ElseIf ProductAccessState = 1 Then
            ProductOut.EditProductOut()
        ElseIf ProductAccessState = 2 Then
            ProductOutManage.SelectEdit()
        End If

        Me.Close()
    End Sub

    Private Sub CancleButton_Click(sender As System.Object, e As System.EventArgs) Handles CancleButton.Click
        Me.Close()
    End Sub

    Private Sub PriceOutTextBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles PriceOutTextBox.KeyPress
        ' KeyChar is a single character, so the pattern accepts any digit or a dot; code 8 lets
        ' backspace through.
        If Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") Or Asc(e.KeyChar) = 8 Then
            ' A dot is refused if the text already has one or is empty, so "12" then "." is
            ' accepted but "1.2" then "." is not.
            If e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
                e.Handled = 1
            Else
                e.Handled = 0
            End If
        Else
            e.Handled = 1
        End If
    End Sub

    Private Sub OutNumTextBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles OutNumTextBox.KeyPress
        If Regex.IsMatch(e.KeyChar, "^[0-9]|\.$") Or Asc(e.KeyChar) = 8 Then
            If e.KeyChar = "." And (InStr(sender.Text, ".") > 0 Or sender.Text = "") Then
                e.Handled = 1
            Else
                e.Handled = 0
            End If
        Else
            e.Handled = 1
        End If
    End Sub
End Class

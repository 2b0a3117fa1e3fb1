' The program's own helpers that the jobs rest on (ModFunction, Simple3Des), and 库单备注 (ListAccessDescribe) as
' the record forms open it. Wrong register codes are tried in AdminTests (RegisterInfo).

Public Class ModFunctionTests

    <Fact>
    Public Sub InNumFormatTurnsBadInputIntoZeroAndDropsTheScaleOfWholeNumbers()
        ' Every one of these yields 0, including text with a unit suffix and exponent notation, so
        ' callers can pass raw cell values without checking them first.
        For Each bad In {Nothing, DBNull.Value, "", " ", "-", "abc", "12元", "1e30"}
            Assert.Equal(0D, ModFunction.InNumFormat(bad))
        Next
        ' The Decimal that comes back for "2.00" prints as "2", so whole values lose their scale.
        ' " 12.50 " shows that surrounding spaces are accepted.
        Assert.Equal("2", ModFunction.InNumFormat("2.00").ToString())
        Assert.Equal(12.5D, ModFunction.InNumFormat(" 12.50 "))
        Assert.Equal(-3D, ModFunction.InNumFormat(-3))
    End Sub

    <Fact>
    Public Sub InStringFormatIsNullSafeAndTakesOutCarriageReturnsOnly()
        Assert.Equal("", ModFunction.InStringFormat(DBNull.Value))
        ' The print heads are built as lines joined by vbLf and laid out by their line count.
        Assert.Equal("单号：1" & vbLf & "客户：甲", ModFunction.InStringFormat("单号：1" & vbCrLf & "客户：甲"))
    End Sub

    <Fact>
    Public Sub CapitalRMBOfZeroFractionLargeAndNegativeAmounts()
        ' 100.05 puts 零 for the empty 角 place. 0.345 gives 叁角伍分, so the third decimal rounds up at
        ' the half. A run of empty places between 亿 and 元 collapses to one 零. A negative amount is
        ' prefixed with 负.
        Assert.Equal("零元整", ModFunction.CapitalRMB(0D))
        Assert.Equal("壹佰元零伍分", ModFunction.CapitalRMB(100.05D))
        Assert.Equal("叁角伍分", ModFunction.CapitalRMB(0.345D))
        Assert.Equal("伍角整", ModFunction.CapitalRMB(0.5D))
        Assert.Equal("壹亿零壹元贰角整", ModFunction.CapitalRMB(100000001.2D))
        Assert.Equal("壹万零壹拾元整", ModFunction.CapitalRMB(10010D))
        Assert.Equal("负壹仟贰佰叁拾肆元伍角陆分", ModFunction.CapitalRMB(-1234.56D))
    End Sub

    <Fact>
    Public Sub MD5AndPinYinInitials()
        Assert.Equal("202cb962ac59075b964b07152d234b70", ModFunction.MD5("123", 32))
        ' The 16-character form is characters 9 to 24 of the 32-character digest.
        Assert.Equal("ac59075b964b0715", ModFunction.MD5("123", 16))
        ' Chinese characters become upper-case initials. ASCII letters, digits and spaces are kept
        ' as typed, and the full-width comma and the "!" are dropped. Nothing gives "".
        Assert.Equal("LSD 6mmAB", ModFunction.GetPinYin("螺丝刀 6mm，AB!"))
        Assert.Equal("", ModFunction.GetPinYin(Nothing))
    End Sub

    <Fact>
    Public Sub RoleCheckRefusesAnOrdinaryUserTheAdministratorKeys()
        ' Level 0 passes every key, even an unknown one. Level 3 and -1 pass none of these. The
        ' checks after the loop show each level's own limit, e.g. level 1 reaches SuperManage but
        ' not SystemManage.
        For Each key In {"SystemManage", "EditConfig", "SuperManage", "MainManage", "ProductManage", "UserDelete", "NoSuchKey"}
            Assert.False(ModFunction.RoleCheck(3, key), key)
            Assert.False(ModFunction.RoleCheck(-1, key), key)
            Assert.True(ModFunction.RoleCheck(0, key), key)
        Next
        Assert.True(ModFunction.RoleCheck(3, "ProductInManageDescribeEdit"))
        Assert.True(ModFunction.RoleCheck(2, "MainManage"))
        Assert.False(ModFunction.RoleCheck(2, "SuperManage"))
        Assert.True(ModFunction.RoleCheck(1, "SuperManage"))
        Assert.False(ModFunction.RoleCheck(1, "SystemManage"))
    End Sub

    <Fact>
    Public Sub Simple3DesRoundTripAndBadCipher()
        Dim des As New Simple3Des(Modcon.PasswordKey)
        Dim cipher = des.EncryptData("锁屏 pass1")
        Assert.NotEqual("锁屏 pass1", cipher)
        ' A new instance built with the same key decrypts the text, so the cipher carries no state
        ' from the instance that made it.
        Assert.Equal("锁屏 pass1", New Simple3Des(Modcon.PasswordKey).DecryptData(cipher))
        ' Empty, non-Base64, too short and truncated ciphers all come back as "" rather than
        ' throwing.
        For Each bad In {"", "not base64!", Convert.ToBase64String({1, 2, 3, 4, 5}), cipher.Substring(4)}
            Assert.Equal("", des.DecryptData(bad))
        Next
    End Sub

    <Fact>
    Public Sub ListNoteComesBackOnOKAndStaysOnCancel()
        UI.Run(Sub()
                   Modcon.ListAccessDescribe = "旧备注"
                   Dim shown As New List(Of String)
                   ' The first pass submits and the second cancels. Both open the same default
                   ' instance, whose text box is filled from Modcon.ListAccessDescribe.
                   For Each submit In {True, False}
                       ' The flag is reset before each pass, so the check after ShowDialog shows
                       ' what that dialog alone set.
                       Modcon.IsListAccessDescribe = False
                       UI.OnDialog(Sub(f)
                                       Dim d = DirectCast(f, Dialogs.ListAccessDescribe)
                                       shown.Add(d.DescribeTextBox.Text)
                                       d.DescribeTextBox.Text = If(submit, "新备注", "不要的")
                                       If submit Then d.SubmitButton.PerformClick() Else d.CancleButton.PerformClick()
                                   End Sub)
                       UI.Forms.ListAccessDescribe.ShowDialog()
                       Assert.Equal(submit, Modcon.IsListAccessDescribe)
                       ' After the cancelled pass the note is still the one submitted on the first
                       ' pass, so cancel writes nothing back.
                       Assert.Equal("新备注", Modcon.ListAccessDescribe)
                   Next
                   ' The second opening shows the note saved by the first, so the form reloads
                   ' ListAccessDescribe every time it is shown.
                   Assert.Equal({"旧备注", "新备注"}, shown)
                   Assert.Empty(UI.Seen)
               End Sub)
    End Sub
End Class

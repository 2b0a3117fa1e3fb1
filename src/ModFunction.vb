' Shared helpers that turn control and data-row values into numbers and strings, and build text
' for SQL, display, Excel cells and file names. They also produce Chinese capital amounts, MD5 and
' SHA-256 hex digests, machine and registration codes, and the permission rule. Most string
' helpers first pass the input through InStringFormat, so Nothing and DBNull become "" and
' carriage returns are dropped. The codes form a chain: BuildMachineCode hashes the disk text, and
' BuildRegisterCode hashes that code after NoFormatRegisterCode strips dashes and spaces and
' upper-cases it. A code typed in display form therefore gives the same register code.
Imports System.Text
Imports System.Security.Cryptography

Module ModFunction

    '输入数字格式化：任何输入都转为数字，空、空格、"-"、文字、DBNull、Nothing 都为0，不抛异常
    Public Function InNumFormat(ByVal v As Object) As Decimal
        Try
            ' A numeric string too large for Decimal makes CDec throw an OverflowException, which
            ' is caught below and returns 0.
            If v Is Nothing OrElse IsDBNull(v) OrElse Not IsNumeric(v) Then Return 0
            Dim d As Decimal = CDec(v)
            ' A whole number loses its scale, so "2.0" gives 2 when it is joined into SQL or a column name.
            If d = Decimal.Truncate(d) Then d = Decimal.Truncate(d)
            Return d
        Catch ex As Exception
            Return 0
        End Try
    End Function

    '输入字符串格式化：Nothing、DBNull 为空串，把回车符取掉（换行符留下，打印的表头按行数排版）
    Public Function InStringFormat(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        Return v.ToString().Replace(vbCr, "")
    End Function

    '表格单元格字符串格式化：同 InStringFormat，再去掉首尾空格
    Public Function InDVStringFormat(ByVal v As Object) As String
        Return Trim(InStringFormat(v))
    End Function

    '搜索词格式化：单引号加倍，使其留在 like '%…%' 的字符串内
    Public Function CommonReplace(ByVal v As Object) As String
        Return Replace(InStringFormat(v), "'", "''")
    End Function

    '汉字拼音首字母（GB2312 一级汉字），保留英文字母、数字和空格，其余去掉
    Public Function GetPinYin(ByVal s As String) As String
        ' Bounds has one more entry than Letters, so Bounds(i + 1) exists for every i. Worked
        ' example: a code of 45300 lies in [45253, 45761), so it gives Letters(1), "B". A code
        ' below 45217 or at or above 55290 adds nothing.
        Dim Bounds() As Integer = {45217, 45253, 45761, 46318, 46826, 47010, 47297, 47614, 48119, 49062, 49324, 49896, 50371, 50614, 50622, 50906, 51387, 51446, 52218, 52698, 52980, 53689, 54481, 55290}
        Dim Letters As String = "ABCDEFGHJKLMNOPQRSTWXYZ"
        Dim sb As New StringBuilder
        Dim gb As Encoding = Nothing
        For Each c As Char In InStringFormat(s)
            If (c >= "a"c And c <= "z"c) Or (c >= "A"c And c <= "Z"c) Or (c >= "0"c And c <= "9"c) Or c = " "c Then
                sb.Append(c)
            ElseIf AscW(c) > 127 Then
                Try
                    ' The encoding is fetched on first use only. If GetEncoding throws, the catch
                    ' drops that character, gb stays Nothing, and the fetch is tried again for the
                    ' next character.
                    If gb Is Nothing Then gb = Encoding.GetEncoding("GB2312")
                    Dim b() As Byte = gb.GetBytes(c.ToString())
                    ' A character that GB2312 cannot encode becomes a single replacement byte, so
                    ' it fails this length test and is skipped.
                    If b.Length = 2 Then
                        Dim code As Integer = b(0) * 256 + b(1)
                        For i As Integer = 0 To Letters.Length - 1
                            If code >= Bounds(i) And code < Bounds(i + 1) Then
                                sb.Append(Letters(i))
                                Exit For
                            End If
                        Next
                    End If
                Catch ex As Exception
                End Try
            End If
        Next
        Return sb.ToString()
    End Function

    '连续空格合并为一个，并去掉首尾空格
    Public Function ReplaceSpace(ByVal s As String) As String
        s = Trim(s)
        ' One Replace pass is not always enough. Four spaces become two, so the loop repeats until
        ' no pair is left.
        Do While InStr(s, "  ") > 0
            s = Replace(s, "  ", " ")
        Loop
        Return s
    End Function

    '显示宽度：字母数字占1个单位，汉字占2个单位
    Public Function StrLen(ByVal s As String) As Integer
        Dim n As Integer = 0
        If s Is Nothing Then Return 0
        For Each c As Char In s
            ' Characters 1–255 count as 1, including Latin-1 letters. Every other character counts
            ' as 2, including the null character.
            If AscW(c) > 0 And AscW(c) <= 255 Then n += 1 Else n += 2
        Next
        Return n
    End Function

    '单号数字部分：左补0到指定位数，例如 123 为 00000123
    Public Function PLIDStringFormat(ByVal id As Object, ByVal width As Integer) As String
        ' The fraction is cut, not rounded. With width 8, 12.7 gives "00000012". A value with more
        ' digits than width is not shortened.
        Return Decimal.Truncate(InNumFormat(id)).ToString().PadLeft(width, "0"c)
    End Function

    '金额转人民币大写，四舍五入到分，负数前加"负"
    Public Function CapitalRMB(ByVal amount As Decimal) As String
        Dim Digits As String = "零壹贰叁肆伍陆柒捌玖"
        Dim Units() As String = {"", "拾", "佰", "仟"}
        Dim Groups() As String = {"", "万", "亿", "万亿", "亿亿", "万亿亿", "亿亿亿", "万亿亿亿"}
        Dim Result As String = ""
        Dim Sign As String = ""
        ' Rounding happens before the split, so Cents is always 0–99. A negative amount is handled
        ' through Sign and its absolute value.
        amount = Math.Round(amount, 2, MidpointRounding.AwayFromZero)
        If amount < 0 Then
            Sign = "负"
            amount = -amount
        End If
        Dim IntText As String = Decimal.Truncate(amount).ToString()
        ' Worked example with 1005.30: IntText is "1005", Cents is 30, Jiao is 3 and Fen is 0. The
        ' loop yields "壹仟零伍", and the final result is "壹仟零伍元叁角整".
        Dim Cents As Integer = CInt((amount - Decimal.Truncate(amount)) * 100)
        Dim Jiao As Integer = Cents \ 10
        Dim Fen As Integer = Cents Mod 10
        Dim ZeroPending As Boolean = False
        Dim GroupUsed As Boolean = False
        If IntText <> "0" Then
            For i As Integer = 0 To IntText.Length - 1
                Dim d As Integer = AscW(IntText(i)) - 48
                Dim p As Integer = IntText.Length - 1 - i
                If d = 0 Then
                    ZeroPending = True
                Else
                    If ZeroPending Then Result &= "零"
                    ZeroPending = False
                    Result &= Digits(d) & Units(p Mod 4)
                    GroupUsed = True
                End If
                ' Each group of four digits closes at p = 0, 4, 8 and so on. Its suffix is added
                ' only if the group had a nonzero digit: 100000 gives "壹拾万", and 10001 gives
                ' "壹万零壹". ZeroPending carries over the group boundary.
                If p Mod 4 = 0 Then
                    If GroupUsed Then Result &= Groups(p \ 4)
                    GroupUsed = False
                End If
            Next
            Result &= "元"
        End If
        ' An amount of zero gives "零元整". Whole amounts end in "整" right after "元".
        If Cents = 0 Then
            If Result = "" Then Result = "零元"
            Return Sign & Result & "整"
        End If
        If Jiao > 0 Then
            Result &= Digits(Jiao) & "角"
        ElseIf Result <> "" Then
            Result &= "零"
        End If
        If Fen > 0 Then
            Result &= Digits(Fen) & "分"
        Else
            Result &= "整"
        End If
        Return Sign & Result
    End Function

    'MD5 摘要（小写十六进制），16 位取 32 位摘要的中间 16 位
    Public Function MD5(ByVal s As String, ByVal length As Integer) As String
        Dim sb As New StringBuilder
        Using h As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            For Each b As Byte In h.ComputeHash(Encoding.UTF8.GetBytes(InStringFormat(s)))
                sb.Append(b.ToString("x2"))
            Next
        End Using
        ' The 16-character form is characters 8–23 of the 32-character lowercase digest. Any other
        ' length returns the full 32 characters.
        If length = 16 Then Return sb.ToString().Substring(8, 16)
        Return sb.ToString()
    End Function

    '由硬盘序号生成原始机器码（16位十六进制大写）
    Public Function BuildMachineCode(ByVal s As String) As String
        ' The different prefixes here and in BuildRegisterCode make the two hashes of the same
        ' text differ.
        Return HashHex("MachineCode|" & UCase(InStringFormat(s)))
    End Function

    '注册码、机器码显示格式：每4位一组，用"-"连接
    Public Function FormatRegisterCode(ByVal s As String) As String
        Dim raw As String = NoFormatRegisterCode(s)
        Dim sb As New StringBuilder
        For i As Integer = 0 To raw.Length - 1
            ' A dash goes before every fourth character after the first, so "ABCDEFGH12" becomes
            ' "ABCD-EFGH-12".
            If i > 0 And i Mod 4 = 0 Then sb.Append("-")
            sb.Append(raw(i))
        Next
        Return sb.ToString()
    End Function

    '去掉注册码、机器码的显示格式
    Public Function NoFormatRegisterCode(ByVal s As String) As String
        Return UCase(Replace(Replace(InStringFormat(s), "-", ""), " ", ""))
    End Function

    '由原始机器码单向推导注册码，永不为空
    Public Function BuildRegisterCode(ByVal s As String) As String
        Return HashHex("RegisterCode|" & NoFormatRegisterCode(s))
    End Function

    ''' <summary>
    ''' The result is the first 8 bytes of the SHA-256 digest, as 16 uppercase hex characters.
    ''' </summary>
    Private Function HashHex(ByVal s As String) As String
        Dim sb As New StringBuilder
        Using h As SHA256 = SHA256.Create()
            Dim b() As Byte = h.ComputeHash(Encoding.UTF8.GetBytes(s))
            For i As Integer = 0 To 7
                sb.Append(b(i).ToString("X2"))
            Next
        End Using
        Return sb.ToString()
    End Function

    '公司备注用于 Excel 单元格：Nothing 为空串，每约80个单位宽度换一行（vbLf）
    Public Function CompanyDescribeFormat(ByVal s As String) As String
        Dim sb As New StringBuilder
        Dim w As Integer = 0
        For Each c As Char In InStringFormat(s)
            ' A break goes before the character that would pass 80 width units. For example, 40
            ' Chinese characters fill a line, and the 41st starts a new one.
            If w + StrLen(c) > 80 Then
                sb.Append(vbLf)
                w = 0
            End If
            sb.Append(c)
            w += StrLen(c)
        Next
        Return sb.ToString()
    End Function

    '文件名中不允许的字符替换为"_"
    Public Function FileNameReplace(ByVal s As String) As String
        Dim sb As New StringBuilder
        For Each c As Char In InStringFormat(s)
            ' Control characters and the reserved characters \ / : * ? " < > | become "_".
            ' Trailing dots and spaces are then trimmed, so an input of only dots or spaces gives
            ' "".
            If AscW(c) < 32 Or "\/:*?""<>|".IndexOf(c) >= 0 Then sb.Append("_"c) Else sb.Append(c)
        Next
        Return sb.ToString().TrimEnd("."c, " "c)
    End Function

    ''' <summary>
    ''' No table holds permissions, so the rule is here. Level 0 (系统管理者) may do everything;
    ''' 1 高级管理者, 2 管理者 and 3 or more 普通用户 (a negative level counts as ordinary) get the
    ''' keys listed for their level or a lower one. A key not listed is refused.
    ''' </summary>
    Public Function RoleCheck(ByVal level As Integer, ByVal key As String) As Boolean
        If level = 0 Then Return True
        ' Any negative level is treated like level 3.
        If level < 0 Then level = 3
        Select Case key
            ' Level 0 has already returned True, so these keys are refused to every other level.
            Case "SystemManage", "EditConfig"
                Return False
            Case "SuperManage", "UserPassWord", "UserLevelManage", "UserDelete"
                ' Because level 0 returned earlier, this allows level 1 only. The next case allows
                ' levels 1 and 2.
                Return level <= 1
            Case "MainManage", "UserManage", "UserAdd", "UserEdit", "UserExcel", _
                 "UserClassManage", "SellerClassManage", "SupplierClassManage", "ClassAdd", "ClassEdit", "ClassDelete", _
                 "ProductManage", "ProductClassManage", "ProductAdd", "ProductEdit", "ProductDelete", "ProductExcel", _
                 "ProductInManage", "ProductOutManage", "ProductOutManageCountProfit", _
                 "ByCreatorCheckBox", "CreatorComboBox", "ByCreatorCountButton"
                Return level <= 2
            ' These two keys are allowed at every level.
            Case "ProductInManageDescribeEdit", "ProductOutManageDescribeEdit"
                Return True
            Case Else
                Return False
        End Select
    End Function

End Module

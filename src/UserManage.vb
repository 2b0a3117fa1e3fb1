''' <summary>
''' A user-management form that lists users in a grid, filtered through a category tree built from
''' the UserClass table, and lets permitted users add, edit, delete, export to Excel and rebuild
''' search keywords. Load builds the tree and enables each button through RoleCheck. Picking a tree
''' node, pressing a show button or typing a search term fills the grid, and clicking a row copies
''' that user's record into the edit boxes. Add or Change sets buttonMode and rebuilds the category
''' combo, and Submit reads buttonMode to choose between an insert and an update, after checking
''' that the user name isn't already taken. The global LastForm and LastFormEdit flags decide
''' whether a double-click sends the chosen user's ID back to another form.
''' </summary>
Public Class UserManage
    ''' <summary>
    ''' Data object shared by the tree loader, the combo loader and the row click. Each caller opens
    ''' it before the work and closes it afterwards, and the recursive loaders depend on the
    ''' connection staying open through every level of recursion.
    ''' </summary>
    Dim obj As New ClassData
    ''' <summary>
    ''' Holds "Add" or "Change" from the button click until Submit, which refuses any other value.
    ''' It goes back to Nothing after a completed submit and becomes "Delete" after a delete, so
    ''' each later Submit needs a fresh Add or Change click.
    ''' </summary>
    Dim buttonMode As String = Nothing

    Private Sub UserManage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' sender is the form raising Load, so the input mode is set on the form itself through a
        ' late-bound call.
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf

        ' The icon is read from the executable's folder. If the file is missing, the Icon
        ' constructor throws and the rest of Load does not run.
        Me.Icon = New Icon(Application.StartupPath & "\ZalmeLia.ico")

        ShowClassList()

        UserDataGridView.AllowUserToAddRows = False

        ' Each control is enabled only when RoleCheck grants the current user level the named
        ' right. With LevelTextBox disabled, Submit still uses whatever level text the box already
        ' holds.
        LevelTextBox.Enabled = RoleCheck(Modcon.UserLevel, "UserLevelManage")
        AddButton.Enabled = RoleCheck(Modcon.UserLevel, "UserAdd")
        ChangeButton.Enabled = RoleCheck(Modcon.UserLevel, "UserEdit")
        DeleteButton.Enabled = RoleCheck(Modcon.UserLevel, "UserDelete")
        ExcelButton.Enabled = RoleCheck(Modcon.UserLevel, "UserExcel")
        UserClassManageShowButton.Enabled = RoleCheck(Modcon.UserLevel, "UserClassManage")

        ' The label shows under the same LastFormEdit flag that makes a row double-click send the
        ' user's ID back to the calling form.
        If Modcon.LastFormEdit Then
            InfoLabel.Visible = True
        Else
            InfoLabel.Visible = False
        End If
        Me.Text = "用户管理-" & Modcon.CompanyName & "-" & Modcon.SoftInfo

    End Sub

    ''' <summary>
    ''' Loads the category tree starting from the root categories (ParentID=0). The connection is
    ''' opened once and LoadClassTreeView recurses on it before it is closed. If OpenDB fails, the
    ''' tree stays empty.
    ''' </summary>
    Sub ShowClassList()
        ClassTreeView.Nodes.Clear()
        If obj.OpenDB Then
            Call LoadClassTreeView("select * from UserClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' Depth-first loader. For each row it adds a node, at the top level when TTnode is Nothing and
    ''' otherwise under TTnode, stores the ClassID text in Tag, then queries the rows whose ParentID
    ''' is that ID and recurses. Example: root A (ID 1) with child B (ID 5). A is added, the query
    ''' for ParentID=1 adds B under A, and the query for ParentID=5 finds no rows and returns. The
    ''' ParentID links must form a tree for the recursion to end.
    ''' </summary>
    Private Sub LoadClassTreeView(ByVal StrSql As String, ByVal TTnode As TreeNode)
        Dim Dtable As DataTable
        Dim TNode As New TreeNode
        Dtable = obj.GetDateSetNoName(StrSql).Tables(0)
        Dim Ri As Integer

        ' No rows means the parent is a leaf, and the routine returns without changing anything.
        If Dtable.Rows.Count = 0 Then

            Exit Sub
        End If

        For Ri = 0 To Dtable.Rows.Count - 1

            If TTnode Is Nothing Then
                TNode = ClassTreeView.Nodes.Add(Dtable.Rows(Ri).Item("ClassName").ToString())
                TNode.Tag = Dtable.Rows(Ri).Item("ClassID").ToString
                LoadClassTreeView("select * from UserClass where ParentID=" & Val(Dtable.Rows(Ri).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", TNode)
            Else
                TNode = TTnode.Nodes.Add(Dtable.Rows(Ri).Item("ClassName").ToString())
                TNode.Tag = Dtable.Rows(Ri).Item("ClassID").ToString
                LoadClassTreeView("select * from UserClass where ParentID=" & Val(Dtable.Rows(Ri).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", TNode)
                ' Because the parent is expanded each time a child is added, every node that has
                ' children is open once loading ends.
                TTnode.Expand()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Uses its own ClassData rather than the field. It shows only users whose ClassID equals the
    ''' selected node's Tag, which Val turns into a number, so users in subcategories are not
    ''' listed. The inner join also drops users whose ClassID matches no category. The Chinese
    ''' column aliases are the names that the other handlers use to look up columns (用户密码, 类别, 用户名,
    ''' 用户ID and so on).
    ''' </summary>
    Private Sub ClassTreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ClassTreeView.AfterSelect

        Dim obj As New ClassData
        Dim ds As DataSet

        If obj.OpenDB Then

            ds = obj.GetDateSet("select   A.ID as 用户ID,A.UserName as 用户名,A.UserPassWord as 用户密码,A.ContactName as 真实姓名,A.SearchWord as 搜索关键字,B.ClassName as 类别,A.UserLevel as 等级,A.Area as 区域,A.Telephone as 电话,A.Address as 地址,A.MyDescribe as 描述 from UserMain A,UserClass B Where A.ClassID=B.ClassID And A.ClassID=" & Val(ClassTreeView.SelectedNode.Tag), "User")

            UserDataGridView.DataSource = ds.Tables("User").DefaultView

            ' Without the password right the column is hidden. When it is shown, CellFormatting
            ' masks the values.
            If RoleCheck(Modcon.UserLevel, "UserPassWord") = False Then
                UserDataGridView.Columns("用户密码").Visible = False
            End If
            obj.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' Recursive combo loader that draws the category tree with box characters. HeadStr is the
    ''' prefix built up from the ancestors. The last sibling gets "┗" and passes two spaces down to
    ''' its children, while every other sibling gets "┣" and passes "┃". Example: roots A and B,
    ''' where A has a child C, give the items "┣A", "┃┗C" and "┗B". Each item keeps the ClassID as
    ''' its value, and Submit reads that value.
    ''' </summary>
    Private Sub LoadClassComboBox(ByVal StrSql As String, ByVal HeadStr As String)

        Dim Dtable As DataTable
        Dim Shead As String
        Dim Ri As Integer
        Dim Hstr As String
        Shead = HeadStr
        Dtable = obj.GetDateSetNoName(StrSql).Tables(0)
        If Dtable.Rows.Count = 0 Then

            Exit Sub
        End If

        For Ri = 0 To Dtable.Rows.Count - 1
            If Ri = Dtable.Rows.Count - 1 Then
                Hstr = "┗"
                Shead = HeadStr & "  "
            Else
                Hstr = "┣"
                Shead = HeadStr & "┃"
            End If

            ' The item's display text uses HeadStr, the prefix for this level. Shead is only the
            ' prefix handed to the children.
            ClassComboBox.Items.Add(New item(Dtable.Rows(Ri).Item("ClassID").ToString, HeadStr & Hstr & Dtable.Rows(Ri).Item("ClassName").ToString))

            LoadClassComboBox("select * from UserClass where ParentID=" & Val(Dtable.Rows(Ri).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", Shead)

        Next

    End Sub


    ''' <summary>
    ''' Add mode reloads the category choices and clears IDTextBox but keeps the other fields. Any
    ''' user clicked earlier therefore serves as the starting values for the new record.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        buttonMode = "Add"
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = "0"
        If obj.OpenDB Then
            LoadClassComboBox("select * from UserClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If

        IDTextBox.Text = ""
        SubmitButton.Enabled = True

    End Sub


    ''' <summary>
    ''' Change needs a user loaded by a row click, since that click fills IDTextBox. The combo is
    ''' reloaded with no item selected, so Submit leaves the stored ClassID alone unless a new
    ''' category is picked.
    ''' </summary>
    Private Sub ChangeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeButton.Click
        If IDTextBox.Text = "" Or IDTextBox.Text = Nothing Then
            MsgBox("请选择一个用户！")
            Exit Sub
        End If
        buttonMode = "Change"
        ClassComboBox.Items.Clear()
        If obj.OpenDB Then
            LoadClassComboBox("select * from UserClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If
        SubmitButton.Enabled = True

    End Sub

    Private Sub SubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitButton.Click
        If MessageBox.Show("确定提交该数据？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            Exit Sub
        End If

        Dim Sql As String = Nothing
        Dim SelectSql As String = Nothing
        Dim strClassID As String = Nothing
        Dim strClassID2 As String = Nothing
        Dim level As Integer

        If UserNameTextBox.Text = "" Then
            MsgBox("名字未填写！")
            Exit Sub
        End If

        If PasswordTextBox.Text = "" Then
            MsgBox("密码未填写！")
            Exit Sub
        End If

        If NameTextBox.Text = "" Then
            MsgBox("名字未填写！")
            Exit Sub
        End If

        ' Only Add warns about a missing category. With no selection, the insert uses ClassID 1,
        ' while Change leaves ClassID out of the update altogether.
        If buttonMode = "Add" And ClassComboBox.SelectedIndex = -1 Then
            If MessageBox.Show("未选择分类！可能会导至该数据无效！是否继续？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        strClassID = ""
        strClassID2 = ""
        ' strClassID feeds the insert's value list. strClassID2 is a ready-made ",ClassID=n"
        ' fragment for the update and stays empty when nothing is selected.
        If ClassComboBox.SelectedIndex = -1 Then
            strClassID = "1"
            strClassID2 = ""
        Else
            Dim it As item = TryCast(ClassComboBox.Items(ClassComboBox.SelectedIndex), item)
            If Not it Is Nothing Then
                ' value is the ClassID that LoadClassComboBox stored with the item.
                strClassID = it.value
                strClassID2 = ",ClassID=" & it.value
            End If
        End If


        ' The level falls back to 3 when the box is blank or not numeric, so "abc" gives 3 and "5"
        ' gives 5. The KeyPress filter blocks only typed keys, so pasted text can still reach this
        ' point. The assignment on the Else branch relies on implicit String-to-Integer
        ' conversion.
        If Not IsNumeric(LevelTextBox.Text) Or LevelTextBox.Text = "" Then
            level = 3
        Else
            level = LevelTextBox.Text
        End If

        ' Each mode builds a duplicate-name query together with its write statement. Change's
        ' query skips the edited record's own ID, so keeping the same name still passes.
        If buttonMode = "Add" Then
            SelectSql = "select * From UserMain where UserName='" & InStringFormat(UserNameTextBox.Text) & "'"
            Sql = "Insert into UserMain(UserName,UserPassWord,ContactName,SearchWord,ClassID,UserLevel,Area,Telephone,Address,MyDescribe) Values('" & InStringFormat(UserNameTextBox.Text) & "','" & InStringFormat(PasswordTextBox.Text) & "','" & InStringFormat(NameTextBox.Text) & "','" & InStringFormat(SearchWordTextBox.Text) & "'," & strClassID & "," & InNumFormat(level) & ",'" & InStringFormat(AreaTextBox.Text) & "','" & InStringFormat(TelephoneTextBox.Text) & "','" & InStringFormat(AddressTextBox.Text) & "','" & InStringFormat(DescribeTextBox.Text) & "') "

        ElseIf buttonMode = "Change" Then
            SelectSql = "select * From UserMain where UserName='" & InStringFormat(UserNameTextBox.Text) & "' And ID <> " & InNumFormat(IDTextBox.Text)
            Sql = "Update UserMain set UserName='" & InStringFormat(UserNameTextBox.Text) & "',UserPassWord='" & InStringFormat(PasswordTextBox.Text) & "',ContactName='" & InStringFormat(NameTextBox.Text) & "',SearchWord='" & InStringFormat(SearchWordTextBox.Text) & "'" & strClassID2 & ",UserLevel=" & InNumFormat(level) & ",Area='" & InStringFormat(AreaTextBox.Text) & "',Telephone='" & InStringFormat(TelephoneTextBox.Text) & "',Address='" & InStringFormat(AddressTextBox.Text) & "',MyDescribe='" & InStringFormat(DescribeTextBox.Text) & "' where ID=" & InNumFormat(Val(IDTextBox.Text)) & " "
        Else
            MsgBox("请选择一个操作")
            Exit Sub
        End If

        ' Uses a separate ClassData. If OpenDB fails, nothing is written, but the reset below
        ' still runs.
        Dim obje As New ClassData
        Dim reader As OleDb.OleDbDataReader

        If obje.OpenDB Then
            reader = obje.GetDataReader(SelectSql)
            ' Any returned row means the name is taken. The reader and connection are closed
            ' before the early return, which leaves buttonMode and Submit as they were so the name
            ' can be corrected and submitted again.
            If reader.Read Then
                reader.Close()
                obje.CloseDB()
                MsgBox("用户名已存在！请重新输入！")
                Exit Sub
            End If
            reader.Close()
            If obje.ExecuteCommand(Sql) Then
                MsgBox("操作成功!")
            Else
                MsgBox("操作失败!")
            End If
            obje.CloseDB()
        End If

        ' Runs after every completed attempt, whether it succeeded or failed. The grid is not
        ' reloaded, so changes appear only after the tree, a show button or the search box refills
        ' it.
        buttonMode = Nothing
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        SubmitButton.Enabled = False

    End Sub

    ''' <summary>
    ''' Uses column 0 (the 用户ID alias) of the current row to read the full UserMain record into the
    ''' edit boxes. Disabling Submit means an edit needs Add or Change first.
    ''' </summary>
    Private Sub UserDataGridView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UserDataGridView.MouseClick

        Dim reader As OleDb.OleDbDataReader
        Dim Sql As String

        If UserDataGridView.RowCount <= 0 Then Exit Sub
        If obj.OpenDB Then
            Sql = "select * From UserMain where ID=" & InNumFormat(UserDataGridView.CurrentRow.Cells(0).Value.ToString) & ""
            reader = obj.GetDataReader(Sql)
            If reader.Read Then
                IDTextBox.Text = reader.Item("ID").ToString
                UserNameTextBox.Text = reader.Item("UserName").ToString
                PasswordTextBox.Text = reader.Item("UserPassWord").ToString
                ClassComboBox.Text = UserDataGridView.CurrentRow.Cells("类别").Value.ToString
                NameTextBox.Text = reader.Item("ContactName").ToString
                SearchWordTextBox.Text = reader.Item("SearchWord").ToString
                LevelTextBox.Text = reader.Item("UserLevel").ToString
                AreaTextBox.Text = reader.Item("Area").ToString
                TelephoneTextBox.Text = reader.Item("Telephone").ToString
                AddressTextBox.Text = reader.Item("Address").ToString
                DescribeTextBox.Text = reader.Item("MyDescribe").ToString
            End If
            obj.CloseDB()
        End If
        SubmitButton.Enabled = False
    End Sub


    ''' <summary>
    ''' Asks for confirmation first, then requires a loaded ID, then deletes the single UserMain row
    ''' with that ID. Afterwards it clears the fields and sets buttonMode to "Delete", so Submit
    ''' would only show its "choose an operation" message. The level box is reset to "2" here, while
    ''' Reset uses 3.
    ''' </summary>
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click

        If MessageBox.Show("确定删除该数据？注意，如果该分类包含子类也将会删除！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
            Exit Sub
        End If

        Dim Sql As String

        If IDTextBox.Text = "" Or IDTextBox.Text = Nothing Then
            MsgBox("请选择一个用户！")
            Exit Sub
        End If

        Sql = "Delete From UserMain where ID=" & InNumFormat(Val(IDTextBox.Text)) & " "

        Dim obje As New ClassData

        If obje.OpenDB Then
            If obje.ExecuteCommand(Sql) Then
                MsgBox("删除成功!")
            Else
                MsgBox("删除失败!")
            End If
            obje.CloseDB()
        End If

        buttonMode = "Delete"
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        UserNameTextBox.Text = ""
        PasswordTextBox.Text = ""
        NameTextBox.Text = ""
        IDTextBox.Text = ""
        LevelTextBox.Text = "2"
        AreaTextBox.Text = ""
        TelephoneTextBox.Text = ""
        AddressTextBox.Text = ""
        DescribeTextBox.Text = ""
        SubmitButton.Enabled = False

    End Sub

    ''' <summary>
    ''' Keys other than digits and backspace (character code 8) are marked handled, so they never
    ''' reach the box.
    ''' </summary>
    Private Sub LevelTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LevelTextBox.KeyPress
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = ChrW(8) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    '显示所有有效用户
    Private Sub ShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowButton.Click
        ' Clears IDTextBox so that Change and Delete need a new row click. The inner join lists
        ' only users whose ClassID matches a category, unlike ShowAll's left join.
        Dim obj As New ClassData
        Dim ds As DataSet
        IDTextBox.Text = ""
        If obj.OpenDB Then
            ds = obj.GetDateSet("select  A.ID as 用户ID,A.UserName as 用户名,A.UserPassWord as 用户密码,A.ContactName as 真实姓名,A.SearchWord as 搜索关键字,B.ClassName as 类别,A.UserLevel as 等级,A.Area as 区域,A.Telephone as 电话,A.Address as 地址,A.MyDescribe as 描述 from UserMain A,UserClass B Where A.ClassID=B.ClassID ", "User")

            UserDataGridView.DataSource = ds.Tables("User").DefaultView

            If RoleCheck(Modcon.UserLevel, "UserPassWord") = False Then
                UserDataGridView.Columns("用户密码").Visible = False
            End If
            obj.CloseDB()
        End If

    End Sub

    '显示所有用户
    Private Sub ShowAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAllButton.Click
        Dim obj As New ClassData
        Dim ds As DataSet
        IDTextBox.Text = ""
        If obj.OpenDB Then
            ' The left join keeps users with no matching category, and their 类别 cell is empty.
            ds = obj.GetDateSet("select distinct    A.ID as 用户ID,A.UserName as 用户名,A.UserPassWord as 用户密码,A.ContactName as 真实姓名,A.SearchWord as 搜索关键字,B.ClassName as 类别,A.UserLevel as 等级,A.Area as 区域,A.Telephone as 电话,A.Address as 地址,A.MyDescribe as 描述 from UserMain A left join UserClass B On A.ClassID=B.ClassID ", "User")

            UserDataGridView.DataSource = ds.Tables("User").DefaultView

            If RoleCheck(Modcon.UserLevel, "UserPassWord") = False Then
                UserDataGridView.Columns("用户密码").Visible = False
            End If
            obj.CloseDB()
        End If
    End Sub

    ''' <summary>
    ''' The pattern needs one letter followed by 2 to 20 letters, digits or underscores, so names
    ''' are 3 to 21 characters in total. For example, "a_1" passes and "1ab" fails. On failure,
    ''' focus goes back to the box.
    ''' </summary>
    Private Sub UserNameTextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserNameTextBox.Leave

        Dim reg As New System.Text.RegularExpressions.Regex("^[a-zA-Z]{1}([a-zA-Z0-9]|[_]){2,20}$")
        If reg.IsMatch(UserNameTextBox.Text.ToString) = False Then
            MsgBox("英文开头,3-20位英文和数字或下划线!")
            UserNameTextBox.Focus()
        End If

    End Sub

    Private Sub PasswordTextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasswordTextBox.Leave
        ' Only letters and digits match, 3 to 20 of them.
        Dim reg As New System.Text.RegularExpressions.Regex("^[a-zA-Z0-9]{3,20}$")
        If reg.IsMatch(PasswordTextBox.Text.ToString) = False Then
            MsgBox("3-20位英文数字或下划线!")
            PasswordTextBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Exports only when the grid has rows. Any exception from the Excel automation is shown as a
    ''' message instead of being raised.
    ''' </summary>
    Private Sub ExcelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelButton.Click
        If Not (UserDataGridView.Rows.Count > 0) Then
            MsgBox("当前没有用户！")
        Else
            Try
                Call UserExcel()
            Catch ex As Exception
                MsgBox(ex.Message.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Late-bound automation through CreateObject("Excel.Application"), so Excel must be installed.
    ''' Row 1 is a title merged across all grid columns, row 2 holds the headers, rows 3 onward hold
    ''' one grid row each, and a merged footer follows. i counts every grid column.
    ''' </summary>
    Sub UserExcel()
        Dim App, myWorkBook, mySheet As Object

        '建立一个计数器i记录列数,建立计数器j记录行数
        Dim i, j As Integer

        Dim ExcelInfoStr As String

        '初始化整个工作表，创建一个Excel实例，创建新的工作表
        App = CreateObject("Excel.Application")
        App.visible = True
        '用变量i,j记录将要使用的列数和行数
        i = UserDataGridView.Columns.Count

        j = UserDataGridView.Rows.Count
        '给变量r付初值，r用于记录插入数据的行数

        Dim r As Integer = 1

        Dim C As Integer = 0

        myWorkBook = App.Workbooks.Add

        myWorkBook.Application.ActiveWindow.Caption = Modcon.CompanyName & "用户表" & Now.ToString("yyyyMMdd")

        '实例化工作表Worksheets数组中的第1个元素
        mySheet = myWorkBook.Worksheets("sheet1")

        With mySheet
            ' The Select is needed because the With App.Selection block below applies alignment
            ' and merging to the current selection.
            .Range(.Cells(r, 1), .Cells(r, i)).Select()
            '设置标题字体为黑体
            .Range(.Cells(r, 1), .Cells(r, i)).Font.Name = "黑体"
            '设置标题字体加粗
            .Range(.Cells(r, 1), .Cells(r, i)).Font.Bold = True
            '设置标题单元格边框
            .Range(.Cells(r, 1), .Cells(r, i)).Borders.LineStyle = 1
            '设置标题单元格高度
            .Range(.Cells(r, 1), .Cells(r, i)).RowHeight = 60
        End With

        With App.Selection
            .HorizontalAlignment = -4108 '水平位置对齐方式：-4108（居中对齐）
            .VerticalAlignment = -4108 ' 垂直位置对齐方式：-4108（居中对齐）
            .WrapText = False '自动换行：False
            .Orientation = 0 '方向：0
            .AddIndent = False '自动缩进：False
            .IndentLevel = 0 '缩进值：0
            .ShrinkToFit = False '是否缩小以适应行宽：False
            .ReadingOrder = -5002 ' 方向：-5002（按照环境）
            .MergeCells = True '是否合并单元格：True
        End With


        ExcelInfoStr = "" & Modcon.CompanyName & "用户表（日期：" & Now.ToString("yyyy-MM-dd") & "）" & vbLf
        ' The title goes into the first cell of the merged range. r then becomes 2 for the header
        ' row.
        App.Cells(r, 1) = ExcelInfoStr
        r = r + 1

        For C = 0 To i - 1
            App.Cells(r, C + 1) = UserDataGridView.Columns(C).HeaderText
        Next C

        With mySheet
            '设置标题字体为黑体
            .Range(.Cells(r, 1), .Cells(r, i)).Font.Name = "黑体"
            '设置标题字体加粗
            .Range(.Cells(r, 1), .Cells(r, i)).Font.Bold = True
            '设置标题单元格边框
            .Range(.Cells(r, 1), .Cells(r, i)).Borders.LineStyle = 1
            '设置列的宽度
            .Range(.Cells(r, 1), .Cells(r, i)).ColumnWidth = 15
        End With

        '循环插入DataTable中的数据，此代码针对列数不定的情况有效
        Dim k As Integer
        ' Data starts at row 3, one sheet row for each grid row.
        For k = 0 To j - 1
            r = r + 1
            C = 0
            '循环读取每列的数据插入到EXCEL表中
            For C = 0 To i - 1
                App.Cells(r, C + 1) = UserDataGridView.Rows(k).Cells(C).Value.ToString
            Next C

            '设置单元格边框
            mySheet.Range(mySheet.Cells(r, 1), mySheet.Cells(r, i)).Borders.LineStyle = 1
        Next k
        ' Moves r to the footer row, just below the last data row.
        r = r + 1

        With mySheet
            ' Selected again so that the second App.Selection block merges and centres the footer
            ' row.
            .Range(.Cells(r, 1), .Cells(r, i)).Select()
            '设置标题字体为黑体
            .Range(.Cells(r, 1), .Cells(r, i)).Font.Name = "黑体"
            '设置标题字体加粗
            .Range(.Cells(r, 1), .Cells(r, i)).Font.Bold = True
            '设置标题单元格边框
            .Range(.Cells(r, 1), .Cells(r, i)).Borders.LineStyle = 1
            '设置单元格高度
            .Range(.Cells(r, 1), .Cells(r, i)).RowHeight = 50
        End With
        '页脚
        With App.Selection
            .HorizontalAlignment = -4108 '水平位置对齐方式：-4108（居中对齐）
            .VerticalAlignment = -4108 ' 垂直位置对齐方式：-4108（居中对齐）
            .WrapText = False '自动换行：False
            .Orientation = 0 '方向：0
            .AddIndent = False '自动缩进：False
            .IndentLevel = 0 '缩进值：0
            .ShrinkToFit = False '是否缩小以适应行宽：False
            .ReadingOrder = -5002 ' 方向：-5002（按照环境）
            .MergeCells = True '是否合并单元格：True
        End With

        ' r - 3 equals the number of data rows. With j = 10, the data fills rows 3 to 12, the
        ' footer sits at r = 13, and 13 - 3 gives 10.
        App.Cells(r, 1) = vbLf & "用户总数：" & (r - 3) & " 位 " & vbLf & vbLf & Modcon.CompanyName & "  电话：" & Modcon.Telephone & " 地址：" & Modcon.Address & vbLf
        Dim pageCount As Object
        pageCount = mySheet.PageSetup

        pageCount = Nothing

        App.Visible = True
    End Sub

    Private Sub UserCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("共" & UserDataGridView.Rows.Count & "位用户")
    End Sub


    ''' <summary>
    ''' Shows the password column as one asterisk per character, so "abc123" appears as "******".
    ''' Only the displayed value changes, not the bound data. The column is found by its alias 用户密码.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles UserDataGridView.CellFormatting

        If e.ColumnIndex >= 0 AndAlso UserDataGridView.Columns(e.ColumnIndex).Name = "用户密码" Then
            If e.Value IsNot Nothing AndAlso e.Value.ToString.Length > 0 Then
                e.Value = New String("*", e.Value.ToString.Length)
            End If
        End If
    End Sub

    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles UserDataGridView.EditingControlShowing
        Dim tb As TextBox = CType(e.Control, TextBox)
        If Not (tb Is Nothing) Then

            If UserDataGridView.CurrentCell.ColumnIndex = 3 Then
                tb.PasswordChar = "*"c
            Else
                tb.PasswordChar = Nothing

            End If
        End If
    End Sub

    ''' <summary>
    ''' After each row paints, draws its 1-based number right-aligned in the row header. The width
    ''' minus 4 keeps the number off the header's edge. Errors are shown in a message box and are
    ''' not raised.
    ''' </summary>
    Private Sub UserDataGridView_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles UserDataGridView.RowPostPaint

        '自动添加行号
        Try

            Dim headerBounds As Rectangle = New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, Me.UserDataGridView.RowHeadersWidth - 4, e.RowBounds.Height)
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString, Me.UserDataGridView.RowHeadersDefaultCellStyle.Font, headerBounds, Me.UserDataGridView.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.Right)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Live search that runs on every text change. The trimmed text is split on single spaces, and
    ''' each term adds an AND group in which the term may match any of eight fields through LIKE
    ''' '%term%'. For example, "li bj" keeps a row only if some field contains "li" and some field
    ''' contains "bj". Each term passes through CommonReplace before it is placed in the SQL.
    ''' </summary>
    Private Sub ByNameTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByNameTextBox.TextChanged

        Dim obof As New ClassData
        Dim ds As DataSet
        Dim i As Integer

        IDTextBox.Text = ""

        Dim Sqlstr As String

        SubmitButton.Enabled = False


        i = 0
        Sqlstr = ""

        Dim str_Ary() As String
        str_Ary = Split(ByNameTextBox.Text.Trim(), " ") '用空格拆分字符串
        For i = 0 To UBound(str_Ary)

            Sqlstr = Sqlstr & " And (A.UserName like '%" & CommonReplace(str_Ary(i)) & "%' or A.ContactName like '%" & CommonReplace(str_Ary(i)) & "%' or B.ClassName like '%" & CommonReplace(str_Ary(i)) & "%' or A.SearchWord like '%" & CommonReplace(str_Ary(i)) & "%' or A.Area like '%" & CommonReplace(str_Ary(i)) & "%' or A.Telephone like '%" & CommonReplace(str_Ary(i)) & "%' or A.Address like '%" & CommonReplace(str_Ary(i)) & "%' or A.MyDescribe like '%" & CommonReplace(str_Ary(i)) & "%')"
        Next

        If obof.OpenDB Then
            ds = obof.GetDateSet("select    A.ID as 用户ID,A.UserName as 用户名,A.UserPassWord as 用户密码,A.ContactName as 真实姓名,A.SearchWord as 搜索关键字,B.ClassName as 类别,A.UserLevel as 等级,A.Area as 区域,A.Telephone as 电话,A.Address as 地址,A.MyDescribe as 描述  from UserMain A,UserClass B Where A.ClassID=B.ClassID" & Sqlstr, "User")

            UserDataGridView.DataSource = ds.Tables("User").DefaultView

            If RoleCheck(Modcon.UserLevel, "UserPassWord") = False Then
                UserDataGridView.Columns("用户密码").Visible = False
            End If

            obof.CloseDB()
        End If

    End Sub

    ''' <summary>
    ''' One handler serves the user name, contact name and area boxes. It rebuilds the search
    ''' keyword from the pinyin of the user name, contact name, area and category text, in that
    ''' order. ClassComboBox changes go through the same expression at the SelectedIndexChanged
    ''' handler.
    ''' </summary>
    Private Sub UserNameTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserNameTextBox.TextChanged, AreaTextBox.TextChanged, NameTextBox.TextChanged

        '自动生成搜索关键字 搜索关键字=名称+联系人+商名拼音加英汉

        SearchWordTextBox.Text = ReplaceSpace(Trim(GetPinYin(UserNameTextBox.Text)) & " " & Trim(GetPinYin(NameTextBox.Text)) & " " & Trim(GetPinYin(AreaTextBox.Text)) & " " & Trim(GetPinYin(ClassComboBox.Text)))

    End Sub

    ''' <summary>
    ''' Works only on the rows the grid currently shows. On one open connection it rebuilds each
    ''' row's keyword from the grid cells, in the order user name, real name, category, area, and
    ''' updates the row by its ID. The count includes only updates that succeeded on a row whose ID
    ''' is not 0.
    ''' </summary>
    Private Sub ReFreshSearchWordButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReFreshSearchWordButton.Click
        If UserDataGridView.Rows.Count <= 0 Then
            MsgBox("当前用户表没有用户要更新！")
            Exit Sub
        End If

        If MessageBox.Show("确定更新当前用户表里的拼音搜萦关键字？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.OK Then

            Dim i As Integer
            Dim isChange As Integer
            Dim ibjf As New ClassData
            If ibjf.OpenDB Then
                For i = 0 To UserDataGridView.Rows.Count - 1

                    Dim SqlUpdate As String = "update UserMain set SearchWord='"
                    Dim Sqlpack As String = SqlUpdate & ReplaceSpace(Trim(GetPinYin(UserDataGridView.Rows(i).Cells("用户名").Value.ToString)) & " " & Trim(GetPinYin(UserDataGridView.Rows(i).Cells("真实姓名").Value.ToString)) & " " & Trim(GetPinYin(UserDataGridView.Rows(i).Cells("类别").Value.ToString)) & " " & Trim(GetPinYin(UserDataGridView.Rows(i).Cells("区域").Value.ToString))) & "' where ID=" & InNumFormat(CInt(UserDataGridView.Rows(i).Cells("用户ID").Value.ToString)) & ""
                    Dim updated As Boolean = ibjf.ExecuteCommand(Sqlpack)

                    ' The comparison with 0 is late-bound on the cell's Object value.
                    If updated AndAlso UserDataGridView.Rows(i).Cells("用户ID").Value <> 0 Then
                        isChange = isChange + 1
                    End If
                Next i
                ibjf.CloseDB()
                MsgBox("成功更新用户表里的  " & isChange & " 条记录！")
            End If

        End If

    End Sub

    Private Sub ClassComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClassComboBox.SelectedIndexChanged
        SearchWordTextBox.Text = ReplaceSpace(Trim(GetPinYin(UserNameTextBox.Text)) & " " & Trim(GetPinYin(NameTextBox.Text)) & " " & Trim(GetPinYin(AreaTextBox.Text)) & " " & Trim(GetPinYin(ClassComboBox.Text)))
    End Sub

    ''' <summary>
    ''' Clears the edit fields but not IDTextBox or buttonMode. Each cleared text box fires the
    ''' shared TextChanged handler, which rebuilds SearchWordTextBox from the now-empty fields. The
    ''' level is set through implicit Integer-to-String conversion.
    ''' </summary>
    Private Sub ResetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click

        ClassComboBox.Items.Clear()
        ClassComboBox.Text = "0"
        If obj.OpenDB Then
            LoadClassComboBox("select * from UserClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.CloseDB()
        End If

        UserNameTextBox.Text = ""
        PasswordTextBox.Text = ""
        NameTextBox.Text = ""
        LevelTextBox.Text = 3
        AreaTextBox.Text = ""
        TelephoneTextBox.Text = ""
        AddressTextBox.Text = ""
        DescribeTextBox.Text = ""
    End Sub

    Private Sub UserClassManageShowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserClassManageShowButton.Click
        ' These globals tell the category form, opened modally, which form launched it and that it
        ' is in edit mode.
        Modcon.LastClassForm = "UserManage"
        Modcon.LastClassFormEdit = True
        UserClassManage.ShowDialog()
    End Sub

    ''' <summary>
    ''' Acts only when this form was opened with LastFormEdit set. It passes the current row's
    ''' column 0 ID to LoadCreator on the form named by LastForm, clears both flags and closes this
    ''' form. Without the flag, a double-click does nothing.
    ''' </summary>
    Private Sub UserDataGridView_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UserDataGridView.MouseDoubleClick
        If UserDataGridView.RowCount <= 0 Then Exit Sub


        If LastForm = "ProductIn" And LastFormEdit = True Then
            ProductIn.LoadCreator(Convert.ToInt32(InNumFormat(UserDataGridView.CurrentRow.Cells(0).Value.ToString)))
        End If
        If LastForm = "ProductOut" And LastFormEdit = True Then
            ProductOut.LoadCreator(Convert.ToInt32(InNumFormat(UserDataGridView.CurrentRow.Cells(0).Value.ToString)))
        End If
        If LastForm = "ProductInManage" And LastFormEdit = True Then
            ProductInManage.LoadCreator(Convert.ToInt32(InNumFormat(UserDataGridView.CurrentRow.Cells(0).Value.ToString)))
        End If
        If LastForm = "ProductOutManage" And LastFormEdit = True Then
            ProductOutManage.LoadCreator(Convert.ToInt32(InNumFormat(UserDataGridView.CurrentRow.Cells(0).Value.ToString)))
        End If

        If LastFormEdit = True Then
            LastForm = ""
            LastFormEdit = False
            Me.Close()
        End If
    End Sub

    Private Sub UserManage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the flags on every close, so a later normal opening doesn't act as a picker.
        ' After a picking double-click, the flags are already cleared.
        If LastFormEdit = True Then
            LastForm = ""
            LastFormEdit = False
        End If
    End Sub
End Class

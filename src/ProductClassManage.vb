''' <summary>
''' Maintains the ProductClass category table, where each row points to its parent through ParentID
''' and 0 marks a top-level category. The tree is rebuilt by one recursive query per node on load
''' and after each write, and selecting a node copies that row into the edit fields. Add and Edit
''' set buttonMode, which the submit handler reads to choose an insert or an update, and a
''' successful pass through submit clears it. Ticking the parent checkbox fills a combo box with the
''' same tree drawn with box-drawing prefixes, and its selection then replaces the typed ParentID.
''' The recursive loaders query through the shared obj and leave opening and closing it to their
''' callers.
''' </summary>
Public Class ProductClassManage
    ''' <summary>
    ''' Result flag for CheckClassTree. The submit handler sets it True before each check, and the
    ''' recursion only ever sets it False.
    ''' </summary>
    Private IsCheckClassTree As Boolean = True
    ''' <summary>
    ''' Shared data object that ShowClassList and the checkbox handler open and close around their
    ''' recursive loads.
    ''' </summary>
    Private obj As Object = New ClassData()
    ''' <summary>
    ''' "Add" or "Change" selects the SQL built in ClassSubmitButton_Click. Nothing or "Delete"
    ''' makes submit stop with a prompt.
    ''' </summary>
    Private buttonMode As String = Nothing
    Private Sub ProductClassManage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sender.ImeMode = System.Windows.Forms.ImeMode.OnHalf
        Me.Icon = New System.Drawing.Icon(Application.StartupPath & "\ZalmeLia.ico")
        ClassTreeView.Nodes.Clear()
        ShowClassList()
        ' Each button is enabled only when RoleCheck returns True for the current UserLevel and
        ' the named right.
        AddButton.Enabled = RoleCheck(UserLevel, "ClassAdd")
        EditButton.Enabled = RoleCheck(UserLevel, "ClassEdit")
        DeleteButton.Enabled = RoleCheck(UserLevel, "ClassDelete")
        Me.Text = "商品类别管理-" & Modcon.CompanyName & "-" & SoftInfo
    End Sub

    '显示树状列表的内容
    Public Sub ShowClassList()
        If obj.OpenDB() Then
            ' Roots are rows with ParentID 0. Every loader orders by InOrder, then ClassName, then
            ' ClassID, so the tree and the combo list siblings in the same order.
            LoadClassTreeView("select * from ProductClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.closeDB()
        End If
    End Sub

    '创建树状结构
    Private Sub LoadClassTreeView(ByVal StrSql As String, ByVal TTnode As TreeNode)
        ' Works depth-first: each row becomes a root when TTnode is Nothing, otherwise a child of
        ' TTnode, and then its children are queried with the new node as parent. Leaves end the
        ' recursion with an empty result. This relies on ParentID links having no cycle, which the
        ' Change branch of submit checks before writing.
        Dim dt As DataTable
        Dim tnode As New TreeNode
        dt = obj.GetDateSetNoName(StrSql).Tables(0)
        If dt.Rows.Count = 0 Then
            Exit Sub
        End If
        For i As Integer = 0 To dt.Rows.Count - 1
            If TTnode Is Nothing Then
                tnode = ClassTreeView.Nodes.Add(dt.Rows(i)("ClassName").ToString())
                ' The Tag keeps ClassID as a string, and AfterSelect converts it back with Val.
                tnode.Tag = dt.Rows(i)("ClassID").ToString()
                LoadClassTreeView("select * from ProductClass where ParentID=" & Val(dt.Rows(i)("ClassID").ToString()) & " Order By InOrder,ClassName,ClassID", tnode)
            Else
                tnode = TTnode.Nodes.Add(dt.Rows(i)("ClassName").ToString())
                tnode.Tag = dt.Rows(i)("ClassID").ToString()
                LoadClassTreeView("select * from ProductClass where ParentID=" & Val(dt.Rows(i)("ClassID").ToString()) & " Order By InOrder,ClassName,ClassID", tnode)
                ' The parent is expanded once for each child it gets, so every node that has
                ' children ends up expanded.
                TTnode.Expand()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds indented combo entries. Example: roots A and B. A is not last, so it shows as "┣A"
    ''' and passes "┃" down. B is last, so it shows as "┗B" and passes two spaces. A child A1 that
    ''' is last under A shows as "┃┗A1". At the root, HeadStr is Nothing, which concatenates as an
    ''' empty string.
    ''' </summary>
    Private Sub LoadClassComboBox(ByVal StrSql As String, ByVal HeadStr As String)
        Dim StrTemp As String = HeadStr
        Dim dt As DataTable
        Dim str1 As String
        dt = obj.GetDateSetNoName(StrSql).Tables(0)
        If dt.Rows.Count = 0 Then
            Exit Sub
        End If
        For i As Integer = 0 To dt.Rows.Count - 1
            ' The last sibling gets "┗" and passes a blank continuation, so no vertical bar runs
            ' below it. Earlier siblings pass "┃".
            If i = (dt.Rows.Count - 1) Then
                str1 = "┗"
                StrTemp = HeadStr & "  "
            Else
                str1 = "┣"
                StrTemp = HeadStr & "┃"
            End If
            ' Each entry carries the ClassID as its value, and submit reads it back as the
            ' ParentID.
            ClassComboBox.Items.Add(New item(dt.Rows(i)("ClassID").ToString(), HeadStr & str1 & dt.Rows(i)("ClassName").ToString()))
            LoadClassComboBox("select * from ProductClass where ParentID=" & Val(dt.Rows(i)("ClassID").ToString()) & " Order By InOrder,ClassName,ClassID", StrTemp)
        Next
    End Sub

    '检查子类中包含了父类
    Private Sub CheckClassTree(ByVal StrSql As String, ByVal ParentID As Integer)
        ' Walks the descendants of the class being edited and clears IsCheckClassTree if the
        ' proposed ParentID is among them. Example: class 3 has child 7, and 7 has child 9.
        ' Choosing parent 9 recurses 3→7→9 and finds the match.
        Dim dt As DataTable
        dt = obj.GetDateSetNoName(StrSql).Tables(0)
        If dt.Rows.Count = 0 Then
            Exit Sub
        End If
        For i As Integer = 0 To dt.Rows.Count - 1
            If Val(dt.Rows(i)("ClassID").ToString()) = ParentID Then
                IsCheckClassTree = False
                ' Exit Sub leaves only this level. Outer loops keep walking, but the flag stays
                ' False.
                Exit Sub
            End If
            CheckClassTree("select * from ProductClass where ParentID=" & Val(dt.Rows(i)("ClassID").ToString()) & " Order By InOrder,ClassName,ClassID", ParentID)
        Next
    End Sub

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        buttonMode = "Add"
        ClassComboBox.Items.Clear()
        ' A new category starts as top-level (parent 0) unless the checkbox is ticked later.
        ClassComboBox.Text = "0"
        ParentIDSetCheckBox.Checked = False
        ClassIDTextBox.Text = ""
        ClassNameLabel.Text = ""
        ParentIDTextBox.Text = 0
        ClassSubmitButton.Enabled = True
    End Sub

    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        ' ClassIDTextBox is filled only by AfterSelect, so Edit needs a tree selection first.
        If ClassIDTextBox.Text = "" Or ClassIDTextBox.Text = Nothing Then
            MsgBox("请在类别列表中选一个类别再进行操作！")
            Exit Sub
        End If
        buttonMode = "Change"
        ClassComboBox.Items.Clear()
        ParentIDSetCheckBox.Checked = False
        ClassSubmitButton.Enabled = True
    End Sub

    Private Sub ClassComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassComboBox.SelectedIndexChanged
    End Sub
    
    Private Sub ClassSubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassSubmitButton.Click
        '检查数据的完整性
        If MessageBox.Show("确定提交该数据？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        Dim ParentID As Integer
        Dim InOrder As Integer
        Dim StrSql As String = ""
        Dim idetm As item
        ' When the box is ticked, the parent comes from the combo, or 0 when nothing is picked.
        ' Otherwise ParentIDTextBox is converted implicitly, and text that is not numeric throws.
        If ParentIDSetCheckBox.Checked = True Then
            If ClassComboBox.SelectedIndex = -1 Then
                ParentID = 0
            Else
                idetm = TryCast(ClassComboBox.Items(ClassComboBox.SelectedIndex), item)
                If Not idetm Is Nothing Then ParentID = idetm.value
            End If
        Else
            ParentID = ParentIDTextBox.Text
        End If
        If ClassNameTextBox.Text = "" Then
            MsgBox("类别名称未填写！")
            Exit Sub
        End If
        ' Empty or non-numeric text gives 0. A numeric string beyond the Integer range still
        ' passes IsNumeric and throws on conversion.
        If IsNumeric(InOrderTextBox.Text) = False Then
            InOrder = 0
        Else
            InOrder = InOrderTextBox.Text
        End If

        '开始把数据写入数据库
        If buttonMode = "Add" Then
            StrSql = "Insert into ProductClass(ClassName,ParentID,ClassDescribe,InOrder) Values('" & InStringFormat(ClassNameTextBox.Text) & "'," & InNumFormat(ParentID) & ",'" & InStringFormat(ClassDescribeTextBox.Text) & "'," & InNumFormat(InOrder) & ") "
        ElseIf buttonMode = "Change" Then
            '所属类别如果等于当前类别ID则报错
            If ParentID = Val(ClassIDTextBox.Text) Then
                MsgBox("不能把自已做为父类或子类！")
                Exit Sub
            End If
            ' The flag is a field and keeps its value between submits, so it must be reset before
            ' each check.
            IsCheckClassTree = True
            '检查子类中包含了父类
            CheckClassTree("select * from ProductClass where ParentID=" & InNumFormat(Val(ClassIDTextBox.Text)) & " Order By InOrder,ClassName,ClassID", ParentID)
            If Not IsCheckClassTree Then
                MsgBox("不充许当前设置的父类在子类中！")
                Exit Sub
            End If
            StrSql = "Update ProductClass set ClassName='" & InStringFormat(ClassNameTextBox.Text) & "',ParentID=" & InNumFormat(ParentID) & ",ClassDescribe='" & InStringFormat(ClassDescribeTextBox.Text) & "',InOrder=" & InNumFormat(InOrder) & " where ClassID=" & InNumFormat(Val(ClassIDTextBox.Text)) & " "
        Else
            MsgBox("请选择一个操作")
            Exit Sub
        End If


        ' The write uses its own data object. The tree reload below queries through obj.
        Dim objData As New ClassData
        If objData.OpenDB() = True Then
            If objData.ExecuteCommand(StrSql) = True Then
                MsgBox("操作成功!")
            Else
                MsgBox("操作失败!")
            End If
            ' The tree is reloaded whether the command succeeded or failed. Under Mono, clearing a tree moves
            ' the selection from node to node and raises AfterSelect, which would load another class into
            ' the editor (Windows raises none while clearing), so the selection is dropped first.
            ClassTreeView.SelectedNode = Nothing
            ClassTreeView.Nodes.Clear()
            LoadClassTreeView("select * from ProductClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            objData.CloseDB()
        End If
        ' Cleanup runs only after the database step. The earlier Exit Sub paths keep the mode, so
        ' the user can correct the input and submit again.
        buttonMode = Nothing
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        ParentIDSetCheckBox.Checked = False
        ClassSubmitButton.Enabled = False
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        ' The confirmation comes before the selection check, so it appears even when nothing is
        ' selected.
        If MessageBox.Show("确定删除该数据？注意，如果该分类包含子类也将会删除！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        If ClassIDTextBox.Text = "" Or ClassIDTextBox.Text = Nothing Then
            MsgBox("请在类别列表中选一个类别再进行操作！")
            Exit Sub
        End If
        ' The statement removes only the row with this ClassID. Whether child rows go too depends
        ' on the database.
        Dim StrSql As String = "Delete From ProductClass where ClassID=" & InNumFormat(Val(ClassIDTextBox.Text)) & " "
        Dim objData As New ClassData
        If objData.OpenDB() = True Then
            If objData.ExecuteCommand(StrSql) = True Then
                MsgBox("删除成功!")
            Else
                MsgBox("删除失败!")
            End If
            ' Unlike submit, this rebuild does not clear SelectedNode first.
            ClassTreeView.Nodes.Clear()
            LoadClassTreeView("select * from ProductClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            objData.CloseDB()
        End If

        ' "Delete" makes any following submit fall into the choose-an-operation branch.
        buttonMode = "Delete"
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        ParentIDSetCheckBox.Checked = False
        ClassIDTextBox.Text = ""
        ClassNameLabel.Text = ""
        ParentIDTextBox.Text = 0
        InOrderTextBox.Text = ""
        ClassNameTextBox.Text = ""
        ClassDescribeTextBox.Text = ""
        ClassSubmitButton.Enabled = False
    End Sub

    Private Sub ParentIDSetCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParentIDSetCheckBox.CheckedChanged
        ' Items are cleared whenever the box is unticked, and Add and Edit clear them too, so
        ' ticking it again does not duplicate entries.
        If ParentIDSetCheckBox.Checked = True Then
            If obj.OpenDB() Then
                LoadClassComboBox("select * from ProductClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
                obj.closeDB()
            End If
        Else
            ClassComboBox.Items.Clear()
            ClassComboBox.Text = ""
        End If
    End Sub

    Private Sub ClassTreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ClassTreeView.AfterSelect
        ' This local object shadows the field and uses its own connection.
        Dim obj As New ClassData()
        Dim dt As DataTable
        If obj.OpenDB() Then
            dt = obj.GetDateSetNoName("select * from ProductClass where ClassID=" & Val(ClassTreeView.SelectedNode.Tag)).Tables(0)
            ClassIDTextBox.Text = dt.Rows(0)("ClassID").ToString()
            ' Until the checkbox is ticked, the combo text shows only the raw parent ID.
            ClassComboBox.Text = dt.Rows(0)("ParentID").ToString()
            ParentIDTextBox.Text = dt.Rows(0)("ParentID").ToString()
            ClassNameLabel.Text = dt.Rows(0)("ClassName").ToString()
            ClassNameTextBox.Text = dt.Rows(0)("ClassName").ToString()
            InOrderTextBox.Text = dt.Rows(0)("InOrder").ToString()
            ClassDescribeTextBox.Text = dt.Rows(0)("ClassDescribe").ToString()
            ' Selecting a node disables submit, so the user must press Add or Edit before saving.
            ClassSubmitButton.Enabled = False
            obj.CloseDB()
        End If
    End Sub

    Private Sub InOrderTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InOrderTextBox.KeyPress
        ' Only digits and Backspace are accepted as typed characters.
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = ChrW(Keys.Back) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' ClassIDTextBox, ParentIDTextBox and buttonMode are left unchanged, so a later submit still
    ''' acts on the same mode and class.
    ''' </summary>
    Private Sub ResetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = "0"
        ParentIDSetCheckBox.Checked = False
        InOrderTextBox.Text = ""
        ClassNameTextBox.Text = ""
        ClassDescribeTextBox.Text = ""
    End Sub

    Private Sub ProductClassManage_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The form named in LastClassForm reloads its class list only when LastClassFormEdit is
        ' True. Both values are then reset.
        If LastClassForm = "ProductManage" And LastClassFormEdit = True Then
            ProductManage.ShowClassList()
        End If
        If LastClassForm = "ProductIn" And LastClassFormEdit = True Then
            ProductIn.ShowClassList()
        End If
        If LastClassForm = "ProductOut" And LastClassFormEdit = True Then
            ProductOut.ShowClassList()
        End If
        LastClassForm = ""
        LastClassFormEdit = False
    End Sub

End Class

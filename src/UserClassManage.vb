''' <summary>
''' Keeps a table of user categories in a form as a tree, where each row has an ID, a parent ID (0
''' marks a root), a name, an ordering number and a description. Recursive walks that run one query
''' per node rebuild the tree view, fill the parent picker with box-drawing indents, and check a
''' proposed parent against the category's own subtree. Selecting a node loads its row into the edit
''' fields. The Add and Edit buttons set a mode that the submit handler reads to build an INSERT or
''' an UPDATE. The form-level obj must be opened before the recursive loaders run on it and closed
''' after.
''' </summary>
Public Class UserClassManage
    ''' <summary>
    ''' Result flag of CheckClassTree, which only ever sets it to False, so a caller must set it to
    ''' True before each check.
    ''' </summary>
    Private IsCheckClassTree As Boolean = True
    ''' <summary>
    ''' Calls on obj are late-bound because it is declared As Object, and the recursive loaders
    ''' query through whatever connection was opened on it.
    ''' </summary>
    Dim obj As Object = New ClassData
    ''' <summary>
    ''' Only ClassSubmitButton_Click reads this: "Add" and "Change" each build a statement, and any
    ''' other value, including Nothing or "Delete", makes submit ask for an operation.
    ''' </summary>
    Dim buttonMode As String = Nothing 'Add,Change,Delete,

    '窗口加载
    Private Sub UserClassManage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf
        Me.Icon = New Icon(Application.StartupPath & "\ZalmeLia.ico")
        ClassTreeView.Nodes.Clear()
        ShowClassList()
        Me.Text = "用户类别管理-" + Modcon.CompanyName + "-" + Modcon.SoftInfo
        ' Each button is enabled only when RoleCheck grants the matching permission name for the
        ' current user level.
        AddButton.Enabled = RoleCheck(Modcon.UserLevel, "ClassAdd")
        EditButton.Enabled = RoleCheck(Modcon.UserLevel, "ClassEdit")
        DeleteButton.Enabled = RoleCheck(Modcon.UserLevel, "ClassDelete")
    End Sub
    '显示类别列表
    Public Sub ShowClassList()
        Dim StrSql As Object = "select ClassName From UserClass"
        If obj.OpenDB Then
            ' Root rows are those with ParentID 0, and LoadClassTreeView descends from them by
            ' itself, so this one open connection covers the whole tree.
            LoadClassTreeView("select * from UserClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            obj.closeDB()
        End If
    End Sub
    '载入树形菜单
    Private Sub LoadClassTreeView(ByVal StrSql As String, ByVal TTnode As TreeNode)
        Dim node As New TreeNode
        ' There is one query per call, so N categories cost N+1 queries, because every leaf still
        ' runs an empty child query.
        Dim ds As DataTable = obj.GetDateSetNoName(StrSql).tables(0)
        ' An empty result is how the recursion stops below a leaf.
        If ds.Rows.Count = 0 Then
            Return
        End If
        Dim i As Integer
        For i = 0 To ds.Rows.Count - 1
            ' A Nothing TTnode means the top level, so rows go to the tree's root collection, and
            ' otherwise they become children of TTnode.
            If TTnode Is Nothing Then
                node = ClassTreeView.Nodes.Add(ds.Rows(i).Item("ClassName").ToString)
                node.Tag = ds.Rows(i).Item("ClassID").ToString
                ' Tag keeps ClassID as text, and Val turns it back into a number for the child
                ' query, just as AfterSelect does later.
                LoadClassTreeView("select * from UserClass where ParentID=" & Val(ds.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", node)
            Else
                node = TTnode.Nodes.Add(ds.Rows(i).Item("ClassName").ToString)
                node.Tag = ds.Rows(i).Item("ClassID").ToString
                LoadClassTreeView("select * from UserClass where ParentID=" & Val(ds.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", node)
                ' The parent is expanded as each child is added, so every node that has children
                ' ends up open.
                TTnode.Expand()
            End If
        Next
    End Sub
    '载入类别Combobox
    Private Sub LoadClassComboBox(ByVal StrSql As String, ByVal HeadStr As String)
        ' HeadStr is the prefix drawn before this level's rows, and StrHead is the longer prefix
        ' handed down to each row's children.
        Dim StrHead As String = HeadStr
        Dim ds As DataTable = obj.GetDateSetNoName(StrSql).tables(0)
        Dim StrFH As String
        If ds.Rows.Count = 0 Then
            Return
        End If
        Dim i As Integer
        For i = 0 To ds.Rows.Count - 1
            ' The last sibling gets a corner glyph and blank indent for its children, because no
            ' sibling line continues below it, and earlier siblings get a tee and pass a vertical
            ' bar down. For roots A and B, where B has child C, the items read "┣A", "┗B" and "
            ' ┗C".
            If i = ds.Rows.Count - 1 Then
                StrFH = "┗"
                StrHead = HeadStr & "  "
            Else
                StrFH = "┣"
                StrHead = HeadStr & "┃"
            End If
            ' Each entry pairs the ClassID as value with the drawn label, and submit reads that
            ' value back from the selected item.
            ClassComboBox.Items.Add(New item(ds.Rows(i).Item("ClassID").ToString(), HeadStr & StrFH & ds.Rows(i).Item("ClassName").ToString()))
            LoadClassComboBox("select * from UserClass where ParentID=" & Val(ds.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", StrHead)
        Next
    End Sub
    '检查父类与子类的关系
    Private Sub CheckClassTree(ByVal StrSql As String, ByVal ParentID As Integer)
        ' StrSql selects the children of the category being edited, so the walk visits its whole
        ' subtree and clears IsCheckClassTree when any descendant's ID equals ParentID.
        Dim ds As DataTable = obj.GetDateSetNoName(StrSql).tables(0)
        If ds.Rows.Count = 0 Then
            Return
        End If
        Dim i As Integer
        For i = 0 To ds.Rows.Count - 1
            If Val(ds.Rows(i).Item("ClassID").ToString) = ParentID Then
                IsCheckClassTree = False
                ' Return leaves only this level while the callers keep looping, but the flag stays
                ' False, so the result holds.
                Return
            Else
                CheckClassTree("select * from UserClass where ParentID=" & Val(ds.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", ParentID)
            End If
        Next
    End Sub
    '添加类别按钮点击事件
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        buttonMode = "Add"
        ClassComboBox.Items.Clear()
        ' "0" shows root as the default parent, but submit ignores the combo unless the check box
        ' is ticked.
        ClassComboBox.Text = "0"
        ParentIDSetCheckBox.Checked = False
        ClassIDTextBox.Text = ""
        ClassNameLabel.Text = ""
        ' With the box unticked, submit takes the parent from here, so a new category defaults to
        ' a root.
        ParentIDTextBox.Text = 0
        ClassSubmitButton.Enabled = True
    End Sub
    '修改类别按钮点击事件
    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        ' Edit needs a category already loaded by a tree selection, and it keeps those field
        ' values and only changes the mode.
        If ClassIDTextBox.Text = "" Or ClassIDTextBox.Text = Nothing Then
            MsgBox("请在类别列表中选一个类别再进行操作！")
            Return
        End If
        buttonMode = "Change"
        ClassComboBox.Items.Clear()
        ParentIDSetCheckBox.Checked = False
        ClassSubmitButton.Enabled = True
    End Sub
    '类别下拉框选择改变事件
    Private Sub ClassComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassComboBox.SelectedIndexChanged

    End Sub
    '删除类别按钮单击事件
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        ' The confirmation is asked before the check that a category is selected.
        If MessageBox.Show("确定删除该数据？注意，如果该分类包含子类也将会删除！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
            Return
        End If
        If ClassIDTextBox.Text = "" Or ClassIDTextBox.Text = Nothing Then
            MsgBox("请在类别列表中选一个类别再进行操作！")
            Return
        End If
        ' This statement removes only the row with this ClassID.
        Dim sqlstr As String = "Delete From UserClass where ClassID=" & InNumFormat(Val(ClassIDTextBox.Text)) & " "
        Dim myObj As New ClassData
        If myObj.OpenDB Then
            If myObj.ExecuteCommand(sqlstr) Then
                MsgBox("删除成功!")
            Else
                MsgBox("删除失败!")
            End If
            ' The tree is rebuilt whether or not the delete succeeded.
            ClassTreeView.Nodes.Clear()
            LoadClassTreeView("select * from UserClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            myObj.CloseDB()
        End If
        ' Leaving the mode at "Delete" means submit refuses until Add or Edit is pressed again,
        ' and the button is also disabled below.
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
    '设置所属分类选框事件
    Private Sub ParentIDSetCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParentIDSetCheckBox.CheckedChanged
        ' Ticking loads the whole hierarchy into the combo, and unticking empties it so that
        ' submit falls back to ParentIDTextBox.
        If ParentIDSetCheckBox.Checked Then
            If obj.OpenDB Then
                LoadClassComboBox("select * from UserClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
                obj.closeDB()
            End If
        Else
            ClassComboBox.Items.Clear()
            ClassComboBox.Text = ""
        End If
    End Sub
    '类别列表单击事件
    Private Sub ClassTreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ClassTreeView.AfterSelect
        ' This local obj hides the form-level field inside this handler only.
        Dim obj As New ClassData
        If obj.OpenDB Then
            ' The selected node's Tag holds the ClassID text, and the first returned row fills the
            ' editor.
            Dim ds As DataTable = obj.GetDateSetNoName("select * from UserClass where ClassID=" & Val(ClassTreeView.SelectedNode.Tag)).Tables(0)
            ClassIDTextBox.Text = ds.Rows(0).Item("ClassID").ToString
            ' The combo shows the raw parent ID here, not a drawn label.
            ClassComboBox.Text = ds.Rows(0).Item("ParentID").ToString
            ParentIDTextBox.Text = ds.Rows(0).Item("ParentID").ToString
            ClassNameLabel.Text = ds.Rows(0).Item("ClassName").ToString
            ClassNameTextBox.Text = ds.Rows(0).Item("ClassName").ToString
            InOrderTextBox.Text = ds.Rows(0).Item("InOrder").ToString
            ClassDescribeTextBox.Text = ds.Rows(0).Item("ClassDescribe").ToString

            ' After a selection, submit stays off until Add or Edit turns it on.
            ClassSubmitButton.Enabled = False
            obj.CloseDB()
        End If
    End Sub
    '排序文本只能文数字
    Private Sub InOrderTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InOrderTextBox.KeyPress
        ' Only digits and Backspace (Chr(8)) are accepted as keystrokes, and submit still checks
        ' IsNumeric and uses 0 otherwise.
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(8) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
    '重置按钮
    Private Sub ResetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = "0"
        ParentIDSetCheckBox.Checked = False
        InOrderTextBox.Text = ""
        ClassNameTextBox.Text = ""
        ClassDescribeTextBox.Text = ""
    End Sub
    '窗体关闭事件
    Private Sub UserClassManage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When the form was opened from UserManage and an edit was flagged, that list is
        ' refreshed, and both shared flags are cleared on every close.
        If Modcon.LastClassForm = "UserManage" And Modcon.LastClassFormEdit Then
            UserManage.ShowClassList()
        End If
        Modcon.LastClassForm = ""
        Modcon.LastClassFormEdit = False

    End Sub
    '成功提交按钮按钮单击事件
    Private Sub ClassSubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassSubmitButton.Click
        If MessageBox.Show("确定提交该数据？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
            Return
        End If
        Dim sqlstr As String = ""
        Dim CParentID As Integer
        ' A ticked box with no selection gives 0 (root), a ticked box with a selection gives that
        ' item's value, and an unticked box gives the parent ID held in ParentIDTextBox. If
        ' TryCast yields Nothing, CParentID keeps its default of 0.
        If ParentIDSetCheckBox.Checked Then
            If ClassComboBox.SelectedIndex = -1 Then
                CParentID = 0
            Else
                Dim selectedItem As item = TryCast(ClassComboBox.Items(ClassComboBox.SelectedIndex), item)
                If selectedItem IsNot Nothing Then
                    CParentID = selectedItem.value
                End If
            End If
        Else
            CParentID = ParentIDTextBox.Text
        End If
        If ClassNameTextBox.Text = "" Then
            MsgBox("类别名称未填写！")
            Return
        End If
        Dim InOrder As Integer
        ' Empty or mixed input such as "12a" stores an order of 0.
        If Not IsNumeric(InOrderTextBox.Text) Then
            InOrder = 0
        Else
            InOrder = InOrderTextBox.Text
        End If
        If buttonMode = "Add" Then
            sqlstr = "Insert into UserClass(ClassName,ParentID,ClassDescribe,InOrder) Values('" & InStringFormat(ClassNameTextBox.Text) & "'," & InNumFormat(CParentID) & ",'" & InStringFormat(ClassDescribeTextBox.Text) & "'," & InNumFormat(InOrder) & ") "
        ElseIf buttonMode = "Change" Then
            ' Setting category 5's parent to 5 is refused here, before the subtree walk runs.
            If CParentID = Val(ClassIDTextBox.Text) Then
                MsgBox("不能把自已做为父类或子类！")
                Return
            Else
                IsCheckClassTree = True
                ' The walk starts at the edited category's children, so moving category 5 under
                ' its own grandchild 9 clears the flag and is refused.
                CheckClassTree("select * from UserClass where ParentID=" & InNumFormat(Val(ClassIDTextBox.Text)) & " Order By InOrder,ClassName,ClassID", CParentID)
                If Not IsCheckClassTree Then
                    MsgBox("不充许当前设置的父类在子类中！")
                    Return
                End If
                sqlstr = "Update UserClass set ClassName='" & InStringFormat(ClassNameTextBox.Text) & "',ParentID=" & InNumFormat(CParentID) & ",ClassDescribe='" & InStringFormat(ClassDescribeTextBox.Text) & "',InOrder=" & InNumFormat(InOrder) & " where ClassID=" & InNumFormat(Val(ClassIDTextBox.Text)) & " "
            End If
        Else
            MsgBox("请选择一个操作")
            Return
        End If
        Dim MyObj As New ClassData
        If MyObj.OpenDB Then
            ' Success or failure is only reported, and the tree is reloaded in both cases.
            If MyObj.ExecuteCommand(sqlstr) Then
                MsgBox("操作成功!")
            Else
                MsgBox("操作失败!")
            End If
            ' Under Mono, clearing the tree raises AfterSelect and would load another class into the editor.
            ClassTreeView.SelectedNode = Nothing
            ClassTreeView.Nodes.Clear()
            LoadClassTreeView("select * from UserClass where ParentID=0 Order By InOrder,ClassName,ClassID", Nothing)
            MyObj.CloseDB()
        End If
        ' Clearing the mode means another submit needs Add or Edit first.
        buttonMode = Nothing
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        ParentIDSetCheckBox.Checked = False
        ClassSubmitButton.Enabled = False
    End Sub

End Class

' Maintains a category hierarchy in the SellerClass table, where each row points to its parent
' through ParentID and top-level rows use ParentID 0. On load and after every change, the tree
' view is rebuilt by querying the children of each ClassID in turn, and selecting a node loads
' that row into the edit fields. Add and Edit set buttonMode, which the submit handler reads to
' choose between an insert and an update. The parent comes from the ParentID text box, or from a
' combo box holding an indented copy of the tree when the checkbox is ticked. Before an update, a
' recursive walk of the edited category's descendants rejects a parent found beneath it.
Imports System.Management
Public Class SellerClassManage
    ''' <summary>
    ''' Result flag for CheckClassTree: the submit handler sets it True before each walk and the
    ''' recursion only ever clears it, so it must be reset before every check.
    ''' </summary>
    Dim IsCheckClassTree As Boolean = True
    ''' <summary>
    ''' ShowClassList and the checkbox handler open this connection around a whole recursive load
    ''' and close it only after the recursion returns.
    ''' </summary>
    Dim obj = New ClassData
    ''' <summary>
    ''' Holds "Add", "Change", "Delete" or Nothing; the submit handler builds SQL only for "Add" and
    ''' "Change" and otherwise prompts and stops.
    ''' </summary>
    Dim buttonMode As String = Nothing
    Private Sub SellerClassManage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Here the sender is the form itself, so the whole form starts in half-width input mode.
        sender.ImeMode = Windows.Forms.ImeMode.OnHalf
        Me.Icon = New System.Drawing.Icon(System.Windows.Forms.Application.StartupPath & "\ZalmeLia.ico")
        ClassTreeView.Nodes.Clear()
        Call ShowClassList()
        Me.Text = "代理商类别管理" & "-" & Modcon.CompanyName & "-" & Modcon.SoftInfo
        ' Each of the three buttons is enabled only when RoleCheck grants the named right to the
        ' current user level.
        AddButton.Enabled = RoleCheck(Modcon.UserLevel, "ClassAdd")
        EditButton.Enabled = RoleCheck(Modcon.UserLevel, "ClassEdit")
        DeleteButton.Enabled = RoleCheck(Modcon.UserLevel, "ClassDelete")
    End Sub
    Public Sub ShowClassList()
        Dim StrSql As Object
        StrSql = "select ClassName From SellerClass"
        If obj.OpenDB() Then
            ' Only root rows are queried here; LoadClassTreeView fetches every deeper level
            ' itself.
            LoadClassTreeView("select * from SellerClass where ParentID=0 Order By InOrder,ClassName,ClassID")
            obj.closeDB()
        End If
    End Sub
    ''' <summary>
    ''' Depth first: for each row, a node is added, its ClassID is stored as a string in Tag
    ''' (AfterSelect reads it back), and rows whose ParentID equals that ClassID are loaded under
    ''' it. This runs one query per category. Without TTnode, nodes go to the tree root. Categories
    ''' whose chain of parents never reaches 0 are not shown.
    ''' </summary>
    Private Sub LoadClassTreeView(ByVal StrSql As String, Optional ByVal TTnode As TreeNode = Nothing)

        Dim i, n As Integer
        Dim dset As DataTable
        Dim NewNode As New TreeNode
        dset = obj.GetDateSetNoName(StrSql).tables(0)
        ' An empty result ends the recursion for this branch.
        If dset.Rows.Count = 0 Then Exit Sub
        For n = 0 To dset.Rows.Count - 1
            If TTnode Is Nothing Then
                '检查子类是否存在。 
                NewNode = ClassTreeView.Nodes.Add(dset.Rows(n).Item("ClassName").ToString)
                NewNode.Tag = dset.Rows(n).Item("ClassID").ToString
                LoadClassTreeView("select * from SellerClass where ParentID=" & Val(dset.Rows(n).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", NewNode)
            Else
                NewNode = TTnode.Nodes.Add(dset.Rows(n).Item("ClassName").ToString)
                NewNode.Tag = dset.Rows(n).Item("ClassID").ToString
                LoadClassTreeView("select * from SellerClass where ParentID=" & Val(dset.Rows(n).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", NewNode)
                ' Each parent is expanded as its children are added, so every node that has
                ' children ends up expanded.
                TTnode.Expand()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the parent picker as a flat list drawn like a tree, with HeadStr carrying the prefix
    ''' built up from ancestors. For example, roots A and B, where A has child C, give "┣A", "┃┗C",
    ''' "┗B". A gets ┣ and passes "┃" to its children. C is last, so it gets ┗. B is the last root,
    ''' so it gets ┗.
    ''' </summary>
    Private Sub LoadClassComboBox(ByVal StrSql As String, Optional ByVal HeadStr As String = Nothing)
        Dim i, n As Integer
        Dim dset As DataTable
        Dim TempStr As String = HeadStr
        Dim TempStr2 As String
        dset = obj.GetDateSetNoName(StrSql).tables(0)
        If dset.Rows.Count = 0 Then
            Exit Sub
        Else
            For i = 0 To dset.Rows.Count - 1
                ' The last sibling gets the corner mark, and its children get two spaces instead
                ' of a vertical bar because no more siblings follow below.
                If i = dset.Rows.Count - 1 Then
                    TempStr2 = "┗"
                    HeadStr = TempStr + "  "
                Else
                    TempStr2 = "┣"
                    HeadStr = TempStr + "┃"
                End If
                ' Each item is built from the row's ClassID and the decorated name.
                ClassComboBox.Items.Add(New item(dset.Rows(i).Item("ClassID").ToString, TempStr & TempStr2 & dset.Rows(i).Item("ClassName").ToString))
                LoadClassComboBox("select * from SellerClass where ParentID=" & Val(dset.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", HeadStr)
            Next
        End If

    End Sub

    '检查父子类不要形成反复一级 
    Private Sub CheckClassTree(ByVal StrSql As String, ByVal ParentID As Integer)
        ' Walks every descendant of the edited class and clears IsCheckClassTree when a
        ' descendant's ClassID equals the proposed ParentID. For example, when editing class 5
        ' with child 9 and grandchild 12 and choosing 12 as parent, the walk checks 9, recurses,
        ' and then matches 12. Exit Sub leaves only the current level, but the flag stays False.
        Dim i As Integer
        Dim dset As DataTable
        dset = obj.GetDateSetNoName(StrSql).tables(0)
        If dset.Rows.Count = 0 Then Exit Sub
        For i = 0 To dset.Rows.Count - 1
            If Val(dset.Rows(i).Item("ClassID").ToString) = ParentID Then
                IsCheckClassTree = False
                Exit Sub
            End If
            CheckClassTree("select * from SellerClass where ParentID=" & Val(dset.Rows(i).Item("ClassID").ToString) & " Order By InOrder,ClassName,ClassID", ParentID)
        Next
    End Sub

    '添加 
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        ' Add mode clears the ClassID and defaults the parent to 0, so a new root is the default;
        ' the name, order and description boxes keep their text.
        buttonMode = "Add"
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = "0"
        ParentIDSetCheckBox.Checked = False
        ClassIDTextBox.Text = ""
        ParentIDTextBox.Text = 0
        ClassNameLabel.Text = ""
        ClassSubmitButton.Enabled = True
    End Sub
    '修改 
    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        ' A class must be selected first, because AfterSelect is the only place that fills
        ' ClassIDTextBox; the loaded field values are then edited in place.
        If ClassIDTextBox.Text = "" Or ClassIDTextBox.Text = Nothing Then
            MsgBox("请在类别列表中选一个类别再进行操作！", MsgBoxStyle.OkOnly)
        Else
            buttonMode = "Change"
            ClassComboBox.Items.Clear()
            ParentIDSetCheckBox.Checked = False
            ClassSubmitButton.Enabled = True
        End If
    End Sub
    '所属分类 
    Private Sub ClassComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassComboBox.SelectedIndexChanged
    End Sub
    '确认提交 
    Private Sub ClassSubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassSubmitButton.Click
        Dim ThisInOrder As Integer
        ' A result of 2 is DialogResult.Cancel.
        If System.Windows.Forms.MessageBox.Show("确定提交该数据？！", "注意", Windows.Forms.MessageBoxButtons.OKCancel, Windows.Forms.MessageBoxIcon.Exclamation) = 2 Then
            Exit Sub
        End If

        Dim myobj As ClassData
        Dim SqlStr As String = ""
        Dim ParentID As Integer
        Dim LastItem As item
        ' With the box ticked, the parent is taken from the chosen combo item, and no selection
        ' means root 0. Otherwise ParentIDTextBox is used, which AfterSelect fills with the
        ' current parent, so the existing parent is kept.
        If ParentIDSetCheckBox.Checked Then
            If (ClassComboBox.SelectedIndex = -1) = True Then
                ParentID = 0
            Else
                LastItem = TryCast(ClassComboBox.Items.Item(ClassComboBox.SelectedIndex), item)
                If Not (LastItem Is Nothing) Then ParentID = LastItem.value
            End If
        Else
            ParentID = ParentIDTextBox.Text
        End If

        If ClassNameTextBox.Text = "" Then
            MsgBox("类别名称未填写！", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' An empty or non-numeric order becomes 0.
        If Not IsNumeric(InOrderTextBox.Text) Then
            ThisInOrder = 0
        Else
            ThisInOrder = InOrderTextBox.Text
        End If

        If buttonMode = "Add" Then
            SqlStr = "Insert into SellerClass(ClassName,ParentID,ClassDescribe,InOrder) Values('" & InStringFormat(ClassNameTextBox.Text) & "'," & InNumFormat(ParentID) & ",'" & InStringFormat(ClassDescribeTextBox.Text) & "'," & InNumFormat(ThisInOrder) & ") "
        ElseIf buttonMode = "Change" Then
            '检查如果你把子类做为父类是不充许的！
            If ParentID = Val(ClassIDTextBox.Text) Then
                MsgBox("不能把自已做为父类或子类！", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' Self-parenting was rejected just above; this walk also rejects any deeper
            ' descendant. Otherwise the branch would form a loop that never reaches ParentID 0,
            ' and LoadClassTreeView would no longer show it.
            IsCheckClassTree = True
            CheckClassTree("select * from SellerClass where ParentID=" & InNumFormat(Val(ClassIDTextBox.Text)) & " Order By InOrder,ClassName,ClassID", ParentID)
            If IsCheckClassTree = False Then
                MsgBox("不充许当前设置的父类在子类中！", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' Rewrites all four editable columns of the row matching the selected ClassID.
            SqlStr = "Update SellerClass set ClassName='" & InStringFormat(ClassNameTextBox.Text) & "',ParentID=" & InNumFormat(ParentID) & ",ClassDescribe='" & InStringFormat(ClassDescribeTextBox.Text) & "',InOrder=" & InNumFormat(ThisInOrder) & " where ClassID=" & InNumFormat(Val(ClassIDTextBox.Text)) & " "
        Else
            MsgBox("请选择一个操作")
            Exit Sub
        End If

        myobj = New ClassData
        If myobj.OpenDB = True Then
            If myobj.ExecuteCommand(SqlStr) Then
                MsgBox("操作成功!", MsgBoxStyle.OkOnly)
            Else
                MsgBox("操作失败!", MsgBoxStyle.OkOnly)
            End If
            ' The tree is reloaded even after a failed command, so it always reflects the
            ' database.
            ' Under Mono, clearing the tree raises AfterSelect and would load another class into the editor.
            ClassTreeView.SelectedNode = Nothing
            ClassTreeView.Nodes.Clear()
            Call LoadClassTreeView("select * from SellerClass where ParentID=0 Order By InOrder,ClassName,ClassID")
            myobj.CloseDB()
        End If

        ' After the mode is cleared, submitting again without pressing Add or Edit reaches the
        ' "choose an operation" branch.
        buttonMode = Nothing
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        ParentIDSetCheckBox.Checked = False
        ClassSubmitButton.Enabled = False
    End Sub
    '删除 
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        ' Confirmation is asked before the selection check.
        If System.Windows.Forms.MessageBox.Show("确定删除该数据？注意，如果该分类包含子类也将会删除！", "注意", Windows.Forms.MessageBoxButtons.OKCancel, Windows.Forms.MessageBoxIcon.Exclamation) = 2 Then
            Exit Sub
        End If
        If ClassIDTextBox.Text = "" Or ClassIDTextBox.Text = Nothing Then
            MsgBox("请在类别列表中选一个类别再进行操作！", MsgBoxStyle.OkOnly)
        Else
            Dim myobj As ClassData, SqlStr As String
            SqlStr = "Delete From SellerClass where ClassID=" & InNumFormat(Val(ClassIDTextBox.Text)) & " "
            myobj = New ClassData
            If myobj.OpenDB = True Then
                If myobj.ExecuteCommand(SqlStr) Then
                    MsgBox("删除成功!", MsgBoxStyle.OkOnly)
                Else
                    MsgBox("删除失败!", MsgBoxStyle.OkOnly)
                End If
                ' The tree is rebuilt whether or not the delete succeeded.
                ClassTreeView.Nodes.Clear()
                Call LoadClassTreeView("select * from SellerClass where ParentID=0 Order By InOrder,ClassName,ClassID")
                myobj.CloseDB()
            End If
            ' All fields are cleared and submit is disabled, so Edit and Delete need a fresh
            ' selection.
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
        End If
    End Sub
    '所属分类的CheckBox 
    Private Sub ParentIDSetCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParentIDSetCheckBox.CheckedChanged
        ' Ticking fills the combo with the whole tree. Unticking empties it, and Add, Edit and
        ' Reset untick it so the list is rebuilt on the next tick.
        If ParentIDSetCheckBox.Checked Then
            If obj.OpenDB Then
                LoadClassComboBox("select * from SellerClass where ParentID=0 Order By InOrder,ClassName,ClassID")
                obj.closeDB()
            End If
        Else
            ClassComboBox.Items.Clear()
            ClassComboBox.Text = ""
        End If
    End Sub
    Private Sub ClassTreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ClassTreeView.AfterSelect
        Dim myobj As New ClassData
        Dim dset As DataTable
        If myobj.OpenDB Then
            ' Tag holds the ClassID as text, and Val turns it back into a number for the query.
            dset = myobj.GetDateSetNoName("select * from SellerClass where ClassID=" & Val(ClassTreeView.SelectedNode.Tag)).Tables(0)
            ClassIDTextBox.Text = dset.Rows(0).Item("ClassID").ToString
            ClassComboBox.Text = dset.Rows(0).Item("ParentID").ToString
            ClassNameLabel.Text = dset.Rows(0).Item("ClassName").ToString
            ClassNameTextBox.Text = dset.Rows(0).Item("ClassName").ToString
            InOrderTextBox.Text = dset.Rows(0).Item("InOrder").ToString
            ClassDescribeTextBox.Text = dset.Rows(0).Item("ClassDescribe").ToString
            ParentIDTextBox.Text = dset.Rows(0).Item("ParentID").ToString
            ' Selecting a node disables submit until Add or Edit is pressed.
            ClassSubmitButton.Enabled = False
            myobj.CloseDB()
        End If
    End Sub

    Private Sub InOrderTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InOrderTextBox.KeyPress
        ' Only digits and backspace (Chr(8)) reach the order box.
        If Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(8) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Reset clears the inputs but keeps ClassID and buttonMode, so a submit still targets the same
    ''' mode and class.
    ''' </summary>
    Private Sub ResetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = "0"
        ParentIDSetCheckBox.Checked = False
        InOrderTextBox.Text = ""
        ClassNameTextBox.Text = ""
        ClassDescribeTextBox.Text = ""
    End Sub

    Private Sub SellerClassManage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The seller management form's list is refreshed only when that form opened this one and
        ' flagged editing. Both flags are then cleared so the next opening starts fresh.
        If (Modcon.LastClassForm = "SellerManage") And (Modcon.LastClassFormEdit = True) Then
            SellerManage.ShowClassList()
        End If
        Modcon.LastClassForm = ""
        Modcon.LastClassFormEdit = False

    End Sub
End Class

' Saves and deletes product records for a product maintenance form. The submit handler validates
' the inputs and builds two SQL strings from the form fields: a lookup that catches a duplicate
' barcode, and an INSERT or UPDATE chosen by the shared buttonMode field. It then runs the lookup
' and the write on one ClassData connection, sending the picture as a parameter when there is one.
' The delete handler removes the row selected in the grid and resets the fields. Both handlers
' leave the submit button disabled, so a mode must be chosen again before the next submit.
Imports System.Drawing
Imports System.IO
Imports System.Data.OleDb
Partial Public Class ProductManage
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Collects SQL fragments in local strings so one set of inputs can feed either the INSERT
    ''' column and value lists or the UPDATE SET list. Each fragment starts with its own leading
    ''' comma.
    ''' </summary>
    Private Sub SubmitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitButton.Click
        If MessageBox.Show("确定提交该数据？！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' The warning about a missing category is shown only when adding. When changing, an empty
        ' category leaves ClassID out of the SET list, so the stored value stays as it is.
        If buttonMode = "Add" And ClassComboBox.SelectedIndex = -1 Then
            If MessageBox.Show("未选择分类！可能会导至该数据无效！是否继续？", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        End If
        Dim DealSQL As String, SearchSQL As String
        Dim i, id As Integer
        Dim ClassID As String, SQLAddClassID As String, IsValid As String, SQLAddIsValid As String, SQLAddPicture As String = "", SQLValuePicture As String = "", SQLSetPicture As String = ""
        Dim MakeUpMode As Integer, MakeUpType As String, SQLAddMakeUpType As String
        Dim MakeUpListID As String, MakeUpList As String, SQLAddMakeUpList As String
        Dim PriceType0 As Object, PriceType1, PriceType2, PriceType3 As String, StoreType0 As Object, StoreType1, StoreType2, StoreType3 As String
        SearchSQL = ""
        DealSQL = ""
        ClassID = ""
        SQLAddClassID = ""
        IsValid = ""
        SQLAddIsValid = ""
        ' With no category chosen, an insert writes ClassID 1 and an update leaves the column
        ' untouched. A selected item that is not an item object leaves both values empty.
        If ClassComboBox.SelectedIndex = -1 Then
            ClassID = "1"
            SQLAddClassID = ""
        Else
            Dim SelectedItem As item
            SelectedItem = TryCast(ClassComboBox.Items(ClassComboBox.SelectedIndex), item)
            If SelectedItem Is Nothing = False Then
                ClassID = ModFunction.InStringFormat(SelectedItem.value)
                SQLAddClassID = ",ClassID=" & ModFunction.InStringFormat(SelectedItem.value)
            End If
        End If
        If IsValidCheckBox.Checked = True Then
            IsValid = "1"
            SQLAddIsValid = ",IsValid=1"
        Else
            IsValid = "0"
            SQLAddIsValid = ",IsValid=0"
        End If
        If NameTextBox.Text = "" Then
            MsgBox("名称未填写！")
            Exit Sub
        End If
        If BarcodeTextBox.Text = "" Then
            MsgBox("条形码未填写！")
            Exit Sub
        End If
        ' Any non-numeric ID becomes 0, so an update then targets ID 0. The duplicate search below
        ' reads IDTextBox directly instead of using this value.
        If Not IsNumeric(IDTextBox.Text) Or IDTextBox.Text = "" Then
            id = 0
        Else
            id = IDTextBox.Text
        End If
        ' The @img placeholder is added to the SQL only when an image is present, which matches
        ' the later choice between ExecuteCommand and ExecuteCommandEx_Picture. On update with no
        ' image, MyPicture is set to Null, which clears any stored picture.
        If ProductPictureBox.Image Is Nothing Then
            SQLAddPicture = ""
            SQLValuePicture = ""
            SQLSetPicture = ",MyPicture=Null"
        Else
            SQLAddPicture = ",MyPicture"
            SQLValuePicture = ",@img"
            SQLSetPicture = ",MyPicture=@img"
        End If
        MakeUpMode = 0 '0表示不和其他商品组合,Product
        MakeUpType = "0"
        SQLAddMakeUpType = ""
        MakeUpListID = "0"
        MakeUpList = "0"
        SQLAddMakeUpList = ""
        ' The make-up type and list follow the same rule as the category: an insert writes "0"
        ' when nothing is chosen, and an update omits the column. MakeUpList is quoted as text,
        ' while MakeUpType is written bare.
        If MakeUpTypeComboBox.SelectedIndex = -1 Then
            MakeUpType = "0"
            SQLAddMakeUpType = ""
        Else
            Dim SelectedItem As item
            SelectedItem = TryCast(MakeUpTypeComboBox.Items(MakeUpTypeComboBox.SelectedIndex), item)
            If SelectedItem Is Nothing = False Then
                MakeUpType = ModFunction.InStringFormat(SelectedItem.value)
                SQLAddMakeUpType = ",MakeUpType=" & ModFunction.InStringFormat(SelectedItem.value)
            End If
        End If
        If MakeUpListComboBox.SelectedIndex = -1 Then
            MakeUpList = "0"
            SQLAddMakeUpList = ""
        Else
            Dim SelectedItem As item
            SelectedItem = TryCast(MakeUpListComboBox.Items(MakeUpListComboBox.SelectedIndex), item)
            If SelectedItem Is Nothing = False Then
                MakeUpList = ModFunction.InStringFormat(SelectedItem.value)
                SQLAddMakeUpList = ",MakeUpList='" & ModFunction.InStringFormat(SelectedItem.value) & "'"
            End If
        End If
        ' The number of extra stock columns comes from the number of '|'-separated entries in
        ' Modcon.StoreTypeArray. For example, two entries give ",StoreNum1,StoreNum2", then
        ' ",a,b", then ",StoreNum1='a',StoreNum2='b'". StoreNumTextBoxList must hold at least that
        ' many boxes.
        StoreType0 = Split(ModFunction.InStringFormat(Modcon.StoreTypeArray), "|")
        StoreType1 = ""
        StoreType2 = ""
        StoreType3 = ""
        For i = 0 To UBound(StoreType0)
            StoreType1 = StoreType1 & ",StoreNum" & (i + 1).ToString & ""
            StoreType2 = StoreType2 & "," & (ModFunction.InNumFormat(StoreNumTextBoxList(i).text)).ToString
            StoreType3 = StoreType3 & "," & "StoreNum" & (i + 1).ToString & "='" & (ModFunction.InNumFormat(StoreNumTextBoxList(i).text)).ToString & "'"
        Next
        ' Builds the extra price columns Price1..PriceN the same way, from PriceTypeArray and
        ' PriceTextBoxList.
        PriceType0 = Split(ModFunction.InStringFormat(Modcon.PriceTypeArray), "|")
        PriceType1 = ""
        PriceType2 = ""
        PriceType3 = ""
        For i = 0 To UBound(PriceType0)
            PriceType1 = PriceType1 & ",Price" & (i + 1).ToString & ""
            PriceType2 = PriceType2 & "," & (ModFunction.InNumFormat(PriceTextBoxList(i).text)).ToString
            PriceType3 = PriceType3 & "," & "Price" & (i + 1).ToString & "='" & (ModFunction.InNumFormat(PriceTextBoxList(i).text)).ToString & "'"
        Next

        If buttonMode = "Add" Then
            SearchSQL = "select * From ProductMain where Barcode='" & ModFunction.InStringFormat(BarcodeTextBox.Text) & "'"
            Dim myDate As String = "Now()"
            ' SoftVersion picks the timestamp function embedded in the INSERT: getdate() (SQL
            ' Server syntax) or Now() (Access/Jet syntax).
            If Modcon.SoftVersion = True Then
                myDate = "getdate()"
            Else
                myDate = "Now()"
            End If
            ' The column list and the values list must stay in the same order, including the
            ' StoreType1/StoreType2, PriceType1/PriceType2 and SQLAddPicture/SQLValuePicture
            ' pairs. Adding a column to one list without the other shifts every value after it.
            DealSQL = "insert into ProductMain (ClassID,Barcode,MyName,SearchWord,Brand,Model,Standard,PackageNum,Unit,StoreNum" & StoreType1 & ",NormalStoreNum,MinStoreNum,MaxStoreNum,PriceIn,PriceOut" & PriceType1 & SQLAddPicture & ",MyDescribe,IsValid,MakeUpType,MakeUpList,RecordTime) values(" & ModFunction.InNumFormat(ClassID) & ",'" & ModFunction.InStringFormat(BarcodeTextBox.Text) & "','" & ModFunction.InStringFormat(NameTextBox.Text) & "','" & ModFunction.InStringFormat(SearchWordTextBox.Text) & "','" & ModFunction.InStringFormat(BrandTextBox.Text) & "','" & ModFunction.InStringFormat(ModelTextBox.Text) & "','" & ModFunction.InStringFormat(StandardTextBox.Text) & "'," & ModFunction.InNumFormat(PackageNumTextBox.Text) & ",'" & ModFunction.InStringFormat(UnitComboBox.Text) & "'," & ModFunction.InNumFormat(StoreNumTextBox.Text) & StoreType2 & "," & ModFunction.InNumFormat(NormalStoreNumTextBox.Text) & "," & ModFunction.InNumFormat(MinStoreNumTextBox.Text) & "," & ModFunction.InNumFormat(MaxStoreNumTextBox.Text) & "," & ModFunction.InNumFormat(PriceInTextBox.Text) & "," & ModFunction.InNumFormat(PriceOutTextBox.Text) & PriceType2 & SQLValuePicture & ",'" & ModFunction.InStringFormat(DescribeTextBox.Text) & "'," & ModFunction.InNumFormat(IsValid) & "," & ModFunction.InNumFormat(MakeUpType) & ",'" & ModFunction.InStringFormat(MakeUpList) & "'," & myDate & ") "
        ElseIf buttonMode = "Change" Then
            ' Excludes the record being edited, so saving it with its own unchanged barcode is not
            ' reported as a duplicate.
            SearchSQL = "select * From ProductMain where Barcode='" & ModFunction.InStringFormat(BarcodeTextBox.Text) & "' And ID <> " & ModFunction.InNumFormat(IDTextBox.Text) & ""
            DealSQL = "update ProductMain set Barcode='" & ModFunction.InStringFormat(BarcodeTextBox.Text) & "',MyName='" & ModFunction.InStringFormat(NameTextBox.Text) & "',SearchWord='" & ModFunction.InStringFormat(SearchWordTextBox.Text) & "'" & SQLAddClassID & ",Brand='" & ModFunction.InStringFormat(BrandTextBox.Text) & "',Model='" & ModFunction.InStringFormat(ModelTextBox.Text) & "',Standard='" & ModFunction.InStringFormat(StandardTextBox.Text) & "',PackageNum=" & ModFunction.InNumFormat(PackageNumTextBox.Text) & ",Unit='" & ModFunction.InStringFormat(UnitComboBox.Text) & "',StoreNum=" & ModFunction.InNumFormat(StoreNumTextBox.Text) & StoreType3 & ",NormalStoreNum=" & ModFunction.InNumFormat(NormalStoreNumTextBox.Text) & ",MinStoreNum=" & ModFunction.InNumFormat(MinStoreNumTextBox.Text) & ",MaxStoreNum=" & ModFunction.InNumFormat(MaxStoreNumTextBox.Text) & ",PriceIn=" & ModFunction.InNumFormat(PriceInTextBox.Text) & ",PriceOut=" & ModFunction.InNumFormat(PriceOutTextBox.Text) & PriceType3 & SQLSetPicture & ",MyDescribe='" & ModFunction.InStringFormat(DescribeTextBox.Text) & "'" & SQLAddIsValid & SQLAddMakeUpType & SQLAddMakeUpList & " where ID=" & id & ""
        Else
            MsgBox("请选择一个操作")
            Exit Sub
        End If

        Dim [myClass] As New ClassData
        If [myClass].OpenDB = True Then
            Dim myRead As OleDbDataReader = [myClass].GetDataReader(SearchSQL)
            ' Any row returned means the barcode already exists. The reader is closed before the
            ' write, because an OleDb connection allows only one open data reader while it
            ' executes another command.
            If myRead.Read = True Then
                myRead.Close()
                [myClass].CloseDB()
                MsgBox("条码已经存在！请重新输入！")
                Exit Sub
            End If
            myRead.Close()
            If ProductPictureBox.Image Is Nothing Then
                If [myClass].ExecuteCommand(DealSQL) = True Then
                    MsgBox("操作成功!")
                Else
                    MsgBox("操作失败!")
                End If
            Else
                Dim mstream As New MemoryStream
                ' Saving in the image's RawFormat keeps its original encoding. The resulting bytes
                ' become the value of the @img parameter.
                ProductPictureBox.Image.Save(mstream, ProductPictureBox.Image.RawFormat)
                Dim arrImage As Byte() = mstream.ToArray()
                mstream.Close()
                mstream = Nothing

                If [myClass].ExecuteCommandEx_Picture(DealSQL, "@img", arrImage) = True Then
                    MsgBox("操作成功!")
                Else
                    MsgBox("操作失败!")
                End If
            End If
            [myClass].CloseDB()
        End If
        ' This reset runs even when OpenDB fails or the write reports failure. The user must pick
        ' Add or Change again, and the category list is emptied.
        buttonMode = Nothing
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        SubmitButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Deletes the product whose ID is in the first cell of the grid's current row. IDTextBox is
    ''' checked only to make sure some product has been chosen.
    ''' </summary>
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        If MessageBox.Show("确定删除该数据？注意！将会影响到数据库！", "注意", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If IDTextBox.Text = "" Or IDTextBox.Text = Nothing Then
            MsgBox("请选择一个商品！")
            Exit Sub
        End If
        Dim DealSQL As String

        ' The ID is taken from the grid row, not from IDTextBox, so the current row must be the
        ' selected product. The handler assumes a current row exists.
        DealSQL = "Delete From ProductMain" & _
        " where ID=" & ProductDataGridView.CurrentRow.Cells(0).Value.ToString & " "

        Dim [myClass] As New ClassData
        If [myClass].OpenDB = True Then
            If [myClass].ExecuteCommand(DealSQL) = True Then
                MsgBox("删除成功!")
            Else
                MsgBox("删除失败!")
            End If
            [myClass].CloseDB()
        End If

        ' The fields are reset whether or not the delete succeeded. Setting buttonMode to "Delete"
        ' makes a later submit fall through to the "choose an operation" message.
        buttonMode = "Delete"
        ClassComboBox.Items.Clear()
        ClassComboBox.Text = ""
        IDTextBox.Text = ""
        BarcodeTextBox.Text = ""
        NameTextBox.Text = ""
        BrandTextBox.Text = ""
        ModelTextBox.Text = ""
        StandardTextBox.Text = ""
        ' These are the defaults for a blank product: package and stock counts of 0, the default
        ' unit, valid checked, and no picture.
        PackageNumTextBox.Text = "0"
        UnitComboBox.Text = "个"
        StoreNumTextBox.Text = "0"
        NormalStoreNumTextBox.Text = "0"
        PriceInTextBox.Text = ""
        PriceOutTextBox.Text = ""
        DescribeTextBox.Text = ""
        IsValidCheckBox.Checked = True
        ProductPictureBox.Image = Nothing
        SubmitButton.Enabled = False
    End Sub


End Class

' Partial form holding a ClassData instance, mode and statistics strings, and lists of price and
' stock controls; disposal frees the designer container first.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProductManage
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Dim obj As New ClassData
    Dim buttonMode As String = Nothing
    Dim ProductCountInfo As String = "" '商品的统计信息
    '将单价和库存数字的TextBox及其对应的Label都放入数组，是为了方便组函数的操作，可以将波动X元的操作简化
    Dim PriceTextBoxList As New ArrayList
    Dim PriceLabelList As New ArrayList
    Dim StoreNumTextBoxList As New ArrayList
    Dim StoreNumLabelList As New ArrayList

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Skipped when disposing is False or no designer container exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base form cleanup runs in both cases.
        MyBase.Dispose(disposing)
    End Sub

End Class

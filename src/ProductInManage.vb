' Partial half of a Windows Forms form that holds its cleanup, two buttons, load flags, a
' record-ID pattern, a data object, a dataset and print page settings; the constructor builds the
' controls.
Option Strict On
Option Explicit On

Imports System.Drawing.Printing
Imports System.Management
Imports System.Data
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProductInManage
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose, and only if the designer created a
        ' container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SupplierManageShowButton As System.Windows.Forms.Button
    Friend WithEvents ProductManageShowButton As System.Windows.Forms.Button

    Dim IsLoadList As Boolean
    Dim IsLoadClass As Boolean
    Dim IsLoadSupplier As Boolean
    Dim IsLoadCreator As Boolean
    ''' <summary>
    ''' Evaluated once at construction, giving "(R)I-" + four-digit year + "-" + eight underscores.
    ''' </summary>
    Dim PLID As String = "(R)I-" + Now.ToString("yyyy") + "-" + "________"
    ''' <summary>
    ''' Captures UserName's value at construction; later changes to UserName are not seen here.
    ''' </summary>
    Dim CreatorName As String = UserName

    Dim Obj As New ClassData
    Dim ds As DataSet

    Dim storedPageSettings As PageSettings
    Dim storedPageSettingsSmall As PageSettings

    Public Sub New()
        InitializeComponent()
    End Sub

End Class

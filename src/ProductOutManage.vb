' Declares the designer half of the ProductOutManage form: its constructor and Dispose override,
' the combo box, label and buttons, four Boolean load flags, and per-instance fields for a
' year-stamped ID pattern, the creator name, a ClassData object, a DataSet, a column counter and
' two page settings.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.IO.IsolatedStorage

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProductOutManage
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when no container components exist, and it is released only on
        ' explicit disposal, not from the finalizer path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer

    Friend WithEvents StoreTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ByStoreTypeCountButton As System.Windows.Forms.Button
    Friend WithEvents UserManageShowButton As System.Windows.Forms.Button
    Friend WithEvents SellerManageShowButton As System.Windows.Forms.Button
    Friend WithEvents ProductManageShowButton As System.Windows.Forms.Button

    ''' <summary>
    ''' All four flags start False.
    ''' </summary>
    Private IsLoadList As Boolean
    Private IsLoadClass As Boolean
    Private IsLoadSeller As Boolean
    Private IsLoadCreator As Boolean


    ''' <summary>
    ''' Built once per instance: "(R)O-", the current four-digit year, a hyphen and eight
    ''' underscores, 18 characters in all.
    ''' </summary>
    Dim PLID As String = "(R)O-" + Now.ToString("yyyy") + "-________"
    ''' <summary>
    ''' Captures Modcon.UserName when the form is created, so later changes to it are not seen here.
    ''' </summary>
    Dim CreatorName As String = Modcon.UserName
    Dim Obj As New ClassData
    Dim ds As DataSet
    Dim col As Integer = 0
    Private storedPageSettings As PageSettings
    Private storedPageSettingsSmall As PageSettings
End Class

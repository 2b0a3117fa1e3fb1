' Declares the state and controls for a form that prepares outbound (stock-out) documents. It
' holds a running document total, a data-access object, generated document and draft IDs, the
' creator's name, and two stored page setups for printing. The constructor runs the field
' initializers first and then InitializeComponent. Dispose releases the components container
' before the base form.
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProductOut
    Inherits System.Windows.Forms.Form

    '单据总价格
    Dim TotalPrice As Decimal = 0
    ''' <summary>
    ''' One ClassData instance is created with each form and shared by all of its methods.
    ''' </summary>
    Dim obj As New ClassData
    ''' <summary>
    ''' Built once when the form is constructed: the four-digit current year plus eight underscore
    ''' characters.
    ''' </summary>
    Dim PLID As String = "O-" & Now.ToString("yyyy") & "-________" '出库单的ID
    ''' <summary>
    ''' Same pattern as PLID, prefixed with "(D)" to mark a draft.
    ''' </summary>
    Dim PLIDDraft As String = "(D)O-" & Now.ToString("yyyy") & "-________" '出库草稿单的ID
    ''' <summary>
    ''' Copied once at construction, so later changes to UserName do not update it.
    ''' </summary>
    Dim CreatorName As String = UserName   '填写人，登录软件即默认为用户
    '定义数组用于装填价格RadioButton
    Dim PriceRadioButtonList As New ArrayList

    ' 存储页面信息
    Dim storedPageSettings As PageSettings
    ''' <summary>
    ''' Both page settings stay Nothing until something assigns them.
    ''' </summary>
    Dim storedPageSettingsSmall As PageSettings

    ''' <summary>
    ''' VB runs the field initializers above before this body, so the IDs and obj exist before the
    ''' controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components can be Nothing. It is disposed only when disposing is True, not when called
        ' from a finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls. Each field is Nothing until it is
    ''' assigned.
    ''' </summary>
    Friend WithEvents LoadListOutButton As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents PageCountLabel As System.Windows.Forms.Label
    Friend WithEvents PLIDLabel As System.Windows.Forms.Label
    Friend WithEvents ListDescribeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ProductPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents PriceMultiplierTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents MakeUpLevelComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LoadListInButton As System.Windows.Forms.Button
    Friend WithEvents RefreshListInButton As System.Windows.Forms.Button
    Friend WithEvents ListInComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents StoreTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents AddStoreTypeInfoCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents PackageNumCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ProductClassManageShowButton As System.Windows.Forms.Button
    Friend WithEvents ProductManageShowButton As System.Windows.Forms.Button
    Friend WithEvents UserManageShowButton As System.Windows.Forms.Button
    Friend WithEvents SellerManageShowButton As System.Windows.Forms.Button
End Class

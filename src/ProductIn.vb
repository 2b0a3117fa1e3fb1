' Declares the controls and form-level state for a Windows Forms form, split across partial class
' files. The constructor builds the controls and Dispose releases the designer's component
' container. The fields keep a running Decimal total, two year-stamped ID strings, the creating
' user's name and two page-setting slots. All field initializers run once, when the form instance
' is created.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProductIn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The control fields stay Nothing until InitializeComponent creates them, so it must run
    ''' before any other code touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components is only released on an explicit Dispose, and the Nothing check covers a form
        ' with no container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call must still run so the form's window handle and child controls are
        ' released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class bind to each control's events.
    ''' </summary>
    Friend WithEvents ListDraftComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PageCountLabel As System.Windows.Forms.Label
    Friend WithEvents PLIDLabel As System.Windows.Forms.Label
    Friend WithEvents ListDescribeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ProductPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents MakeUpLevelComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents LoadListOutButton As System.Windows.Forms.Button
    Friend WithEvents RefreshListOutButton As System.Windows.Forms.Button
    Friend WithEvents ListOutComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ByPriceOutRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ByPriceInRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PriceMultiplierTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PriceGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents StoreTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents AddStoreTypeInfoCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PackageNumCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ProductClassManageShowButton As System.Windows.Forms.Button
    Friend WithEvents UserManageShowButton As System.Windows.Forms.Button
    Friend WithEvents SupplierManageShowButton As System.Windows.Forms.Button
    Friend WithEvents ProductManageShowButton As System.Windows.Forms.Button

#Region "所有要使用的变量"

    ''' <summary>
    ''' Decimal keeps sums of prices exact, and the total starts at zero for each new form.
    ''' </summary>
    Private TotalPrice As Decimal = 0

    ''' <summary>
    ''' Now is read when the form is created, giving "I-", the four-digit year, a dash and eight
    ''' underscores; a form left open past year end keeps the old year.
    ''' </summary>
    Private PLID As String = "I-" & Now.ToString("yyyy") & "-" & "________"
    Private PLIDDraft As String = "(D)I-" & Now.ToString("yyyy") & "-" & "________"

    ''' <summary>
    ''' Copied from Modcon.UserName once at creation, so later changes there are not seen by an open
    ''' form.
    ''' </summary>
    Private CreatorName As String = Modcon.UserName    '本入库单的创建人姓名

    Private obj As New ClassData

    Private PriceRadioButtonList As New ArrayList

    ''' <summary>
    ''' Stores the user's PageSetting.
    ''' </summary>
    ''' <remarks></remarks>
    Dim storedPageSettings As PageSettings
    ''' <summary>
    ''' Both page-setting fields stay Nothing until assigned.
    ''' </summary>
    Dim storedPageSettingsSmall As PageSettings


#End Region

End Class

Partial Class ProductManage
    Inherits System.Windows.Forms.Form

    Friend WithEvents NormalStoreNumTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ExcelButton As System.Windows.Forms.Button
    Friend WithEvents IsValidCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents BrandTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CountTotalPriceButton As System.Windows.Forms.Button
    Friend WithEvents ProductPictureOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents ProductPictureSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MinStoreNumTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MaxStoreNumTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ByMaxStoreNumCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ByMinStoreNumCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ByLessNormalStoreCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SearchWordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents ReFreshStoreNumButton As System.Windows.Forms.Button
    Friend WithEvents ReFreshSearchWordButton As System.Windows.Forms.Button
    Friend WithEvents ReFreshNormalStroeNumButton As System.Windows.Forms.Button
    Friend WithEvents ProductPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents OpenPictureFileButton As System.Windows.Forms.Button
    Friend WithEvents SaveProductPictureButton As System.Windows.Forms.Button
    Friend WithEvents ReFreshClassButton As System.Windows.Forms.Button
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents ResetPicButton As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents PriceOutTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PriceOutLabel As System.Windows.Forms.Label
    Friend WithEvents MakeUpTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents MakeUpListComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ByLessZeroStoreCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents StoreTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ProductClassManageShowButton As System.Windows.Forms.Button
    Friend WithEvents ReFreshBarcodeButton As System.Windows.Forms.Button
End Class

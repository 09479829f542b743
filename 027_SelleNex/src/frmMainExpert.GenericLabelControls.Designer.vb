Partial Class frmMainExpert
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblPLPrinter As System.Windows.Forms.Label
    Friend WithEvents cboPrinters As System.Windows.Forms.ComboBox
    Friend WithEvents chkPrintNonNested As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintJobReports As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintOneBarcodePerSheet As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintSheetQuantity As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPLLabel8 As System.Windows.Forms.Label
    Friend WithEvents txtGenericLabel8 As System.Windows.Forms.TextBox
    Friend WithEvents lblPLLabel7 As System.Windows.Forms.Label
    Friend WithEvents txtGenericLabel7 As System.Windows.Forms.TextBox
    Friend WithEvents lblPLLabel6 As System.Windows.Forms.Label
    Friend WithEvents txtGenericLabel6 As System.Windows.Forms.TextBox
    Friend WithEvents lblPLLabel5 As System.Windows.Forms.Label
    Friend WithEvents txtGenericLabel5 As System.Windows.Forms.TextBox
    Friend WithEvents lblPLLabel4 As System.Windows.Forms.Label
    Friend WithEvents txtGenericLabel4 As System.Windows.Forms.TextBox
    Friend WithEvents lblPLLabel3 As System.Windows.Forms.Label
    Friend WithEvents txtGenericLabel3 As System.Windows.Forms.TextBox
    Friend WithEvents lblPLLabel2 As System.Windows.Forms.Label
    Friend WithEvents txtGenericLabel2 As System.Windows.Forms.TextBox
    Friend WithEvents lblPLLabel1 As System.Windows.Forms.Label
    Friend WithEvents txtGenericLabel1 As System.Windows.Forms.TextBox
    Friend WithEvents RightClickDefaultsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmGarbage As System.Windows.Forms.Timer
End Class

' Declares the Windows Forms designer half of an import wizard form: its grids, data source,
' progress bar, option controls and buttons, plus the shared fields such as the data set, value
' list and file names that the form's other code works on. The constructor builds the controls,
' and Dispose releases the designer's component container before the base form.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class x_frmNewImpWiz
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from finalization, so the container is left
            ' alone; it may also be Nothing if no components were added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base form is disposed even if releasing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class bind to these controls' events.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents UltraDataSource2 As Infragistics.Win.UltraWinDataSource.UltraDataSource
    Friend WithEvents gd2 As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents gdData As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optMatDesc As System.Windows.Forms.RadioButton
    Friend WithEvents optMatCode As System.Windows.Forms.RadioButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents gbOptions As System.Windows.Forms.GroupBox
    Friend WithEvents cboSavedFormat As System.Windows.Forms.ComboBox
    Friend WithEvents lblSavedFormat As System.Windows.Forms.Label
    Friend WithEvents btnDeleteFormat As System.Windows.Forms.Button
    Friend WithEvents btnSaveFormat As System.Windows.Forms.Button
    Friend WithEvents lblNumHeaderRows As System.Windows.Forms.Label
    Friend WithEvents txtHeaderRows As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Button3 As System.Windows.Forms.Button

	#Region " Public Interface Properties "
	Public objValueList As New Infragistics.Win.ValueList
	Public Data As rcNewDataLayer.clsInterface
    ''' <summary>
    ''' This is a new empty DataSet from construction; being Public, callers may replace it.
    ''' </summary>
    Public ds As DataSet = New DataSet
	Dim bQtyColFound As Boolean

	Dim Macros As clsMacroFunctions
	Public DefaultMaterial As String
	Private sJbName As String = ""

	Public FileName As String
	Public sExcelFileName As String
	Private sVarArray() As String

	Public UseDefaultQTY As Boolean = False
	Public b64 As Boolean

#End Region
    Dim bLoading As Boolean = True
	Dim dsImport As DataTable
	Dim objCommonSettings As New rc_wcf_RemoteCommAPI.clsSettings

    ''' <summary>
    ''' Field initializers such as ds, objValueList and objCommonSettings run before this body, so
    ''' those objects already exist when InitializeComponent is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class

' Declares a settings window as a Windows Forms class, with its controls, its private working
' state and its cleanup. The constructor builds the controls. The data set and data table are
' created along with the form. Dispose releases the component container before handing off to the
' base form.
Imports System.Data.OleDb

Imports rcIWDataCollection.clsIWDataCollection

Imports SelleNex.Utility
Imports SelleNex.CutListData

Imports rcVersion.rcVersioning

Imports rcMiscFunctions.ATFunctions
Imports rcMiscFunctions.File_and_Folder_Management

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSystemSettings
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnBrowseTNPLabel As System.Windows.Forms.Button
    Friend WithEvents txtTNPLabel As System.Windows.Forms.TextBox
    Friend WithEvents lblTouchNPrintLabel As System.Windows.Forms.Label
    Friend WithEvents chkPreviewOff As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDropDown As System.Windows.Forms.Button
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' Both start as empty, non-null instances created together with each form instance.
    ''' </summary>
    Private ds As New DataSet
    Private dt As New DataTable
    Private bNewDynVar As Boolean
    Private intNewDynVarCntr As Integer
    Private intOutsideLayerSelectedRow As Integer
    Private strOutsideLayerName As String
    Private bShowTree As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents controls are Nothing until it
    ''' creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container can be Nothing, so it is checked before disposing. It is
        ' released only on an explicit Dispose, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs whether or not components existed, so the base form always frees its handle
        ' and child controls.
        MyBase.Dispose(disposing)
    End Sub
End Class

' Declares the designer half of a Windows Forms dialog for part properties: its controls, its
' disposal and its constructor. Beside the controls it keeps per-form state: a field array, the
' selected grid rows, a part GUID, a mode value, a done-loading flag and one changed flag per
' editable value. All of these start at their default values when the form is built.
Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPartProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the disposing path releases the designer container, so a finalizer call leaves
        ' managed components alone; components stays Nothing when the designer added nothing that
        ' needs it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own handle and controls are released
        ' even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach handlers to these controls; the three _sec check
    ''' boxes and combo boxes match the three secondary labels declared below.
    ''' </summary>
    Friend WithEvents chkInherit_Post_sec As System.Windows.Forms.CheckBox
    Friend WithEvents chkInherit_Doit_sec As System.Windows.Forms.CheckBox
    Friend WithEvents chkInherit_Know_sec As System.Windows.Forms.CheckBox
    Friend WithEvents cboPosts_sec As System.Windows.Forms.ComboBox
    Friend WithEvents cboDoitFiles_sec As System.Windows.Forms.ComboBox
    Friend WithEvents cboKnowledges_sec As System.Windows.Forms.ComboBox
    Friend WithEvents lblPostSecondary As System.Windows.Forms.Label
    Friend WithEvents lblDOITSecondary As System.Windows.Forms.Label
    Friend WithEvents lblKnowledgeSecondary As System.Windows.Forms.Label
    Friend WithEvents chkMaxQty As System.Windows.Forms.CheckBox
    Friend WithEvents lblChangeQty As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtRotateAngle As System.Windows.Forms.TextBox
    Friend WithEvents lblRotateAngle As System.Windows.Forms.Label
    Friend WithEvents cboNestRotations As System.Windows.Forms.ComboBox
    Friend WithEvents lblNestRotation As System.Windows.Forms.Label
    Friend WithEvents vsbFillerQty As System.Windows.Forms.VScrollBar
    Friend WithEvents txtFillerQty As System.Windows.Forms.TextBox
    Friend WithEvents lblFillerQty As System.Windows.Forms.Label
    Friend WithEvents optIrregularStock As System.Windows.Forms.RadioButton
    Friend WithEvents chkMirror As System.Windows.Forms.CheckBox
    Friend WithEvents cboMirrorAxis As System.Windows.Forms.ComboBox
    Friend WithEvents lblMirrorAxis As System.Windows.Forms.Label

    ''' <summary>
    ''' A VB upper bound of 26 gives 27 slots, indexes 0 through 26.
    ''' </summary>
    Private arFields(26) As frmMaterialsProperties.Fields
    Private partRows As DataGridViewSelectedRowCollection
    Private mstrPartGUID As String
    Private mode As Integer
    ''' <summary>
    ''' A class-level Dim is Private, and the flag starts False.
    ''' </summary>
    Dim mbDoneLoading As Boolean

    ''' <summary>
    ''' Each flag starts False. Together they cover path, description, material, quantity, eight
    ''' labels, three dimensions, primary and secondary knowledge, DOIT and post with their inherit
    ''' choices, rotate angle, nest rotation, filler quantity and mirror axis.
    ''' </summary>
    Dim mbPartPathChanged As Boolean
    Dim mbPartDescChanged As Boolean
    Dim mbMaterialChanged As Boolean
    Dim mbQtyChanged As Boolean
    Dim mbGenLabel1Changed As Boolean
    Dim mbGenLabel2Changed As Boolean
    Dim mbGenLabel3Changed As Boolean
    Dim mbGenLabel4Changed As Boolean
    Dim mbGenLabel5Changed As Boolean
    Dim mbGenLabel6Changed As Boolean
    Dim mbGenLabel7Changed As Boolean
    Dim mbGenLabel8Changed As Boolean
    Dim mbGenRecXDimChanged As Boolean
    Dim mbGenRecYDimChanged As Boolean
    Dim mbGenRecZDimChanged As Boolean
    Dim mbKnowledge_primChanged As Boolean
    Dim mbKnowledge_secChanged As Boolean
    Dim mbDoit_primChanged As Boolean
    Dim mbDoit_secChanged As Boolean
    Dim mbPost_primChanged As Boolean
    Dim mbPost_secChanged As Boolean
    Dim mbInheritKnowledge_primChanged As Boolean
    Dim mbInheritKnowledge_secChanged As Boolean
    Dim mbInheritDoit_primChanged As Boolean
    Dim mbInheritDoit_secChanged As Boolean
    Dim mbInheritPost_primChanged As Boolean
    Dim mbInheritPost_secChanged As Boolean
    Dim mbRotateAngleChanged As Boolean
    Dim mbNestRotationChanged As Boolean
    Dim mbFillerQtyChanged As Boolean
    Dim mbMirrorAxisChanged As Boolean
    ''' <summary>The quantity shown before "Maximize parts" was ticked, given back when it is unticked.</summary>
    Dim msQtyBeforeMax As String

    Const MODULE_NAME As String = "frmPartProperties"

    ''' <summary>
    ''' The field initializer runs before the constructor body, so the previewer form exists before
    ''' InitializeComponent is called.
    ''' </summary>
    Private newFrmPreview As New frmSamplePreviewer

    ''' <summary>
    ''' InitializeComponent creates the controls and assigns the WithEvents fields, which is what
    ''' attaches their Handles-bound event handlers.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class

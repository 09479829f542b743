Imports System.Data.SqlClient
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMaterialsProperties
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblIrregularEdgeAllowance As System.Windows.Forms.Label
    Friend WithEvents txtIrEdgeAllowance As System.Windows.Forms.TextBox
    Friend WithEvents tcAdvancedNesting As System.Windows.Forms.TabControl
    Friend WithEvents tpAlternateMaterials As System.Windows.Forms.TabPage
    Friend WithEvents dgvAlternateStock As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbAddAltSize As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeleteAltSize As System.Windows.Forms.ToolStripButton
    Friend WithEvents gbMSC As System.Windows.Forms.GroupBox
    Friend WithEvents optMSC_BestPrice As System.Windows.Forms.RadioButton
    Friend WithEvents optMSC_BestYield As System.Windows.Forms.RadioButton
    Friend WithEvents optMSC_Priority As System.Windows.Forms.RadioButton
    Friend WithEvents gbStockDimensions As System.Windows.Forms.GroupBox
    Friend WithEvents gbEdgeAllowances As System.Windows.Forms.GroupBox
    Friend WithEvents txtCost As System.Windows.Forms.TextBox
    Friend WithEvents lblCost As System.Windows.Forms.Label
    Friend WithEvents lblJobsPerCart As System.Windows.Forms.Label
    Friend WithEvents lblOpenCartThreshold As System.Windows.Forms.Label
    Friend WithEvents txtJobsPerCart As System.Windows.Forms.TextBox
    Friend WithEvents txtOpenCartThreshold As System.Windows.Forms.TextBox
    Friend WithEvents cmnuAltSizes As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuAltSizes_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAltSizes_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtQty As System.Windows.Forms.TextBox
    Friend WithEvents lblQty As System.Windows.Forms.Label
    Friend WithEvents txtPriority As System.Windows.Forms.TextBox
    Friend WithEvents lblPriority As System.Windows.Forms.Label
    Friend WithEvents chkAltMats_DecreaseQty As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' The VB bound is the upper index, so this array holds 34 elements, indexed 0 through 33.
    ''' </summary>
    Private arFields(33) As Fields


    'Needed for update form function.
    Private materialRows As DataGridViewSelectedRowCollection

    Private mlngMaterialId As Long
    ''' <summary>
    ''' This is Private like the fields around it, but a value other than 1 or 2 has no meaning
    ''' given here.
    ''' </summary>
    Private mode As Integer      ' 1 = insert
    ' 2 = update

    Dim mbDoneLoading As Boolean
    ''' <summary>
    ''' At class level, Dim declares a Private field. Like the other flags, it starts as False until
    ''' code sets it.
    ''' </summary>
    Dim mbMatHandlingCodeChanged As Boolean

    'Variables added with the purpose of subsequently using it in the validated event of the control and then determining whether our data has
    'changed.  If it has, we update the xml file.
    Dim mbMinDropOffChanged As Boolean
    ''' <summary>
    ''' There is one change flag per edited text box. Each starts as False, so nothing counts as
    ''' changed until the flag is set. It must be cleared again once the change has been handled, or
    ''' the next validation will see stale state.
    ''' </summary>
    Private mbXDimChanged As Boolean
    Private mbYDimChanged As Boolean
    Private mbZDimChanged As Boolean
    Private mbBridgeWidthChanged As Boolean
    Private mbLEdgeAllowanceChanged As Boolean
    Private mbREdgeAllowanceChanged As Boolean
    Private mbTEdgeAllowanceChanged As Boolean
    Private mbBEdgeAllowanceChanged As Boolean
    Private mbIrEdgeAllowanceChanged As Boolean
    Private mbAtt1Changed As Boolean
    Private mbAtt2Changed As Boolean
    Private mbAtt3Changed As Boolean
    Private mbAtt4Changed As Boolean
    Private mbAtt5Changed As Boolean
    Private mbScrapCutDistanceFromPartChanged As Boolean

    'Advanced Nesting tab

    Private mbCostChanged As Boolean
    ''' <summary>
    ''' The Advanced Nesting flags follow the same pattern as the flags above. Each starts as False
    ''' and is kept per field, so one field's change does not mark another as changed.
    ''' </summary>
    Private mbJobsPerCartChanged As Boolean
    Private mbOpenCartThresholdChanged As Boolean
    Private mbQtyChanged As Boolean
    Private mbPriorityChanged As Boolean



    ''' <summary>
    ''' In VB.NET, the As clause applies to both names, so both fields are Integer. Both start at 0.
    ''' </summary>
    Private intTmpScrapId, intTmpCrossRefId As Integer
    ''' <summary>
    ''' This flag is the only one initialised to True, so scrap copying is on unless code turns it
    ''' off.
    ''' </summary>
    Private mbCopyScrap As Boolean = True

    ''' <summary>
    ''' The controls are Nothing until InitializeComponent has run. Any code that touches them must
    ''' come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is created only when the designer adds components that need it,
        ' so it can be Nothing here. Managed objects are disposed only when disposing is True,
        ' meaning Dispose was called explicitly rather than by the finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on both paths, so its window handle and controls are always
        ' released.
        MyBase.Dispose(disposing)
    End Sub

End Class

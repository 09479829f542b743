' Declares the fields of a Windows Forms form class: its controls, menu items, timers, dialogs and
' image list, one string constant, and form-level variables that hold state between event
' handlers. That state includes three sort-direction flags, copy and cut flags, drag coordinates,
' label font settings and a DataRow for copying job settings. The class is Partial, so every part
' of frmMainExpert shares these fields and any part can read or reset them. Importing the rcSQL
' and rcMiscFunctions classes and the SelleNex.modRCIM module lets their Shared members be called
' without qualification. The same holds for Autodesk.AutoCAD.ApplicationServices.Application,
' alongside the OleDb, ADODB, ServiceProcess and AutoCAD namespaces.
Imports System.Data.OleDb
Imports System.ServiceProcess

Imports rcSQL.clsSQLFunctions
Imports rcMiscFunctions.clsMiscFunctions
Imports SelleNex.modRCIM

Imports adodb

Imports AcadApplication
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices.Application

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An IContainer owns components so that one Dispose call on the container disposes each of
    ''' them. As a field it starts as Nothing until it is assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control below is declared WithEvents, so a method in any part of the class can bind to
    ''' its events with a Handles clause. Assigning a new instance to one of these fields unhooks
    ''' those handlers from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mnuFile_RestoreArchivedDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbNewFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNewJob As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuTools_AnestSystemPreferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuDgParts_Columns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDgParts_Columns_RotatePart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDgParts_Columns_IgnoreLayerPanel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDgParts_Columns_StartPointLongestSide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDgParts_Columns_ManualOrigin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDgParts_Columns_NestAndCodeAsSinglePart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDgParts_Columns_NestPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDgParts_Columns_CodeAsSinglePart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDgParts_Columns_HasBacksideMacro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDgParts_Columns_ShapeDone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' One ToolTip component can serve many controls, because each control's tip text is registered
    ''' on it through SetToolTip.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tsbJobWizard As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox23 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents cboSecondaryKnowledges As System.Windows.Forms.ComboBox
    Friend WithEvents cboPrimaryKnowledges As System.Windows.Forms.ComboBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' RadioButtons with AutoCheck on exclude each other only among siblings in the same parent
    ''' container. This lets several groups of radio buttons each keep their own single choice at
    ''' the same time.
    ''' </summary>
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton17 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton21 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton22 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton23 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton24 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton25 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton26 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton27 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton28 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton29 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton30 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton31 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton32 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton33 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton92 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton93 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton94 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton95 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton96 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton97 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaveGeometry As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox24 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton98 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton99 As System.Windows.Forms.RadioButton
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents CheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton100 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox20 As System.Windows.Forms.CheckBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents tpLabelDesigner As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox25 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents txtLabelColumns As System.Windows.Forms.TextBox
    Friend WithEvents txtLabelHeight As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents txtLabelWidth As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' A ToolStripComboBox wraps an ordinary ComboBox, which its ComboBox property exposes when
    ''' list features not mirrored on the wrapper are needed.
    ''' </summary>
    Friend WithEvents tscboLabels As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbNewLabel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPreviewLabel As System.Windows.Forms.Button
    Friend WithEvents lblOutFile As System.Windows.Forms.Label
    Friend WithEvents lblStockSize As System.Windows.Forms.Label
    Friend WithEvents lblWMFFile As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents lblSheetsToRun As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents lblSheet As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents lblPart As System.Windows.Forms.Label
    Friend WithEvents lblQty As System.Windows.Forms.Label
    Friend WithEvents lblNestId As System.Windows.Forms.Label
    Friend WithEvents pnlLabelDesigner As System.Windows.Forms.Panel
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmnuLblNestId As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FieldPropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuEditLabels_Font As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' After ShowDialog returns DialogResult.OK, the dialog's Font property holds the chosen font.
    ''' It is a new Font object, separate from any font the dialog was given beforehand.
    ''' </summary>
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents txtFolderDesc As System.Windows.Forms.TextBox
    Friend WithEvents lvJobs As System.Windows.Forms.ListView
    ''' <summary>
    ''' An ImageList serves its images by index or key, so a ListView or button that refers to image
    ''' 2 shows whatever image sits in that slot.
    ''' </summary>
    Friend WithEvents ImageList_previewButton As System.Windows.Forms.ImageList
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnu_MergeJobs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents dgTaggedVars As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuDgParts_EditMaterial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtDefaultFillerQuantity As System.Windows.Forms.TextBox
    Friend WithEvents lblPSDefaultFillerQuantity As System.Windows.Forms.Label
    Friend WithEvents optIrregularStock As System.Windows.Forms.RadioButton
    Friend WithEvents optHasBacksideMacro As System.Windows.Forms.RadioButton
    Friend WithEvents gbPartDefaults As System.Windows.Forms.GroupBox
    Friend WithEvents cboSequenceSortingOptions As System.Windows.Forms.ComboBox
    Friend WithEvents lblSequenceSortingOptions As System.Windows.Forms.Label
    Friend WithEvents lblAreaTolerance As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox.Text is always a String, so a numeric setting typed here has to be parsed.
    ''' Double.TryParse uses the current culture's decimal separator, so "0,5" and "0.5" parse
    ''' differently depending on regional settings.
    ''' </summary>
    Friend WithEvents txtAreaTolerance As System.Windows.Forms.TextBox
    Friend WithEvents chkRenameLayers As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableShapeDone As System.Windows.Forms.CheckBox
    Friend WithEvents chkDXFLaser As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so its handler can touch controls
    ''' directly. It raises nothing until Enabled is set True or Start is called, and a Tick can't
    ''' begin while the UI thread is busy in another handler.
    ''' </summary>
    Friend WithEvents tmDocClose As System.Windows.Forms.Timer
    Friend WithEvents tsbRefreshJobLibrary As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkAssemblyUseMasterSettings As System.Windows.Forms.CheckBox
    Friend WithEvents mnuAutoUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoUpdate_Download As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtNestSummaryLength As System.Windows.Forms.TextBox
    Friend WithEvents cboNestSummaryLocations As System.Windows.Forms.ComboBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents mnuIW_RenlaRel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents mnuIW_EltaVex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_DatabaseMaintenance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tpAdvancedNesting As System.Windows.Forms.TabPage
    Friend WithEvents gbNestingBridge As System.Windows.Forms.GroupBox

#Region "Constants"
    ''' <summary>
    ''' The literal makes this constant a String. Because it is a Const, its value is compiled into
    ''' each place that uses it rather than read at run time.
    ''' </summary>
    Const MATERIAL = "MDF75"

#End Region

#Region "Variables"
    Dim bTmpPreview As Boolean
    Dim intLastRowIndex As Integer 'Used to identify which row was clicked
    ''' <summary>
    ''' As a field this Long starts at 0 until it is assigned. VB's Long is 64-bit, so comparing it
    ''' with an Integer widens the Integer first.
    ''' </summary>
    Dim lngPreviousMaterialId As Long

    ''' <summary>
    ''' In VB a Nothing string compares equal to "" when using =, but calling a member on it, such
    ''' as .Length or .Trim, throws NullReferenceException until a value is assigned.
    ''' </summary>
    Dim strJobGUID As String 'GUID of the current job

    Dim bNewDynVar As Boolean

    '7/2/2011 - Used to track when a user added a new dynamic var
    Dim intNewDynVarCntr As Integer

    'Flag to determine if materials need to be reloaded to grid after saving 
    Dim bRefreshMaterial As Boolean

    'Flag to determine when the parts grid is being loaded
    Dim bLoadingDGParts As Boolean

    Dim mbNewEditKnowledge As Boolean

    ''' <summary>
    ''' The field is declared without New, so it holds Nothing until an instance is assigned. Any
    ''' member call through it before then throws NullReferenceException.
    ''' </summary>
    Dim Macro As clsMacroFunctions

    'Flags for the dgparts grid
    Dim bDeletingPart As Boolean

    ''' <summary>
    ''' Declared without bounds, this array is Nothing rather than empty until ReDim or an
    ''' assignment gives it elements. UBound or a For Each on it before that throws instead of
    ''' returning an empty result.
    ''' </summary>
    Dim arrayFolderLevels() As String
    Dim mintArrayIndex As Integer

    ''' <summary>
    ''' All three flags start False. Keeping one flag per column lets each sortable column remember
    ''' its own direction apart from the others, so toggling one with Not leaves the other two as
    ''' they were.
    ''' </summary>
    Dim mbSortJobNameDesc As Boolean
    Dim mbSortDateCreatedDesc As Boolean
    Dim mbSortDateUpdatedDesc As Boolean
    ''' <summary>
    ''' Like the array above, this starts as Nothing. A ListViewItem can belong to only one ListView
    ''' at a time, so adding an item that is still in another list throws ArgumentException unless
    ''' it is removed or cloned first.
    ''' </summary>
    Dim lvItems() As System.Windows.Forms.ListViewItem
#End Region

    Dim nLockReturnStatus As Long

    ''' <summary>
    ''' The two flags are independent Booleans, both False at the start, and their declarations
    ''' don't tie them together.
    ''' </summary>
    Dim bCopy As Boolean
    Dim bCut As Boolean

    ''' <summary>
    ''' In VB.NET the As clause on the next line applies to every name in the list, so cursorX and
    ''' cursorY are both Integer and both start at 0.
    ''' </summary>
    Dim Dragging As Boolean
    Dim cursorX, cursorY As Integer

    ' purpose - Used to set text styles for drawings labeling
    Dim fntStyle As FontStyle
    ''' <summary>
    ''' FontStyle is a flags enum whose default value 0 is Regular, and styles combine with Or. For
    ''' example, Bold Or Italic gives 3. A Font can't be changed once built, so applying a new style
    ''' means constructing one, as in New Font(mFont, fntStyle), which keeps the family and size of
    ''' mFont.
    ''' </summary>
    Dim mFont As Font

    'Parts for Copy Job Settings Functionality
    ''' <summary>
    ''' A DataRow stays tied to the DataTable that created it. Passing it to Rows.Add of a different
    ''' table throws ArgumentException, so copying its values elsewhere goes through ImportRow or a
    ''' new row.
    ''' </summary>
    Dim drJobRecordSettings_CopyJobSettings As DataRow
    ''' <summary>
    ''' This Boolean starts False and sits beside the DataRow declared just above, sharing its
    ''' naming.
    ''' </summary>
    Dim mbCopyJobSettings As Boolean
End Class

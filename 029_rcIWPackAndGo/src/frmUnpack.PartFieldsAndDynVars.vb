' Imports the dynamic variables carried in an incoming pag into the database, and maps raw file
' rows onto PartRecord and DynVar objects by column position. LoadDynVars walks the packing list,
' chosen by bXMLFormat as either the dtPackingList(PackingListIndex) DataTable or the
' rsPackingList recordset, and takes each DV entry. It opens that entry's file in
' sTempFolder(TempFolderIndex) and turns every row into a DynVar through GetDynVarFromDataRow. It
' then re-keys each variable, inserts it through bsPublicVariables.dbData and removes the entry
' from the packing list. The row mappers share one pattern: a new clsColumnCounter per call
' supplies the column index for each property in turn, and a property whose column lies past the
' end of the row gets Nothing. The packing list must be loaded and its files present in the temp
' folder before LoadDynVars runs, and dtDynData and rsDynData are reused for every file.
Option Strict Off
Option Explicit On

Imports rcGlobalExceptionHandler.clsGlobalExceptionHandler
Imports System.IO
Imports System.Data.SqlClient
Imports rcNewDataLayer
Imports rc_wcf_RemoteCommAPI
Imports System.Data

Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

#Region "Info about the incoming pag being worked on"

#End Region

#Region "Structures to hold parts data once we sort by material"
    ''' <summary>
    ''' Holds a copy of the first table of the dynamic-variable XML file being imported. LoadDynVars
    ''' replaces it for every DV entry, so after the loop it holds only the last file read.
    ''' </summary>
    Private dtDynData As DataTable
#End Region

#Region "adjustment to shift column count for data grid view" ' ie.. packing list has extra column
#End Region

#Region "Recordsets"
    ''' <summary>
    ''' The text branch of LoadDynVars opens this on each DV file and closes it in a Finally block.
    ''' That method never creates it, so it must already hold a Recordset instance, and it must be
    ''' closed before the next Open.
    ''' </summary>
    Private rsDynData As ADODB.Recordset
#End Region

    ''' <summary>
    ''' Fills partRecord from one ADO row and passes each value through the converter that has the
    ''' property's name plus an underscore. The row is ByRef, and partRecord is ByRef so that the
    ''' assignments reach the caller's variable even if PartRecord is a value type. The counter
    ''' keeps state: the same call ColumnCounter(False, 0, False) returns the column for a different
    ''' property each time. The order of the blocks below is therefore the column order of the file.
    ''' Inserting, removing or reordering a block moves every later property onto another column.
    ''' </summary>
    Private Sub GetPartRecordFromDataRow(ByRef partRecord As PartRecord,
                                       ByRef row As ADODB.Fields)

        'set record columns by using column counter.. we pass the starting point, the adjustment and if we want to set it to zero
        Dim columncount As New clsColumnCounter
        ' PartGUID is read without a length guard. It is also the only call that passes True and
        ' nColumnCountAdjustment, and every later index follows from the state this first call
        ' leaves in the counter.
        partRecord.PartGUID = partRecord.PartGUID_(row(columncount.ColumnCounter(True, nColumnCountAdjustment, False)).Value)
        ' Every block below uses this guard: the counter call with True as its third argument,
        ' plus 2, is compared with the field count. Example: if that call returns 10 and the row
        ' has 11 fields, 11 < 12 and the property is built from Nothing. With 12 fields the value
        ' is read from the row. This lets rows with fewer trailing columns load, and each missing
        ' property takes whatever its converter makes of Nothing.
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            ' Only the Else branches call ColumnCounter(False, 0, False). Which column a later
            ' property reads can therefore depend on how many of the earlier guards passed, not
            ' just on its position in this list.
            partRecord.JobGUID = partRecord.JobGUID_(Nothing)
        Else
            partRecord.JobGUID = partRecord.JobGUID_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.PartName = partRecord.PartName_(Nothing)
        Else
            partRecord.PartName = partRecord.PartName_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.PartMaterial = partRecord.PartMaterial_(Nothing)
        Else
            partRecord.PartMaterial = partRecord.PartMaterial_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.XDim = partRecord.XDim_(Nothing)
        Else
            partRecord.XDim = partRecord.XDim_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.YDim = partRecord.YDim_(Nothing)
        Else
            partRecord.YDim = partRecord.YDim_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.ZDim = partRecord.ZDim_(Nothing)
        Else
            partRecord.ZDim = partRecord.ZDim_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.Qty = partRecord.Qty_(Nothing)
        Else
            partRecord.Qty = partRecord.Qty_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.Description = partRecord.Description_(Nothing)
        Else
            partRecord.Description = partRecord.Description_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        ' must be vb.net boolean not c++ ..
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            ' Here and in the IsAssembly, RotatePart, PartNum, UseSec, Inherit, StartPointLong,
            ' ShapeDone and Mirror blocks, the converter's result is unwrapped with .Value before
            ' assignment. This also happens in the short-row branch, where the converter receives
            ' Nothing. The other properties take the converter's result as it is.
            partRecord.IgnorePanel = partRecord.IgnorePanel_(Nothing).Value
        Else
            partRecord.IgnorePanel = partRecord.IgnorePanel_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.Backside = partRecord.Backside_(Nothing)
        Else
            partRecord.Backside = partRecord.Backside_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.LabelInfo1 = partRecord.LabelInfo1_(Nothing)
        Else
            partRecord.LabelInfo1 = partRecord.LabelInfo1_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.LabelInfo2 = partRecord.LabelInfo2_(Nothing)
        Else
            partRecord.LabelInfo2 = partRecord.LabelInfo2_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.LabelInfo3 = partRecord.LabelInfo3_(Nothing)
        Else
            partRecord.LabelInfo3 = partRecord.LabelInfo3_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.LabelInfo4 = partRecord.LabelInfo4_(Nothing)
        Else
            partRecord.LabelInfo4 = partRecord.LabelInfo4_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.CabVisOrCbware = partRecord.CabVisOrCbware_(Nothing)
        Else
            partRecord.CabVisOrCbware = partRecord.CabVisOrCbware_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.ManualOrgin = partRecord.ManualOrgin_(Nothing)
        Else
            partRecord.ManualOrgin = partRecord.ManualOrgin_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.Expansion3 = partRecord.Expansion3_(Nothing)
        Else
            partRecord.Expansion3 = partRecord.Expansion3_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.Expansion4 = partRecord.Expansion4_(Nothing)
        Else
            partRecord.Expansion4 = partRecord.Expansion4_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If


        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.Expansion5 = partRecord.Expansion5_(Nothing)
        Else
            partRecord.Expansion5 = partRecord.Expansion5_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.Expansion6 = partRecord.Expansion6_(Nothing)
        Else
            partRecord.Expansion6 = partRecord.Expansion6_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.Expansion7 = partRecord.Expansion7_(Nothing)
        Else
            partRecord.Expansion7 = partRecord.Expansion7_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If


        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.Expansion8 = partRecord.Expansion8_(Nothing)
        Else
            partRecord.Expansion8 = partRecord.Expansion8_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.Expansion9 = partRecord.Expansion9_(Nothing)
        Else
            partRecord.Expansion9 = partRecord.Expansion9_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If


        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.Expansion10 = partRecord.Expansion10_(Nothing)
        Else
            partRecord.Expansion10 = partRecord.Expansion10_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        ' NumberOfVars is copied from the file like any other column. Nothing in this method
        ' compares it with the dynamic variables that LoadDynVars imports separately.
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.NumberOfVars = partRecord.NumberOfVars_(Nothing)
        Else
            partRecord.NumberOfVars = partRecord.NumberOfVars_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.PartType = partRecord.PartType_(Nothing)
        Else
            partRecord.PartType = partRecord.PartType_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.IsAssembly = partRecord.IsAssembly_(Nothing).Value
        Else
            partRecord.IsAssembly = partRecord.IsAssembly_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.AssemblyGUID = partRecord.AssemblyGUID_(Nothing)
        Else
            partRecord.AssemblyGUID = partRecord.AssemblyGUID_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.DOITFilePrimary = partRecord.DOITFilePrimary_(Nothing)
        Else
            partRecord.DOITFilePrimary = partRecord.DOITFilePrimary_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.DOITFileSEcondary = partRecord.DOITFileSEcondary_(Nothing)
        Else
            partRecord.DOITFileSEcondary = partRecord.DOITFileSEcondary_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.KnowDrawPrim = partRecord.KnowDrawPrim_(Nothing)
        Else
            partRecord.KnowDrawPrim = partRecord.KnowDrawPrim_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.KnowDrawSec = partRecord.KnowDrawSec_(Nothing)
        Else
            partRecord.KnowDrawSec = partRecord.KnowDrawSec_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.PostPrim = partRecord.PostPrim_(Nothing)
        Else
            partRecord.PostPrim = partRecord.PostPrim_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.PostSec = partRecord.PostSec_(Nothing)
        Else
            partRecord.PostSec = partRecord.PostSec_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.RotatePart = partRecord.RotatePart_(Nothing).Value
        Else
            partRecord.RotatePart = partRecord.RotatePart_(row(columncount.ColumnCounter(False, 0, False)).Value).Value

        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.RotateAngle = partRecord.RotateAngle_(Nothing)
        Else
            partRecord.RotateAngle = partRecord.RotateAngle_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.PassedPartName = partRecord.PassedPartName_(Nothing)
        Else
            partRecord.PassedPartName = partRecord.PassedPartName_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.PartNum = partRecord.PartNum_(Nothing).Value
        Else
            partRecord.PartNum = partRecord.PartNum_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.OrginX = partRecord.OrginX_(Nothing)
        Else
            partRecord.OrginX = partRecord.OrginX_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.OrginY = partRecord.OrginY_(Nothing)
        Else
            partRecord.OrginY = partRecord.OrginY_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.OrginZ = partRecord.OrginZ_(Nothing)
        Else
            partRecord.OrginZ = partRecord.OrginZ_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If


        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.UseSecKnow = partRecord.UseSecKnow_(Nothing).Value
        Else
            partRecord.UseSecKnow = partRecord.UseSecKnow_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.UseSecPost = partRecord.UseSecPost_(Nothing).Value
        Else
            partRecord.UseSecPost = partRecord.UseSecPost_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.UseSecDOIT = partRecord.UseSecDOIT_(Nothing).Value
        Else
            partRecord.UseSecDOIT = partRecord.UseSecDOIT_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.InheritJobKnw = partRecord.InheritJobKnw_(Nothing).Value
        Else
            partRecord.InheritJobKnw = partRecord.InheritJobKnw_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.StartPointLong = partRecord.StartPointLong_(Nothing).Value
        Else
            partRecord.StartPointLong = partRecord.StartPointLong_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.InheritLabelData = partRecord.InheritLabelData_(Nothing).Value
        Else
            partRecord.InheritLabelData = partRecord.InheritLabelData_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.CNCFileNameComponent = partRecord.CNCFileNameComponent_(Nothing)
        Else
            partRecord.CNCFileNameComponent = partRecord.CNCFileNameComponent_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.InheritPrimDOIT = partRecord.InheritPrimDOIT_(Nothing).Value
        Else
            partRecord.InheritPrimDOIT = partRecord.InheritPrimDOIT_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.InheritPrimKnow = partRecord.InheritPrimKnow_(Nothing).Value
        Else
            partRecord.InheritPrimKnow = partRecord.InheritPrimKnow_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.InheritPrimPost = partRecord.InheritPrimPost_(Nothing).Value
        Else
            partRecord.InheritPrimPost = partRecord.InheritPrimPost_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.InheritSecDOIT = partRecord.InheritSecDOIT_(Nothing).Value
        Else
            partRecord.InheritSecDOIT = partRecord.InheritSecDOIT_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.InheritSecKnow = partRecord.InheritSecKnow_(Nothing).Value
        Else
            partRecord.InheritSecKnow = partRecord.InheritSecKnow_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.InheritSecPost = partRecord.InheritSecPost_(Nothing).Value
        Else
            partRecord.InheritSecPost = partRecord.InheritSecPost_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If

        ' Read in the same position-based sequence; the value goes through its converter unchanged
        ' in meaning, as with the other properties.
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.times = partRecord.times_(Nothing)
        Else
            partRecord.times = partRecord.times_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.ShapeDone = partRecord.ShapeDone_(Nothing).Value
        Else
            partRecord.ShapeDone = partRecord.ShapeDone_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.LabelInfo5 = partRecord.LabelInfo5_(Nothing)
        Else
            partRecord.LabelInfo5 = partRecord.LabelInfo5_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        'new point index
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.LabelInfo6 = partRecord.LabelInfo6_(Nothing)
        Else
            partRecord.LabelInfo6 = partRecord.LabelInfo6_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        'new point name
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.LabelInfo7 = partRecord.LabelInfo7_(Nothing)
        Else
            partRecord.LabelInfo7 = partRecord.LabelInfo7_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        'new point acam ref
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.LabelInfo8 = partRecord.LabelInfo8_(Nothing)
        Else
            partRecord.LabelInfo8 = partRecord.LabelInfo8_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If
        'material id for new cbware 8.0
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.MaterialID = partRecord.MaterialID_(Nothing)
        Else
            partRecord.MaterialID = partRecord.MaterialID_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If
        'part rotation from 3D nest data for new cbware 8.0
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.NestPartRotation = partRecord.NestPartRotation_(Nothing)
        Else
            partRecord.NestPartRotation = partRecord.NestPartRotation_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.FillerQty = partRecord.FillerQty_(Nothing)
        Else
            partRecord.FillerQty = partRecord.FillerQty_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If
        'Open cart by major_control_key
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.OpenCartControlKey = partRecord.OpenCartControlKey_(Nothing)
        Else
            partRecord.OpenCartControlKey = partRecord.OpenCartControlKey_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.Mirror = partRecord.Mirror_(Nothing).Value
        Else
            partRecord.Mirror = partRecord.Mirror_(row(columncount.ColumnCounter(False, 0, False)).Value).Value
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.MirrorType = partRecord.MirrorType_(Nothing)
        Else
            partRecord.MirrorType = partRecord.MirrorType_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.ClusterName = partRecord.ClusterName_(Nothing)
        Else
            partRecord.ClusterName = partRecord.ClusterName_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.ClusterLocationPoint = partRecord.ClusterLocationPoint_(Nothing)
        Else
            partRecord.ClusterLocationPoint = partRecord.ClusterLocationPoint_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.ClusterNormalVector = partRecord.ClusterNormalVector_(Nothing)
        Else
            partRecord.ClusterNormalVector = partRecord.ClusterNormalVector_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.ClusterRotation = partRecord.ClusterRotation_(Nothing)
        Else
            partRecord.ClusterRotation = partRecord.ClusterRotation_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.ClusterExpansion1 = partRecord.ClusterExpansion1_(Nothing)
        Else
            partRecord.ClusterExpansion1 = partRecord.ClusterExpansion1_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If
        ' ClusterExpansion2 is the last column read. Any further trailing columns in the row are
        ' left unread, because nothing here checks for extra fields.
        If row.Count < columncount.ColumnCounter(False, 0, True) + 2 Then
            partRecord.ClusterExpansion2 = partRecord.ClusterExpansion2_(Nothing)
        Else
            partRecord.ClusterExpansion2 = partRecord.ClusterExpansion2_(row(columncount.ColumnCounter(False, 0, False)).Value)
        End If

    End Sub

    ''' <summary>
    ''' Inserts Dyanmic Variables in Remote packingList to dyn var variables table using the dataset that has the dynamic variables loaded
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadDynVars()
        Dim sDynVars As String    'used to read dynamic data xml file
        ' Holds the quoted type used in the recordset Filter string. The XML branch assigns it
        ' too, but that branch selects rows by comparing FileType directly.
        Dim sFiletype As String

        'set flags
        importDefaults.DynamicVariables = True

        ' Any exception in either branch ends the import and is reported once by the Catch below.
        ' This includes a failed schema or file read, a failed Open and an exception thrown from
        ' an insert. DV entries not yet reached stay in the packing list and are not imported.
        Try
            Dim newJobGUID As String

            ' bXMLFormat picks the source. When True, the packing list is the DataTable
            ' dtPackingList(PackingListIndex) and each file is read into a DataSet. Otherwise the
            ' packing list is the ADO recordset rsPackingList and each file is opened as a
            ' recordset.
            If bXMLFormat Then
                ' Load Dynamic Variables from XML File

                sFiletype = "'DV'"
                ' The label and progress bar are set up before the loop. Application.DoEvents lets
                ' the form repaint them before the long insert loop holds the UI thread.
                lblMaterialProgress.Visible = True
                lblMaterialProgress.Text = "Loading Dynamic Variables"

                pbProgressBar.Visible = True
                pbProgressBar.Minimum = 0
                ' add another step to end of progress (try to avoid divide by zero error)
                pbProgressBar.Maximum = dtPackingList(PackingListIndex).Rows.Count + 1

                Application.DoEvents()

                'We need to start at the bottom of the list because we are going to delete rows of 
                'Parts table as we put it in the database (so we don't have to loop through a table 3 times - 
                'once for materials, once for parts and once for dyn vars).
                For nRow = dtPackingList(PackingListIndex).Rows.Count - 1 To 0 Step -1

                    ' A row is processed only when FileType equals "DV" and its Extract column,
                    ' run through CheckNull as a Boolean, is True. DV rows with Extract False or
                    ' null stay in the table. And, not AndAlso, is used, so both sides are always
                    ' evaluated.
                    If dtPackingList(PackingListIndex).Rows(nRow).Item("FileType") = "DV" And bsPublicVariables.objCommonSettings.CheckNull(dtPackingList(PackingListIndex).Rows(nRow).Item("Extract"), clsGlobalEnums.nVarType.eBoolType, Nothing) Then
                        importDefaults.DynamicVariables = True
                        ' Mid from position 4 drops the first three characters of the stored
                        ' FileName before it is joined to the temp folder for TempFolderIndex.
                        ' Example: a stored name "abcdef.xml" gives the path <temp
                        ' folder>\def.xml.
                        sDynVars = Mid(dtPackingList(PackingListIndex).Rows(nRow).Item("FileName"), 4)
                        sDynVars = sTempFolder(TempFolderIndex) & "\" & sDynVars

                        Dim InputDataSet As New DataSet

                        ' When CleanInCommingPAGSchema is set, the .xsd next to the data file is
                        ' overwritten from DynVar's property list before anything is read. The
                        ' schema then comes from the current DynVar definition rather than from
                        ' the pag. Otherwise an .xsd must already exist at that path, or
                        ' ReadXmlSchema throws.
                        If bsPublicVariables.objCommonSettings.CleanInCommingPAGSchema Then

                            Dim dynvar As New DynVar
                            Dim dv_list As New DynVar_List

                            Dim props As List(Of clsGlobalStructures.PropertyData) = dynvar.ReturnPropertyList


                            ' The schema path is derived from the data path by replacing ".xml"
                            ' with ".xsd". The read below uses the identical expression, so the
                            ' writer and the reader agree on the file.
                            dv_list.WriteXmlSchema(Replace(sDynVars, ".xml", ".xsd", 1), props)
                        End If

                        ' The schema is loaded before the data so that ReadXml fills the columns
                        ' and types it defines. Only Tables(0) is used afterwards, and the code
                        ' reads its JobGUID column by name.
                        InputDataSet.ReadXmlSchema(Replace(sDynVars, ".xml", ".xsd", 1))

                        InputDataSet.ReadXml(sDynVars)

                        ' Copy detaches the table from InputDataSet, which is local to this
                        ' iteration. dtDynData then keeps the rows while they are inserted.
                        dtDynData = InputDataSet.Tables(0).Copy

                        'column 0 is DynGUID
                        'column 1 is JobGUID
                        'column 2 is Var name
                        'column 3? var value
                        'column ? sort id

                        For iCounter = 0 To dtDynData.Rows.Count - 1

                            ' The file's JobGUID goes through GetNewJobGUID. The result later
                            ' replaces the JobGUID the mapper copies from the row, so the stored
                            ' variable carries whatever that function returns, not the GUID in the
                            ' file.
                            newJobGUID = GetNewJobGUID(dtDynData.Rows(iCounter).Item("JobGUID"))

                            Dim dynVar As New DynVar
                            ' The mapper reads columns by position, so the file's column order
                            ' must match DynGUID, JobGUID, DynVarName, VarValue, SortID even
                            ' though JobGUID was just looked up by name.
                            GetDynVarFromDataRow(dynVar, dtDynData.Rows(iCounter))
                            dynVar.JobGUID = newJobGUID
                            ' A fresh DynGUID from ReturnGUID replaces the one read from the file.
                            ' Importing the same file twice therefore produces two sets of rows
                            ' with different DynGUIDs.
                            dynVar.DynGUID = bsPublicVariables.objCommonSettings.ReturnGUID

                            Dim returnValue As rcNewDataLayer.clsReturnValueBase = bsPublicVariables.dbData.DynVar_Functions_Insert_New_DynVar(dynVar)

                            ' A failed insert only shows its status message. The loop goes on with
                            ' the next variable, and the packing list row is still removed
                            ' afterwards, so a partly failed file is not picked up again.
                            If Not returnValue.ReturnStatus Then
                                MsgBox(returnValue.ReturnStatusMessage)
                            End If


                        Next

                        'remove material row from memory table 
                        dtPackingList(PackingListIndex).Rows.RemoveAt(nRow)

                    End If

                    ' Runs for every row, DV or not, and Maximum was fixed before the loop, so
                    ' removals do not shrink it. Example: 4 rows give Maximum 5, Value climbs to
                    ' 4, and the bar is then reset to 0.
                    pbProgressBar.Increment(1)
                Next

                ' Value goes back to 0 after the loop; the bar and label are left visible.
                pbProgressBar.Value = 0

            Else
                ' Load Dynamic Variables from TXT File
                With rsPackingList


                    ' The quotes around DV are needed so that the ADO Filter string reads
                    ' FileType='DV'.
                    sFiletype = "'DV'"
                    ' While this filter is set, RecordCount, EOF and the moves see only DV
                    ' records. This branch imports every DV record, with no check on the Extract
                    ' column.
                    .Filter = ("FileType=" & sFiletype)

                    'Post parts
                    If .RecordCount > 0 Then
                        ' MoveFirst only runs when records exist. On an empty filtered set EOF is
                        ' already True and the loop body never runs.
                        .MoveFirst()
                    End If

                    Do While Not .EOF
                        If .RecordCount = 0 Then Exit Do

                        ' Drops the first three characters of the file name, as in the XML branch.
                        ' CStr is needed because an ADO field's Value is an Object.
                        sDynVars = Mid(CStr(.Fields("FileName").Value), 4)
                        sDynVars = sTempFolder(TempFolderIndex) & "\" & sDynVars

                        ' The shared rsDynData is opened on the extracted file. The Try that
                        ' follows guarantees Close in its Finally, even when an insert throws, so
                        ' a later Open does not meet an already open recordset.
                        rsDynData.Open(sDynVars)
                        Try


                        'column 0 is DynGUID
                        'column 1 is JobGUID
                        'column 2 is Var name
                        'column 3? var value
                        'column ? sort id

                        Do While Not rsDynData.EOF
                            If rsDynData.RecordCount = 0 Then
                                Exit Do
                            End If

                            ' JobGUID is read by field name for the remap. The mapper below reads
                            ' the same row by position and has its JobGUID overwritten afterwards.
                            newJobGUID = GetNewJobGUID(rsDynData.Fields("JobGUID").Value)

                            Dim dynVar As New DynVar

                            ' Uses the ADODB.Fields overload, which must map columns the same way
                            ' as the DataRow overload used by the XML branch.
                            GetDynVarFromDataRow(dynVar, rsDynData.Fields)
                            dynVar.JobGUID = newJobGUID
                            dynVar.DynGUID = bsPublicVariables.objCommonSettings.ReturnGUID

                            Dim returnValue As rcNewDataLayer.clsReturnValueBase = bsPublicVariables.dbData.DynVar_Functions_Insert_New_DynVar(dynVar)

                            If Not returnValue.ReturnStatus Then
                                MsgBox(returnValue.ReturnStatusMessage)
                            End If

                            ' MoveNext must stay at the end of the body; without it the inner loop
                            ' never reaches EOF.
                            rsDynData.MoveNext()


                        Loop


                        Finally
                            ' Closing here, and not after the Try, also covers the case where the
                            ' exception is then passed to the outer Catch.
                            rsDynData.Close()
                        End Try

                        ' Deletes the DV record just imported, as RemoveAt does in the XML branch.
                        ' MoveNext then moves past the deleted record to the next DV record under
                        ' the filter.
                        .Delete(ADODB.AffectEnum.adAffectCurrent)

                        .MoveNext()
                    Loop

                    ' Clearing the filter makes the remaining non-DV records visible again to
                    ' later code. This only happens when the loop finishes without an exception.
                    .Filter = ""
                End With

            End If

        Catch ex As Exception
            ' The class and method names come from reflection on the current method. LoadDynVars
            ' then returns normally, and importDefaults.DynamicVariables stays True because it was
            ' set before the Try.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, "", System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.FullName, System.Reflection.MethodBase.GetCurrentMethod().Name, False, ""))
        End Try

    End Sub

    ''' <summary>
    ''' Maps one DataRow by position: DynGUID first, then JobGUID, DynVarName, VarValue and SortID.
    ''' Each of the last four uses VB's If operator, which evaluates only the chosen operand, so the
    ''' advancing counter call is made only when the row is long enough. The test X + 2 &lt;= length
    ''' is the part mapper's guard reversed. Example: if the guard call returns 3 and the row has 5
    ''' items, 5 &lt;= 5 and the column is read. Values are passed as the raw objects from the
    ''' DataRow indexer.
    ''' </summary>
    Private Sub GetDynVarFromDataRow(ByRef dynvar As DynVar,
                                        ByRef row As DataRow)


        Dim columncount As New clsColumnCounter
        dynvar.DynGUID = dynvar.DynGUID_(row(columncount.ColumnCounter(True, nColumnCountAdjustment, False)))
        dynvar.JobGUID = dynvar.JobGUID_(If(columncount.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(columncount.ColumnCounter(False, 0, False)), Nothing))
        dynvar.DynVarName = dynvar.DynVarName_(If(columncount.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(columncount.ColumnCounter(False, 0, False)), Nothing))
        dynvar.VarValue = dynvar.VarValue_(If(columncount.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(columncount.ColumnCounter(False, 0, False)), Nothing))
        dynvar.SortID = dynvar.SortID_(If(columncount.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(columncount.ColumnCounter(False, 0, False)), Nothing))


    End Sub

    ''' <summary>
    ''' Mirrors the DataRow overload, using row.Count and each Field's Value. The two must keep the
    ''' same column order and the same guard. Otherwise the XML and text branches of LoadDynVars
    ''' would store the same file's columns in different properties.
    ''' </summary>
    Private Sub GetDynVarFromDataRow(ByRef dynvar As DynVar,
                                         ByRef row As ADODB.Fields)

        Dim columncount As New clsColumnCounter
        dynvar.DynGUID = dynvar.DynGUID_(row(columncount.ColumnCounter(True, nColumnCountAdjustment, False)).Value)
        dynvar.JobGUID = dynvar.JobGUID_(If(columncount.ColumnCounter(False, 0, True) + 2 <= row.Count, row(columncount.ColumnCounter(False, 0, False)).Value, Nothing))
        dynvar.DynVarName = dynvar.DynVarName_(If(columncount.ColumnCounter(False, 0, True) + 2 <= row.Count, row(columncount.ColumnCounter(False, 0, False)).Value, Nothing))
        dynvar.VarValue = dynvar.VarValue_(If(columncount.ColumnCounter(False, 0, True) + 2 <= row.Count, row(columncount.ColumnCounter(False, 0, False)).Value, Nothing))
        dynvar.SortID = dynvar.SortID_(If(columncount.ColumnCounter(False, 0, True) + 2 <= row.Count, row(columncount.ColumnCounter(False, 0, False)).Value, Nothing))


    End Sub


End Class

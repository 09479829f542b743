' Copies one material record from a data row into a Material object, and fills the four edge
' allowances from rows that may carry only one allowance column. One overload reads ADODB fields
' and the other reads a System.Data.DataRow. Neither uses fixed column indexes. Each takes every
' column position from successive calls on a fresh clsColumnCounter, so the column order in the
' source must match the order of the assignments. Each value passes through the Material method
' with the same name and a trailing underscore, and the result is stored in the matching property.
' CheckFor4EdgeAllowances reads columns by name, so column order does not matter there.
Imports System.IO.Compression
Imports ADODB
Imports System.Windows.Forms
Imports rcIWPackAndGo.frmMain
Imports rcIWPackAndGo.modGlobal
Imports rcNewDataLayer.modGlobal
Imports rcNewDataLayer
Imports rcGlobalExceptionHandler.ExceptionUtility
Imports rcGlobalExceptionHandler.WorkflowExceptionHandling
Imports rc_wcf_RemoteCommAPI

Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills material from an ADODB Fields collection, one property per line, reading columns in
    ''' line order. material is passed ByRef, so every assignment reaches the caller's variable even
    ''' if Material is a value type. The first column read goes to MatDesc. Unlike the DataRow
    ''' overload, no MaterialID column is read first, so the two overloads map the same column
    ''' position to different properties.
    ''' </summary>
    Private Sub GetMaterialFromDataRow(ByRef material As Material, ByRef row As ADODB.Fields)

        ' A new counter is made for each call, so every row starts from the same position. No line
        ' names an index. Every index comes only from the sequence of calls on col with identical
        ' arguments. Inserting, removing or reordering a line therefore shifts every later
        ' property onto a different column.
        Dim col As New rc_wcf_RemoteCommAPI.clsColumnCounter
        ' The first call passes True and the shared nColumnCountAdjustment, which sets the
        ' starting position for this row. Only this line reads without a bounds check, so a row
        ' with no columns at all fails here rather than yielding Nothing.
        material.MatDesc = material.MatDesc_(row.Item(col.ColumnCounter(True, nColumnCountAdjustment, False)).Value)
        ' Every remaining line follows this guard. A call with the last argument True gives a
        ' number that, plus 2, must not exceed the row's field count. With row.Count = 10, a
        ' result of 8 passes (8 + 2 = 10) and the value is read, while 9 fails (11 > 10) and
        ' Nothing is passed instead. The If operator evaluates only the chosen branch, so when the
        ' guard fails the second counter call is not made at all.
        material.MatCode = material.MatCode_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.Thickness = material.Thickness_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.MinDropOff = material.MinDropOff_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.YDim = material.YDim_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.XDim = material.XDim_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.BridgeWidth = material.BridgeWidth_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.EdgeAllowance = material.EdgeAllowance_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.Rotation = material.Rotation_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.Attribute1 = material.Attribute1_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.Attribute2 = material.Attribute2_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.Attribute3 = material.Attribute3_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.Attribute4 = material.Attribute4_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.Attribute5 = material.Attribute5_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        ' For DisableScrap and the other flag-like properties, the converter's result is unwrapped
        ' through .Value before assignment. The converter therefore has to return something with a
        ' Value member for every input it receives, including Nothing from a short row.
        material.DisableScrap = material.DisableScrap_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing)).Value
        material.MaterialHandlingCode = material.MaterialHandlingCode_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.Deleted = material.Deleted_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing)).Value
        material.LEdgeAllowance = material.LEdgeAllowance_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.REdgeAllowance = material.REdgeAllowance_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.TEdgeAllowance = material.TEdgeAllowance_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.BEdgeAllowance = material.BEdgeAllowance_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.CutScrap = material.CutScrap_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing)).Value
        material.UseScrap = material.UseScrap_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing)).Value
        material.InventoryScrap = material.InventoryScrap_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing)).Value
        material.ScrapCutDistFromPart = material.ScrapCutDistFromPart_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.Z0IsTop = material.Z0IsTop_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing)).Value
        material.Cost = material.Cost_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.NestType = material.NestType_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.IrEdgeAllowance = material.IrEdgeAllowance_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.JobsPerCart = material.JobsPerCart_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.OpenCartThreshold = material.OpenCartThreshold_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        ' A column that exists but holds a database null reaches the converter as the Field's
        ' Value, not as Nothing. Only a column beyond the row's end is turned into Nothing by the
        ' guard. The converters must therefore cope with both kinds of empty input.
        material.Qty = material.Qty_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.Priority = material.Priority_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.AltMatDecreaseQty = material.AltMatDecreaseQty_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing)).Value
        material.ScrapCutDistFromPartY = material.ScrapCutDistFromPartY_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.ScrapCutDefinition = material.ScrapCutDefinition_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.MinDropOffY = material.MinDropOffY_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.SKOffsetDistance = material.SKOffsetDistance_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.SKXSpacingReal = material.SKXSpacingReal_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.SKYSpacingReal = material.SKYSpacingReal_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.SKEqualSpacing = material.SKEqualSpacing_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing)).Value
        material.SKXSpacingEQ = material.SKXSpacingEQ_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.SKYSpacingEQ = material.SKYSpacingEQ_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.SKEnable = material.SKEnable_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing)).Value
        material.scrap_overcut = material.scrap_overcut_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.InventoryToDiffMat = material.InventoryToDiffMat_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing)).Value
        material.InventoryScrapDiffMat = material.InventoryScrapDiffMat_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        ' MaterialGUID is read positionally like every other column. A package whose columns come
        ' in a different order would put some other value here without any error from this method.
        material.MaterialGUID = material.MaterialGUID_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        material.InventoryToDiffMat_SwapAxis = material.InventoryToDiffMat_SwapAxis_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing)).Value
        material.TwoSidedMaterial = material.TwoSidedMaterial_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing)).Value
        material.SecondSideMaterial = material.SecondSideMaterial_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing))
        ' VeneerMatch is the last column consumed. Any further columns in the row are ignored, and
        ' if the row ends earlier, every remaining property gets its converter's result for
        ' Nothing.
        material.VeneerMatch = material.VeneerMatch_(If(col.ColumnCounter(False, , True) + 2 <= row.Count, row.Item(col.ColumnCounter(False, , False)).Value, Nothing)).Value

    End Sub

    ''' <summary>
    ''' Does the same job as the ADODB overload for a DataRow, using ItemArray.Length as the field
    ''' count and row.Item's value directly. It reads one extra column at the start, passed to
    ''' MaterialID_, so MatDesc comes from the second position here but from the first position in
    ''' the ADODB overload.
    ''' </summary>
    Private Sub GetMaterialFromDataRow(ByRef material As Material, ByRef row As System.Data.DataRow)

        ' A fresh counter per call again, so each DataRow is read from the adjusted start
        ' regardless of earlier rows.
        Dim col As New rc_wcf_RemoteCommAPI.clsColumnCounter
        ' The starting call, with True and nColumnCountAdjustment, feeds MaterialID_, and nothing
        ' is assigned from its result. Like the first ADODB read, it has no bounds check, so a row
        ' without that first column fails here.
        material.MaterialID_(row.Item(col.ColumnCounter(True, nColumnCountAdjustment, False)))
        ' From here on the guard compares against row.ItemArray.Length, the DataRow's column
        ' count. For example, with 12 columns a counter result of 10 still reads (10 + 2 = 12),
        ' while 11 passes Nothing. A null database value arrives as DBNull.Value, which differs
        ' from the Nothing used for columns past the end.
        material.MatDesc = material.MatDesc_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.MatCode = material.MatCode_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.Thickness = material.Thickness_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.MinDropOff = material.MinDropOff_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.YDim = material.YDim_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.XDim = material.XDim_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.BridgeWidth = material.BridgeWidth_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.EdgeAllowance = material.EdgeAllowance_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.Rotation = material.Rotation_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.Attribute1 = material.Attribute1_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.Attribute2 = material.Attribute2_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.Attribute3 = material.Attribute3_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.Attribute4 = material.Attribute4_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.Attribute5 = material.Attribute5_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        ' As in the ADODB overload, flag-like converters are unwrapped with .Value, so their
        ' result must carry a value for DBNull and for Nothing input alike.
        material.DisableScrap = material.DisableScrap_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing)).Value
        material.MaterialHandlingCode = material.MaterialHandlingCode_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.Deleted = material.Deleted_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing)).Value
        material.LEdgeAllowance = material.LEdgeAllowance_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.REdgeAllowance = material.REdgeAllowance_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.TEdgeAllowance = material.TEdgeAllowance_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.BEdgeAllowance = material.BEdgeAllowance_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.CutScrap = material.CutScrap_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing)).Value
        material.UseScrap = material.UseScrap_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing)).Value
        material.InventoryScrap = material.InventoryScrap_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing)).Value
        material.ScrapCutDistFromPart = material.ScrapCutDistFromPart_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.Z0IsTop = material.Z0IsTop_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing)).Value
        material.Cost = material.Cost_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.NestType = material.NestType_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.IrEdgeAllowance = material.IrEdgeAllowance_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.JobsPerCart = material.JobsPerCart_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.OpenCartThreshold = material.OpenCartThreshold_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.Qty = material.Qty_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.Priority = material.Priority_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        ' AltMatDecreaseQty is also unwrapped with .Value, unlike the numeric-looking properties
        ' around it, which take the converter result as is.
        material.AltMatDecreaseQty = material.AltMatDecreaseQty_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing)).Value
        material.ScrapCutDistFromPartY = material.ScrapCutDistFromPartY_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.ScrapCutDefinition = material.ScrapCutDefinition_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.MinDropOffY = material.MinDropOffY_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.SKOffsetDistance = material.SKOffsetDistance_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.SKXSpacingReal = material.SKXSpacingReal_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.SKYSpacingReal = material.SKYSpacingReal_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.SKEqualSpacing = material.SKEqualSpacing_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing)).Value
        material.SKXSpacingEQ = material.SKXSpacingEQ_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.SKYSpacingEQ = material.SKYSpacingEQ_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.SKEnable = material.SKEnable_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing)).Value
        material.scrap_overcut = material.scrap_overcut_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.InventoryToDiffMat = material.InventoryToDiffMat_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing)).Value
        material.InventoryScrapDiffMat = material.InventoryScrapDiffMat_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        ' The guard order and the property order here match the ADODB overload line for line from
        ' MatDesc onward. Changing one overload without the other makes the two sources disagree
        ' about the same column position.
        material.MaterialGUID = material.MaterialGUID_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        material.InventoryToDiffMat_SwapAxis = material.InventoryToDiffMat_SwapAxis_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing)).Value
        material.TwoSidedMaterial = material.TwoSidedMaterial_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing)).Value
        material.SecondSideMaterial = material.SecondSideMaterial_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing))
        ' The final column read for a DataRow. Extra trailing columns are ignored, and missing
        ' trailing columns leave their properties set from the converter's result for Nothing.
        material.VeneerMatch = material.VeneerMatch_(If(col.ColumnCounter(False, , True) + 2 <= row.ItemArray.Length, row.Item(col.ColumnCounter(False, , False)), Nothing)).Value

    End Sub
    ''' <summary>
    ''' Supplies left, right, top and bottom edge allowances for rows from packages that may hold
    ''' only a single EdgeAllowance column. When LEdgeAllowance exists, L, R, T and B are copied
    ''' by name.
    ''' </summary>
    Private Function CheckFor4EdgeAllowances(ByVal pdr As Material, ByVal pdrSource As System.Data.DataRow) As Material
        ' Any exception inside this block sends control to the fallback, not only a missing
        ' column. For example, a failed conversion while assigning one of these values also leads
        ' there.
        Try
            ' The four reads are done in order. If LEdgeAllowance exists but a later one such as
            ' TEdgeAllowance does not, the already assigned left and right values are overwritten
            ' by the fallback.
            pdr.LEdgeAllowance = pdrSource.Item("LEdgeAllowance")
            pdr.REdgeAllowance = pdrSource.Item("REdgeAllowance")
            pdr.TEdgeAllowance = pdrSource.Item("TEdgeAllowance")
            pdr.BEdgeAllowance = pdrSource.Item("BEdgeAllowance")
        Catch ex As Exception
            ' Fallback: all four sides get the single EdgeAllowance value. For example, an
            ' EdgeAllowance of 3 gives L, R, T and B of 3 each. If EdgeAllowance is also missing,
            ' this line throws out of the function, because the Catch has no handler of its own.
            pdr.LEdgeAllowance = pdrSource.Item("EdgeAllowance")
            pdr.REdgeAllowance = pdrSource.Item("EdgeAllowance")
            pdr.TEdgeAllowance = pdrSource.Item("EdgeAllowance")
            pdr.BEdgeAllowance = pdrSource.Item("EdgeAllowance")
        End Try
        ' Returns the same pdr that was passed in and changed in place. If Material is a reference
        ' type, the caller's object already holds the new allowances before the return is used.
        CheckFor4EdgeAllowances = pdr
    End Function

End Class

' Copies one data row into a part record, field by field, for the unpack form. The single private
' method walks the row's cells in a fixed sequence and takes every cell index from a
' clsColumnCounter instance rather than from column names. Each raw cell goes through the record's
' matching underscore-suffixed member, and that member's result is stored in the like-named
' property. Cells past the row's item count yield Nothing instead of a read, so a row narrower
' than the record still fills its leading fields. The form supplies nColumnCountAdjustment, which
' only the counter's first call receives, and the rcDB and rcOD aliases name the same namespace.
Imports rcDB = rcNewDataLayer
Imports rciw = rc_wcf_RemoteCommAPI
Imports rcOD = rcNewDataLayer
Partial Public Class frmUnpack
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the record the caller passes and returns nothing. Every statement has the same shape:
    ''' get an index from ccnt, read that cell from row, pass the cell to the record's conversion
    ''' member, then assign the result to the property.
    ''' </summary>
    Private Sub GetPartRecordFromDataRow(ByRef partRecord As rcDB.PartRecord, ByRef row As DataRow)
        ' A new counter is made on each call, and every index below comes from this one object,
        ' never from a name or a fixed number. So the order of the statements is the only thing
        ' linking a field to its cell, and a field added to the record needs its line placed where
        ' its cell falls.
        Dim ccnt As New rciw.clsColumnCounter

        ' The first read differs from all the later ones. It passes True and
        ' nColumnCountAdjustment where the rest pass False and 0. Its cell is also read with no
        ' length test, so a row too short for this index fails here at the DataRow indexer rather
        ' than giving Nothing.
        partRecord.PartGUID = partRecord.PartGUID_(row(ccnt.ColumnCounter(True, nColumnCountAdjustment, False)))
        ' Each remaining field calls the counter twice: first with True as the last argument to
        ' get a value for the bounds test, then with False for the index actually read. The test
        ' adds 2 and compares the sum with the row's item count. For a 10-item row, a test value
        ' of 8 gives 10 <= 10 and the cell is read, while 9 gives 11 > 10 and Nothing goes to
        ' JobGUID_. The If operator evaluates only the chosen branch, so the False call happens
        ' only when the test passes.
        partRecord.JobGUID = partRecord.JobGUID_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.PartName = partRecord.PartName_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.PartMaterial = partRecord.PartMaterial_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.XDim = partRecord.XDim_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.YDim = partRecord.YDim_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.ZDim = partRecord.ZDim_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.Qty = partRecord.Qty_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.Description = partRecord.Description_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        ' IgnorePanel stores the .Value of what IgnorePanel_ returns, while plain fields such as
        ' Backside keep the result as is. The same split recurs for the flag and number fields
        ' below, so a new line must use the form its property expects.
        partRecord.IgnorePanel = partRecord.IgnorePanel_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.Backside = partRecord.Backside_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.LabelInfo1 = partRecord.LabelInfo1_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.LabelInfo2 = partRecord.LabelInfo2_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.LabelInfo3 = partRecord.LabelInfo3_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.LabelInfo4 = partRecord.LabelInfo4_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.CabVisOrCbware = partRecord.CabVisOrCbware_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.ManualOrgin = partRecord.ManualOrgin_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.Expansion3 = partRecord.Expansion3_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.Expansion4 = partRecord.Expansion4_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.Expansion5 = partRecord.Expansion5_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.Expansion6 = partRecord.Expansion6_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.Expansion7 = partRecord.Expansion7_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.Expansion8 = partRecord.Expansion8_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.Expansion9 = partRecord.Expansion9_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.Expansion10 = partRecord.Expansion10_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.NumberOfVars = partRecord.NumberOfVars_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.PartType = partRecord.PartType_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        ' When the bounds test fails, IsAssembly_ is handed Nothing and the .Value of its result
        ' is what gets assigned. What a missing column becomes for these unwrapped fields is
        ' therefore decided by the conversion member, not by this method.
        partRecord.IsAssembly = partRecord.IsAssembly_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.AssemblyGUID = partRecord.AssemblyGUID_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.DOITFilePrimary = partRecord.DOITFilePrimary_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.DOITFileSEcondary = partRecord.DOITFileSEcondary_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.KnowDrawPrim = partRecord.KnowDrawPrim_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.KnowDrawSec = partRecord.KnowDrawSec_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.PostPrim = partRecord.PostPrim_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.PostSec = partRecord.PostSec_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.RotatePart = partRecord.RotatePart_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.RotateAngle = partRecord.RotateAngle_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.PassedPartName = partRecord.PassedPartName_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        ' PartNum is unwrapped with .Value, unlike the three origin coordinates that follow it,
        ' which take the conversion result directly.
        partRecord.PartNum = partRecord.PartNum_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.OrginX = partRecord.OrginX_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.OrginY = partRecord.OrginY_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.OrginZ = partRecord.OrginZ_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.UseSecKnow = partRecord.UseSecKnow_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.UseSecPost = partRecord.UseSecPost_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.UseSecDOIT = partRecord.UseSecDOIT_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.InheritJobKnw = partRecord.InheritJobKnw_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        ' StartPointLong and the Inherit flags after it are all unwrapped, so each relies on its
        ' conversion member returning something whose Value fits the property.
        partRecord.StartPointLong = partRecord.StartPointLong_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.InheritLabelData = partRecord.InheritLabelData_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.CNCFileNameComponent = partRecord.CNCFileNameComponent_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.InheritPrimDOIT = partRecord.InheritPrimDOIT_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.InheritPrimKnow = partRecord.InheritPrimKnow_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.InheritPrimPost = partRecord.InheritPrimPost_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.InheritSecDOIT = partRecord.InheritSecDOIT_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.InheritSecKnow = partRecord.InheritSecKnow_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.InheritSecPost = partRecord.InheritSecPost_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        ' The lowercase times field is handled exactly like the others, with the name used as the
        ' record defines it, so renaming either side must keep the property and its underscore
        ' member paired.
        partRecord.times = partRecord.times_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.ShapeDone = partRecord.ShapeDone_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        ' LabelInfo5 through LabelInfo8 are read here, long after LabelInfo1 through LabelInfo4.
        ' Their cells sit where this sequence places them, not beside the first four label fields.
        partRecord.LabelInfo5 = partRecord.LabelInfo5_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.LabelInfo6 = partRecord.LabelInfo6_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.LabelInfo7 = partRecord.LabelInfo7_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.LabelInfo8 = partRecord.LabelInfo8_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        ' MaterialID is read separately from PartMaterial earlier in the sequence, and each goes
        ' through its own conversion member.
        partRecord.MaterialID = partRecord.MaterialID_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.NestPartRotation = partRecord.NestPartRotation_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.FillerQty = partRecord.FillerQty_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.OpenCartControlKey = partRecord.OpenCartControlKey_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        ' Mirror is unwrapped with .Value while MirrorType on the next line is not, even though
        ' the two are read one after the other.
        partRecord.Mirror = partRecord.Mirror_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing)).Value
        partRecord.MirrorType = partRecord.MirrorType_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.ClusterName = partRecord.ClusterName_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        ' The cluster location point and normal vector each come from a single cell, so whatever
        ' structure they carry is produced by their conversion members from that one raw value.
        partRecord.ClusterLocationPoint = partRecord.ClusterLocationPoint_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.ClusterNormalVector = partRecord.ClusterNormalVector_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.ClusterRotation = partRecord.ClusterRotation_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        partRecord.ClusterExpansion1 = partRecord.ClusterExpansion1_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
        ' This is the last field read. Nothing checks that the row holds no further items, so
        ' extra trailing columns are left unread rather than causing an error.
        partRecord.ClusterExpansion2 = partRecord.ClusterExpansion2_(If(ccnt.ColumnCounter(False, 0, True) + 2 <= row.ItemArray.Length, row(ccnt.ColumnCounter(False, 0, False)), Nothing))
    End Sub
End Class

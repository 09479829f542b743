' Supplies the text for each named control on a part label, so a label template can look up its
' values by control name. GetMappedValue upper-cases the control name and maps it to one of
' several sources: a field of the part record, the job name, today's date, a drawing file path, or
' the nest values held in the public nestRuntimeData field. Unknown names fall back to the control
' name itself. The job and part records come in through the constructor, and nestRuntimeData has
' to be filled by the caller before any nest value is requested.
Imports System.IO
Imports rcNewDataLayer.JobRecord
Imports rcNewDataLayer.PartRecord

Public Class PartLabel
    Implements IRCIMLabel

    Private jobRecord As rcNewDataLayer.JobRecord
    Private partRecord As rcNewDataLayer.PartRecord

    ''' <summary>
    ''' This is a structure whose String fields start as Nothing, so NESTID, SHEETID and NESTQTY
    ''' return Nothing until the caller assigns them.
    ''' </summary>
    Public nestRuntimeData As NestData


    ''' <summary>
    ''' This is an auto-implemented property required by IRCIMLabel. Nothing in this class reads or
    ''' sets it.
    ''' </summary>
    Property filename As String Implements IRCIMLabel.filename

    Public Sub New(ByRef jobRec As rcNewDataLayer.JobRecord, ByRef partRec As rcNewDataLayer.PartRecord)
        jobRecord = jobRec
        partRecord = partRec
    End Sub


    ''' <summary>
    ''' Matching ignores case because the name is upper-cased first, so "partName" and "PARTNAME"
    ''' pick the same field. A Nothing controlName throws at ToUpper before any lookup.
    ''' </summary>
    Public Function GetMappedValue(controlName As String) As String Implements IRCIMLabel.GetMappedValue

        ' Every listed case overwrites this, and so does Case Else, so the empty string is never
        ' returned as a default.
        Dim rValue As String = ""
        Dim cn As String = controlName.ToUpper

        Select Case cn
            Case "PARTNAME"
                ' Strips the folder and extension from the stored name, e.g. "C:\parts\Door.dxf"
                ' gives "Door".
                rValue = Path.GetFileNameWithoutExtension(partRecord.PartName)

            Case "PARTMATERIAL"
                rValue = partRecord.PartMaterial

            Case "XDIM"
                ' Each record value is assigned to a String. Where a property is not already text,
                ' Visual Basic's implicit conversion produces its string form here.
                rValue = partRecord.XDim
            Case "YDIM"
                rValue = partRecord.YDim
            Case "ZDIM"
                rValue = partRecord.ZDim
            Case "QTY"
                rValue = partRecord.Qty
            Case "DESCRIPTION"
                rValue = partRecord.Description

            Case "IGNOREPANEL"
                rValue = partRecord.IgnorePanel
            Case "BACKSIDE"
                rValue = partRecord.Backside

            Case "CABVISORCBWARE"
                rValue = partRecord.CabVisOrCbware
            Case "MANUALORGIN"
                rValue = partRecord.ManualOrgin

            Case "EXPANSION3"
                rValue = partRecord.Expansion3
            Case "EXPANSION4"
                rValue = partRecord.Expansion4
            Case "EXPANSION5"
                rValue = partRecord.Expansion5
            Case "EXPANSION6"
                rValue = partRecord.Expansion6
            Case "EXPANSION7"
                rValue = partRecord.Expansion7
            Case "EXPANSION8"
                rValue = partRecord.Expansion8
            Case "EXPANSION9"
                rValue = partRecord.Expansion9
            Case "EXPANSION10"
                rValue = partRecord.Expansion10

            Case "NUMBEROFVARS"
                rValue = partRecord.NumberOfVars
            Case "PARTTYPE"
                rValue = partRecord.PartType

            Case "ISASSEMBLY"
                rValue = partRecord.IsAssembly
            Case "ASSEMBLYGUID"
                rValue = partRecord.AssemblyGUID

            Case "DOITFILEPRIMARY"
                rValue = partRecord.DOITFilePrimary
            Case "DOITFILESECONDARY"
                rValue = partRecord.DOITFileSEcondary

            Case "KNOWDRAWPRIM"
                rValue = partRecord.KnowDrawPrim
            Case "KNOWDRAWSEC"
                rValue = partRecord.KnowDrawSec

            Case "POSTPRIM"
                rValue = partRecord.PostPrim
            Case "POSTSEC"
                rValue = partRecord.PostSec

            Case "ROTATEPART"
                rValue = partRecord.RotatePart
            Case "ROTATEANGLE"
                rValue = partRecord.RotateAngle

            Case "PASSEDPARTNAME"
                rValue = partRecord.PassedPartName

            Case "PARTNUM"
                rValue = partRecord.PartNum

            Case "ORGINX"
                rValue = partRecord.OrginX
            Case "ORGINY"
                rValue = partRecord.OrginY
            Case "ORGINZ"
                rValue = partRecord.OrginZ

            Case "USESECDOIT"
                rValue = partRecord.UseSecDOIT
            Case "USESECKNOW"
                rValue = partRecord.UseSecKnow
            Case "USESECPOST"
                rValue = partRecord.UseSecPost
            Case "INHERITJOBKNW"
                rValue = partRecord.InheritJobKnw
            Case "STARTPOINTLONG"
                rValue = partRecord.StartPointLong
            Case "INHERITLABELDATA"
                rValue = partRecord.InheritLabelData
            Case "CNCFILENAMECOMPONENT"
                rValue = partRecord.CNCFileNameComponent
            Case "INHERITPRIMDOIT"
                rValue = partRecord.InheritPrimDOIT
            Case "INHERITPRIMKNOW"
                rValue = partRecord.InheritPrimKnow
            Case "INHERITPRIMPOST"
                rValue = partRecord.InheritPrimPost
            Case "INHERITSECDOIT"
                rValue = partRecord.InheritSecDOIT
            Case "INHERITSECKNOW"
                rValue = partRecord.InheritSecKnow
            Case "TIMES"
                rValue = partRecord.times
            Case "SHAPEDONE"
                rValue = partRecord.ShapeDone
            Case "INHERITSECPOST"
                rValue = partRecord.InheritSecPost
            Case "MATERIALID"
                rValue = partRecord.MaterialID

            Case "NESTPARTROTATION"
                rValue = partRecord.NestPartRotation
            Case "FILLERQTY"
                rValue = partRecord.FillerQty

            Case "OPENCARTCONTROLKEY"
                rValue = partRecord.OpenCartControlKey

            Case "MIRROR"
                rValue = partRecord.Mirror
            Case "MIRRORTYPE"
                rValue = partRecord.MirrorType

            Case "CLUSTERNAME"
                rValue = partRecord.ClusterName
            Case "CLUSTERLOCATIONPOINT"
                rValue = partRecord.ClusterLocationPoint
            Case "CLUSTERNORMALVECTOR"
                rValue = partRecord.ClusterNormalVector
            Case "CLUSTERROTATION"
                rValue = partRecord.ClusterRotation
            Case "CLUSTEREXPANSION1"
                rValue = partRecord.ClusterExpansion1
            Case "CLUSTEREXPANSION2"
                rValue = partRecord.ClusterExpansion2
            Case "LABELINFO1"
                rValue = partRecord.LabelInfo1
            Case "LABELINFO2"
                rValue = partRecord.LabelInfo2
            Case "LABELINFO3"
                rValue = partRecord.LabelInfo3
            Case "LABELINFO4"
                rValue = partRecord.LabelInfo4
            Case "LABELINFO5"
                rValue = partRecord.LabelInfo5
            Case "LABELINFO6"
                rValue = partRecord.LabelInfo6
            Case "LABELINFO7"
                rValue = partRecord.LabelInfo7
            Case "LABELINFO8"
                rValue = partRecord.LabelInfo8

            Case "DATE"
                ' Today's date is taken at the moment of the call and formatted with the current
                ' culture's short date pattern, so the same label can differ between machines.
                rValue = DateTime.Today.ToShortDateString

            Case "JOBNAME"
                ' The job name is the only value taken from the job record.
                rValue = jobRecord.JobName

            Case "WMF"
                ' Drawing lookup order: first the part name without folder or extension, then
                ' PassedPartName as stored, both with ".wmf" in this fixed folder. For PartName
                ' "Shelf.dxf" the first probe is "...\wmffiles\Shelf.wmf".
                Const wmfDir As String = "C:\Router-SELTEVIA\Automation\wmffiles\"
                If File.Exists(wmfDir & Path.GetFileNameWithoutExtension(partRecord.PartName) & ".wmf") Then
                    rValue = wmfDir & Path.GetFileNameWithoutExtension(partRecord.PartName) & ".wmf"
                ElseIf File.Exists(wmfDir & partRecord.PassedPartName & ".wmf") Then
                    rValue = wmfDir & partRecord.PassedPartName & ".wmf"
                Else
                    ' If neither drawing file exists, a fixed placeholder image path is returned,
                    ' so this case never yields an empty string.
                    rValue = "C:\\Router-SELTEVIA\\Automation\\Samples\\redX.png"
                End If

            Case "NESTID"
                rValue = nestRuntimeData.nestId
            Case "SHEETID"
                rValue = nestRuntimeData.sheetId
            Case "NESTQTY"
                rValue = nestRuntimeData.nestQty

            Case Else
                ' Returns the caller's original spelling, not the upper-cased copy, so a control
                ' whose name is not mapped shows its own name as literal text.
                rValue = controlName
        End Select

        Return rValue

    End Function

    ''' <summary>
    ''' Groups the nest run values as plain strings, filled per nest by the caller rather than read
    ''' from the records.
    ''' </summary>
    Public Structure NestData
        Public nestId As String
        Public sheetId As String
        Public nestQty As String
    End Structure

End Class

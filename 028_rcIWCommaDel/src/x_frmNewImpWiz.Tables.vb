' Defines the layout of the two import tables in the form's shared DataSet `ds`, and loads a
' comma-separated list of names from the current user's registry into the form's `sVarArray`
' field. DataItems holds one row per part, with most fields stored as text and a few as Int16 or
' Boolean. VarItems holds name/value pairs that point back to a part through a matching PartGUID
' string. CreateTables must run once before any rows are added, because the tables and columns
' exist only after it runs.
Imports Infragistics.Win.UltraWinGrid
Imports System.Math
Partial Public Class x_frmNewImpWiz
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds both tables to `ds` by name. A second call throws DuplicateNameException, because `ds`
    ''' already holds tables with these names. Columns get their ordinal positions in the order they
    ''' are added here, so inserting or reordering columns shifts any access to them by index.
    ''' </summary>
    Private Sub CreateTables()
        'Adds 2 datatables to the DataSet to import data.
        ds.Tables.Add("DataItems")
        ' The table is looked up by name, so this string must match the name used in the Add call
        ' above it.
        With ds.Tables("DataItems")
            .Columns.Add("PartName", System.Type.GetType("System.String"))
            .Columns.Add("PartMaterial", System.Type.GetType("System.String"))
            .Columns.Add("XDim", System.Type.GetType("System.String"))
            .Columns.Add("YDim", System.Type.GetType("System.String"))
            .Columns.Add("ZDim", System.Type.GetType("System.String"))
            .Columns.Add("Qty", System.Type.GetType("System.String"))
            .Columns.Add("Description", System.Type.GetType("System.String"))
            .Columns.Add("IgnorePanel", System.Type.GetType("System.String"))
            .Columns.Add("Backside", System.Type.GetType("System.String"))
            .Columns.Add("LabelInfo1", System.Type.GetType("System.String"))
            .Columns.Add("LabelInfo2", System.Type.GetType("System.String"))
            .Columns.Add("LabelInfo3", System.Type.GetType("System.String"))
            .Columns.Add("LabelInfo4", System.Type.GetType("System.String"))
            .Columns.Add("LabelInfo5", System.Type.GetType("System.String"))
            .Columns.Add("LabelInfo6", System.Type.GetType("System.String"))
            .Columns.Add("LabelInfo7", System.Type.GetType("System.String"))
            .Columns.Add("LabelInfo8", System.Type.GetType("System.String"))
            .Columns.Add("CabvisOrCbware", System.Type.GetType("System.String"))
            .Columns.Add("ManualOrgin", System.Type.GetType("System.String"))
            .Columns.Add("Expansion7", System.Type.GetType("System.String"))
            .Columns.Add("Expansion8", System.Type.GetType("System.String"))
            .Columns.Add("Expansion9", System.Type.GetType("System.String"))
            .Columns.Add("Expansion10", System.Type.GetType("System.String"))
            .Columns.Add("NumberOfVars", System.Type.GetType("System.String"))
            .Columns.Add("PartType", System.Type.GetType("System.String"))
            .Columns.Add("IsAssembly", System.Type.GetType("System.String"))
            .Columns.Add("AssemblyGUID", System.Type.GetType("System.String"))
            .Columns.Add("DOITFilePrimary", System.Type.GetType("System.String"))
            .Columns.Add("DOITFileSecondary", System.Type.GetType("System.String"))
            .Columns.Add("KnowDrawPrim", System.Type.GetType("System.String"))
            .Columns.Add("KnowDrawSec", System.Type.GetType("System.String"))
            .Columns.Add("PostPrim", System.Type.GetType("System.String"))
            .Columns.Add("PostSec", System.Type.GetType("System.String"))
            .Columns.Add("RotatePart", System.Type.GetType("System.String"))
            ' Values must convert to Int16 (-32768 to 32767). Setting text that doesn't convert,
            ' such as "abc", raises an error when the row field is assigned, not later.
            .Columns.Add("RotateAngle", System.Type.GetType("System.Int16"))
            .Columns.Add("PassedPartName", System.Type.GetType("System.String"))
            .Columns.Add("PartNum", System.Type.GetType("System.String"))

            .Columns.Add("OrginX", System.Type.GetType("System.String"))
            .Columns.Add("OrginY", System.Type.GetType("System.String"))
            .Columns.Add("OrginZ", System.Type.GetType("System.String"))
            .Columns.Add("UseSecKnow", System.Type.GetType("System.String"))
            .Columns.Add("UseSecPost", System.Type.GetType("System.String"))
            .Columns.Add("UseSecDOIT", System.Type.GetType("System.String"))
            .Columns.Add("InheritJobKnw", System.Type.GetType("System.String"))
            .Columns.Add("StartPointLong", System.Type.GetType("System.String"))
            .Columns.Add("InheritLabelData", System.Type.GetType("System.String"))
            .Columns.Add("CNCFileNameComponent", System.Type.GetType("System.String"))
            .Columns.Add("InheritPrimDOIT", System.Type.GetType("System.String"))
            .Columns.Add("InheritPrimKnow", System.Type.GetType("System.String"))
            .Columns.Add("InheritPrimPost", System.Type.GetType("System.String"))

            .Columns.Add("JobDOITFile", System.Type.GetType("System.String"))
            .Columns.Add("JobKnowFile", System.Type.GetType("System.String"))
            ' JobPrintNest is a number, while JobPrintSingle on the next line is a Boolean.
            ' Callers must convert each one separately.
            .Columns.Add("JobPrintNest", System.Type.GetType("System.Int16"))
            .Columns.Add("JobPrintSingle", System.Type.GetType("System.Boolean"))
            .Columns.Add("JobPostProcessor", System.Type.GetType("System.String"))
            .Columns.Add("JobName", System.Type.GetType("System.String"))

            ' No DefaultValue is set, so a new row leaves this Boolean as DBNull until it is
            ' assigned. Readers must check for DBNull before casting it to Boolean.
            .Columns.Add("ShapeDone", System.Type.GetType("System.Boolean"))
            ' This value is the link to VarItems.PartGUID. No DataRelation or key is declared, so
            ' the link holds only if both tables store identical strings.
            .Columns.Add("PartGUID", System.Type.GetType("System.String"))
            .Columns.Add("FillerQty", System.Type.GetType("System.Int16"))

            .Columns.Add("StartPointLongestSide", System.Type.GetType("System.Boolean"))
            .Columns.Add("NestRotation", System.Type.GetType("System.String"))
            .Columns.Add("Mirror", System.Type.GetType("System.String"))
            .Columns.Add("MirrorType", System.Type.GetType("System.String"))
            .Columns.Add("ClusterName", System.Type.GetType("System.String"))
            .Columns.Add("ClusterLocationPoint", System.Type.GetType("System.String"))
            .Columns.Add("ClusterNormalVector", System.Type.GetType("System.String"))
            .Columns.Add("ClusterRotation", System.Type.GetType("System.String"))
            .Columns.Add("ClusterExpansion1", System.Type.GetType("System.String"))
            .Columns.Add("ClusterExpansion2", System.Type.GetType("System.String"))
            ' PackingDirection and SheetOrgin are Int16, unlike the neighbouring text fields, so
            ' any value placed in them must parse as a 16-bit integer.
            .Columns.Add("PackingDirection", System.Type.GetType("System.Int16"))
            .Columns.Add("NestingStart", System.Type.GetType("System.String"))
            .Columns.Add("SheetOrgin", System.Type.GetType("System.Int16"))

            .Columns.Add("NCCodeExtension", System.Type.GetType("System.String"))


            .Columns.Add("MaterialFormat", System.Type.GetType("System.Boolean"))

        End With

        ' One row per variable of a part. PartGUID ties the row to its DataItems row, and VarGUID
        ' identifies the variable row itself. No primary key is set, so duplicate names or GUIDs
        ' are accepted without error.
        ds.Tables.Add("VarItems")
        With ds.Tables("VarItems")
            .Columns.Add("VarName", System.Type.GetType("System.String"))
            .Columns.Add("VarValue", System.Type.GetType("System.String"))
            .Columns.Add("PartGUID", System.Type.GetType("System.String"))
            .Columns.Add("VarGUID", System.Type.GetType("System.String"))
        End With


    End Sub

    ''' <summary>
    ''' Rebuilds `sVarArray` from the registry on every call, replacing whatever the array held
    ''' before.
    ''' </summary>
    Private Sub LoadVarArray()
        Dim VarData As String = ""
        ' The "" default applies only when the key exists and the value is missing; a missing key
        ' is treated as an empty value. A value stored as a non-string type is converted to text by CStr.
        VarData = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "ImportWizardQTYVARS", ""))
        ' GetValue returns Nothing when the registry key itself is absent, and CStr keeps it as
        ' Nothing. Without this guard, the Split call below would throw a NullReferenceException.
        If VarData Is Nothing Then VarData = ""
        ' Split keeps empty and untrimmed entries. For example, "QTY,COUNT" gives {"QTY","COUNT"},
        ' "A, B" gives {"A"," B"}, and "" gives a one-element array holding "". So `sVarArray`
        ' always has at least one element.
        sVarArray = VarData.Split(","c)
    End Sub
End Class

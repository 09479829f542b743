' Builds and queries rows in the in-memory tables behind the views dvMaterials, dvScraps,
' dvPartRecords and dvJobRecords: it appends part, tagged-variable, scrap and log rows to
' ds.Tables, looks up materials by description, code or id, checks the material list for
' duplicates and quote characters, and matches and uses up scrap pieces by size. Most lookups
' narrow a shared view by setting its RowFilter, read the first matching row, then set the filter
' back to "" so later callers see every row again. DoesJobHaveAssembly and GetJobName are the
' exceptions and leave their view filtered to one job. MaterialIntegCheck drives
' MaterialDatabaseIntegrityCheck once per material row and turns its numeric result codes into
' message text. The Add methods only change the in-memory tables.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Common

Partial Public Class clsData



#Region "My Database Functions"


    ''' <summary>
    ''' Builds one row of ds.Tables("PartRecords") with one column per parameter and appends it.
    ''' Every column name used below must exist in that table or the assignment throws. The
    ''' parameter CabvizOrCbware is stored in the column spelled CabvisOrCbware.
    ''' </summary>
    Public Sub AddPart(ByVal PartGUID As String, ByVal JobGUID As String, _
   ByVal PartName As String, ByVal PartMaterial As String, ByVal MaterialId As String, _
   ByVal XDim As String, ByVal YDim As String, ByVal ZDim As String, ByVal Qty As String, _
   ByVal Description As String, ByVal IgnorePanel As Boolean, ByVal BackSide As String, _
   ByVal LabelInfo1 As String, ByVal LabelInfo2 As String, _
    ByVal LabelInfo3 As String, ByVal LabelInfo4 As String, _
    ByVal CabvizOrCbware As String, ByVal ManualOrgin As String, _
    ByVal LabelInfo5 As String, ByVal LabelInfo6 As String, _
    ByVal LabelInfo7 As String, ByVal LabelInfo8 As String, _
    ByVal Expansion7 As String, ByVal Expansion8 As String, ByVal Expansion9 As String, _
    ByVal ShapeDone As Boolean, ByVal NumberOfVars As Long, ByVal PartType As String, _
    ByVal IsAssembly As Boolean, ByVal AssemblyGUID As String, ByVal DOITFilePrimary As String, _
    ByVal DOITFileSecondary As String, ByVal KnowDrawPrim As String, ByVal KnowDrawSec As String, _
    ByVal PostPrim As String, ByVal PostSec As String, ByVal RotatePart As Boolean, ByVal RotateAngle As Integer, _
    ByVal PassedPartName As String, ByVal PartNum As Long, ByVal OrginX As String, ByVal OrginY As String, _
    ByVal OrginZ As String, ByVal UseSecKnow As Boolean, ByVal UseSecPost As Boolean, ByVal UseSecDOIT As Boolean, _
   ByVal InheritJobKnw As Boolean, ByVal StartPointLong As Boolean, ByVal InheritLabelData As Boolean, _
   ByVal CNCFileNameComponent As String, ByVal InheritPrimDOIT As Boolean, ByVal InheritPrimKnow As Boolean, _
   ByVal InheritPrimPost As Boolean, ByVal InheritSecDOIT As Boolean, ByVal InheritSecKnow As Boolean, _
   ByVal InheritSecPost As Boolean, ByVal NestPartRotation As String, ByVal FillerQty As Integer, _
    ByVal Mirror As Boolean, ByVal MirrorType As String)


        Dim dr As DataRow

        ' NewRow gives a row with the table's columns that is not yet part of the table; it only
        ' joins the table at the Rows.Add call, and table constraints are checked there.
        dr = ds.Tables("PartRecords").NewRow
        dr.Item("PartGUID") = PartGUID
        dr.Item("JobGUID") = JobGUID
        dr.Item("PartName") = PartName
        dr.Item("PartMaterial") = PartMaterial
        dr.Item("MaterialId") = MaterialId
        dr.Item("XDim") = XDim
        dr.Item("YDim") = YDim
        dr.Item("ZDim") = ZDim
        dr.Item("Qty") = Qty
        dr.Item("Description") = Description
        dr.Item("IgnorePanel") = IgnorePanel
        dr.Item("BackSide") = BackSide
        dr.Item("LabelInfo1") = LabelInfo1
        dr.Item("LabelInfo2") = LabelInfo2
        dr.Item("LabelInfo3") = LabelInfo3
        dr.Item("LabelInfo4") = LabelInfo4
        dr.Item("CabvisOrCbware") = CabvizOrCbware
        dr.Item("ManualOrgin") = ManualOrgin
        dr.Item("LabelInfo5") = LabelInfo5
        dr.Item("LabelInfo6") = LabelInfo6
        dr.Item("LabelInfo7") = LabelInfo7
        dr.Item("LabelInfo8") = LabelInfo8
        dr.Item("Expansion7") = Expansion7
        dr.Item("Expansion8") = Expansion8
        dr.Item("Expansion9") = Expansion9
        dr.Item("ShapeDone") = ShapeDone
        dr.Item("NumberOfVars") = NumberOfVars
        dr.Item("PartType") = PartType
        ' IsAssembly is the only flag passed through Utilities.CheckBooleanNull; the other
        ' booleans are stored as given.
        dr.Item("IsAssembly") = Utilities.CheckBooleanNull(IsAssembly)
        dr.Item("AssemblyGUID") = AssemblyGUID

        dr.Item("DoitFilePrimary") = DOITFilePrimary
        dr.Item("DoitFileSecondary") = DOITFileSecondary
        dr.Item("KnowDrawPrim") = KnowDrawPrim
        dr.Item("KnowDrawSec") = KnowDrawSec
        dr.Item("PostPrim") = PostPrim
        dr.Item("PostSec") = PostSec
        dr.Item("RotatePart") = RotatePart
        dr.Item("RotateAngle") = RotateAngle
        dr.Item("PassedPartName") = PassedPartName

        dr.Item("PartNum") = PartNum
        dr.Item("OrginX") = OrginX
        dr.Item("OrginY") = OrginY
        dr.Item("OrginZ") = OrginZ

        dr.Item("UseSecKnow") = UseSecKnow
        dr.Item("UseSecPost") = UseSecPost
        dr.Item("UseSecDOIT") = UseSecDOIT

        dr.Item("InheritJobKnw") = InheritJobKnw
        dr.Item("StartPointLong") = StartPointLong
        dr.Item("InheritLabelData") = InheritLabelData
        dr.Item("CNCFileNameComponent") = CNCFileNameComponent
        dr.Item("InheritPrimDOIT") = InheritPrimDOIT
        dr.Item("InheritPrimKnow") = InheritPrimKnow
        dr.Item("InheritPrimPost") = InheritPrimPost
        dr.Item("InheritSecDOIT") = InheritSecDOIT
        dr.Item("InheritSecKnow") = InheritSecKnow
        dr.Item("InheritSecPost") = InheritSecPost
        ' The times column is not a parameter; it is stamped with the current local time as text,
        ' formatted by the current culture.
        dr.Item("times") = Now.ToString
        dr.Item("NestPartRotation") = NestPartRotation
        dr.Item("FillerQty") = FillerQty
        dr.Item("Mirror") = Mirror
        dr.Item("MirrorType") = MirrorType

        ds.Tables("PartRecords").Rows.Add(dr)
    End Sub

    ''' <summary>
    ''' Appends one TagVars row tied to its part through PartGUID; all five values are stored as
    ''' given.
    ''' </summary>
    Public Sub AddTaggedVar(ByVal pstrTaggedVarGUID As String, ByVal pstrPartGUID As String, _
    ByVal pstrVarName As String, ByVal pstrVarValue As String, ByVal pstrVarFormula As String)
        Dim dr As DataRow

        dr = ds.Tables("TagVars").NewRow
        dr.Item("TaggedVarGUID") = pstrTaggedVarGUID
        dr.Item("PartGUID") = pstrPartGUID
        dr.Item("VarName") = pstrVarName
        dr.Item("VarValue") = pstrVarValue
        dr.Item("VarFormula") = pstrVarFormula
        ds.Tables("TagVars").Rows.Add(dr)

    End Sub

    ''' <summary>
    ''' Loops over every row dvMaterials currently shows and checks each row's trimmed description
    ''' and code against the view dv. It adds one message per problem row and returns "" when no row
    ''' has a problem. A result of 0 adds nothing.
    ''' </summary>
    Public Function MaterialIntegCheck(ByVal dv As DataView) As String

        Dim strMsg As String = ""
        Dim i As Integer
        Dim nCheckResult As Integer
        With dvMaterials
            For i = 0 To .Count - 1
                ' Result codes: 1 duplicate code, 2 duplicate description, 3 both (1 + 2), 4 quote
                ' in the code, 5 quote in the description.
                nCheckResult = MaterialDatabaseIntegrityCheck(Utilities.AllTrim(.Item(i).Item("Matdesc").ToString, False), Utilities.AllTrim(.Item(i).Item("Matcode").ToString, False), dv)
                If nCheckResult = 2 Then
                    strMsg = strMsg & "Duplicate Material Description found for " & Utilities.AllTrim(.Item(i).Item("Matdesc").ToString, False) & " (" & Utilities.AllTrim(.Item(i).Item("MatCode").ToString, False) & ")" & Chr(13)

                End If
                If nCheckResult = 1 Then
                    strMsg = strMsg & "Duplicate Material Code found for " & Utilities.AllTrim(.Item(i).Item("Matdesc").ToString, False) & " (" & Utilities.AllTrim(.Item(i).Item("MatCode").ToString, False) & ")" & Chr(13)

                End If
                If nCheckResult = 3 Then
                    strMsg = strMsg & "Duplicate Material Code and Duplicate Material Description found for " & Utilities.AllTrim(.Item(i).Item("Matdesc").ToString, False) & " (" & Utilities.AllTrim(.Item(i).Item("MatCode").ToString, False) & ")" & Chr(13)

                End If
                If nCheckResult = 4 Then
                    ' Quote warnings end with CR LF plus a blank line, while the duplicate
                    ' messages above end with a lone Chr(13).
                    strMsg = strMsg & "Material Code: " & Utilities.AllTrim(.Item(i).Item("MatCode").ToString, False) & Chr(13) & Chr(10) & _
                    "Material Description: " & Utilities.AllTrim(.Item(i).Item("Matdesc").ToString, False) & Chr(13) & Chr(10) & _
                    "This material code contains an apostrophe or quotation mark which is not recommended and may cause problems running a job.  Please update the material database and the jobs that use this material." + vbCrLf + vbCrLf
                End If

                If nCheckResult = 5 Then
                    strMsg = strMsg & "Material Code: " & Utilities.AllTrim(.Item(i).Item("MatCode").ToString, False) & Chr(13) & Chr(10) & _
                    "Material Description: " & Utilities.AllTrim(.Item(i).Item("Matdesc").ToString, False) & Chr(13) & Chr(10) & _
                    "This material description contains an apostrophe or quotation mark which is not recommended and may cause problems running a job.  Please update the material database and the jobs that use this material." + vbCrLf + vbCrLf
                End If

            Next
        End With

        Return strMsg

    End Function


    'Checks the material database for duplicate material codes or material descriptions
    Public Function MaterialDatabaseIntegrityCheck(ByVal psMatDesc As String, ByVal psMatCode As String _
    , ByVal dvMaterialsTmp As DataView) As Integer

        ' Result: 4 if the code holds ' or ", without counting anything. Otherwise it counts
        ' matching codes, then returns 5 if the description holds a quote, dropping any
        ' duplicate-code finding. Otherwise it adds 2 for a duplicate description. Example: a code
        ' used twice with a unique description gives 1; both repeated gives 3; a repeated code
        ' with an apostrophe in the description gives 5.
        Dim i As Integer
        Dim lColDesc As Integer
        Dim lColCode As Integer
        Dim intDuplicates As Integer = 0
        Dim intCheck As Integer

        With dvMaterialsTmp


            ' The quote tests come before any filter is built because a single quote would end the
            ' string literal inside the RowFilter expression.
            If InStr(1, psMatCode, "'") > 0 Then
                intCheck = 4
            ElseIf InStr(1, psMatCode, """") > 0 Then
                intCheck = 4
            Else
                ' The row being checked matches its own code once, so a duplicate is a count above
                ' 1, not above 0.
                .RowFilter = "matcode = '" & Utilities.AllTrim(psMatCode, False) & "'"
                For i = 0 To .Count - 1
                    lColCode = lColCode + 1
                Next

                ' Clearing the filter restores the full view before the description filter is
                ' applied.
                .RowFilter = ""
                If lColCode > 1 Then
                    'Duplicate Material Code
                    intDuplicates = 1

                End If

                If psMatDesc.IndexOf("'") >= 0 Then
                    intCheck = 5
                ElseIf psMatDesc.IndexOf("""") >= 0 Then
                    intCheck = 5
                Else

                    ' Whether this match is case sensitive follows the underlying table's
                    ' CaseSensitive setting.
                    .RowFilter = "MatDesc = '" & Utilities.AllTrim(psMatDesc, False) & "'"
                    For i = 0 To .Count - 1
                        lColDesc = lColDesc + 1
                    Next

                    .RowFilter = ""
                    If lColDesc > 1 Then
                        'Duplicate Material Description
                        intDuplicates = intDuplicates + 2

                    End If
                    ' intCheck is only set here or in the quote branches, so a material with no
                    ' findings returns the default 0.
                    intCheck = intDuplicates
                End If
            End If
        End With

        Return intCheck

    End Function

    ''' <summary>
    ''' Check if a material exists by Material Description
    ''' </summary>
    Public Function DoesMaterialExistByDesc(ByVal psDesc As String) As Boolean

        ' Any runtime error jumps to lerror, and the function then returns whatever value was
        ' assigned before the error, which is False unless the count test had passed.
        On Error GoTo lerror

        DoesMaterialExistByDesc = False
        With dvMaterials
            ' Apostrophes are doubled so that a description containing ' is read as a literal
            ' inside the filter expression.
            .RowFilter = "MatDesc = '" & Replace(Utilities.AllTrim(psDesc, True), "'", "''") & "'"
            If .Count > 0 Then
                DoesMaterialExistByDesc = True
            End If

            .RowFilter = ""

        End With

' This label is reached both by normal fall-through and by an error; Err.Number is 0 only in the
' first case.
lerror:
        If Not Err.Number = 0 Then
            Dim lError As Long, sError As String
            lError = Err.Number
            sError = Err.Description
        End If
        Exit Function

    End Function

    ''' <summary>
    ''' Same pattern as DoesMaterialExistByDesc, but the code is not escaped: an apostrophe in
    ''' psCode makes the filter assignment raise an error, which the handler catches, so the result
    ''' is False.
    ''' </summary>
    Public Function DoesMaterialExistByCode(ByVal psCode As String) As Boolean


        On Error GoTo lerror
        DoesMaterialExistByCode = False
        With dvMaterials
            .RowFilter = "MatCode = '" & Utilities.AllTrim(psCode, True) & "'"
            If .Count > 0 Then
                DoesMaterialExistByCode = True
            End If
            .RowFilter = ""
        End With

lerror:
        If Not Err.Number = 0 Then
            Dim lError As Long, sError As String
            lError = Err.Number
            sError = Err.Description
        End If
        Exit Function


    End Function

    ''' <summary>
    ''' For Accuracy Nesting, give Matrec, return the material id for Laser DoIt's nesting
    ''' </summary>
    Public Function ReturnMaterialId(ByVal pstrMatDesc As String) As Long
        ' Tries the string first as a description and then as a code. It returns MaterialId from
        ' the first matching row, or 0 when neither matches. Example: "PB18" matches no
        ' description but matches a code, so the id comes from the code match.
        With dvMaterials

            .RowFilter = "MatDesc = '" & Replace(pstrMatDesc, "'", "''") & "'"
            If .Count > 0 Then
                ReturnMaterialId = .Item(0).Item("MaterialId")
            Else
                .RowFilter = "MatCode = '" & Replace(pstrMatDesc, "'", "''") & "'"
                If .Count > 0 Then
                    ReturnMaterialId = .Item(0).Item("MaterialId")
                Else
                    ReturnMaterialId = 0
                End If
            End If

            ' The filter is reset whichever branch ran, so dvMaterials shows every row again.
            .RowFilter = ""
        End With

    End Function

    ''' <summary>
    ''' Lookup material id given the material code
    ''' </summary>
    Public Function ReturnMaterialIdByCode(ByVal pstrMatCode As String) As Long
        ' Returns 0 unless a row with exactly this code exists; only the first match is used.
        ReturnMaterialIdByCode = 0

        With dvMaterials

            .RowFilter = "MatCode = '" & pstrMatCode & "'"
            If .Count > 0 Then
                ReturnMaterialIdByCode = .Item(0).Item("MaterialId")
            End If


            .RowFilter = ""
        End With


    End Function


    ''' <summary>
    ''' Filters by the numeric id, so no quotes are needed. The first row of dvSystemDefaults
    ''' decides the output: MatDescCode 0 returns MatDesc, 1 returns MatCode, and any other value
    ''' returns "". dvSystemDefaults must have at least one row.
    ''' </summary>
    Public Function ReturnMaterialDesc(ByVal pintMaterialId As Integer) As String

        ReturnMaterialDesc = ""

        With dvMaterials
            .RowFilter = "MaterialId = " & pintMaterialId
            If .Count > 0 Then
                If dvSystemDefaults.Item(0)("MatDescCode") = 0 Then
                    ReturnMaterialDesc = .Item(0).Item("MatDesc")
                ElseIf dvSystemDefaults.Item(0)("MatDescCode") = 1 Then
                    ReturnMaterialDesc = .Item(0).Item("MatCode")
                Else
                    ReturnMaterialDesc = ""


                End If

            Else
                ' With Option Strict Off, the integer 0 is converted, so an unknown id returns the
                ' text "0", not "".
                ReturnMaterialDesc = 0
            End If

            .RowFilter = ""

        End With

    End Function


    'This function takes the passed material code and returns the material description,
    'or the passed value if the code can't be found
    Public Function ReturnMaterialDesc(ByVal pstrMaterialCode As String) As String


        ' Scans row by row instead of using RowFilter, so it searches whatever rows the current
        ' dvMaterials filter exposes. Both sides are trimmed before comparing, and the first match
        ' wins.
        Dim i As Integer
        Dim blnFound As Boolean

        With dvMaterials
            For i = 0 To dvMaterials.Count - 1
                If .Item(i)("MatCode").ToString().Trim = pstrMaterialCode.Trim Then
                    blnFound = True
                    ReturnMaterialDesc = .Item(i)("MatDesc")
                    Exit For
                End If
            Next
        End With

        If Not blnFound Then
            'can't find the matcode, return the original value
            ReturnMaterialDesc = pstrMaterialCode
        End If

    End Function

    'This function takes the passed material description and returns the material code if it can find the matcode based on the desc
    Public Function ReturnMaterialCode(ByVal pstrMaterialDesc As String) As String

        ' Returns the trimmed code of the first row whose description matches. If none matches,
        ' the input comes back unchanged, so callers cannot tell a miss from a value that was
        ' already a code.
        With dvMaterials
            .RowFilter = "MatDesc = '" & Replace(pstrMaterialDesc, "'", "''") & "'"
            If .Count > 0 Then
                ReturnMaterialCode = .Item(0)("MatCode").ToString().Trim()
            Else
                'can't find the matdesc, return the original value
                ReturnMaterialCode = pstrMaterialDesc
            End If
            .RowFilter = ""
        End With


    End Function

    ''' <summary>
    ''' Returns True when a row with a different MaterialID already has the same trimmed code. With
    ''' no such row, the function's default False is returned. Example: checking id 7 against code
    ''' "PB18" held by id 3 gives True; if only id 7 holds it, the result is False.
    ''' </summary>
    Public Function ValidateMaterialCode(ByVal psMatCode As String, ByVal psMatID As Long) As Boolean
        Dim i As Integer
        With dvMaterials
            For i = 0 To .Count - 1
                If Utilities.AllTrim(.Item(i)("MatCode"), True) = Utilities.AllTrim(psMatCode, True) Then
                    If .Item(i)("MaterialID") <> psMatID Then
                        ValidateMaterialCode = True
                        Exit For
                    End If
                End If
            Next
        End With


    End Function

    ''' <summary>
    ''' Same check as ValidateMaterialCode, applied to the description.
    ''' </summary>
    Public Function ValidateMaterialDesc(ByVal psMatDesc As String, ByVal psMatID As Long) As Boolean
        Dim i As Integer
        With dvMaterials
            For i = 0 To .Count - 1
                If Utilities.AllTrim(.Item(i)("Matdesc"), True) = Utilities.AllTrim(psMatDesc, True) Then
                    If .Item(i)("MaterialID") <> psMatID Then
                        ValidateMaterialDesc = True
                        Exit For
                    End If
                End If
            Next
        End With

    End Function

    ''' <summary>
    ''' Given the material code and xdim and ydim, returns true/false if the full sheet is available
    ''' </summary>
    Public Function IsFullSheet(ByVal psNestName As String, _
    ByVal psXdim As String, ByVal psYdim As String) As Boolean
        ' Narrows dvMaterials to the code psNestName, then compares the caller's dimensions with
        ' each row's XDim and YDim padded by GetPaddedDim. The result is True at the first row
        ' where both match. The caller's values must already be in four-decimal form: a stored 96
        ' and 48.5 become "96.0000" and "48.5000".
        Dim i As Integer

        With dvMaterials
            .RowFilter = "MatCode='" & psNestName & "'"

            IsFullSheet = False
            For i = 0 To .Count - 1

                If Utilities.AllTrim(psXdim, False) = GetPaddedDim(.Item(i)("XDim")) And _
                Utilities.AllTrim(psYdim, False) = GetPaddedDim(.Item(i)("YDim")) Then
                    IsFullSheet = True
                    Exit For

                End If
            Next
        End With

        ' The filter is cleared after the loop, on both the found and not-found paths.
        dvMaterials.RowFilter = ""

    End Function

    ''' <summary>
    ''' Pads a dimension so it has at least four digits after the point. With no point, ".0000" is
    ''' appended. Otherwise zeros are added until four decimals exist. Trace: "48.5" has length 4
    ''' and its point at 3, so the loop runs from 1 to 3 and adds three zeros, giving "48.5000".
    ''' "12.34567" starts at 5, past 3, so it is returned unchanged.
    ''' </summary>
    Private Function GetPaddedDim(ByVal psYdim) As String

        psYdim = Utilities.AllTrim(psYdim, False)
        Dim lPeriod As Object, i As Integer, lLen As Integer
        lPeriod = InStr(1, Utilities.AllTrim(psYdim, False), ".", CompareMethod.Text)
        If IsDBNull(lPeriod) Then
            psYdim = "0.0000"
        End If

        If lPeriod = 0 Then
            psYdim = psYdim & ".0000"
        Else

            lLen = Len(psYdim)
            For i = lLen - lPeriod To 4 - 1
                psYdim = psYdim & "0"
            Next
        End If

        Return psYdim

    End Function

    ''' <summary>
    ''' Given the material code, dimensions... and psAccuracy which is either 0 for default value, 1 for .1 accuracy, 2 for .01 accuracy
    ''' </summary>
    Public Function FindDeleteScrap(ByVal psNestName As String, _
    ByVal psXdim As String, ByVal psYdim As String, ByVal psAccuracy As Integer) As Boolean


        ' Looks for a scrap piece of this material code whose stored size, cut down to psAccuracy
        ' decimals and padded back to four, equals the caller's psXdim and psYdim. On the first
        ' such row, it uses up one piece and returns True.
        Dim i As Integer
        Dim lPeriod As Integer, j As Integer
        Dim lXDim As String, lYDim As String

        With dvScraps
            .RowFilter = "Materialcode='" & psNestName & "'"
            FindDeleteScrap = False

            ' Rows are visited from the last in view order to the first, so the last matching row
            ' in the view is the one used.
            For i = .Count - 1 To 0 Step -1


                ' i need to calculate it down so it is .1 accurate, .01 accurate if that's the case
                lXDim = Utilities.AllTrim(.Item(i).Item("XDIM"), False)
                lYDim = Utilities.AllTrim(.Item(i).Item("YDIM"), False)

                ' Trace for XDim "48.5625": the point is at 3. Accuracy 1 keeps Mid(1, 4) = "48.5"
                ' and appends three zeros, giving "48.5000". Accuracy 2 gives "48.5600", and
                ' accuracy 0 keeps "48." and appends four zeros. A value with no point gives
                ' lPeriod 0, so only the first psAccuracy characters are kept.
                lPeriod = InStr(1, lXDim, ".", CompareMethod.Binary)
                lXDim = Mid(lXDim, 1, lPeriod + psAccuracy)
                For j = 4 - psAccuracy To 1 Step -1
                    lXDim = lXDim & "0"
                Next

                lPeriod = InStr(1, lYDim, ".", CompareMethod.Binary)
                lYDim = Mid(lYDim, 1, lPeriod + psAccuracy)
                For j = 4 - psAccuracy To 1 Step -1
                    lYDim = lYDim & "0"
                Next


                If Utilities.AllTrim(lXDim, False) = Utilities.AllTrim(psXdim, False) And _
                Utilities.AllTrim(lYDim, False) = Utilities.AllTrim(psYdim, False) Then

                    'delete a piece of scrap

                    If .Item(i)("StockType") = "0" Then
                        .Item(i)("Qty") = .Item(i)("Qty") - 1
                    Else
                        dvMaterials.RowFilter = "MaterialId = " & .Item(i)("MaterialId")
                        If dvMaterials.Count > 0 Then
                            If dvMaterials(0)("AltMatDecreaseQty") AndAlso .Item(i)("Qty") > 0 Then
                                .Item(i)("Qty") = .Item(i)("Qty") - 1
                            End If
                        End If

                    End If

                    ' Only StockType "0" rows are deleted when they reach zero; other stock types
                    ' stay in the table with Qty 0.
                    If .Item(i)("Qty") = 0 And .Item(i)("StockType") = "0" Then

                        .Item(i).Delete()

                    End If

                    ' True is returned for any size match, even when an alternate stock row's
                    ' quantity was left unchanged.
                    FindDeleteScrap = True
                    Exit For
                End If


            Next

        End With

        ' Both views are reset here because dvMaterials may have been filtered inside the loop.
        dvScraps.RowFilter = ""
        dvMaterials.RowFilter = ""

    End Function


    'Does the passed job have an assembly
    Public Function DoesJobHaveAssembly(ByVal psJobGUID As String) As Boolean

        ' Afterwards dvPartRecords is left filtered to this job's parts rather than cleared, so
        ' later readers of the view see only that job.
        With dvPartRecords

            DoesJobHaveAssembly = False

            ' The IsAssembly filter compares with the boolean literal True, so the column must be
            ' boolean.
            .RowFilter = "JobGUID='" & psJobGUID & "' AND IsAssembly = True"
            If .Count > 0 Then
                DoesJobHaveAssembly = True
            Else
                'Nope no assembly in this job
            End If

            .RowFilter = "JobGUID = '" & psJobGUID & "'"
        End With

    End Function

    'this function can get you the material attribute from the material code specified in order to find key length
    Public Function GetMatAttrib(ByVal psMatCode As String) As String

        ' Returns Attribute1 of the first row with this code, with a null turned into "" by
        ' Utilities.CheckNull; it returns "" when no row matches.
        GetMatAttrib = ""

        With dvMaterials
            .RowFilter = "MatCode = '" & psMatCode & "'"

            If .Count > 0 Then
                GetMatAttrib = Utilities.CheckNull(.Item(0)("Attribute1"), rcMiscFunctions.clsUtility.nVarType.vString, "")
            End If

            .RowFilter = ""
        End With

    End Function

    'Determines the job name given the job guid
    Public Function GetJobName(ByVal psJobGUID As String) As String

        ' The job filter is left in place after returning, so dvJobRecords keeps showing only this
        ' job.
        GetJobName = ""
        With dvJobRecords
            .RowFilter = "JobGUID = '" & psJobGUID & "'"
            If .Count > 0 Then
                GetJobName = .Item(0)("JobName")
            End If
        End With
    End Function

    ''' <summary>
    ''' The parameters take Y before X. Each new scrap gets Cost "0.00" and StockType "0", so
    ''' FindDeleteScrap lowers its Qty unconditionally and deletes it at zero. The result is True
    ''' whenever Rows.Add does not throw.
    ''' </summary>
    Public Function AddScrap(ByVal psMaterialID As Long, ByVal psYdim As String, _
    ByVal psXdim As String, ByVal psQTY As Integer, ByVal psPriority As Integer, _
    ByVal psDescription As String, ByVal psMaterialCode As String) As Boolean

        Dim dr As DataRow

        With dvScraps
            dr = ds.Tables("Scraps").NewRow
            dr.Item("MaterialID") = psMaterialID
            dr.Item("YDim") = psYdim
            dr.Item("XDim") = psXdim
            dr.Item("Qty") = psQTY
            dr.Item("Priority") = psPriority
            dr.Item("Description") = psDescription
            dr.Item("MaterialCode") = psMaterialCode
            dr.Item("Cost") = "0.00"
            dr.Item("StockType") = "0"
            ds.Tables("Scraps").Rows.Add(dr)

        End With

        Return True

    End Function

    'Add a log entry returns guid for the entry
    Public Function NewLogEntry(ByVal psJobGUID As String, ByVal psLogType As Integer, _
    ByVal psLogDate As DateTime, ByVal psLogText As String) As String

        ' Creates the entry's key with Utilities.ReturnGUID and returns that key so the caller can
        ' refer to the new log row later.
        Dim dr As DataRow
        Dim strGUID As String

        strGUID = Utilities.ReturnGUID

        dr = ds.Tables("LogEntries").NewRow
        dr("LogGUID") = strGUID
        dr.Item("JobGUID") = psJobGUID
        dr.Item("LogType") = psLogType
        dr.Item("LogDate") = psLogDate
        dr.Item("LogText") = psLogText
        ds.Tables("LogEntries").Rows.Add(dr)

        Return strGUID
    End Function

    ''' <summary>
    ''' Returns boolean indicating if any of the parts in a CBware import con't to be unique by
    ''' part name
    ''' </summary>
    Public Function DoDuplicatePartsExist() As Boolean
        ' Compares every pair of rows the current dvPartRecords filter shows, each pair once (j
        ' starts after i). Names are compared after stripping any folder and extension and
        ' upper-casing. Example: "parts\Door.cnc" and "door.DXF" both become "DOOR", giving True.
        ' The first duplicate pair returns at once.
        Dim i As Integer, j As Integer

        'Turn true if any duplicate parts are found
        DoDuplicatePartsExist = False

        With dvPartRecords
            For i = 0 To .Count - 1

                For j = i + 1 To .Count - 1
                    If System.IO.Path.GetFileNameWithoutExtension(.Item(i).Item("PartName")).ToUpper = _
                    System.IO.Path.GetFileNameWithoutExtension(.Item(j).Item("PartName")).ToUpper Then
                        DoDuplicatePartsExist = True
                        Exit Function
                    End If
                Next
            Next
        End With
    End Function


#End Region
End Class

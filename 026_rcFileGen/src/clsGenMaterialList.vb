' Writes material records to a material.txt file in the default in-queue folder, one text line per
' WriteMaterialLine call. The caller must call OpenMaterialList first, then WriteMaterialLine for
' each material, then CloseOutputFile, because all three share the oFile writer. Each line is
' built by passing the fields, in a fixed order, through objCommonSettings.Paddit with a width for
' each field. Stock Y, stock X, thickness and bridge width are first rounded and zero-filled to
' four decimals by PadToDecimalPlaces. ClassInit stores a data-layer reference in Data.
Imports rc_wcf_RemoteCommAPI


Public Class clsGenMaterialList
    Public nFileNum As Integer ' use same name for different types of files

    Dim sFileName As String
    ''' <summary>
    ''' Created by OpenMaterialList, written by WriteMaterialLine and closed by CloseOutputFile; it
    ''' is Nothing until OpenMaterialList succeeds.
    ''' </summary>
    Dim oFile As System.IO.StreamWriter
    Private Data As rcNewDataLayer.clsInterface
    Private sDefaultAnestLoc As String

    Private FILE_NAME As String = "clsGenMaterialList"

    ''' <summary>
    ''' Returns the input unchanged, untrimmed, when it is not numeric. Otherwise it rounds to
    ''' psPlaces decimals and right-fills the fraction with zeros, for example "12.5" with 4 places
    ''' gives "12.5000" and "3.123456" gives "3.1235".
    ''' </summary>
    Public Function PadToDecimalPlaces(ByVal psStringValue As String, ByVal psPlaces As Integer) As String
        Dim decValue As Decimal = 0
        Dim ReturnValue As String = psStringValue

        ' Spaces are removed so that input such as "1 2.5" can pass IsNumeric and CDec;
        ' ReturnValue still holds the original text.
        psStringValue = psStringValue.Trim().Replace(" ", "")
        Try
            If IsNumeric(psStringValue) Then
                decValue = CDec(psStringValue)
                ' Decimal rounding uses the default midpoint mode, which rounds to even, and the
                ' implicit conversion turns the result back into text.
                ReturnValue = Math.Round(decValue, psPlaces)

                Dim validCoordinateParts() As String = ReturnValue.Split(".") 'resulting array is scalar because the above check on IsNumeric has been done.
                ' A whole number such as "48" rounds to "48", so Split gives one part and no
                ' ".0000" is added.
                If (validCoordinateParts.Length = 2) Then
                    If (validCoordinateParts(1).Length < psPlaces) Then
                        Do Until (validCoordinateParts(1).Length = psPlaces)
                            validCoordinateParts(1) += "0"
                        Loop
                        ReturnValue = validCoordinateParts(0).Trim() + "." + validCoordinateParts(1).Trim()
                    End If
                End If

            End If
        Catch ex As Exception
            ' A failure, such as a negative psPlaces making Math.Round throw, is reported, and
            ' whatever ReturnValue holds at that point is returned.
            objExceptHandle.ReportAndLogError(objExceptHandle.ReportErrorToGlobalHandler(ex, , Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName, Reflection.MethodBase.GetCurrentMethod.Name))
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' StreamWriter creates the file or overwrites an existing material.txt, so each open starts an
    ''' empty list. On failure it shows the exception text and returns False, and oFile stays unset.
    ''' </summary>
    Public Function OpenMaterialList() As Boolean

        Try
            sFileName = objCommonSettings.sDefaultInQueue & "\" & "material.txt"
            oFile = New System.IO.StreamWriter(sFileName)
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    '------------------------------------------------------------------------------
    ' write material line
    '------------------------------------------------------------------------------
    'added bridge width 3/4/05
    Public Function WriteMaterialLine(ByVal psMaterialCode As String, _
            ByVal psMaterialDesc As String, _
            ByVal psStockY As String, _
            ByVal psStockX As String, _
            ByVal psRotation As String, _
            ByVal psThickness As String, _
            ByVal psBridgeWidth As String, _
            ByVal psLEdgeAllowance As String, _
            ByVal psScrapAmount As String, _
            ByVal psREdgeAllowance As String, _
            ByVal psTEdgeAllowance As String, _
            ByVal psBEdgeAllowance As String, _
            ByVal psEnd_Of_File As String, _
            ByVal psMaterialHandlingCode As String, _
            ByVal psMaterialAttrib1 As String, _
            ByVal psMaterialAttrib2 As String, _
            ByVal psMaterialAttrib3 As String, _
            ByVal psMaterialAttrib4 As String, _
            ByVal psMaterialAttrib5 As String, _
            ByVal psCutScrap As String, _
            ByVal psInventoryScrap As String, _
            ByVal psUseScrap As String, _
            ByVal psScrapCutDistFromPart As String, _
            ByVal psZ0IsTop As String, _
            ByVal psCost As String, _
            ByVal psNestType As String, _
            ByVal psIrEdgeAllowance As String, _
             ByVal psJobsPerCart As String, _
                ByVal psOpenCartThreshold As String, _
                ByVal psPriority As String, _
                ByVal psQty As String, _
                ByVal psScrapCutDistFromPartY As String, _
                ByVal psScrapCutDefinition As String, _
                ByVal psMinDropOffY As String, _
                ByVal psSKOffsetDistance As String, _
                ByVal psSKXSpacing As String, _
                ByVal psSKYSpacing As String, _
                ByVal psSKEqualSpacing As String, _
                ByVal psSKXSpacingEQ As String, _
                ByVal psSKYSpacingEQ As String, _
                ByVal psSKEnable As String, _
                ByVal psScrap_Overcut As String, _
                ByVal psInventoryToDiffMat As String, _
                ByVal psInventoryScrapDiffMat As String, _
                ByVal psMaterialGUID As String, _
                ByVal psInventoryToDiffMat_SwapAxis As String, _
                ByVal psTwoSidedMaterial As String, _
                ByVal psSecondSideMaterial As String, _
                ByVal psVeneerMatch As String _
                ) As String
        ' The order of the Paddit calls below is the field order of the record line. This order is
        ' not the parameter order: the handling code comes before End_Of_File, and Qty comes
        ' before Priority. Inserting or moving a call changes where every later field sits in the
        ' line.
        Dim result As String
        ' ls is a copy of the description, so the description is written twice: at width 34 and
        ' again at width 254 later in the line.
        Dim ls As String = psMaterialDesc

        result = objCommonSettings.Paddit(psMaterialCode, 10)
        result = result & objCommonSettings.Paddit(psMaterialDesc, 34)
        ' Only the stock sizes, thickness and bridge width are normalized to four decimals. The
        ' other numeric fields are written as the caller passed them.
        result = result & objCommonSettings.Paddit(PadToDecimalPlaces(psStockY, 4), 8)
        result = result & objCommonSettings.Paddit(PadToDecimalPlaces(psStockX, 4), 9)
        result = result & objCommonSettings.Paddit(psRotation, 6)
        result = result & objCommonSettings.Paddit(PadToDecimalPlaces(psThickness, 4), 6)
        result = result & objCommonSettings.Paddit(PadToDecimalPlaces(psBridgeWidth, 4), 10)
        result = result & objCommonSettings.Paddit(psLEdgeAllowance, 10)
        result = result & objCommonSettings.Paddit(psScrapAmount, 10)
        result = result & objCommonSettings.Paddit(psREdgeAllowance, 15)
        result = result & objCommonSettings.Paddit(psTEdgeAllowance, 15)
        result = result & objCommonSettings.Paddit(psBEdgeAllowance, 15)
        result = result & objCommonSettings.Paddit(psMaterialHandlingCode, 10)
        result = result & objCommonSettings.Paddit(psEnd_Of_File, 2)
        result = result & objCommonSettings.Paddit(psMaterialAttrib1, 50)
        result = result & objCommonSettings.Paddit(psMaterialAttrib2, 50)
        result = result & objCommonSettings.Paddit(psMaterialAttrib3, 50)
        result = result & objCommonSettings.Paddit(psMaterialAttrib4, 50)
        result = result & objCommonSettings.Paddit(psMaterialAttrib5, 50)
        result = result & objCommonSettings.Paddit(psCutScrap, 3)
        result = result & objCommonSettings.Paddit(psInventoryScrap, 3)
        result = result & objCommonSettings.Paddit(psUseScrap, 3)
        result = result & objCommonSettings.Paddit(psScrapCutDistFromPart, 10)
        result = result & objCommonSettings.Paddit(psZ0IsTop, 3)
        result = result & objCommonSettings.Paddit(psCost, 10)
        result = result & objCommonSettings.Paddit(psNestType, 4)
        result = result & objCommonSettings.Paddit(psIrEdgeAllowance, 15)
        result = result & objCommonSettings.Paddit(psJobsPerCart, 4)
        result = result & objCommonSettings.Paddit(psOpenCartThreshold, 4)
        result = result & objCommonSettings.Paddit(psQty, 3)
        result = result & objCommonSettings.Paddit(psPriority, 2)
        result = result & objCommonSettings.Paddit(ls, 254)
        result = result & objCommonSettings.Paddit(psScrapCutDistFromPartY, 10)
        result = result & objCommonSettings.Paddit(psScrapCutDefinition, 2)
        result = result & objCommonSettings.Paddit(psMinDropOffY, 10)

        result = result & objCommonSettings.Paddit(psSKOffsetDistance, 10)
        result = result & objCommonSettings.Paddit(psSKXSpacing, 10)
        result = result & objCommonSettings.Paddit(psSKYSpacing, 10)
        result = result & objCommonSettings.Paddit(psSKEqualSpacing, 2)
        result = result & objCommonSettings.Paddit(psSKXSpacingEQ, 10)
        result = result & objCommonSettings.Paddit(psSKYSpacingEQ, 10)
        result = result & objCommonSettings.Paddit(psSKEnable, 2)
        result = result & objCommonSettings.Paddit(psScrap_Overcut, 10)
        result = result & objCommonSettings.Paddit(psInventoryToDiffMat, 2)
        result = result & objCommonSettings.Paddit(psInventoryScrapDiffMat, 50)

        result = result & objCommonSettings.Paddit(psMaterialGUID, 50)
        result = result & objCommonSettings.Paddit(psInventoryToDiffMat_SwapAxis, 2)
        result = result & objCommonSettings.Paddit(psTwoSidedMaterial, 2)
        result = result & objCommonSettings.Paddit(psSecondSideMaterial, 50)
        result = result & objCommonSettings.Paddit(psVeneerMatch, 3)

        ' Writing fails if OpenMaterialList was not called or did not succeed, because oFile would
        ' still be Nothing.
        oFile.WriteLine(result)

        Return True
    End Function

    ''' <summary>
    ''' Closing flushes the lines that StreamWriter has buffered. Lines written without this call
    ''' may not reach the file. Calling this before OpenMaterialList fails on Nothing.
    ''' </summary>
    Public Function CloseOutputFile() As Boolean
        oFile.Close()
    End Function
    '------------------------------------------------------------------------------
    ' classInit
    '------------------------------------------------------------------------------
    Public Sub ClassInit(ByRef psData As rcNewDataLayer.clsInterface)

        ' Only stores the reference; the methods shown here do not read Data.
        Data = psData

    End Sub
End Class 'clsGenMaterialList

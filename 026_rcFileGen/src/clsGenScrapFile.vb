Public Class clsGenScrapFile
    '   Created: 04/07/2008 (Friend Class barrier exists in Con 3.0)
    Private oFile As System.IO.StreamWriter
    Private Data As rcNewDataLayer.clsInterface
    Private rcd_scrap As New rcNewDataLayer.Scrap
    Public Sub ClassInit(ByRef psData As rcNewDataLayer.clsInterface)
        'just pass in the Datalayer
        Data = psData
    End Sub

    Public Sub GenScrapFiles(ByVal psAccuracy As Integer)
        'get all of the materials
        Dim loMatList As rcNewDataLayer.Material_Short_List = Data.Material_Function_Get_All_Materials_ShortList(rc_wcf_RemoteCommAPI.clsGlobalEnums.enumMatSortOrder.ByMatDesc)

        'create queue file for STATIC material
        For Each rcd_Mat As rcNewDataLayer.Material_Short In loMatList
            ' Only materials whose description equals an entry of bsGlobal.MatList get a file. A
            ' repeated entry rewrites the same file.
            For Each sMat As String In bsGlobal.MatList
                If sMat = rcd_Mat.MatDesc.ToString Then
                    GenSRP(rcd_Mat.MatCode, rcd_Mat.MaterialID, psAccuracy)
                End If
            Next
        Next

    End Sub
    Private Sub GenSRP(ByVal psMatCode As String, ByVal psMatID As Long, ByVal psAccuracy As Integer)

        'get all accepted scrap for this material - 05/20/09 check dims

        Dim lsLine As String
        Dim lsDim1, lsDim2 As String
        Dim sQty As String = ""
        Dim sFN As String = bsGlobal.objCommonSettings.sDefaultStaticQueue & "\" & psMatCode.Trim & ".srp"
        ' The file is opened before the Try, so a failure here leaves nothing to close. An
        ' existing file for this material code is overwritten.
        oFile = New System.IO.StreamWriter(sFN)

        Try
            Dim rcd_Mat As rcNewDataLayer.Material = Data.Material_Function_GetEntity_Using_MaterialID(psMatID)

            Dim loScrapList As rcNewDataLayer.Scrap_List = Data.GetAllScrapByMaterialID_ForJobRun(psMatID)

            For Each rcd_scrap As rcNewDataLayer.Scrap In loScrapList

                lsDim2 = rcd_scrap.XDim.Trim
                lsDim1 = rcd_scrap.YDim.Trim

                lsDim1 = PadToDecimalPlaces(lsDim1, psAccuracy)
                lsDim2 = PadToDecimalPlaces(lsDim2, psAccuracy)

                If IsDBNull(rcd_scrap.StockType) Then
                    rcd_scrap.StockType = "0"
                End If

                If IsDBNull(rcd_scrap.Qty) Then
                    rcd_scrap.Qty = "999"

                End If
                sQty = rcd_scrap.Qty.ToString.Trim

                ' Each line holds YDim X XDim, quantity, priority and cost, as in "12.500 X 30.000
                ' 999 1 3.75".
                lsLine = lsDim1.Trim & " X " & lsDim2.Trim & " " & sQty & " " & rcd_scrap.Priority.ToString.Trim & " "

                ' StockType "1" rows carry their own stored cost. Every other row is priced from
                ' the parent sheet by area.
                If rcd_scrap.StockType.ToString = "1" Then
                    lsLine = lsLine & rcd_scrap.Cost.ToString.Trim

                Else

                    If rcd_Mat.Cost.ToString.Trim = "" Then rcd_Mat.Cost = "0"
                    ' This is the parent sheet's price per unit area, so a cost of 46.08 over 48 X
                    ' 96 gives 0.01. The sheet dimensions must be non-zero.
                    Dim dPricePerSF As Double = rcd_Mat.Cost / (rcd_Mat.XDim * rcd_Mat.YDim)
                    ' The padded dimension strings are converted to numbers here, so any digits
                    ' PadToDecimalPlaces cut off also lower the cost. For example, 12.5 X 30 at
                    ' 0.01 per unit area costs 3.75.
                    Dim dScrapCost As Double = lsDim1 * lsDim2 * dPricePerSF
                    dScrapCost = Math.Round(dScrapCost, 2)
                    lsLine = lsLine & dScrapCost.ToString

                End If

                ' A parent with zero quantity gets an empty file. When the parent does not use
                ' scrap, only StockType "1" rows are kept.
                If rcd_Mat.Qty > 0 Then
                    'only put scrap into queue file if parent is supposed to use scrap   '02/11/16 v9.1
                    'only put scrap into queue file if parent is supposed to use scrap AND STOCK
                    If rcd_Mat.UseScrap = False Then
                        'only put stock into scrap queue  - 05/19/20  v9.103
                        If rcd_scrap.StockType = "1" Then oFile.WriteLine(lsLine)
                    Else
                        oFile.WriteLine(lsLine)
                    End If
                End If
            Next

            'ALTERNATIVE STOCK
            '05/19/20  v9.103
            Dim loAlternateSize As rcNewDataLayer.Scrap_List = Data.GetAllAlternateSizeByMaterialID(psMatID)

            ' Alternate sizes go into the same file after the scrap, with the same format, cost
            ' rule and filters.
            For Each rcd_scrap As rcNewDataLayer.Scrap In loAlternateSize

                lsDim2 = rcd_scrap.XDim.Trim
                lsDim1 = rcd_scrap.YDim.Trim

                lsDim1 = PadToDecimalPlaces(lsDim1, psAccuracy)
                lsDim2 = PadToDecimalPlaces(lsDim2, psAccuracy)

                If IsDBNull(rcd_scrap.StockType) Then
                    rcd_scrap.StockType = "0"
                End If

                If IsDBNull(rcd_scrap.Qty) Then
                    rcd_scrap.Qty = "999"

                End If
                sQty = rcd_scrap.Qty.ToString.Trim

                lsLine = lsDim1.Trim & " X " & lsDim2.Trim & " " & sQty & " " & rcd_scrap.Priority.ToString.Trim & " "

                If rcd_scrap.StockType.ToString = "1" Then
                    lsLine = lsLine & rcd_scrap.Cost.ToString.Trim
                Else
                    'calculate cost based on $ per square foot/inch
                    If rcd_Mat.Cost.ToString.Trim = "" Then rcd_Mat.Cost = "0"
                    Dim dPricePerSF As Double = rcd_Mat.Cost / (rcd_Mat.XDim * rcd_Mat.YDim)
                    Dim dScrapCost As Double = lsDim1 * lsDim2 * dPricePerSF
                    dScrapCost = Math.Round(dScrapCost, 2)
                    lsLine = lsLine & dScrapCost.ToString
                End If

                If rcd_Mat.Qty > 0 Then
                    'only put scrap into queue file if parent is supposed to use scrap   '02/11/16 v9.1
                    'only put scrap into queue file if parent is supposed to use scrap AND STOCK    '05/19/20  v9.103
                    If rcd_Mat.UseScrap = False Then
                        'only put stock into scrap queue  - 05/19/20  v9.103
                        If rcd_scrap.StockType = "1" Then oFile.WriteLine(lsLine)
                    Else
                        oFile.WriteLine(lsLine)
                    End If
                End If
            Next

            ' This is reached only after both lists have been written. On an exception nothing is
            ' locked, and the partial file is still closed.
            Data.LockAllScrapByMaterialID(psMatID)

        Catch Ex As Exception

            Throw

        Finally
            oFile.Close()

        End Try


    End Sub
    ''' <summary>
    ''' This cuts off extra digits rather than rounding. "12" with 3 places gives "12.000",
    ''' "12.34567" with 2 gives "12.34", and 0 places leaves a trailing point, "12."
    ''' </summary>
    Private Function PadToDecimalPlaces(ByVal psValue As String, ByVal psPlaces As Integer) As String

        '06/23/08 Can not pass ByRef and assign psValue value to PadToDecimalPlaces in original code!!!
        'pad string with zeros so decimal is always in the specified location

        ' Add ".0" if no decimal is present.
        Dim lsTemp As String = psValue
        Dim DigitsLeftOfDecMark As Integer

        If lsTemp.Contains(".") = False Then
            lsTemp = lsTemp & ".0"
            DigitsLeftOfDecMark = 1
        End If

        Dim lnChars = lsTemp.Length                                     ' Total Characters
        Dim lnPoint = lsTemp.IndexOf(".") + 1                           ' first Character past the point is 1
        Dim lnPadding = 0
        Dim lnDecimal = lnChars - lnPoint                               'Decimal places currently in the string.
        Dim lnFill = psPlaces - lnDecimal                               ' this is either positive or negative.

        If lnFill < 0 Then                                              ' chop off digits if needed.
            lnPadding = lnFill
            lnPadding = lnPadding * -1
            lnFill = 0
        End If

        While lnFill > 0                                               ' Pad digits if needed.
            lsTemp = lsTemp & "0"
            lnFill = lnFill - 1
        End While

        If lnPadding > 0 Then

            lsTemp = lsTemp.Substring(0, lnChars - lnPadding)
        End If

        Return lsTemp

    End Function    'PadToDecimalPlaces

End Class

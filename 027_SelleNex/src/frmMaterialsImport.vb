Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' Materials, Import from a CSV: a comma-separated file whose first line names Materials columns
''' (MatDesc and MatCode at least; any other column of the table may follow, e.g. Thickness, XDim,
''' YDim). As the .mtl import does, a row comes in only when both its code and its description are
''' new; the materials are then saved. The file's own header is its layout.
''' </summary>
Public Class frmMaterialsImport

    ''' <summary>
    ''' What a new material gets from frmMaterialsProperties (its new-material ShowMe and AddNewRow)
    ''' with the dialog's other boxes left blank and unchecked; a column the file names overrides it.
    ''' </summary>
    Private Shared ReadOnly NewMaterialDefaults(,) As Object = { _
        {"Thickness", ""}, {"MinDropOff", ""}, {"XDim", ""}, {"YDim", ""}, {"BridgeWidth", "0.125"}, _
        {"LEdgeAllowance", "0.125"}, {"REdgeAllowance", "0.125"}, {"TEdgeAllowance", "0.125"}, _
        {"BEdgeAllowance", "0.125"}, {"IrEdgeAllowance", "0.125"}, {"Rotation", "ALL"}, _
        {"Attribute1", ""}, {"Attribute2", ""}, {"Attribute3", ""}, {"Attribute4", ""}, {"Attribute5", ""}, _
        {"CutScrap", False}, {"ScrapCutDistFromPart", ""}, {"InventoryScrap", False}, {"UseScrap", False}, _
        {"Z0IsTop", False}, {"MaterialHandlingCode", ""}, {"Deleted", False}, {"Cost", "0.00"}, _
        {"NestType", "0"}, {"JobsPerCart", "100"}, {"OpenCartThreshold", "95"}, {"Qty", "999"}, _
        {"Priority", "10"}, {"AltMatDecreaseQty", False}}

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Using dlg As New OpenFileDialog With {.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"}
            If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then txtFile.Text = dlg.FileName
        End Using
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Try
            lblStatus.Text = ImportMaterials(txtFile.Text)
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "")
        End Try
    End Sub

    ''' <summary>Imports the file's new materials and returns what was done, in words.</summary>
    Public Function ImportMaterials(ByVal psFile As String) As String
        If Not My.Computer.FileSystem.FileExists(psFile) Then Return "The file " & psFile & " does not exist."
        Dim dt As DataTable = Data.ds.Tables("Materials")
        Dim nAdded As Integer = 0, nSkipped As Integer = 0
        Using parser As New TextFieldParser(psFile)
            parser.SetDelimiters(",")
            parser.HasFieldsEnclosedInQuotes = True
            If parser.EndOfData Then Return "The file is empty."
            Dim sHeader() As String = parser.ReadFields()
            Dim nDesc As Integer = Array.FindIndex(sHeader, Function(s) s.Trim.ToUpper = "MATDESC")
            Dim nCode As Integer = Array.FindIndex(sHeader, Function(s) s.Trim.ToUpper = "MATCODE")
            If nDesc < 0 OrElse nCode < 0 Then Return "The first line must name the MatDesc and MatCode columns."
            Do While Not parser.EndOfData
                Dim sFields() As String = parser.ReadFields()
                If sFields.Length <= Math.Max(nDesc, nCode) OrElse sFields(nDesc).Trim = "" OrElse sFields(nCode).Trim = "" Then
                    nSkipped += 1
                    Continue Do
                End If
                Dim sDesc As String = sFields(nDesc).Trim, sCode As String = sFields(nCode).Trim
                If dt.Select("MatDesc = '" & sDesc.Replace("'", "''") & "' OR MatCode = '" & sCode.Replace("'", "''") & "'").Length > 0 Then
                    nSkipped += 1
                    Continue Do
                End If
                Dim dr As DataRow = dt.NewRow
                ' A new material starts with the values the properties dialog gives one.
                For i As Integer = 0 To NewMaterialDefaults.GetUpperBound(0)
                    dr(CStr(NewMaterialDefaults(i, 0))) = NewMaterialDefaults(i, 1)
                Next
                For i As Integer = 0 To Math.Min(sHeader.Length, sFields.Length) - 1
                    Dim sCol As String = sHeader(i).Trim
                    If dt.Columns.Contains(sCol) AndAlso Not dt.Columns(sCol).AutoIncrement AndAlso sFields(i).Trim <> "" Then
                        dr(sCol) = sFields(i).Trim
                    End If
                Next
                dt.Rows.Add(dr)
                nAdded += 1
            Loop
        End Using
        If nAdded > 0 Then
            Data.SaveMaterials()
            If newFrmMain IsNot Nothing Then newFrmMain.LoadMaterials()
        End If
        Return nAdded & " material(s) imported, " & nSkipped & " row(s) skipped (already there or without code/description)."
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class

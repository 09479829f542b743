''' <summary>
''' Host entry point of the Excel wizard. Callers set Data (a command-line run also Automated,
''' FileName and SavedFormat) and call XCLMain, which returns the imported rows in ds (tables
''' DataItems and VarItems).
''' </summary>
Public Class clsXCLMain
    Public Data As rcNewDataLayer.clsInterface
    Public ds As New System.Data.DataSet
    Public Property Automated As Boolean
    Public Property FileName As String
    Public Property ImpWiz As String
    Public Property RequestedProcess As String
    Public Property SavedFormat As String
    Public Property Template As String
    Public Property Verbose As String

    ''' <summary>
    ''' Automated False shows the wizard. Automated True runs it unshown: load the workbook named by
    ''' FileName, apply SavedFormat, import. With no FileName nothing is imported.
    ''' </summary>
    Public Function XCLMain() As System.Data.DataSet
        Dim frm As New frmMain
        frm.ds = ds
        frm.Data = Data
        If Not Automated Then
            frm.ShowDialog()
        ElseIf Len(FileName) > 0 Then
            frm.InitialLoad()
            frm.FileName = FileName
            frm.StatusBar1.Items(1).Text = "Data File: " & FileName
            frm.ImportExcelSpreadsheet(FileName, "")
            frm.cboSavedFormat.Text = SavedFormat
            frm.ApplyFormat(SavedFormat)
            frm.ProcessImportedData()
        End If
        frm.Dispose()
        Return ds
    End Function
End Class

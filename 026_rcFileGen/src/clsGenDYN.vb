''' <summary>
''' Writes one job's dynamic variables as upper-cased name and value line pairs; ClassInit and
''' OpenOutputFile must run before WriteData, and CloseOutputFile afterwards.
''' </summary>
Public Class clsGenDYN

	Public nFileNum As Integer
	Dim oFile As System.IO.StreamWriter
    Dim Data As rcNewDataLayer.clsInterface
    
    Public Function OpenOutputFile(ByVal psFileName As String) As Boolean
		Try
			oFile = New System.IO.StreamWriter(psFileName)
			Return True
		Catch Exp As Exception
			MsgBox(Exp.ToString)
			Return False
		End Try
	End Function

	Public Function CloseOutputFile() As Boolean
		oFile.Close()
		Return Nothing
	End Function
    
	Public Function WriteData(psJobGUID As String) As Boolean

        For Each dynVariable As rcNewDataLayer.DynVar In Data.Entity_List_DynamicVariables
            ' Variables with no job GUID, either Nothing or a database null, are skipped before
            ' the comparison.
            If dynVariable.JobGUID Is Nothing Then
                Continue For
            ElseIf dynVariable.JobGUID.Equals(DBNull.Value) Then
                Continue For
            End If
            If dynVariable.JobGUID = psJobGUID Then
                ' Each match writes two lines, so name pageNo with value 3 gives PAGENO then 3.
                oFile.WriteLine(dynVariable.DynVarName.ToString.ToUpper)
                oFile.WriteLine(dynVariable.VarValue.ToString.ToUpper)
            End If
        Next


    End Function
	
	Public Sub ClassInit(ByRef psData As rcNewDataLayer.clsInterface)
		Data = psData
		
	End Sub
	
End Class

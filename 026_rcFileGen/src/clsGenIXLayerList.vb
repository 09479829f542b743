''' <summary>
''' Writes the layer names from the data interface to a text file, one per line, with include layers
''' prefixed "I" first and then exclude layers prefixed "X". Callers must run ClassInit, then
''' OpenOutputFile, then WriteData, then CloseOutputFile.
''' </summary>
Public Class clsGenIXLayerList

	Public nFileNum As Integer
	Dim oFile As System.IO.StreamWriter
    Dim Data As rcNewDataLayer.clsInterface

	Dim sDefaultAnestLoc As String
	
	Public Function CloseOutputFile() As Boolean
		oFile.Close()
		' In a Boolean function, Nothing converts to False.
		Return Nothing
	End Function

	Public Function OpenOutputFile(ByVal psFileName As String) As Boolean
		Try
			oFile = New System.IO.StreamWriter(psFileName)
			Return True
		Catch Exp As Exception
			' On failure the error is shown and oFile stays unassigned, so WriteData must not
			' follow.
			MsgBox(Exp.ToString)
			Return False
		End Try
	End Function
    
	Public Function WriteData() As Boolean
        Dim line As String

        For Each layer As rcNewDataLayer.IncLayer In Data.Entity_List_IncludeLayer
            line = "I" & layer.LayerName
            oFile.WriteLine(line)
        Next
		
		' This list has no job filter, so every entry in it is written.
		For Each layer As rcNewDataLayer.ExcLayer In Data.Entity_List_ExcludeLayers
            line = "X" & layer.LayerName
            oFile.WriteLine(line)

		Next
		
	End Function
	
	Public Sub ClassInit(ByRef psData As rcNewDataLayer.clsInterface)
        Data = psData
        With Data
            sDefaultAnestLoc = bsGlobal.RCIMROOT
        End With
		
	End Sub
	
End Class

''' <summary>
''' Writes a batch file of print-file names: ClassInit supplies the data layer, OpenOutputFile
''' creates the writer, each WriteDataLine adds a line, and CloseOutputFile closes it.
''' </summary>
Public Class clsGenBatch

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

	Public Function WriteDataLine(psJobGUID As String) As Boolean
		Dim line As String

		' The line is the current job record's name plus .prn, so job A12 gives A12.prn.
		line = Data.Container_JobRecord.JobName & ".prn"
		oFile.WriteLine(line)

    End Function

	Public Function CloseOutputFile() As Boolean
		oFile.Close()
		Return Nothing
	End Function
    
	Public Sub ClassInit(ByRef psData As rcNewDataLayer.clsInterface)
		Data = psData
		
	End Sub
	
End Class

''' <summary>
''' Writes a preferences text file from the system settings: four paths in upper case, then three
''' flags as ON or OFF with a fixed "Not App" line after the second flag, then a marker line and
''' each outside layer name in upper case. Call ClassInit and a successful OpenOutputFile before
''' WriteData, then CloseOutputFile to flush and release the writer.
''' </summary>
Public Class clsGenZALNENIXPref
    
    Public nFileNum As Integer
    Private oFile As System.IO.StreamWriter

    Private Data As rcNewDataLayer.clsInterface
    Private sDefaultAnestLoc As String


    Public Function CloseOutputFile() As Boolean
        oFile.Close()
    End Function

    Public Function OpenOutputFile(ByVal psFileName As String) As Boolean
        'PURPOSE:  Called to open an output file for writing
        Try
            oFile = New System.IO.StreamWriter(psFileName)
            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function


    Public Function WriteData() As Boolean

        Dim objOutsideLayer As rcNewDataLayer.OutsideLayer
        oFile.WriteLine(UCase(Data.SysDef.KnwDwgDir))
        oFile.WriteLine(UCase(Data.SysDef.DOITFileDir))
        oFile.WriteLine(UCase(Data.SysDef.GCodeFileDir))
        oFile.WriteLine(UCase(Data.SysDef.LabelFile))
        oFile.WriteLine(IIf(Data.SysDef.WmfFile, "ON", "OFF"))
        oFile.WriteLine(IIf(Data.SysDef.OutsideLayerPrefix, "ON", "OFF"))
        oFile.WriteLine("Not App")
        oFile.WriteLine(IIf(Data.SysDef.EnableMaterialHandling, "ON", "OFF"))
        ' This marker line separates the fixed settings lines from the list of layer names that
        ' follows.
        oFile.WriteLine(";;;;OUTSIDE LAYERS")
        For Each objOutsideLayer In Data.Entity_List_OutsideLayers
            oFile.WriteLine(UCase(objOutsideLayer.LayerName))
        Next

    End Function

    ''' <summary>
    ''' Stores the data object that WriteData reads all its settings and layers from.
    ''' </summary>
    Public Sub ClassInit(ByRef psData As rcNewDataLayer.clsInterface)
        Data = psData
    End Sub

End Class

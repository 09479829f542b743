Public Class clsGenZALNENIXStartup

    Public nFileNum As Integer
    Private sFileName As String
    Private oFile As System.IO.StreamWriter

    Private Data As rcNewDataLayer.clsInterface
    Private sDefaultAnestLoc As String


    Public Function CloseOutputFile() As Boolean
        oFile.Close()
    End Function

    Public Function OpenZALNENIXStartUp() As Boolean
        'PURPOSE:  Called to open an output file for writing
        Try
            ' Fixed name in the in-queue folder, so each open overwrites any earlier startup file.
            sFileName = bsGlobal.objCommonSettings.sDefaultInQueue + "\" + "_m2cstartup.dat"
            oFile = New System.IO.StreamWriter(sFileName)
            Return True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Needs a successful OpenZALNENIXStartUp; the command line comes first, then the print file name.
    ''' </summary>
    Public Sub WriteZALNENIXStartup(ByVal psPRNName As String)
        oFile.WriteLine("RUN MAC2CODE JOB")
        oFile.WriteLine(psPRNName)
    End Sub

    Public Sub ClassInit(ByRef psData As rcNewDataLayer.clsInterface)
        Data = psData
    End Sub

End Class

Public Class clsGenRestOfIt

    ' #############################################################################################################
    'Description: Generates Restofit.dat which signals to NestDraw to run ONCE.
    ' #############################################################################################################

    '   Created: 12/27/2023

    Private oFile As System.IO.StreamWriter
    Private Data As rcNewDataLayer.clsInterface
    Private sDefault As String

    Public Sub ClassInit(ByRef psData As rcNewDataLayer.clsInterface)                                    ' just pass in the Data layer
        Data = psData
        sDefault = RCIMROOT

    End Sub

    Public Sub GenRestOfIt()
        Dim asFileName As String = bsGlobal.objCommonSettings.RCIMWork & "\Automation\Restofit.dat"

        ' This overwrites any earlier Restofit.dat, so the file always holds just the line DONE.
        ' The Automation folder must already exist, or this throws.
        oFile = New System.IO.StreamWriter(asFileName)

        oFile.WriteLine("DONE")
        oFile.Close()    'close file


    End Sub


End Class

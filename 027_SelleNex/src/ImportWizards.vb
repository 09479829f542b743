' Import wizards that the Import Wizards menu names and that no other part holds under their own
' names.

Namespace Global.rcIWCVis

    ''' <summary>
    ''' CabinetVision import. 003's importer (rcIWKBnx) is this one under another name: its
    ''' CabVismain reads CabinetVision job files (frmMain.ImportCabvisJob).
    ''' </summary>
    Public Class clsCabVisMain
        Inherits rcIWKBnx.clsKBnxMain

        Public Sub New()
            MyBase.New()
            ProductName = "CabVis"
        End Sub
    End Class

End Namespace

Namespace Global.rcIWKCDw

    ''' <summary>
    ''' KCDw import. The call ends in the menu handler's error report.
    ''' </summary>
    Public Class clsKCDwMain
        Public Function KCDwmain() As rcIWDataCollection.clsDataCollection
            Throw New NotSupportedException("The KCDw import wizard is not part of this installation.")
        End Function
    End Class

End Namespace

Namespace Global.rcIWEltaVexSS

    ''' <summary>
    ''' EltaVex import. The call ends in the menu handler's error report.
    ''' </summary>
    Public Class clsIWEltaVexMain
        Public Function JWmain() As rcIWDataCollection.clsDataCollection
            Throw New NotSupportedException("The EltaVex import wizard is not part of this installation.")
        End Function
    End Class

End Namespace

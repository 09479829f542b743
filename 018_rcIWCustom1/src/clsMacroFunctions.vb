' Loads a comma-delimited file into the SCNs collection, one clsSCN per group of 32 values.
' read_a_macro_from_file first asks GetSCNVersion for the twelfth value in the file, and parses
' the file only when Val of that value is nonzero. GetSCNVersion opens and closes the file on its
' own and records paths that do not exist in bsMisc.MissingFiles. SCNs is created in the
' constructor and never cleared here, so each file read appends to what earlier reads stored.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports rcMiscFunctions

Friend Class clsMacroFunctions

    Public SCNs As clsSCNs

    Public Sub read_a_macro_from_file(ByVal InputFile As String)

        Dim FileNum As Short
        Dim SCNVersion As String
        Dim LoopCounter As Integer
        Dim Field1 As String
        Dim Field2 As String
        Dim Field3 As String
        Dim Field4 As String
        Dim Field5 As String
        Dim Field6 As String
        Dim Field7 As String
        Dim Field8 As String
        Dim Field9 As String
        Dim Field10 As String
        Dim Field11 As String
        Dim Field12 As String
        Dim Field13 As String
        Dim Field14 As String
        Dim Field15 As String
        Dim Field16 As String
        Dim Field17 As String
        Dim Field18 As String
        Dim Field19 As String
        Dim Field20 As String
        Dim Field21 As String
        Dim Field22 As String
        Dim Field23 As String
        Dim Field24 As String
        Dim Field25 As String
        Dim Field26 As String
        Dim Field27 As String
        Dim Field28 As String
        Dim Field29 As String
        Dim Field30 As String
        Dim Field31 As String
        Dim Field32 As String

        ' set the file number
        FileNum = FreeFile()
        ' FreeFile was taken first, but GetSCNVersion closes its own handle before returning, so
        ' that number is still free for the FileOpen below.
        SCNVersion = GetSCNVersion(InputFile)

        ' if the version exists
        If Val(SCNVersion) <> 0 Then
            ' open the file
            FileOpen(FileNum, InputFile, OpenMode.Input)

            LoopCounter = 0
            ' EOF is checked only between records, and Input reads values across line ends, so
            ' each pass takes the next 32 values in file order, beginning with the first value in
            ' the file; reaching end of file partway through a record makes Input raise an error.
            Do While Not EOF(FileNum)
                LoopCounter = LoopCounter + 1
                Input(FileNum, Field1)
                Input(FileNum, Field2)
                Input(FileNum, Field3)
                Input(FileNum, Field4)
                Input(FileNum, Field5)
                Input(FileNum, Field6)
                Input(FileNum, Field7)
                Input(FileNum, Field8)
                Input(FileNum, Field9)
                Input(FileNum, Field10)
                Input(FileNum, Field11)
                Input(FileNum, Field12)
                Input(FileNum, Field13)
                Input(FileNum, Field14)
                Input(FileNum, Field15)
                Input(FileNum, Field16)
                Input(FileNum, Field17)
                Input(FileNum, Field18)
                Input(FileNum, Field19)
                Input(FileNum, Field20)
                Input(FileNum, Field21)
                Input(FileNum, Field22)
                Input(FileNum, Field23)
                Input(FileNum, Field24)
                Input(FileNum, Field25)
                Input(FileNum, Field26)
                Input(FileNum, Field27)
                Input(FileNum, Field28)
                Input(FileNum, Field29)
                Input(FileNum, Field30)
                Input(FileNum, Field31)
                Input(FileNum, Field32)
                ' Fields are passed by position, so Field1 here becomes clsSCN.Field1 and so on up
                ' to Field32; no key is given, so records are stored by position only.
                Call SCNs.Add(Field1, Field2, Field3, Field4, Field5, Field6, Field7, Field8, Field9, Field10, Field11, Field12, Field13, Field14, Field15, Field16, Field17, Field18, Field19, Field20, Field21, Field22, Field23, Field24, Field25, Field26, Field27, Field28, Field29, Field30, Field31, Field32)
            Loop
        End If

        FileClose(FileNum)

    End Sub
    'This function retrieves the SCN version from the header line of the SCN file.
    Public Function GetSCNVersion(ByVal psFileName As String) As String
        Dim FileNum As Short
        Dim Field1 As Object
        Dim Field2 As Object

        Dim ReturnCode As String
        Dim Field3 As String
        Dim Field4 As Object
        Dim Field5 As Object
        Dim Field6 As String
        Dim Field7 As Object
        Dim Field8 As Object
        Dim Field9 As String
        Dim Field10 As Object
        Dim Field11 As String

        FileNum = FreeFile()
        ' When the file is missing, ReturnCode is never assigned and Nothing is returned. The path
        ' goes into bsMisc.MissingFiles at the current intArrayIndex, which then advances so the
        ' next missing path fills the following slot.
        If My.Computer.FileSystem.FileExists(psFileName) Then
            FileOpen(FileNum, psFileName, OpenMode.Input)
            ' The eleven values before the version are read only to move past them and are
            ' discarded.
            Input(FileNum, Field1)
            Input(FileNum, Field2)
            Input(FileNum, Field3)
            Input(FileNum, Field4)
            Input(FileNum, Field5)
            Input(FileNum, Field6)
            Input(FileNum, Field7)
            Input(FileNum, Field8)
            Input(FileNum, Field9)
            Input(FileNum, Field10)
            Input(FileNum, Field11)
            Input(FileNum, ReturnCode)
            FileClose(FileNum)
        Else
            bsMisc.MissingFiles(bsMisc.intArrayIndex) = psFileName
            bsMisc.intArrayIndex = bsMisc.intArrayIndex + 1
        End If
        GetSCNVersion = ReturnCode
    End Function

    Private Sub Class_Initialize_Renamed()

        SCNs = New clsSCNs

    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
End Class

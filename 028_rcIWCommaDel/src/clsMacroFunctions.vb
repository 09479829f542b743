' Loads comma-delimited macro records into the SCNs collection. read_a_macro_from_file first calls
' GetSCNVersion, which reads twelve fields of the file's first record and returns the twelfth.
' Only when that value is numeric and nonzero is the file read in full, 32 fields per record, with
' each record added as one entry. A file that does not exist is recorded in the module's
' MissingFiles list instead. The constructor creates SCNs so that records can be added straight
' away.
Option Strict Off
Option Explicit On
Public Class clsMacroFunctions
    Public Property SCNs As clsSCNs

    Public Sub read_a_macro_from_file(ByVal InputFile As String)

        ' The widths noted beside the fields are not enforced, because Input reads each
        ' comma-delimited value at whatever length it has.
        Dim Field1 As String 'String * 18
        Dim Field2 As String 'String * 12
        Dim Field3 As String 'String * 25
        Dim Field4 As String 'String * 1
        Dim Field5 As String 'String * 3
        Dim Field6 As String 'String * 3
        Dim Field7 As String 'String * 1
        Dim Field8 As String 'String * 1
        Dim Field9 As String 'String * 10
        Dim Field10 As String 'String * 4
        Dim Field11 As String 'String * 1
        Dim Field12 As String 'String * 2
        Dim Field13 As String 'String * 3
        Dim Field14 As String 'String * 3
        Dim Field15 As String 'String * 40
        Dim Field16 As String 'String * 20
        Dim Field17 As String 'String * 1
        Dim Field18 As String 'String * 20
        Dim Field19 As String 'String * 40
        Dim Field20 As String 'String * 40
        Dim Field21 As String 'String * 20
        Dim Field22 As String 'String * 1
        Dim Field23 As String 'String * 20
        Dim Field24 As String 'String * 4
        Dim Field25 As String 'String * 1
        Dim Field26 As String 'String * 40
        Dim Field27 As String 'String * 20
        Dim Field28 As String 'String * 1
        Dim Field29 As String 'String * 20
        Dim Field30 As String 'String * 1
        Dim Field31 As String 'String * 50
        Dim Field32 As String

        Dim myunitfile As Short

        ' Any failure jumps to MacroError, which closes the unit. Records added before the failure
        ' stay in SCNs. Normal completion also falls through to the same close.
        On Error GoTo MacroError

        ' GetSCNVersion may take the same free unit number. It closes that unit again before this
        ' method opens the file.
        myunitfile = FreeFile()

        ' Val gives 0 for a non-numeric value, so "2" continues while "abc" skips the file. The
        ' loop starts again at the beginning of the file, so the first record is also added as
        ' data.
        If Val(GetSCNVersion(InputFile)) <> 0 Then
            FileOpen(myunitfile, InputFile, OpenMode.Input)
            ' Each pass consumes exactly 32 fields. A record cut short at the end of the file
            ' raises an input error and goes to MacroError.
            Do While Not EOF(myunitfile)
                Input(myunitfile, Field1)
                Input(myunitfile, Field2)
                Input(myunitfile, Field3)
                Input(myunitfile, Field4)
                Input(myunitfile, Field5)
                Input(myunitfile, Field6)
                Input(myunitfile, Field7)
                Input(myunitfile, Field8)
                Input(myunitfile, Field9)
                Input(myunitfile, Field10)
                Input(myunitfile, Field11)
                Input(myunitfile, Field12)
                Input(myunitfile, Field13)
                Input(myunitfile, Field14)
                Input(myunitfile, Field15)
                Input(myunitfile, Field16)
                Input(myunitfile, Field17)
                Input(myunitfile, Field18)
                Input(myunitfile, Field19)
                Input(myunitfile, Field20)
                Input(myunitfile, Field21)
                Input(myunitfile, Field22)
                Input(myunitfile, Field23)
                Input(myunitfile, Field24)
                Input(myunitfile, Field25)
                Input(myunitfile, Field26)
                Input(myunitfile, Field27)
                Input(myunitfile, Field28)
                Input(myunitfile, Field29)
                Input(myunitfile, Field30)
                Input(myunitfile, Field31)
                Input(myunitfile, Field32)

                ' The empty key makes Add append the record without a key, so duplicate records
                ' are kept and are reached by position.
                SCNs.Add(Field1, Field2, Field3, Field4, Field5, Field6, Field7, Field8, Field9, Field10, Field11, Field12, Field13, Field14, Field15, Field16, Field17, Field18, Field19, Field20, Field21, Field22, Field23, Field24, Field25, Field26, Field27, Field28, Field29, Field30, Field31, Field32, "")


            Loop
        End If

MacroError:
        FileClose(myunitfile)

    End Sub
    ''' <summary>
    ''' Reads the first twelve comma-delimited values of the file and returns the twelfth. The other
    ''' values are read only to move past them.
    ''' </summary>
    Public Function GetSCNVersion(ByVal psFileName As String) As String

        Dim uFileUnit As Short
        Dim F1 As Object
        Dim f2 As Object
        Dim f3 As String
        Dim F4 As Object
        Dim F5 As Object
        Dim F6 As String
        Dim F7 As Object
        Dim F8 As Object
        Dim F9 As String
        Dim F10 As Object
        Dim F11 As String
        Dim F12 As String

        uFileUnit = FreeFile()
        If My.Computer.FileSystem.FileExists(psFileName) Then


            FileOpen(uFileUnit, psFileName, OpenMode.Input)

            Input(uFileUnit, F1)
            Input(uFileUnit, f2)
            Input(uFileUnit, f3)
            Input(uFileUnit, F4)
            Input(uFileUnit, F5)
            Input(uFileUnit, F6)
            Input(uFileUnit, F7)
            Input(uFileUnit, F8)
            Input(uFileUnit, F9)
            Input(uFileUnit, F10)
            Input(uFileUnit, F11)
            Input(uFileUnit, F12)
            FileClose(uFileUnit)

        Else
            ' A missing file returns F12 unset and records the path for later reporting.
            MissingFiles(intArrayIndex) = psFileName
            intArrayIndex = intArrayIndex + 1

        End If


        GetSCNVersion = F12


    End Function


    ''' <summary>
    ''' Called from New so that SCNs exists before any read calls its Add method.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        SCNs = New clsSCNs

    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
End Class

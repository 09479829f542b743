' Loads a comma-separated file into the SCNs collection as one clsSCN per line.
' read_a_macro_from_file first calls GetSCNVersion, which opens the file on its own, reads only
' the first line and returns its twelfth column. If Val of that column is 0, nothing is loaded.
' Otherwise every line, including the first, has its double quotes removed and is split on commas,
' and its first 32 pieces are passed to SCNs.Add. The constructor creates SCNs, so it exists
' before any read.
Option Strict Off
Option Explicit On
Imports System.IO
Public Class clsMacroFunctions
    Private Const MODULE_NAME As String = "clsMacroFunctions"

    Public SCNs As clsSCNs

    Public Sub read_a_macro_from_file(ByVal InputFile As String)

        Dim aDataOnLine() As String
        Dim ReadFromFile As StreamReader


        Try
            ' Val reads only a leading number. A twelfth column of "2.1" passes this test, while
            ' "v2" gives 0 and skips the whole load.
            If Val(GetSCNVersion(InputFile)) = 0 Then
                ' error invalid file
            Else
                ReDim aDataOnLine(32)
                ReadFromFile = New StreamReader(InputFile)

                Do While Not ReadFromFile.EndOfStream
                    ' Quotes are removed before the split, so a quoted value that contains a comma
                    ' becomes two columns and moves every later column up by one field.
                    aDataOnLine = ReadFromFile.ReadLine().Replace(ControlChars.Quote, "").Split(CChar(","))

                    Try
                        ' Piece n (zero-based) becomes Field n+1. A line with fewer than 32 pieces
                        ' raises an index error while the arguments are built, and the empty Catch
                        ' skips only that line. Pieces after the 32nd are dropped.
                        SCNs.Add(aDataOnLine(0), aDataOnLine(1), aDataOnLine(2), aDataOnLine(3), aDataOnLine(4), aDataOnLine(5), aDataOnLine(6), aDataOnLine(7),
                        aDataOnLine(8), aDataOnLine(9), aDataOnLine(10), aDataOnLine(11), aDataOnLine(12), aDataOnLine(13), aDataOnLine(14), aDataOnLine(15),
                        aDataOnLine(16), aDataOnLine(17), aDataOnLine(18), aDataOnLine(19), aDataOnLine(20), aDataOnLine(21), aDataOnLine(22), aDataOnLine(23),
                        aDataOnLine(24), aDataOnLine(25), aDataOnLine(26), aDataOnLine(27), aDataOnLine(28), aDataOnLine(29), aDataOnLine(30), aDataOnLine(31))
                    Catch ex As Exception
                    End Try

                Loop

                ReadFromFile.Close()
            End If

        Catch ex As Exception
            ' Failures such as an unreadable file are shown to the user and not rethrown, so the
            ' caller gets no signal that the load failed.
            System.Windows.Forms.MessageBox.Show(ex.Message, "JalreMex Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Opens its own reader, reads just the first line, removes quotes, splits on commas and
    ''' returns piece index 11. If the file cannot be opened or that line has fewer than 12 pieces,
    ''' it shows the message and returns no value.
    ''' </summary>
    Public Function GetSCNVersion(ByVal psFileName As String) As String
        Dim SCN() As String
        Dim ReadFromFileLine As StreamReader
        Dim aDataOnLine() As String

        Try
            ReadFromFileLine = New StreamReader(psFileName)
            ReDim SCN(12)

            aDataOnLine = ReadFromFileLine.ReadLine().Replace(ControlChars.Quote, "").Split(CChar(","))
            ReadFromFileLine.Close()

            GetSCNVersion = aDataOnLine(11)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "JalreMex Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Covers the case where an exception stops the method before the Close above runs.
            ' Closing a StreamReader a second time does no harm.
            If ReadFromFileLine IsNot Nothing Then ReadFromFileLine.Close()
        End Try

    End Function

    ''' <summary>
    ''' SCNs has to exist before read_a_macro_from_file runs, because Add is called on it for every
    ''' line.
    ''' </summary>
    Public Sub New()
        Try
            SCNs = New clsSCNs
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "JalreMex Automation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class

' Declares a public CommandLineArgs array and an empty Main entry point.
Imports System.data
Imports System.Data.OleDb
Module modMisc

    
    Public CommandLineArgs As String()

    Public Sub Main(ByVal args As String())


    End Sub


End Module

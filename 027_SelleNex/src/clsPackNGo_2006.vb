' Prepares a pack-and-go run by resetting the class's shared state. Pack creates nine empty string
' collections, builds a work folder and a pack folder under the path stored in the first
' system-defaults row, forms a timestamp tag, and opens an empty in-memory packing-list recordset.
' Any code that uses these fields relies on Pack having run first.
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports System
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Public Class clsPackNGo_2006

    Dim PACKGODIR As String
    Dim TEMPDIR As String
    Dim sGUIDStamp As String
    Dim File As rcIWPackAndGo.clsGenericStrings
    Dim Assemblies As rcIWPackAndGo.clsGenericStrings
    Dim DOITFiles As rcIWPackAndGo.clsGenericStrings
    Dim KnowDraw As rcIWPackAndGo.clsGenericStrings
    Dim PartList As rcIWPackAndGo.clsGenericStrings
    Dim Post As rcIWPackAndGo.clsGenericStrings
    Dim StartupDWG As rcIWPackAndGo.clsGenericStrings
    Dim InQueueFiles As rcIWPackAndGo.clsGenericStrings
    Dim JobOutputFiles As rcIWPackAndGo.clsGenericStrings
    Dim nTaggedCount As Integer
    Dim rsPackingList As ADODB.Recordset


    Public Sub Pack(ByVal psGUID As String)

        File               = New rcIWPackAndGo.clsGenericStrings
        Assemblies         = New rcIWPackAndGo.clsGenericStrings
        DOITFiles          = New rcIWPackAndGo.clsGenericStrings
        KnowDraw           = New rcIWPackAndGo.clsGenericStrings
        PartList           = New rcIWPackAndGo.clsGenericStrings
        Post               = New rcIWPackAndGo.clsGenericStrings
        StartupDWG         = New rcIWPackAndGo.clsGenericStrings
        InQueueFiles       = New rcIWPackAndGo.clsGenericStrings
        JobOutputFiles     = New rcIWPackAndGo.clsGenericStrings

        PACKGODIR = Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\PackAndGo"
        ' The work folder name is "_~" followed by the short date with slashes removed, so every
        ' run on the same day maps to the same folder.
        TEMPDIR = Data.dvSystemDefaults(0).Item("ZALNENIXPath") & "\" & "_~" & Replace(Now.ToShortDateString, "/", "")
        ' The stamp is the short date and time of day wrapped in braces, with slashes, colons and
        ' spaces stripped; the fractional seconds after the period are kept.
        sGUIDStamp = "{" & Now.ToShortDateString
        sGUIDStamp = Replace(sGUIDStamp, "/", "")
        sGUIDStamp = sGUIDStamp & Now.TimeOfDay.ToString
        sGUIDStamp = Replace(sGUIDStamp, ":", "")
        sGUIDStamp = Replace(sGUIDStamp, " ", "")
        sGUIDStamp = sGUIDStamp & "}"

        ' Removes a leftover folder and all its contents, checking again until it is gone and
        ' pumping UI messages between tries.
        While My.Computer.FileSystem.DirectoryExists(TEMPDIR) = True
            My.Computer.FileSystem.DeleteDirectory(TEMPDIR, FileIO.DeleteDirectoryOption.DeleteAllContents)
            System.Windows.Forms.Application.DoEvents()
        End While

        ' The work folder is created fresh on every run, while the pack folder is created only
        ' when missing and otherwise kept as is.
        Utilities.CreateFolder(TEMPDIR)

        If My.Computer.FileSystem.DirectoryExists(PACKGODIR) = False Then
            Utilities.CreateFolder(PACKGODIR)
        End If

        nTaggedCount = 1

        ' The recordset has no connection, so its columns are appended before Open: a four-byte
        ' integer ID, two text columns of up to 100 characters, and a Delete flag.
        rsPackingList = New ADODB.Recordset
        With rsPackingList
            .Fields.Append("ID", ADODB.DataTypeEnum.adInteger, 4)
            .Fields.Append("FileName", ADODB.DataTypeEnum.adVarChar, 100)
            .Fields.Append("FileType", ADODB.DataTypeEnum.adVarChar, 100)
            .Fields.Append("Delete", ADODB.DataTypeEnum.adBoolean, 2)
            .Open()
        End With

    End Sub



End Class

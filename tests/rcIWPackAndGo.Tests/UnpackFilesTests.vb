Imports System.IO
Imports Microsoft.Win32
Imports Xunit

Partial Public Class PackAndGoTests

    ''' <summary>
    ''' Builds an old-format package by hand. Its packing list has one row naming the product
    ''' versions file with type "PV", and that list is zipped together with the file, so the unpack
    ''' must restore the file from the list alone.
    ''' </summary>
    <Fact>
    Public Sub AnOldFormatPackagesProductVersionsFileGoesToTheProgramFolder()
        Dim pv As String = "C:\Router-SELTEVIA\productVersions" & t & ".txt", temp As String = PagDir & "_~" & t
        Directory.CreateDirectory(temp)
        File.WriteAllText(pv, "versions " & t)
        Dim list As New ADODB.Recordset
        For Each f As String In {"Id", "FileName", "FileType", "Delete"}
            ' Every column is a nullable 200-wide varchar except Delete, which is boolean; Id is
            ' never filled here.
            list.Fields.Append(f, If(f = "Delete", ADODB.DataTypeEnum.adBoolean, ADODB.DataTypeEnum.adVarChar), 200, ADODB.FieldAttributeEnum.adFldIsNullable)
        Next
        list.Open()
        list.AddNew() : list.Fields("FileName").Value = pv : list.Fields("FileType").Value = "PV" : list.Fields("Delete").Value = False : list.Update()
        ' The packing list is saved in ADTG binary form under the name the package keeps its
        ' packing list by.
        list.Save(temp & "\PackingList.drs", ADODB.PersistFormatEnum.adPersistADTG)
        Dim zip As New rcZip.ZipFile(PagDir & "J" & t & ".pag", True, True)
        zip.Add(pv, True)
        zip.Add(temp & "\PackingList.drs", False)
        zip.Close()
        ' Removing the source means the assertion below passes only if the unpack writes the file
        ' back.
        File.Delete(pv)
        ' Keeps the stored wizard defaults so the Finally block can put them back.
        Dim saved As Object = Registry.GetValue(AppKey, "importPAGDefaultValues", Nothing)
        Registry.SetValue(AppKey, "importPAGDefaultValues", 1 << 21)   ' the product versions file only
        Try
            InEmptyDatabase(Sub() StartWizard(PagDir & "J" & t & ".pag"))
            Assert.Equal("versions " & t, File.ReadAllText(pv))
        Finally
            ' When nothing was stored beforehand, this writes 1434623 instead of leaving the
            ' test's value behind.
            Registry.SetValue(AppKey, "importPAGDefaultValues", If(saved, 1434623))
            File.Delete(pv)
            ' Removes the copy in the nested folder as well, so no file from this run is left in
            ' either place.
            File.Delete("C:\Router-SELTEVIA\Router-SELTEVIA\productVersions" & t & ".txt")
        End Try
    End Sub

    <Fact>
    Public Sub OnlyTheTickedInQueueFilesOfAPackageGoToTheInQueueFolder()
        Dim src As New alraLio.clsData()
        Dim root As String = "C:\RS" & t, q As String = "C:\Router-SELTEVIA\Queues\In\Q" & t & ".txt"
        Directory.CreateDirectory("C:\Router-SELTEVIA\Queues\In")
        File.WriteAllText(q, "queued " & t)
        src.ds.Tables("SystemDefaults").Rows(0)("RcimLoc") = root   ' not the folder whose in-queue the unpack empties when done
        ' Packs the job with one extra file, the queued text file tagged "IQ".
        Dim pag As String = Pack(src, MakeJob(src, t), PagDir & "J" & t & ".pag", {(q, "IQ")})
        src.CloseConn()
        ' Deleting the queued file before the unpack means the one found afterwards must come from
        ' the package.
        File.Delete(q)
        ' The defaults clear the 2 bit of 1434623 and set 2048, which is 1 << 11.
        UnpacksIntoTheInQueue(pag, root, (1434623 And Not 2) Or (1 << 11))   ' in-queue files ticked, knowledge drawings not
    End Sub

    ''' <summary>
    ''' Makes the same check as the previous test, but on a package assembled by hand: a
    ''' SystemDefaults recordset packed as "SD", plus a packing-list row for the queued file, zipped
    ''' with both.
    ''' </summary>
    <Fact>
    Public Sub AnOldFormatPackagesInQueueFileGoesToTheInQueueFolder()
        Dim src As New alraLio.clsData()
        Dim root As String = "C:\RS" & t, q As String = "C:\Router-SELTEVIA\Queues\In\Q" & t & ".txt", temp As String = PagDir & "_~" & t
        Directory.CreateDirectory(temp) : Directory.CreateDirectory("C:\Router-SELTEVIA\Queues\In")
        File.WriteAllText(q, "queued " & t)
        Dim sd As DataTable = src.ds.Tables("SystemDefaults")
        sd.Rows(0)("RcimLoc") = root   ' not the folder whose in-queue the unpack empties when done
        Dim list As ADODB.Recordset = NewPackingList()
        PackRecordset(sd.Select(), sd.Columns.Count, temp & "\SystemDefault.drs", "SD", list)
        src.CloseConn()
        list.AddNew() : list.Fields("FileName").Value = q : list.Fields("FileType").Value = "IQ" : list.Fields("Delete").Value = False : list.Update()
        list.Save(temp & "\PackingList.drs", ADODB.PersistFormatEnum.adPersistADTG)
        Dim zip As New rcZip.ZipFile(PagDir & "J" & t & ".pag", True, True)
        ' The packing list goes in last and is the only entry added with False.
        zip.Add(q, True) : zip.Add(temp & "\SystemDefault.drs", True) : zip.Add(temp & "\PackingList.drs", False)
        zip.Close()
        File.Delete(q)
        ' Here 2048 is only added to 1434623, leaving its other bits as they are.
        UnpacksIntoTheInQueue(PagDir & "J" & t & ".pag", root, 1434623 Or (1 << 11))   ' in-queue files ticked
    End Sub

    ' Unpacks the package with these wizard defaults and finds only the queued file in root's in-queue folder.
    Private Sub UnpacksIntoTheInQueue(ByVal pag As String, ByVal root As String, ByVal defaults As Integer)
        ' Uses the same save, set and restore pattern as the product versions test.
        Dim saved As Object = Registry.GetValue(AppKey, "importPAGDefaultValues", Nothing)
        Registry.SetValue(AppKey, "importPAGDefaultValues", defaults)
        Try
            InEmptyDatabase(Sub() StartWizard(pag))
            ' Each file found under the in-queue folder, searched recursively, is reduced to
            ' "parent folder\file name". Exactly one must exist, so a queued Qx.txt has to sit in
            ' a folder named Qx.
            Assert.Equal({"Q" & t & "\Q" & t & ".txt"}, Directory.GetFiles(root & "\Automation\PackAndGo\InQueue", "*", SearchOption.AllDirectories).Select(Function(f) Path.GetFileName(Path.GetDirectoryName(f)) & "\" & Path.GetFileName(f)).ToArray)
        Finally
            Registry.SetValue(AppKey, "importPAGDefaultValues", If(saved, 1434623))
            ' Deleting the whole root keeps a later run from finding this run's files.
            If Directory.Exists(root) Then Directory.Delete(root, True)
        End Try
    End Sub

End Class

' Tears down clsData's data layer in five stages: the DataView fields, the select command's
' connection, that connection reference, the select command, and finally the adapter, the DataSet
' tables and the DataSet. Each stage has its own Try and its own report block, so the stages run
' in a fixed order whatever earlier stages did. A failed stage appends a text report named from
' the current time. The report goes to a fixed automation folder, or to the user's temp folder if
' that folder cannot be opened. The stages share the fields da and ds and set them to Nothing, so
' a second call finds them empty and writes reports instead of disposing.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.VisualBasic

Partial Public Class clsData

#Region " Publics "

#Region "DataViews "
#End Region

#End Region

#Region " Methods "
  ''' <summary>
  ''' Releases the views, connection, command, adapter and dataset in that order. Each stage has its
  ''' own Try, so a failure writes one report and the next stage still runs. If da is already
  ''' Nothing, each of the three stages that use its SelectCommand writes its own report.
  ''' </summary>
  Public Sub CloseConn()
    ' The views share one Try, so the first Dispose that throws (for example on a view that is
    ' Nothing) skips every view listed after it, and those views stay undisposed.
    Try
      dvAuditTrails.Dispose()
      dvBatchedJobs.Dispose()
      dvBatchLists.Dispose()
      dvDefaultDynVars.Dispose()
      dvDynVars.Dispose()
      dvExcLayers.Dispose()
      dvFolderStructures.Dispose()
      dvIncLayers.Dispose()
      dvJobDefaults.Dispose()
      dvJobRecords.Dispose()
      dvLabelCaptions.Dispose()
      dvLabels.Dispose()
      dvLimitCheckerResults.Dispose()
      dvLogEntries.Dispose()
      dvMatCrossRefs.Dispose()
      dvMaterials.Dispose()
      dvMergedJobs.Dispose()
      dvMergeLists.Dispose()
      dvOutsideLayers.Dispose()
      dvPartRecords.Dispose()
      dvReservedWords.Dispose()
      dvScraps.Dispose()
      dvSystemDefaults.Dispose()
      dvTagVars.Dispose()
      dvUserButtons.Dispose()
      dvWizFormats.Dispose()
      dvKnowledges.Dispose()
      dvDOITs.Dispose()
      dvPosts.Dispose()
      dvMachines.Dispose()
      dvPrimaryKnows.Dispose()
      dvSecondaryKnows.Dispose()
    Catch ex As Exception
      ' The report name is the prefix plus Now() as text in the current culture, with spaces,
      ' slashes and colons removed. For example, an "M/d/yyyy h:mm:ss tt" time gives digits ending
      ' in AM or PM. Reports written in the same second share a name, and StreamWriter appends
      ' to the earlier file.
      Dim fn As String
      fn = "RCIMErrorReport"
      fn += Now()
      fn = Replace(fn, " ", "")
      fn = Replace(fn, "/", "")
      fn = Replace(fn, ":", "")
      Dim sw As StreamWriter
      ' StreamWriter is opened in append mode (True), so a report never overwrites an existing
      ' file of the same name.
      Try
        fn = "C:\Router-SELTEVIA\Automation\" & fn & ".txt"
        sw = New StreamWriter(fn, True)
      Catch ex2 As Exception
        ' Path.GetFileName strips the fixed folder from fn, so the fallback keeps the same
        ' time-based name inside the temp folder. If this second open also throws, the exception
        ' leaves CloseConn and the later stages do not run.
        fn = Path.Combine(Path.GetTempPath(), Path.GetFileName(fn))
        sw = New StreamWriter(fn, True)
      End Try
      sw.WriteLine("Message:   ERROR DISPOSING DATAVIEWS - " & ex.Message)
      sw.WriteLine("Module:    clsData.vb")
      sw.WriteLine("Procedure: CloseConn")
      ' Erl() reports the last numerically labelled line reached. No line here carries such a
      ' label, so the full exception text is what locates the fault.
      sw.WriteLine("Line Num:  line: " & Erl() & "   ex: " & ex.ToString)
      ' Date and time are formatted with the current culture's short-date and long-time patterns,
      ' separately from the file name.
      sw.WriteLine("Date:      " & Now.Date.ToShortDateString())
      sw.WriteLine("Time:      " & Now.ToLongTimeString())
      sw.WriteLine("Error:     " & ex.ToString)
      sw.Close()
    End Try

    Try
      ' Close comes before Dispose on the same connection object. If da or its SelectCommand is
      ' Nothing, this stage raises a null reference and writes a report.
      da.SelectCommand.Connection.Close()
      da.SelectCommand.Connection.Dispose()
    Catch ex As Exception
      Dim fn As String
      fn = "RCIMErrorReport"
      fn += Now()
      fn = Replace(fn, " ", "")
      fn = Replace(fn, "/", "")
      fn = Replace(fn, ":", "")
      Dim sw As StreamWriter
      Try
        fn = "C:\Router-SELTEVIA\Automation\" & fn & ".txt"
        sw = New StreamWriter(fn, True)
      Catch ex2 As Exception
        fn = Path.Combine(Path.GetTempPath(), Path.GetFileName(fn))
        sw = New StreamWriter(fn, True)
      End Try
      sw.WriteLine("Message:   ERROR CLOSING/DISPOSING CONNECTION - " & ex.Message)
      sw.WriteLine("Module:    clsData.vb")
      sw.WriteLine("Procedure: CloseConn")
      sw.WriteLine("Line Num:  line: " & Erl() & "   ex: " & ex.ToString)
      sw.WriteLine("Date:      " & Now.Date.ToShortDateString())
      sw.WriteLine("Time:      " & Now.ToLongTimeString())
      sw.WriteLine("Error:     " & ex.ToString)
      sw.Close()
    End Try

    Try
      ' This runs even when the previous stage failed, so a connection that could not be closed is
      ' still detached from the command here.
      da.SelectCommand.Connection = Nothing
    Catch ex As Exception
      Dim fn As String
      fn = "RCIMErrorReport"
      fn += Now()
      fn = Replace(fn, " ", "")
      fn = Replace(fn, "/", "")
      fn = Replace(fn, ":", "")
      Dim sw As StreamWriter
      Try
        fn = "C:\Router-SELTEVIA\Automation\" & fn & ".txt"
        sw = New StreamWriter(fn, True)
      Catch ex2 As Exception
        fn = Path.Combine(Path.GetTempPath(), Path.GetFileName(fn))
        sw = New StreamWriter(fn, True)
      End Try
      sw.WriteLine("Message:   ERROR CONNECTION=NOTHING - " & ex.Message)
      sw.WriteLine("Module:    clsData.vb")
      sw.WriteLine("Procedure: CloseConn")
      sw.WriteLine("Line Num:  line: " & Erl() & "   ex: " & ex.ToString)
      sw.WriteLine("Date:      " & Now.Date.ToShortDateString())
      sw.WriteLine("Time:      " & Now.ToLongTimeString())
      sw.WriteLine("Error:     " & ex.ToString)
      sw.Close()
    End Try

    Try
      ' If Dispose throws, the next line is skipped and SelectCommand keeps its reference.
      da.SelectCommand.Dispose()
      da.SelectCommand = Nothing
    Catch ex As Exception
      Dim fn As String
      fn = "RCIMErrorReport"
      fn += Now()
      fn = Replace(fn, " ", "")
      fn = Replace(fn, "/", "")
      fn = Replace(fn, ":", "")
      Dim sw As StreamWriter
      Try
        fn = "C:\Router-SELTEVIA\Automation\" & fn & ".txt"
        sw = New StreamWriter(fn, True)
      Catch ex2 As Exception
        fn = Path.Combine(Path.GetTempPath(), Path.GetFileName(fn))
        sw = New StreamWriter(fn, True)
      End Try
      sw.WriteLine("Message:   ERROR DISPOSING SELECTCOMMAND - " & ex.Message)
      sw.WriteLine("Module:    clsData.vb")
      sw.WriteLine("Procedure: CloseConn")
      sw.WriteLine("Line Num:  line: " & Erl() & "   ex: " & ex.ToString)
      sw.WriteLine("Date:      " & Now.Date.ToShortDateString())
      sw.WriteLine("Time:      " & Now.ToLongTimeString())
      sw.WriteLine("Error:     " & ex.ToString)
      sw.Close()
    End Try

    Try
      ' Only this stage checks da for Nothing, so a missing adapter still lets ds be disposed. ds
      ' itself is not checked: if it is Nothing, the loop throws and the report is headed ERROR
      ' DISPOSING DS.
      If da IsNot Nothing Then da.Dispose()
      da = Nothing
      ' With zero tables, Count - 1 is -1 and the loop body never runs.
      For i As Integer = 0 To ds.Tables.Count - 1
        ds.Tables.Item(i).Dispose()
      Next
      ds.Dispose()
      ' Clearing ds means a second CloseConn fails at ds.Tables, and that failure is reported
      ' under this stage.
      ds = Nothing
    Catch ex As Exception
      Dim fn As String
      fn = "RCIMErrorReport"
      fn += Now()
      fn = Replace(fn, " ", "")
      fn = Replace(fn, "/", "")
      fn = Replace(fn, ":", "")
      Dim sw As StreamWriter
      Try
        fn = "C:\Router-SELTEVIA\Automation\" & fn & ".txt"
        sw = New StreamWriter(fn, True)
      Catch ex2 As Exception
        fn = Path.Combine(Path.GetTempPath(), Path.GetFileName(fn))
        sw = New StreamWriter(fn, True)
      End Try
      sw.WriteLine("Message:   ERROR DISPOSING DS - " & ex.Message)
      sw.WriteLine("Module:    clsData.vb")
      sw.WriteLine("Procedure: CloseConn")
      sw.WriteLine("Line Num:  line: " & Erl() & "   ex: " & ex.ToString)
      sw.WriteLine("Date:      " & Now.Date.ToShortDateString())
      sw.WriteLine("Time:      " & Now.ToLongTimeString())
      sw.WriteLine("Error:     " & ex.ToString)
      sw.Close()
    End Try
  End Sub

#End Region

End Class

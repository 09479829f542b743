Imports Microsoft.Win32

''' <summary>
''' Builds an error report and logs it: each report is appended to
''' AppFolder\Automation\RCIMErrorLog.txt (AppFolder from the registry; the temp folder when it is
''' not set) and written to the trace listeners.
''' </summary>
Public Class clsExceptionHandler

    ''' <summary>The last report logged by any handler.</summary>
    Public Shared LastReport As String = ""

    ''' <summary>
    ''' Returns the report text for an exception: time, where it happened and the exception. With
    ''' pbShowMessage the message is also shown to the user.
    ''' </summary>
    Public Function ReportErrorToGlobalHandler(ByVal ex As Exception, Optional ByVal psSerial As String = "", _
                                               Optional ByVal psClassName As String = "", Optional ByVal psMethodName As String = "", _
                                               Optional ByVal pbShowMessage As Boolean = False, Optional ByVal psExtra As String = "") As String
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine(Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & psClassName & " " & psMethodName)
        If Len(psSerial) > 0 Then sb.AppendLine("Serial: " & psSerial)
        If Len(psExtra) > 0 Then sb.AppendLine(psExtra)
        sb.AppendLine(If(ex Is Nothing, "", ex.ToString))
        If pbShowMessage AndAlso ex IsNot Nothing Then MsgBox(ex.Message, MsgBoxStyle.Exclamation, psMethodName)
        Return sb.ToString
    End Function

    ''' <summary>Logs a report made by ReportErrorToGlobalHandler.</summary>
    Public Sub ReportAndLogError(ByVal psReport As String)
        LastReport = psReport
        Trace.WriteLine(psReport)
        Try
            Dim sFolder As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA", "AppFolder", ""))
            Dim sFile As String = IO.Path.Combine(IO.Path.GetTempPath, "RCIMErrorLog.txt")
            If Len(sFolder) > 0 Then
                sFolder = sFolder.TrimEnd("\"c) & "\Automation"
                IO.Directory.CreateDirectory(sFolder)
                sFile = sFolder & "\RCIMErrorLog.txt"
            End If
            IO.File.AppendAllText(sFile, psReport & vbCrLf)
        Catch
            ' The report has gone to the trace listeners; a log file that cannot be written is skipped.
        End Try
    End Sub

End Class

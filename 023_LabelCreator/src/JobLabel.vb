' Maps label control names to text for one job, using the job record and the version and build
' strings stored at construction, plus today's date.
Imports rcNewDataLayer
Imports rcNewDataLayer.Interfaces
Imports System.Drawing.Printing
Imports Clarity.Tools.ExceptionHandler
Imports Clarity.Tools

Public Class JobLabel
    Implements IRCIMLabel

    Private jobRecord As JobRecord
    Private version As String
    Private build As String
    Private _filename As String
    Public Property filename As String Implements IRCIMLabel.filename
        Get
            Return _filename
        End Get
        Set(value As String)
            _filename = value
        End Set
    End Property


    Public Sub New(ByRef jobRec As JobRecord, version As String, build As String)
        jobRecord = jobRec
        Me.version = version
        Me.build = build
    End Sub

    Public Function GetMappedValue(controlName As String) As String Implements IRCIMLabel.GetMappedValue
        Dim outString = ""
        ' Matching ignores case, so "JobName" and "JOBNAME" both return the job name.
        Select Case controlName.ToUpper
            Case "RCIMVERSION"
                outString = version
            Case "ACADVERSION"
                outString = build
            Case "DATE"
                ' The date is formatted with the current culture's short date pattern.
                outString = DateTime.Today.ToShortDateString()
            Case "JOBNAME"
                outString = jobRecord.JobName
            ' Unknown names are returned unchanged, so a control named "Title" shows the text
            ' Title.
            Case Else
                outString = controlName
        End Select
        Return outString
    End Function


End Class

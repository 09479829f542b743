' rcZip: the suite's own zip wrapper (Pack-and-Go packages, material exports, job archives),
' handing the zip work on to System.IO.Compression.
Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Wraps one ZipArchive for the object's lifetime: the constructor opens it, Add writes entries
''' (only on an archive opened with bCreate, since a Read-mode ZipArchive refuses to create or
''' delete entries), Extract and ExtractAll read them out, and Close releases it.
''' </summary>
Public Class ZipFile

    Private mArchive As ZipArchive
    Private mOverwrite As Boolean
    ''' <summary>
    ''' Stays "" until Extract or ExtractAll finishes; it then holds the last folder given to
    ''' either.
    ''' </summary>
    Private mExtractedFolder As String = ""

    ''' <summary>Opens sFileName; bCreate starts a new archive, bOverwrite replaces an existing archive or extracted file.</summary>
    Public Sub New(ByVal sFileName As String, ByVal bCreate As Boolean, ByVal bOverwrite As Boolean)
        mOverwrite = bOverwrite
        If bCreate Then
            ' Without bOverwrite an existing archive is opened in Update mode and kept, so Add
            ' appends to it.
            If bOverwrite AndAlso File.Exists(sFileName) Then File.Delete(sFileName)
            mArchive = New ZipArchive(New FileStream(sFileName, FileMode.OpenOrCreate), ZipArchiveMode.Update)
        Else
            mArchive = New ZipArchive(New FileStream(sFileName, FileMode.Open, FileAccess.Read), ZipArchiveMode.Read)
        End If
    End Sub

    Public ReadOnly Property ExtractedFolder() As String
        Get
            Return mExtractedFolder
        End Get
    End Property

    ''' <summary>Adds a file; bStorePath keeps its path without the drive, else only its name.</summary>
    Public Sub Add(ByVal sFile As String, ByVal bStorePath As Boolean)
        ' Example with bStorePath: "C:\Jobs\a.dxf" loses "C:" and the leading "\" and is stored as
        ' "Jobs/a.dxf". Without bStorePath it is stored as "a.dxf".
        Dim sEntry As String = sFile.Replace("/", "\")
        If bStorePath Then
            If sEntry.Length > 1 AndAlso sEntry.Substring(1, 1) = ":" Then sEntry = sEntry.Substring(2)
            sEntry = sEntry.TrimStart("\"c)
        Else
            sEntry = sEntry.Substring(sEntry.LastIndexOf("\"c) + 1)
        End If
        sEntry = sEntry.Replace("\", "/")
        ' An entry of the same name is deleted first, so adding a file twice replaces it instead
        ' of leaving two entries.
        Dim oOld As ZipArchiveEntry = mArchive.GetEntry(sEntry)
        If oOld IsNot Nothing Then oOld.Delete()
        ' FileShare.ReadWrite lets a file that another process still holds open for writing be
        ' read.
        Using oIn As New FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), oOut As Stream = mArchive.CreateEntry(sEntry).Open()
            oIn.CopyTo(oOut)
        End Using
    End Sub

    ''' <summary>Extracts entry nIndex into sFolder, with its stored path when bUsePath.</summary>
    Public Sub Extract(ByVal nIndex As Integer, ByVal sFolder As String, ByVal bUsePath As Boolean)
        ExtractEntry(mArchive.Entries(nIndex), sFolder, bUsePath)
        mExtractedFolder = sFolder
    End Sub

    Public Sub ExtractAll(ByVal sFolder As String)
        For Each oEntry As ZipArchiveEntry In mArchive.Entries
            ExtractEntry(oEntry, sFolder, True)
        Next
        mExtractedFolder = sFolder
    End Sub

    Private Sub ExtractEntry(ByVal oEntry As ZipArchiveEntry, ByVal sFolder As String, ByVal bUsePath As Boolean)
        Dim sName As String = oEntry.FullName.Replace("/", "\")
        If Not bUsePath Then sName = sName.Substring(sName.LastIndexOf("\"c) + 1)
        ' Folder entries end in "\", and without bUsePath a folder entry's name becomes "". Both
        ' kinds are skipped.
        If sName = "" OrElse sName.EndsWith("\") Then Exit Sub
        ' Example: folder "D:\out\" and entry "Jobs/a.dxf" give "D:\out\Jobs\a.dxf".
        Dim sTarget As String = sFolder.TrimEnd("\"c, "/"c) & "\" & sName
        Directory.CreateDirectory(Path.GetDirectoryName(sTarget))
        ' An existing file is left as it is unless the archive was opened with bOverwrite;
        ' otherwise FileMode.Create truncates it.
        If File.Exists(sTarget) AndAlso Not mOverwrite Then Exit Sub
        Using oIn As Stream = oEntry.Open(), oOut As New FileStream(sTarget, FileMode.Create)
            oIn.CopyTo(oOut)
        End Using
    End Sub

    Public Sub Close()
        ' Dispose writes Update-mode changes to the file and closes the FileStream the archive
        ' owns. Calling Close a second time does nothing.
        If mArchive IsNot Nothing Then mArchive.Dispose()
        mArchive = Nothing
    End Sub

End Class

''' <summary>
''' Writes a job's part list to a fixed-width text file with a .prn extension in the configured
''' input queue folder. ClassInit must supply the data layer first, because LocateAndLoadJobRecord
''' uses it to load the job, build the file name from the job name and open the shared StreamWriter.
''' WritePartRecord, WritePartPreviewRecord and WriteVariableRecord then each append one line to
''' that writer, and CloseOutputFile must be called last to flush and release the file. Each part
''' field is passed to objCommonSettings.Paddit with a width, so a field's position in the line
''' depends on the widths of all the fields before it.
''' </summary>
Public Class clsGenPRN

    Public nFileNum As Integer

    Private oFile As System.IO.StreamWriter
    Private sFileName As String

    ''' <summary>
    ''' Data layer set by ClassInit; LocateAndLoadJobRecord reads the job record through it, so
    ''' ClassInit has to run first.
    ''' </summary>
    Private Data As rcNewDataLayer.clsInterface

    Private Const FILE_NAME = "clsGenPRN.vb"

    ''' <summary>
    ''' Opens the shared writer that every Write method uses; returns True on success and False
    ''' after showing the exception text.
    ''' </summary>
    Public Function OpenOutputFile(psFileName As String) As Boolean

        Try

            ' The StreamWriter(path) constructor creates the file or overwrites an existing file
            ' with the same name.
            oFile = New System.IO.StreamWriter(psFileName)
            Return True

        Catch ex As Exception


            ' On failure oFile keeps its previous value, so callers must check the returned False
            ' before writing.
            MsgBox(ex.ToString)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Builds one part line by appending each field in this exact order with a fixed width, then
    ''' writes it; changing an order or a width shifts every later field in the file.
    ''' </summary>
    Public Function WritePartRecord(psRecordName As String, psMatDescription As String, psXDim As String, psYDim As String, psZDim As String, psQty As String, psRecordDescription As String, psIgnorePanel As String, psBackSide As String, psLabel1 As String, psLabel2 As String, psLabel3 As String, psLabel4 As String, psVarCount As String, psDOITFilePrimary As String, psDOITFileSecondary As String, psKnowDrawPrim As String, psKnowDrawSec As String, psPostPrim As String, psPostSec As String, psRotate As String, psRotateAngle As String, psConcatName As String, psPartGUID As String, psStartPointLong As String, psCNCFileNameNest As String, psCNCFileNameSinglePart As String, psShapeDone As Integer, psLabel5 As String, psLabel6 As String, psLabel7 As String, psLabel8 As String, psNestRotation As String, psFillerQty As Integer, psOpenCartControlKey As String, psMirror As String, psMirrorType As String, psClusterName As String, psClusterLocationPoint As String, psClusterNormalVector As String, psClusterRotation As String, psVeneerMatch As String) As Boolean

        Dim psFileString As String
        Dim nShapeDone As Integer

        ' Maps the incoming shape state to a second flag: 2 becomes 1 and any other value becomes
        ' 0, so an input of 1 gives 0.
        If psShapeDone = 2 Then
            nShapeDone = 1
        Else : nShapeDone = 0
        End If

        Dim nHardwareFound As String
        Dim oMatDescription As Object = psMatDescription

        psFileString = objCommonSettings.Paddit(psRecordName, 80)
        psFileString = psFileString & objCommonSettings.Paddit(psMatDescription, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psXDim, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psYDim, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psZDim, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psQty, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psRecordDescription, 80)
        psFileString = psFileString & objCommonSettings.Paddit(psIgnorePanel, 2)
        psFileString = psFileString & objCommonSettings.Paddit(psBackSide, 2)
        psFileString = psFileString & objCommonSettings.Paddit(psLabel1, 25)
        psFileString = psFileString & objCommonSettings.Paddit(psLabel2, 25)
        psFileString = psFileString & objCommonSettings.Paddit(psLabel3, 25)
        psFileString = psFileString & objCommonSettings.Paddit(psLabel4, 25)
        psFileString = psFileString & objCommonSettings.Paddit(psVarCount, 4)

        psFileString = psFileString & objCommonSettings.Paddit(psDOITFilePrimary, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psDOITFileSecondary, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psKnowDrawPrim, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psKnowDrawSec, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psPostPrim, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psPostSec, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psRotate, 2)
        psFileString = psFileString & objCommonSettings.Paddit(psRotateAngle, 4)

        ' Dots in the concatenated name become the letter P, for example "A.B" is written as
        ' "APB".
        psFileString = psFileString & objCommonSettings.Paddit(Replace(psConcatName, ".", "P"), 80)

        psFileString = psFileString & objCommonSettings.Paddit(psPartGUID, 50)
        psFileString = psFileString & objCommonSettings.Paddit(psStartPointLong, 2)
        psFileString = psFileString & objCommonSettings.Paddit(psCNCFileNameNest, 80)
        ' Str puts a leading space before non-negative numbers, so 2 becomes " 2" and fills the
        ' whole two-character field; the raw value is written first and the derived flag next.
        psFileString = psFileString & objCommonSettings.Paddit(Str(psShapeDone), 2)

        psFileString = psFileString & objCommonSettings.Paddit(Str(nShapeDone), 2)

        psFileString = psFileString & objCommonSettings.Paddit(psLabel5, 100)
        psFileString = psFileString & objCommonSettings.Paddit(psLabel6, 100)
        psFileString = psFileString & objCommonSettings.Paddit(psLabel7, 100)
        psFileString = psFileString & objCommonSettings.Paddit(psLabel8, 100)

        ' The two-character hardware field defaults to "01". It takes a value from psLabel6 only
        ' when psLabel2 is longer than four characters, psLabel6 starts with the "&$~&" marker,
        ' and characters 5 and 6 reduce to a single character once spaces are removed. For
        ' example, "&$~&7 " gives "07".
        If Len(psLabel2) > 4 Then
            If Mid(psLabel6, 1, 4) = "&$~&" Then
                nHardwareFound = Mid(psLabel6, 5, 2)
                nHardwareFound = Replace(nHardwareFound, " ", "")
                nHardwareFound = nHardwareFound.Trim
                If Len(nHardwareFound) = 1 Then
                    nHardwareFound = "0" & nHardwareFound
                    ' After the zero prefix the value is always two characters, so only "00" can
                    ' match here; a zero count is written as "01".
                    If nHardwareFound = "0" Or nHardwareFound = "00" Then
                        psFileString = psFileString & objCommonSettings.Paddit("01", 2)
                    Else
                        psFileString = psFileString & objCommonSettings.Paddit(nHardwareFound, 2)
                    End If
                Else
                    ' Reached when the extracted text is empty or two characters long, so "&$~&12"
                    ' also gives "01".
                    psFileString = psFileString & objCommonSettings.Paddit("01", 2)
                End If
            Else
                psFileString = psFileString & objCommonSettings.Paddit("01", 2)
            End If
        Else
            psFileString = psFileString & objCommonSettings.Paddit("01", 2)
        End If

        psFileString = psFileString & objCommonSettings.Paddit(psNestRotation, 10)

        psFileString = psFileString & objCommonSettings.Paddit(psFillerQty, 4)

        psFileString = psFileString & objCommonSettings.Paddit(psOpenCartControlKey, 4)
        psFileString = psFileString & objCommonSettings.Paddit(psMirror, 4)
        psFileString = psFileString & objCommonSettings.Paddit(psMirrorType, 4)

        ' The same material description written earlier in a 30-wide field is repeated here in a
        ' 254-wide field.
        psFileString = psFileString & objCommonSettings.Paddit(oMatDescription, 254)

        psFileString = psFileString & objCommonSettings.Paddit(psClusterName, 50)
        psFileString = psFileString & objCommonSettings.Paddit(psClusterLocationPoint, 50)
        psFileString = psFileString & objCommonSettings.Paddit(psClusterNormalVector, 50)
        psFileString = psFileString & objCommonSettings.Paddit(psClusterRotation, 50)

        psFileString = psFileString & objCommonSettings.Paddit(psVeneerMatch, 2)

        ' Each call writes exactly one line; oFile must already be open through
        ' LocateAndLoadJobRecord or OpenOutputFile.
        oFile.WriteLine(psFileString)

    End Function

    ''' <summary>
    ''' Writes the text unchanged, with no padding, so the caller must provide a line in the
    ''' expected format.
    ''' </summary>
    Public Function WriteVariableRecord(psVar As String) As Boolean

        oFile.WriteLine(psVar)

    End Function
    ''' <summary>
    ''' Call after the last write so that buffered lines reach the file; any later write on oFile
    ''' fails.
    ''' </summary>
    Public Function CloseOutputFile() As Boolean

        oFile.Close()
        oFile.Dispose()

    End Function

    ''' <summary>
    ''' Loads the job and all its child records, opens the output file named after the job, and
    ''' returns that name, or an empty string if the file could not be opened.
    ''' </summary>
    Public Function LocateAndLoadJobRecord(psJobGUID As String, bIsAssembly As Boolean, psPRNNumber As Integer, IsMaster As Boolean) As String

        LocateAndLoadJobRecord = ""

        ' The loaded job is read back from Data.Container_JobRecord.
        Call Data.Job_Function_GetJobRecordAndAllChildRecords(psJobGUID, False)

        If bIsAssembly Then
            If IsMaster = True Then
                sFileName = Data.Container_JobRecord.JobName
            Else
                ' A non-master assembly file gets the PRN number added to the name, for example
                ' job "Kitchen" with number 3 gives "Kitchen3". Master and non-assembly files use
                ' the job name alone.
                sFileName = Data.Container_JobRecord.JobName & psPRNNumber
            End If

        Else
            sFileName = Data.Container_JobRecord.JobName
        End If


        ' The file goes in objCommonSettings.sDefaultInQueue, for example "<queue>\Kitchen3.prn".
        If OpenOutputFile(objCommonSettings.sDefaultInQueue & "\" & sFileName & ".prn") = True Then
            LocateAndLoadJobRecord = sFileName
        Else
            LocateAndLoadJobRecord = ""
        End If

    End Function

    ''' <summary>
    ''' Writes a shorter line that uses the same first fourteen fields and widths as
    ''' WritePartRecord, so both line types share the same leading layout.
    ''' </summary>
    Public Function WritePartPreviewRecord(psRecordName As String, psMatDescription As String, psXDim As String, psYDim As String, psZDim As String, psQty As String, psRecordDescription As String, psIgnorePanel As String, psBackSide As String, psLabel1 As String, psLabel2 As String, psLabel3 As String, psLabel4 As String, psVarCount As String) As Boolean

        Dim psFileString As String

        psFileString = objCommonSettings.Paddit(psRecordName, 80)
        psFileString = psFileString & objCommonSettings.Paddit(psMatDescription, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psXDim, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psYDim, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psZDim, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psQty, 30)
        psFileString = psFileString & objCommonSettings.Paddit(psRecordDescription, 80)
        psFileString = psFileString & objCommonSettings.Paddit(psIgnorePanel, 2)
        psFileString = psFileString & objCommonSettings.Paddit(psBackSide, 2)
        psFileString = psFileString & objCommonSettings.Paddit(psLabel1, 25)
        psFileString = psFileString & objCommonSettings.Paddit(psLabel2, 25)
        psFileString = psFileString & objCommonSettings.Paddit(psLabel3, 25)
        psFileString = psFileString & objCommonSettings.Paddit(psLabel4, 25)
        psFileString = psFileString & objCommonSettings.Paddit(psVarCount, 4)

        oFile.WriteLine(psFileString)

    End Function

    ''' <summary>
    ''' Must be called before LocateAndLoadJobRecord so that Data refers to the data layer instance
    ''' that will hold the job.
    ''' </summary>
    Public Sub ClassInit(ByRef psData As rcNewDataLayer.clsInterface)

        Data = psData

    End Sub
End Class

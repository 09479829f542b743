' Sample code to use WMI to interrogate the CPU in a machine for 
' it's CPUID.
' Uses the WMI object Win32_Processor to obtain this information.
'
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Module modCPUID
    '
    ' Module level variables to hold information about the current
    ' machine - valid for the lifetime of the application demo.
    '
    Private asCpuPaths() As String
    Private m_objCPUSet As Object
    Private m_objWMINameSpace As Object

    Private sCPUString As String
    Private bCPUStringExists As Boolean
    Private bCorruptValue As Boolean

    ' Desc: Determine if there is a serial number present in the KEY_CURRENT_USER\SOFTWARE\ZalmeVik\NC Polaris
    ' if the key exists then we check to ensure that the serial number is a demo serial number
    ' Returns: True if the key contains a demo serial number, False otherwise
    Public MyGUID As String
    Public MySerial As String

    Public Const DEMOKEYGUID As String = "CLSID\{4C469D8B-D680-4011-98CC-CFD7617BBBE7}"

    ''' <summary>
    ''' True only when the five fixed 1-based positions hold the expected characters, so a serial
    ''' shorter than 28 characters is never a demo serial.
    ''' </summary>
    Public Function IsSerialDemo() As Boolean
        Dim sSerial As String
        sSerial = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\ZalmeVik\NC Polaris", "NCPSerial", "")
        IsSerialDemo = False
        If Mid(sSerial, 4, 1) = "3" Then
            If Mid(sSerial, 8, 1) = "4" Then
                If Mid(sSerial, 12, 1) = "5" Then
                    If Mid(sSerial, 20, 1) = "G" Then
                        If Mid(sSerial, 28, 1) = "W" Then
                            IsSerialDemo = True
                        End If
                    End If
                End If
            End If
        End If
    End Function
    Public Function GetSerialNum() As String
        GetSerialNum = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\ZalmeVik\NC Polaris", "NCPSerial", "")
    End Function
    '
    ' Detect the CPUID. This code will work on multi-processor machines
    ' but may not return unique results across the CPUs
    '
    Public Function DetectCPU() As String
        ' This leaves one empty slot, so the first path found goes to index 0 and each later path
        ' is appended after it.
        ReDim asCpuPaths(0)

        Dim lCount As Long
        Dim m_objCPU As Object
        Dim sCPU As String
        Dim sCPUList As String = ""

        '
        ' Obtain the set of Win32_Processor instances by
        ' using GetObject.
        '
        On Error GoTo NetInfo_err
        ' Any WMI failure jumps to the handler, shows a message box and returns without updating
        ' the module flags.
        m_objWMINameSpace = GetObject("winmgmts:")
        m_objCPUSet = m_objWMINameSpace.InstancesOf("Win32_Processor")

        ' Total the number of processors - just for interest...
        sCPU = (m_objCPUSet.Count & " processor")

        '
        ' Loop through all processors found.
        '
        For Each m_objCPU In m_objCPUSet
            With m_objCPU
                sCPU = .Path_ & ""
                If sCPU <> "" Then
                    '
                    ' Store the path of each processor so its
                    ' ID can be read
                    '
                    lCount = IIf(asCpuPaths(0) = "", 0, UBound(asCpuPaths) + 1)
                    ReDim Preserve asCpuPaths(lCount)
                    asCpuPaths(lCount) = sCPU
                    ' Processor IDs are joined with no separator, so two processors reporting the
                    ' same ID give that ID twice.
                    sCPUList = sCPUList & GetCPUID(lCount)
                End If
            End With
        Next m_objCPU

        'Determines if the returned value contains a CPU Serial string, and update global variables
        If Len(sCPUList) > 0 Then
            bCPUStringExists = True
            sCPUString = sCPUList
        Else
            bCPUStringExists = False
        End If

        DetectCPU = sCPUList
NetInfo_exit:
        m_objCPU = Nothing
        Exit Function

NetInfo_err:
        MsgBox("CPU Information could not be displayed due to the following error: " & Err.Description, , "WMI Demo Failed")
        GoTo NetInfo_exit
    End Function
    '
    ' Returns the GUID stored in the demo registry key
    '
    Public Function GetGUID() As String
        GetGUID = Registry.GetValue("HKEY_CLASSES_ROOT\CLSID\{4C469D8B-D680-4011-98CC-CFD7617BBBE7}", "Value2", "")
    End Function
    '
    ' Returns the processor id for any processors
    ' we've stored in the nElement variable
    '
    Public Function GetCPUID(ByVal nElement As Integer) As String
        Dim m_objCPU As Object
        Dim strcpuID As String

        ' A processor whose ID cannot be read adds nothing to the list instead of stopping
        ' detection.
        On Error Resume Next
        ' DetectCPU must run first, since it fills both the processor set and the stored paths.
        m_objCPU = m_objCPUSet.Item(asCpuPaths(nElement))

        strcpuID = m_objCPU.ProcessorID
        GetCPUID = strcpuID

        m_objCPU = Nothing
    End Function

    Public Function MakeDemoRegEntry(ByVal psGUID As String) As Boolean
        ' This assumes that there is already a key present under {4C469D8B-D680-4011-98CC-CFD7617BBBE7} for Value1 which is the current value
        Registry.SetValue("HKEY_CLASSES_ROOT\CLSID\{4C469D8B-D680-4011-98CC-CFD7617BBBE7}", "Value1", EncryptNumber(0))
        Registry.SetValue("HKEY_CLASSES_ROOT\CLSID\{4C469D8B-D680-4011-98CC-CFD7617BBBE7}", "Value2", psGUID)
    End Function


    ''' <summary>
    ''' Increases the value of the counter in KEY_CLASSES_ROOT.  current demo is set to 5 iterations
    ''' </summary>
    ''' <returns>Boolean.  True if the program ran or False if it is done.</returns>
    Public Function IncrementNumber() As Boolean
        Dim sValue As String
        On Error GoTo ExitFunction
        Dim iValue As Integer
        sValue = Registry.ClassesRoot.GetValue("CLSID\{4C469D8B-D680-4011-98CC-CFD7617BBBE7}\Value1", "I")
        ' The table maps both ways, so one call decodes and another encodes; for example, "G"
        ' decodes to 4, becomes 5 and is stored as "A".
        sValue = EncryptNumber(sValue)
        iValue = CInt(sValue)
        ' At 5 the counter is left unchanged and False is returned, so from zero five calls
        ' succeed and the sixth fails.
        If iValue < 5 Then
            iValue += 1
            sValue = CStr(iValue)
            sValue = EncryptNumber(sValue)
            Registry.ClassesRoot.SetValue("CLSID\{4C469D8B-D680-4011-98CC-CFD7617BBBE7}\Value1", sValue)
            IncrementNumber = True
        Else
            IncrementNumber = False
        End If
        Exit Function
' An unreadable stored value makes CInt fail, which lands here and counts as no runs left.
ExitFunction:
        IncrementNumber = False
    End Function

    Public Function EncryptNumber(ByVal psString As Object) As String
        Dim iIndex As Integer
        Dim iLong As Integer
        iLong = Len(psString)
        For iIndex = 1 To iLong
            EncryptNumber += ConvertData(Mid$(psString, iIndex, 1))
        Next iIndex

    End Function

    ''' <summary>
    ''' Characters outside the table return Nothing and are dropped from the result.
    ''' </summary>
    Private Function ConvertData(ByVal psValue As String) As String
        Select Case UCase$(psValue)
            Case "M"
                ConvertData = "1"
            Case "Y"
                ConvertData = "2"
            Case "T"
                ConvertData = "3"
            Case "G"
                ConvertData = "4"
            Case "A"
                ConvertData = "5"
            Case "W"
                ConvertData = "6"
            Case "L"
                ConvertData = "7"
            Case "P"
                ConvertData = "8"
            Case "Q"
                ConvertData = "9"
            Case "I"
                ConvertData = "0"
            Case "1"
                ConvertData = "M"
            Case "2"
                ConvertData = "Y"
            Case "3"
                ConvertData = "T"
            Case "4"
                ConvertData = "G"
            Case "5"
                ConvertData = "A"
            Case "6"
                ConvertData = "W"
            Case "7"
                ConvertData = "L"
            Case "8"
                ConvertData = "P"
            Case "9"
                ConvertData = "Q"
            Case "0"
                ConvertData = "I"
        End Select
    End Function

End Module

Module modCPUID
    '***************************************************************************
    '   CPU Detection
    '**************************************************************************
    'Purpose:   Provide functions for detecting CPU information and managing
    '           the demo registry entries.
    'how? Uses WMI for CPU detection.
    'Contents:  DetectCPU()

    'Variables for managing CPU-ID retrieval.
    Private asCpuPaths() As String
    Private m_objCPUSet As Object
    'WMI Name space.
    Private m_objWMINameSpace As Object


    '**********************************************************
    '   CPU Detection
    '**********************************************************
    Private sCPUString As String
    Private bCPUStringExists As Boolean
    Private bCorruptValue As Boolean
    Public MyGUID As String
    Public MySerial As String
    Public Const DEMOKEYGUID As String = "CLSID\{4C469D8B-D680-4011-98CC-CFD7617BBBE7}"

    Public Function IsSerialDemo() As Boolean
        Dim bRet As Boolean
        Dim strSerial As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\NC Fenmebex\NC Polaris", "NCPSerial", ""))

        bRet = False
        ' The copy counts as a demo only when all five fixed positions match. A missing or shorter
        ' serial gives empty characters there and returns False.
        If Mid(strSerial, 4, 1) = "3" Then
            If Mid(strSerial, 8, 1) = "4" Then
                If Mid(strSerial, 12, 1) = "5" Then
                    If Mid(strSerial, 20, 1) = "G" Then
                        If Mid(strSerial, 28, 1) = "W" Then bRet = True
                    End If
                End If
            End If
        End If
        IsSerialDemo = bRet
    End Function

    Public Function GetSerialNum() As String
        Dim strSerial As String

        strSerial = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\NC Fenmebex\NC Polaris", "NCPSerial", ""))

        GetSerialNum = strSerial
    End Function

    Public Function DetectCPU() As String
        'Purpose: Using WMI, detects and iterates through Win2000 CPU objects to determine # CPUs and extracts CPUID for each machine.
        'How? Determines # of CPUs, as it iterates through list of NE, determines ID.
        'Variables: szTMP= Temporary String holder. lNumCPU: Number of CPUs.
        '           szDescription =  CPU description.
        'Outputs: msg = formatted string (CStr) version of CPUID
        Dim msg As String
        Dim szTMP As String
        Dim lNumCPU As Long
        Dim objSWBemObj As Object
        Dim szDescription As String
        ReDim asCpuPaths(0)
        msg = ""
        ' Any WMI failure shows a message box and returns without the processor IDs.
        On Error GoTo DetectCPU_Err
        m_objWMINameSpace = GetObject("winmgmts:")
        m_objCPUSet = m_objWMINameSpace.InstancesOf("Win32_Processor")
        szDescription = m_objCPUSet.Count & " processor"
        For Each objSWBemObj In m_objCPUSet
            szTMP = objSWBemObj.Path_ & ""
            If szTMP <> "" Then
                ' The first path goes into slot 0, which ReDim left empty, and later paths are
                ' appended after the last slot. With two processors the paths land in slots 0 and
                ' 1.
                lNumCPU = IIf(asCpuPaths(0) = "", 0, UBound(asCpuPaths) + 1)
                ReDim Preserve asCpuPaths(lNumCPU)
                asCpuPaths(lNumCPU) = szTMP
                ' The processor IDs are joined with no separator, so the caller gets a single
                ' string for all CPUs.
                msg = msg & GetCPUID(lNumCPU)
            End If
        Next
        ' The cached string is only replaced when at least one processor ID was found.
        If Len(msg) > 0 Then
            bCPUStringExists = True
            sCPUString = msg
        Else : bCPUStringExists = False
        End If
        DetectCPU = msg
DetectCPU_End:
        objSWBemObj = Nothing
        Exit Function
DetectCPU_Err:
        MsgBox("CPU Information could not be displayed due to the following error: " & Err.Description, MsgBoxStyle.OkOnly, "WMI Demo Failed")
        GoTo DetectCPU_End
    End Function
    Public Function GetGUID() As String
        Dim sRet As String
        sRet = CStr(Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\" & DEMOKEYGUID, "Value2", ""))
        GetGUID = sRet
    End Function
    Public Function GetCPUID(ByVal nElement As Integer) As String
        'Purpose: To detect the CPUID String.
        'how? CPUID is extracted from the WMI engine.
        'outputs: String representation of the CPUID
        On Error Resume Next
        Dim tmp As String
        Dim objCPUObj As Object
        objCPUObj = m_objCPUSet.Item(asCpuPaths(nElement))
        tmp = objCPUObj.Properties_.Item("ProcessorID").Value
        GetCPUID = tmp
    End Function

    Public Function MakeDemoRegEntry(ByVal psGUID As String) As Boolean
        ' Purpose: Set up 2 registry entries: Code, GUID
        Microsoft.Win32.Registry.SetValue("HKEY_CLASSES_ROOT\" & DEMOKEYGUID, "Value1", EncryptNumber(0))
        Microsoft.Win32.Registry.SetValue("HKEY_CLASSES_ROOT\" & DEMOKEYGUID, "Value2", psGUID)
    End Function
    Public Function IncrementNumber() As Boolean
        Dim tmp As String
        Dim lTmp As Integer
        On Error GoTo IncrementNumber_Err
        ' A missing value defaults to "I", which decodes to 0.
        tmp = Microsoft.Win32.Registry.ClassesRoot.GetValue(DEMOKEYGUID & "\Value1", "I")
        tmp = EncryptNumber(tmp)
        ' A stored value that doesn't decode to digits raises here and ends in the handler, which
        ' returns False.
        lTmp = CInt(tmp)
        ' The counter stops at 5. For example, a stored "Y" decodes to 2, becomes 3 and is saved
        ' back as "T".
        If lTmp < 5 Then
            lTmp = lTmp + 1
            tmp = CStr(lTmp)
            tmp = EncryptNumber(tmp)
            Microsoft.Win32.Registry.ClassesRoot.SetValue(DEMOKEYGUID & "\Value1", tmp)
            Return True
        Else : Return False
        End If
        Exit Function
IncrementNumber_Err:

    End Function

    Public Function EncryptNumber(ByVal psString As Object) As String
        'Swap digits and letters of the Code value in Registry (the mapping is its own inverse)
        Dim i As Integer
        Dim tmp As String
        ' Each character is mapped on its own, so 10 encodes to "MI" and decodes back the same
        ' way.
        For i = 1 To Len(psString)
            tmp = tmp & ConvertData(Mid$(CStr(psString), i, 1))
        Next i
        EncryptNumber = tmp
    End Function
    Private Function ConvertData(ByVal psValue As String) As String
        Dim tmp As String
        ' Matching ignores case. A character outside the table maps to an empty string and is
        ' dropped.
        Select Case UCase$(psValue)
            Case Is = "M"
                tmp = "1"
            Case Is = "Y"
                tmp = "2"
            Case Is = "T"
                tmp = "3"
            Case Is = "G"
                tmp = "4"
            Case Is = "A"
                tmp = "5"
            Case Is = "W"
                tmp = "6"
            Case Is = "L"
                tmp = "7"
            Case Is = "P"
                tmp = "8"
            Case Is = "Q"
                tmp = "9"
            Case Is = "I"
                tmp = "0"
            Case Is = "1"
                tmp = "M"
            Case Is = "2"
                tmp = "Y"
            Case Is = "3"
                tmp = "T"
            Case Is = "4"
                tmp = "G"
            Case Is = "5"
                tmp = "A"
            Case Is = "6"
                tmp = "W"
            Case Is = "7"
                tmp = "L"
            Case Is = "8"
                tmp = "P"
            Case Is = "9"
                tmp = "Q"
            Case Is = "0"
                tmp = "I"
        End Select
        ConvertData = tmp
    End Function

End Module

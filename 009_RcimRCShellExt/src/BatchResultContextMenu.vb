' Adds a shell context-menu command for selected .scn, .xls and drawing files and, when it is
' chosen, turns the selection into a job that an external runner program processes. The shell
' calls Initialize first, which keeps the selection's CF_HDROP handle in m_hDrop. QueryContextMenu
' then counts the files and inserts one item and a separator. InvokeCommand reads the paths back
' from that same handle. A single spreadsheet goes straight to the runner; any other selection
' becomes a new job, its parts are added through AddParts, GenNameKey and AddTaggedVars, the
' records are saved, and the runner is started with the job GUID. RegisterServer and
' UnregisterServer add and remove the registry keys that link file types to this handler's GUID.
Imports System.Text
Imports System.Runtime.InteropServices
Imports IDataObject = System.Runtime.InteropServices.ComTypes.IDataObject
Imports FORMATETC = System.Runtime.InteropServices.ComTypes.FORMATETC
Imports STGMEDIUM = System.Runtime.InteropServices.ComTypes.STGMEDIUM
Imports DVASPECT = System.Runtime.InteropServices.ComTypes.DVASPECT
Imports TYMED = System.Runtime.InteropServices.ComTypes.TYMED

<Guid("3EEB570D-9E11-4812-823C-E97417DDC30A")> _
Public Class BatchResultContextMenu
    Implements IShellExtInit, IContextMenu
    ''' <summary>
    ''' RegisterServer writes this value into the handler keys, so it must match the Guid attribute
    ''' on the class or the shell will look for a different COM class.
    ''' </summary>
    Protected Const guid As String = ("{3EEB570D-9E11-4812-823C-E97417DDC30A}")

    Protected m_fileName As String
    ''' <summary>
    ''' Set by Initialize and read by QueryContextMenu and InvokeCommand through DragQueryFile. It
    ''' stays zero, or keeps its earlier handle, when Initialize gets no data object.
    ''' </summary>
    Protected m_hDrop As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Set only inside QueryContextMenu's flag check, so InvokeCommand's loop and its
    ''' one-spreadsheet rule rely on that method having run first.
    ''' </summary>
    Protected m_nFilesSelected As UInt32
    ''' <summary>
    ''' Data and Utilities are created in InvokeCommand, and AddParts, GenNameKey and AddTaggedVars
    ''' read them, so those methods fail with a null reference if they are called before
    ''' InvokeCommand.
    ''' </summary>
    Dim Data As alraLio.clsData
    Dim Utilities As rcMiscFunctions.clsUtility
    Dim Version As rcVersion.clsVersionInfo
    ''' <summary>
    ''' Holds the GUID of the part AddParts is currently adding, which is also passed on to
    ''' AddTaggedVars.
    ''' </summary>
    Dim strPartGUID As String

#Region "IContextMenu Interface"
    Public Function QueryContextMenu(hMenu As UInt32, iMenu As UInt32, idCmdFirst As Integer, idCmdLast As Integer,
                               uFlags As UInt32) As Integer Implements IContextMenu.QueryContextMenu

        Dim idCmd As Integer = idCmdFirst

        ' The low four bits are the shell's CMF_DEFAULTONLY, CMF_VERBSONLY, CMF_EXPLORE and
        ' CMF_NOVERBS flags. The item is added when none of them is set, or when CMF_EXPLORE (4)
        ' is set. For example, uFlags 1 adds nothing and returns 0, while uFlags 4 adds the item.
        If (uFlags And 15) = 0 Or ((uFlags And 4) <> 0) Then


            ' Passing 0xFFFFFFFF as the file index makes DragQueryFile return the number of files
            ' in the drop handle instead of copying a name.
            m_nFilesSelected = Helpers.DragQueryFile(m_hDrop, UInt32.MaxValue, Nothing, 0)

            Dim mii As New MENUITEMINFO()

            ' 48 is the cbSize value given for the MENUITEMINFO struct. fMask 19 is MIIM_STATE (1)
            ' plus MIIM_ID (2) plus MIIM_TYPE (16), so the state, ID and text set below are all
            ' used.
            mii.cbSize = 48
            mii.fMask = 19
            ' The item takes idCmdFirst, so the shell reports it to InvokeCommand as verb offset
            ' 0.
            mii.wID = idCmd
            idCmd += 1
            mii.fType = 0
            mii.dwTypeData = "Cut with Router-SELTEVIA Automation Suite"
            mii.fState = 0
            ' The third argument 1 is fByPosition, so iMenu is treated as a position in the menu
            ' and not as a command ID.
            Helpers.InsertMenuItem(CInt(hMenu), CInt(iMenu), 1, mii)

            Dim sep As New MENUITEMINFO
            sep.cbSize = 48
            ' MIIM_TYPE only, with fType 2048 (MFT_SEPARATOR). The separator has no command ID,
            ' which is why idCmd is not advanced for it.
            sep.fMask = 16
            sep.fType = 2048
            Helpers.InsertMenuItem(CInt(hMenu), CInt(iMenu + 1), 1, sep)

        End If


        ' The count of command IDs used, measured from idCmdFirst.
        Return idCmd - idCmdFirst
    End Function

    ''' <summary>
    ''' Only uFlags values 0 and 1 are matched; any other value falls through and does nothing.
    ''' </summary>
    Public Sub GetCommandString(idCmd As Integer, uFlags As UInt32, pwReserved As Integer, commandString As StringBuilder, cchMax As Integer) Implements IContextMenu.GetCommandString
        Select Case uFlags
            Case 0
                commandString = New StringBuilder("...")
                Exit Select

            Case 1
                commandString = New StringBuilder("...")
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Runs the menu command. It first checks for a running process that blocks the feature, then
    ''' handles either the one-spreadsheet path or the job-building path. Any exception in the outer
    ''' block is shown in a message box.
    ''' </summary>
    Public Sub InvokeCommand(pici As IntPtr) Implements IContextMenu.InvokeCommand
        Try
            Dim ici As INVOKECOMMANDINFO
            'Try to cast the memory as a struct, but allow for the possibility that
            'we are passing something else - in this case strings and not a struct
            Dim objType As Type = Type.GetType("ShellExt.INVOKECOMMANDINFO")
            Try
                ' If marshalling throws, the error is swallowed and ici keeps whatever value it
                ' had before, so execution still reaches the verb check.
                ici = DirectCast(System.Runtime.InteropServices.Marshal.PtrToStructure(pici, objType), INVOKECOMMANDINFO)
            Catch ex As Exception

            End Try


            ' Verb 0 is the offset of the single item inserted by QueryContextMenu.
            If ici.verb = 0 Then

                Dim fileName As New StringBuilder(1024)
                Dim prc As Process
                Dim prclist As Process()
                Dim bCancel As Boolean

                '--checks if AutoCAD is open. Shell extension does not work
                '--if the application is open
                prclist = Process.GetProcesses
                For Each prc In prclist
                    ' Only language id 1 shows the message and sets bCancel. Ids 2 and 3, and any
                    ' other id, jump to exitTag with bCancel still False, so the command
                    ' continues.
                    If prc.ProcessName = "acad" Then
                        Select Case GetLanguageId()
                            Case 1
                                System.Windows.Forms.MessageBox.Show("The Right-Click feature of Router-SELTEVIA Automation is not available when Router-SELTEVIA Automation or AutoCAD are already open.", "Router-SELTEVIA Automation", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                                bCancel = True
                                GoTo exitTag
                            Case 2
                                GoTo exitTag
                            Case 3
                                GoTo exitTag
                            Case Else
                                GoTo exitTag
                        End Select
                    End If
                Next

exitTag:
                If Not bCancel Then
                    Utilities = New rcMiscFunctions.clsUtility
                    Version = New rcVersion.clsVersionInfo

                    ' Only the first selected file (index 0) decides whether the spreadsheet path
                    ' is taken.
                    Helpers.DragQueryFile(m_hDrop, 0, fileName, fileName.Capacity + 1)
                    m_fileName = fileName.ToString()
                    If Utilities.GetPartType(m_fileName.ToUpper) = "XLS" Then
                        ' A spreadsheet that is the first of several selected files stops the
                        ' whole command here, without building a job.
                        If m_nFilesSelected > 1 Then
                            System.Windows.Forms.MessageBox.Show("Only 1 Excel file can be cut at a time.", "Router-SELTEVIA Automation", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                            Exit Sub
                        End If

                        ' Launches the runner found under the install location read from HKCU,
                        ' passing the spreadsheet path in quotes so that spaces in it survive.
                        System.Diagnostics.Process.Start(CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\NC Fenmebex\NC Polaris", "NCPLocation", "") & "\Automation\Automation_RunJob.exe"), """" & m_fileName & """")
                        Exit Sub
                    End If

                    Dim frmSplash As New frmSplashScreen
                    frmSplash.sVersion = ""
                    frmSplash.Show()
                    frmSplash.Refresh()
                    ' The Finally block closes the splash form even if building the job throws.
                    Try

                    Data = New alraLio.clsData

                    Dim strReturn As String = Data.AddJob("", True)
                    Dim arrStr As String() = Split(strReturn, "|")
                    ' AddJob's return value is split on "|", and the new job's GUID is taken from
                    ' the second field. Index 1 throws if the result contains no "|".
                    Dim strJobGUID As String = arrStr(1)
                    ' Filtering the view to the new job makes dvJobRecords(0) that job. AddParts
                    ' and GenNameKey read all their job defaults from row 0.
                    Data.dvJobRecords.RowFilter = "JobGUID = '" & strJobGUID & "'"

                    '--Cycle through array of selected parts
                    For i As Integer = 0 To CInt(m_nFilesSelected - 1)
                        '--gets path of part
                        Helpers.DragQueryFile(m_hDrop, CType(i, UInt32), fileName, fileName.Capacity + 1)
                        m_fileName = fileName.ToString()

                        '--calls function to add the part to the job
                        AddParts(i + 1, m_fileName)
                    Next

                    ' Saving happens only after every part has been added. The runner is then
                    ' started with the GUID of a job that is already saved.
                    Data.SaveJobRecords()
                    Data.SavePartRecords()
                    Data.SaveTagVars(False)

                    Try
                        System.Diagnostics.Process.Start(CStr(Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\NC Fenmebex\NC Polaris", "NCPLocation", "") & "\Automation\Automation_RunJob.exe"), strJobGUID)
                    Catch exErr As Exception
                        ' Used only when starting the runner from the registry location throws.
                        System.Diagnostics.Process.Start("C:\Router-SELTEVIA Automation Suite\Automation_RunJob.exe", strJobGUID)
                    End Try

                    Finally
                        frmSplash.Close()
                    End Try

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one file as a part of the job in dvJobRecords(0). It works on the row AddPart appends,
    ''' taken as the last row of dvPartRecords, and any error is shown and swallowed so the caller's
    ''' loop keeps going.
    ''' </summary>
    Private Sub AddParts(ByVal intPartNum As Integer, ByVal strPartPath As String)
        Dim strNewName As String
        Dim blnGroupCopy As Boolean
        Dim MatDesc As String
        Dim intPartRecordIndex As Integer
        Dim strJobName As String
        Dim strNestCode As String

        Try
            strPartGUID = Utilities.ReturnGUID()
            ' Looks for the job's default material by description.
            Data.dvMaterials.RowFilter = "MatDesc = '" & Data.dvJobRecords(0)("DefaultMaterial") & "'"
            If Data.dvMaterials.Count > 0 Then
                MatDesc = CStr(Data.dvMaterials(0).Item("MatDesc"))
                Data.dvMaterials.RowFilter = ""
            Else
                Data.dvMaterials.RowFilter = ""
                MatDesc = CStr(Data.dvMaterials(0).Item("MatDesc"))
            End If
            ' The first flag that is true decides the code: NestPart gives "0", CodeAsSinglePart
            ' "2", NestAndCodeSinglePart "4", and no flag gives "1".
            If Data.dvJobRecords(0)("NestPart") Then
                strNestCode = "0"
            ElseIf Data.dvJobRecords(0)("CodeAsSinglePart") Then
                strNestCode = "2"
            ElseIf Data.dvJobRecords(0)("NestAndCodeSinglePart") Then
                strNestCode = "4"
            Else
                strNestCode = "1"
            End If

            Data.AddPart(strPartGUID, Data.dvJobRecords(0).Item("JobGUID"), strPartPath, MatDesc, Data.ReturnMaterialId(MatDesc), "", "", "", Data.dvJobRecords(0).Item("DefaultQty"), "", False, strNestCode, "", "", "", "", "", "", "", "", "", "", "", "", "", Data.dvJobRecords(0).Item("ShapeDone"), 0, Utilities.GetPartType(strPartPath), False, "", Data.dvJobRecords(0).Item("DOITFile"), Data.dvJobRecords(0).Item("DOITFile"), Data.dvJobRecords(0).Item("PrimaryDrawing"), Data.dvJobRecords(0).Item("SecondaryDrawing"), Data.dvJobRecords(0).Item("PrimaryPost"), Data.dvJobRecords(0).Item("SecondaryPost"), False, 0, intPartNum, intPartNum, "", "", "", False, False, False, True, Data.dvJobRecords(0).Item("StartPointLong"), False, "", True, True, True, True, True, True, "Same as Material", Data.dvJobRecords(0).Item("DefaultFillerQty"), False, "0")
            ' The name used below is the stored part name with its folder and extension removed.
            strNewName = Utilities.GetPartNameFromPath(Data.dvPartRecords(Data.dvPartRecords.Count - 1).Item("PARTNAME"))
            strNewName = Utilities.StripExtension(strNewName)
            blnGroupCopy = False
            strJobName = CStr(Data.dvJobRecords(0).Item("JobName"))
            intPartRecordIndex = Data.dvPartRecords.Count - 1
            '--generate new part names
            Data.dvPartRecords(intPartRecordIndex).Item("PassedPartName") = Utilities.GenPartName(strNewName, Data.dvPartRecords(intPartRecordIndex).Item("PARTNUM"), Data.ReturnMaterialCode(Data.dvPartRecords(intPartRecordIndex).Item("PartMaterial")), Data.dvPartRecords(intPartRecordIndex).Item("XDIM"), Data.dvPartRecords(intPartRecordIndex).Item("YDIM"), Data.dvPartRecords(intPartRecordIndex).Item("ZDIM"), Data.dvPartRecords(intPartRecordIndex).Item("Qty"), GenNameKey(), Data.dvJobRecords(0).Item("Delimiter2"), Data.dvJobRecords(0).Item("Delimiter3"), Data.dvJobRecords(0).Item("Delimiter4"), Data.dvJobRecords(0).Item("Delimiter5"), strJobName, blnGroupCopy, Data.dvPartRecords(intPartRecordIndex).Item("LabelInfo1"), Data.dvPartRecords(intPartRecordIndex).Item("LabelInfo2"), Data.dvPartRecords(intPartRecordIndex).Item("LabelInfo3"), Data.dvPartRecords(intPartRecordIndex).Item("LabelInfo4"))

            ' PassedPartName has already been built at this point, so dimensions that
            ' AddTaggedVars later reads from a PANEL row do not change it.
            AddTaggedVars(strPartPath, strPartGUID)

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a key by joining the job's NameSpace1 to NameSpace5 fields. Fields 2 to 5 get a
    ''' leading "0" when their trimmed text is one character long, and field 1 is never padded. For
    ''' example "A", "5", "12", "3" gives "A" &amp; "05" &amp; "12" &amp; "03" plus field 5.
    ''' </summary>
    Private Function GenNameKey()
        Dim strKey1 As String = CStr(Data.dvJobRecords(0).Item("NameSpace1"))
        Dim strKey2 As String
        Dim strKey3 As String
        Dim strKey4 As String
        Dim strKey5 As String

        If Trim(CStr(Data.dvJobRecords(0).Item("NameSpace2"))).Length = 1 Then
            strKey2 = "0" & Data.dvJobRecords(0).Item("NameSpace2")
        Else
            strKey2 = Data.dvJobRecords(0).Item("NameSpace2")
        End If

        If Trim(CStr(Data.dvJobRecords(0).Item("NameSpace3"))).Length = 1 Then
            strKey3 = "0" & Data.dvJobRecords(0).Item("NameSpace3")
        Else
            strKey3 = Data.dvJobRecords(0).Item("NameSpace3")
        End If

        If Trim(CStr(Data.dvJobRecords(0).Item("NameSpace4"))).Length = 1 Then
            strKey4 = "0" & Data.dvJobRecords(0).Item("NameSpace4")
        Else
            strKey4 = Data.dvJobRecords(0).Item("NameSpace4")
        End If

        If Trim(CStr(Data.dvJobRecords(0).Item("NameSpace5"))).Length = 1 Then
            strKey5 = "0" & Data.dvJobRecords(0).Item("NameSpace5")
        Else
            strKey5 = Data.dvJobRecords(0).Item("NameSpace5")
        End If

        Return (strKey1 & strKey2 & strKey3 & strKey4 & strKey5)
    End Function

    ''' <summary>
    ''' For .scn parts, reads the macro file and copies its data onto the most recently added part
    ''' row. Any other part type leaves the records unchanged.
    ''' </summary>
    Public Sub AddTaggedVars(pstrPartPath As String, pstrPartGUID As String)
        Dim strVarPartGUID As String
        Dim cmMacros As New clsMacroFunctions
        Dim intCounter As Integer = 0

        If Utilities.GetPartType(pstrPartPath) = "SCN" Then
            With cmMacros
                cmMacros.read_a_macro_from_file(pstrPartPath)
                ' The loop reads SCNs(intCounter + 1) while intCounter is less than Count - 1, so
                ' it visits indices 1 through Count - 1. With a Count of 4, it reads 1, 2 and 3.
                Do Until intCounter >= .SCNs.Count - 1
                    ' Each PANEL row overwrites X, Y and Z, so the last PANEL row in the file
                    ' wins. Z comes from Field19, not Field18.
                    If .SCNs(intCounter + 1).Field1 = "PANEL" Then
                        Data.dvPartRecords(Data.dvPartRecords.Count - 1).Item("XDim") = .SCNs(intCounter + 1).Field16
                        Data.dvPartRecords(Data.dvPartRecords.Count - 1).Item("YDim") = .SCNs(intCounter + 1).Field17
                        Data.dvPartRecords(Data.dvPartRecords.Count - 1).Item("ZDim") = .SCNs(intCounter + 1).Field19
                    End If
                    ' Every TAGGED row adds a separate tagged variable with its own new GUID,
                    ' linked to the part GUID. Field2, Field4 and Field3 are passed in that order.
                    If Utilities.AllTrim(.SCNs(intCounter + 1).Field5, True) = "TAGGED" Then
                        strVarPartGUID = Utilities.ReturnGUID()
                        Data.AddTaggedVar(strVarPartGUID, pstrPartGUID, .SCNs(intCounter + 1).Field2, .SCNs(intCounter + 1).Field4, .SCNs(intCounter + 1).Field3)
                    End If
                    intCounter += 1
                Loop
            End With
        End If

        cmMacros = Nothing

    End Sub

#End Region

    ''' <summary>
    ''' The shell calls this before QueryContextMenu. It asks the data object for the selection as
    ''' CF_HDROP in global memory and keeps the resulting HGLOBAL, which the DragQueryFile calls
    ''' read later.
    ''' </summary>
    Public Function Initialize(pidlFolder As IntPtr, lpdobj As IntPtr, hKeyProgID As UInt32) As Integer Implements IShellExtInit.Initialize
        Try
            If lpdobj <> IntPtr.Zero Then
                Dim dataObject As IDataObject = DirectCast(System.Runtime.InteropServices.Marshal.GetObjectForIUnknown(lpdobj), IDataObject)
                Dim format As New FORMATETC()

                format.cfFormat = CType(CLIPFORMAT.CF_HDROP, Short)
                format.ptd = 0
                format.dwAspect = DVASPECT.DVASPECT_CONTENT
                ' lindex -1 requests the whole data object rather than one part of it.
                format.lindex = -1
                format.tymed = TYMED.TYMED_HGLOBAL

                Dim medium As New STGMEDIUM()

                dataObject.GetData(format, medium)

                m_hDrop = medium.unionmember
            End If
        Catch ex As Exception
            Return Marshal.GetHRForException(ex)
        End Try

        ' Returns 0 on success. If GetData fails, the error code is returned instead.
        Return 0
    End Function

    ''' <summary>
    ''' Runs when the assembly is registered for COM. Under HKEY_CLASSES_ROOT it writes this class's
    ''' GUID as the default value of a shellex\ContextMenuHandlers key for .scn, for .xls, and for
    ''' each spreadsheet and drawing ProgID that exists.
    ''' </summary>
    <ComRegisterFunction()> _
    Public Shared Sub RegisterServer(str1 As String)
        Try
            Dim shellExtKey As Microsoft.Win32.RegistryKey
            Dim rootKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot
            shellExtKey = rootKey.CreateSubKey(".scn\\shellex\\ContextMenuHandlers\\scn")
            shellExtKey.SetValue("", guid)
            shellExtKey.Close()
            rootKey = Microsoft.Win32.Registry.ClassesRoot
            shellExtKey = rootKey.CreateSubKey(".xls\\shellex\\ContextMenuHandlers\\xls")
            shellExtKey.SetValue("", guid)
            shellExtKey.Close()

            ' GetValue returns Nothing only when the key itself is missing. If the key exists but
            ' has no default value, it returns "BLAH". The test therefore checks that the ProgID
            ' key exists.
            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\Excel.Sheet", "", "BLAH") IsNot Nothing Then
                shellExtKey = rootKey.CreateSubKey("Excel.Sheet\\shellex\\ContextMenuHandlers\\xls")
                shellExtKey.SetValue("", guid)
            End If

            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\Excel.Sheet.12", "", "BLAH") IsNot Nothing Then
                shellExtKey = rootKey.CreateSubKey("Excel.Sheet.12\\shellex\\ContextMenuHandlers\\xls")
                shellExtKey.SetValue("", guid)
            End If

            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\Excel.Sheet.5", "", "BLAH") IsNot Nothing Then
                shellExtKey = rootKey.CreateSubKey("Excel.Sheet.5\\shellex\\ContextMenuHandlers\\xls")
                shellExtKey.SetValue("", guid)
            End If

            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\Excel.Sheet.8", "", "BLAH") IsNot Nothing Then
                shellExtKey = rootKey.CreateSubKey("Excel.Sheet.8\\shellex\\ContextMenuHandlers\\xls")
                shellExtKey.SetValue("", guid)
            End If

            rootKey = Microsoft.Win32.Registry.ClassesRoot
            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\AutoCAD.Drawing.16", "", "BLAH") IsNot Nothing Then
                shellExtKey = rootKey.CreateSubKey("AutoCAD.Drawing.16\\shellex\\ContextMenuHandlers\\dwg")
                shellExtKey.SetValue("", guid)
            End If

            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\AutoCAD.Drawing.17", "", "BLAH") IsNot Nothing Then
                shellExtKey = rootKey.CreateSubKey("AutoCAD.Drawing.17\\shellex\\ContextMenuHandlers\\dwg")
                shellExtKey.SetValue("", guid)
            End If
            ' This closes only the key opened last. If neither drawing ProgID exists, it closes
            ' the key left over from the spreadsheet section.
            shellExtKey.Close()

            rootKey = Microsoft.Win32.Registry.ClassesRoot
            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\AutoCADDrawingInterchange.16", "", "BLAH") IsNot Nothing Then
                shellExtKey = rootKey.CreateSubKey("AutoCADDrawingInterchange.16\\shellex\\ContextMenuHandlers\\dxf")
                shellExtKey.SetValue("", guid)
            End If

            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\AutoCADDrawingInterchange.17", "", "BLAH") IsNot Nothing Then
                shellExtKey = rootKey.CreateSubKey("AutoCADDrawingInterchange.17\\shellex\\ContextMenuHandlers\\dxf")
                shellExtKey.SetValue("", guid)
            End If
            shellExtKey.Close()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the assembly is unregistered for COM. It removes only the leaf handler keys
    ''' created by RegisterServer, with the same existence checks, and any error is discarded
    ''' without a message.
    ''' </summary>
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterServer(str1 As String)
        Try
            Dim shellExtKey As Microsoft.Win32.RegistryKey
            shellExtKey = Microsoft.Win32.Registry.ClassesRoot
            ' An absent key is skipped, so the removals after it still run.
            shellExtKey.DeleteSubKey(".scn\\shellex\\ContextMenuHandlers\\scn", False)
            shellExtKey = Microsoft.Win32.Registry.ClassesRoot
            shellExtKey.DeleteSubKey(".xls\\shellex\\ContextMenuHandlers\\xls", False)

            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\Excel.Sheet", "", "BLAH") IsNot Nothing Then
                shellExtKey.DeleteSubKey("Excel.Sheet\\shellex\\ContextMenuHandlers\\xls", False)
            End If

            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\Excel.Sheet.12", "", "BLAH") IsNot Nothing Then
                shellExtKey.DeleteSubKey("Excel.Sheet.12\\shellex\\ContextMenuHandlers\\xls", False)
            End If

            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\Excel.Sheet.5", "", "BLAH") IsNot Nothing Then
                shellExtKey.DeleteSubKey("Excel.Sheet.5\\shellex\\ContextMenuHandlers\\xls", False)
            End If

            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\Excel.Sheet.8", "", "BLAH") IsNot Nothing Then
                shellExtKey.DeleteSubKey("Excel.Sheet.8\\shellex\\ContextMenuHandlers\\xls", False)
            End If

            shellExtKey = Microsoft.Win32.Registry.ClassesRoot
            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\AutoCAD.Drawing.16", "", "BLAH") IsNot Nothing Then
                shellExtKey.DeleteSubKey("AutoCAD.Drawing.16\\shellex\\ContextMenuHandlers\\dwg", False)
            End If

            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\AutoCAD.Drawing.17", "", "BLAH") IsNot Nothing Then
                shellExtKey.DeleteSubKey("AutoCAD.Drawing.17\\shellex\\ContextMenuHandlers\\dwg", False)
            End If

            shellExtKey = Microsoft.Win32.Registry.ClassesRoot
            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\AutoCADDrawingInterchange.16", "", "BLAH") IsNot Nothing Then
                shellExtKey.DeleteSubKey("AutoCADDrawingInterchange.16\\shellex\\ContextMenuHandlers\\dxf", False)
            End If

            If Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\AutoCADDrawingInterchange.17", "", "BLAH") IsNot Nothing Then
                shellExtKey.DeleteSubKey("AutoCADDrawingInterchange.17\\shellex\\ContextMenuHandlers\\dxf", False)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Maps the OS install UI culture, not the current user's culture, to a language id. Any
    ''' culture not listed, for example "de-DE", gives 1, the same as "en-US".
    ''' </summary>
    Public Function GetLanguageId() As Integer
        Dim strLanguage As String

        strLanguage = System.Globalization.CultureInfo.InstalledUICulture.Name
        Select Case strLanguage
            Case "en-US"
                Return 1
            Case "zh-CN"
                Return 2
            Case "es-MX"
                Return 3
            Case Else
                Return 1
        End Select

    End Function
End Class

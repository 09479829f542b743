' Select File in the comma-delimited wizard, the file picked in its dialog by the full name the
' platform's dialog gives (under Mono a Unix path); the second test opens the wizard from the main
' window's Import Wizards menu behind the licence gate and imports the picked file.
Imports System.IO
Imports Microsoft.Win32
Imports Xunit

<Collection("sql")>
Public Class FilePickTests
    ''' <summary>
    ''' The value PathsLastSelectedCommaPath under this key is read before each test, blanked for
    ''' the run and written back in Finally, so a test leaves the remembered folder as it found it.
    ''' </summary>
    Private Const Key As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA"

    ''' <summary>
    ''' Taking SqlFixture ties the class to the shared fixture of the "sql" collection; xUnit runs
    ''' classes of one collection one after another, not in parallel.
    ''' </summary>
    Public Sub New(fx As SqlFixture)
    End Sub

    ''' <summary>
    ''' Flattens the control tree depth first: each child is followed by all of its descendants, so
    ''' controls nested in panels or other containers of a form are found as well.
    ''' </summary>
    Private Shared Function Controls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function

    <Fact>
    Public Sub SelectFileTakesThePickedFileAndKeepsItsFolder()
        Dim d As String = NewFolder("pick")
        File.WriteAllLines(d & "\KITCHEN.csv", {"Part,Mat,Qty", "C:\Parts\DOOR.dxf,MEL34,2"})
        ' Builds the name typed into the dialog from d. For d = "C:\Temp\pick1a2b3c4d",
        ' Substring(3) drops "C:\", giving the WINDRIVES value followed by
        ' "/c/Temp/pick1a2b3c4d/KITCHEN.csv".
        Dim picked As String = Environment.GetEnvironmentVariable("WINDRIVES") & "/c/" & d.Substring(3).Replace("\", "/") & "/KITCHEN.csv"
        ' Registry.GetValue gives Nothing when the value is absent; If turns that into "" so
        ' Finally always has something to write back.
        Dim oldPath As Object = If(Registry.GetValue(Key, "PathsLastSelectedCommaPath", ""), "")
        Dim status As String = "", rows As Integer
        ' The user's part in the file dialog: the name typed, then Open.
        Dim dialog As EventHandler = Sub(s, e)
                                         ' ToArray snapshots OpenForms first, because clicking
                                         ' Open closes the dialog, and changing the collection
                                         ' while enumerating it would throw.
                                         For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                             If f.Visible AndAlso f.Text = "Open" Then
                                                 ' The editable combo box (DropDown style) is the one
                                                 ' given the name; First throws if there is none,
                                                 ' failing the run inside the idle handler.
                                                 Controls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = picked
                                                 ' Mnemonic ampersands are stripped, so "&Open" also
                                                 ' matches.
                                                 Controls(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                             End If
                                         Next
                                     End Sub
        ' Application.Idle also fires while a modal dialog's message loop waits, so this handler
        ' acts inside the PerformClick on btnSelectFile.
        AddHandler Application.Idle, dialog
        Try
            Registry.SetValue(Key, "PathsLastSelectedCommaPath", "")
            Run("frmMain", Sub(f)
                               Field(Of Button)(f, "btnSelectFile").PerformClick()
                               status = Field(Of StatusStrip)(f, "StatusBar1").Items(1).Text
                               rows = Field(Of DataGridView)(f, "dg").Rows.Count
                           End Sub, Function() New rcIWCommaDel.clsXCLMain With {.Data = New alraLio.clsData()}.XCLMain(Nothing, False))
            Assert.Empty(Messages)
            Assert.Equal("Data File: " & picked, status)
            Assert.Equal(3, rows)
            ' The remembered folder is the picked name less "KITCHEN.csv" (11 characters), so it
            ' keeps its trailing slash, e.g. ".../pick1a2b3c4d/".
            Assert.Equal(picked.Substring(0, picked.Length - "KITCHEN.csv".Length), Registry.GetValue(Key, "PathsLastSelectedCommaPath", ""))
        Finally
            ' The handler is detached first in Finally, so it cannot act on a later Open window.
            RemoveHandler Application.Idle, dialog
            Registry.SetValue(Key, "PathsLastSelectedCommaPath", oldPath)
            Directory.Delete(d, True)
        End Try
    End Sub

    <Fact>
    Public Sub AFilePickedInTheDialogNamesTheImportedJobAfterTheFile()
        ' The last 8 characters of d are the GUID digits NewFolder appended, so the job name
        ' differs on each run, e.g. "CAB1a2b3c4d".
        Dim d As String = NewFolder("pick"), name As String = "CAB" & d.Substring(d.Length - 8)
        File.WriteAllLines(d & "\" & name & ".csv", {"C:\Parts\SIDE.dxf,M" & name & ",2"})
        Dim picked As String = Environment.GetEnvironmentVariable("WINDRIVES") & "/c/" & d.Substring(3).Replace("\", "/") & "/" & name & ".csv"
        ' started limits the wizard steps to one pass, although Idle fires many times while the
        ' wizard is open.
        Dim oldPath As Object = If(Registry.GetValue(Key, "PathsLastSelectedCommaPath", ""), ""), jobs As String() = {}, started As Boolean
        ' The user's part: the file picked in the wizard's dialog, the columns named, Import.
        Dim wizard As EventHandler = Sub(s, e)
                                         For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                             If f.Visible AndAlso f.Text = "Open" Then
                                                 Controls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = picked
                                                 Controls(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                             ElseIf f.Visible AndAlso TypeOf f Is rcIWCommaDel.frmMain AndAlso Not started Then
                                                 started = True
                                                 ' This click opens the Open dialog modally; the
                                                 ' first branch of this same handler, run on an idle
                                                 ' inside that dialog, fills and confirms it before
                                                 ' the click returns.
                                                 Field(Of Button)(f, "btnSelectFile").PerformClick()
                                                 ' Pairs each type name with its index, setting cells
                                                 ' 0 to 2 of the grid's first row.
                                                 For Each c In {"Part Name", "Part Material", "Qty"}.Select(Function(v, i) (v, i))
                                                     Field(Of DataGridView)(f, "dg").Item(c.i, 0).Value = c.v
                                                 Next
                                                 Field(Of Button)(f, "btnImport").PerformClick()
                                             End If
                                         Next
                                     End Sub
        Try
            Registry.SetValue(Key, "PathsLastSelectedCommaPath", "")
            ' The CSV line names material code "M" & name, so a material with that code is added
            ' first and removed in Finally.
            Exec("INSERT INTO Materials (MatDesc, MatCode, Deleted) VALUES (@g, @g, 0)", "M" & name)
            RunMain(Sub(main)
                        AddHandler Application.Idle, wizard
                        CType(Member(main, "mnuIW_Comma"), ToolStripMenuItem).PerformClick()
                        RemoveHandler Application.Idle, wizard
                        jobs = CType(Member(main, "lvJobs"), ListView).Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
                    End Sub)
            ' LIKE "%" & name matches job names ending in name; exactly one row must come back.
            Assert.Equal({name}, Query("SELECT JobName FROM JobRecord WHERE JobName LIKE @g", "%" & name))
            Assert.Contains(name, jobs)
        Finally
            Registry.SetValue(Key, "PathsLastSelectedCommaPath", oldPath)
            ' The child rows are deleted before JobRecord because their subquery finds the job
            ' GUIDs through JobRecord; deleting the job first would leave them unmatched.
            For Each t In {"PartRecord", "DynVars", "JobRecord"}
                Exec("DELETE FROM " & t & " WHERE JobGUID IN (SELECT JobGUID FROM JobRecord WHERE JobName LIKE @g)", "%" & name)
            Next
            Exec("DELETE FROM Materials WHERE MatCode = @g", "M" & name)
            Directory.Delete(d, True)
        End Try
    End Sub

End Class

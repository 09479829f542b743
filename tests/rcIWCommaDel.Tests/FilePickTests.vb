' Select File in the comma-delimited wizard, the file picked in its dialog by the full name the
' platform's dialog gives (under Mono a Unix path).
Imports System.IO
Imports Microsoft.Win32
Imports Xunit

<Collection("sql")>
Public Class FilePickTests
    Private Const Key As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-SELTEVIA"

    Public Sub New(fx As SqlFixture)
    End Sub

    Private Shared Function Controls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function

    <Fact>
    Public Sub SelectFileTakesThePickedFileAndKeepsItsFolder()
        Dim d As String = NewFolder("pick")
        File.WriteAllLines(d & "\KITCHEN.csv", {"Part,Mat,Qty", "C:\Parts\DOOR.dxf,MEL34,2"})
        Dim picked As String = Environment.GetEnvironmentVariable("WINDRIVES") & "/c/" & d.Substring(3).Replace("\", "/") & "/KITCHEN.csv"
        Dim oldPath As Object = If(Registry.GetValue(Key, "PathsLastSelectedCommaPath", ""), "")
        Dim status As String = "", rows As Integer
        ' The user's part in the file dialog: the name typed, then Open.
        Dim dialog As EventHandler = Sub(s, e)
                                         For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                             If f.Visible AndAlso f.Text = "Open" Then
                                                 Controls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = picked
                                                 Controls(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                             End If
                                         Next
                                     End Sub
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
            Assert.Equal(picked.Substring(0, picked.Length - "KITCHEN.csv".Length), Registry.GetValue(Key, "PathsLastSelectedCommaPath", ""))
        Finally
            RemoveHandler Application.Idle, dialog
            Registry.SetValue(Key, "PathsLastSelectedCommaPath", oldPath)
            Directory.Delete(d, True)
        End Try
    End Sub

End Class

' Loads a translation table and a language list from an Access database through OLE DB into one
' shared DataSet, then uses that data to relabel Windows Forms controls. A control counts as
' translatable when its Name starts with one of a fixed set of prefixes such as lbl, btn, mnu or
' tsb. GetAllControls walks a control tree and writes each such control's name and text,
' tab-separated, to a text file that OpenFile must open first and CloseFile must close afterwards.
' SetControlText stores the form in mFrm and recurses through its children with SetAllControls,
' replacing each translatable control's text with the result of GetText.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Imports System.Windows.Forms
Imports System.IO.StringWriter
Public Class clsData

    ''' <summary>
    ''' Created only by OpenFile, so GetAllControls and CloseFile need OpenFile to have run first.
    ''' </summary>
    Private write As StreamWriter

    ''' <summary>
    ''' Set by SetControlText and passed by SetAllControls to GetText, so lookups use the form name
    ''' from the most recent SetControlText call.
    ''' </summary>
    Private mFrm As Form
    Public da As New OleDbDataAdapter
    Public ds As New DataSet


    ''' <summary>
    ''' View over the Translator table; GetText resets its RowFilter on every call, so the filter is
    ''' shared state between lookups.
    ''' </summary>
    Public dv As DataView
    Public dvLanguages As DataView


    Public Sub New()
        Dim strCn As String
        Try

            ' The first database path is used when that file exists; otherwise the second path is
            ' tried.
            If My.Computer.FileSystem.FileExists("c:\JalreMex\Automation\Translation.mdb") Then
                strCn = "provider=Microsoft.Jet.OLEDB.4.0;data source = c:\JalreMex\Automation\Translation.mdb"
            Else
                strCn = "provider=Microsoft.Jet.OLEDB.4.0;data source = G:\JalreMex 2012\Automation Suite Source\Automation\Translation.mdb"
            End If
            da.SelectCommand = New OleDbCommand
            da.SelectCommand.Connection = New OleDbConnection(strCn)
            ds.Tables.Clear()
            With da.SelectCommand
                .CommandText = "SELECT * FROM [text] "
                .CommandType = CommandType.Text
                ' Both fills reuse one command and connection, changing only CommandText; the
                ' adapter opens and closes the connection itself around each Fill.
                da.Fill(ds, "Translator")
                dv = New DataView
                dv.Table = ds.Tables("Translator")
                .CommandText = "SELECT * FROM Languages"
                .CommandType = CommandType.Text
                da.Fill(ds, "Languages")
                dvLanguages = New DataView
                dvLanguages.Table = ds.Tables("Languages")
            End With
        Catch ex As Exception

        End Try


    End Sub

    Public Sub OpenFile(ByVal FileName As String)

        ' FileName gets ".txt" appended, and an existing file of that name is overwritten.
        write = New StreamWriter("C:\AutomationDocs\Multilingual\" & FileName & ".txt")

    End Sub

    Public Sub CloseFile()
        write.Close()

    End Sub

    Public Sub GetAllControls(ByVal cntrl As Control)
        'Writes the name and text of each translatable control to the open file

        If Left$(cntrl.Name, 3) = "lbl" Or Left$(cntrl.Name, 3) = "btn" _
        Or Left$(cntrl.Name, 3) = "mnu" Or Left$(cntrl.Name, 4) = "cmnu" _
        Or Left$(cntrl.Name, 3) = "opt" Or Left$(cntrl.Name, 3) = "chk" _
        Or Left$(cntrl.Name, 2) = "gb" Or Left$(cntrl.Name, 2) = "tp" Or Left$(cntrl.Name, 3) = "tsb" Then
            write.WriteLine(cntrl.Name & vbTab & cntrl.Text)
        End If

        ' A child that has children of its own goes to the recursive call, which tests its prefix
        ' there; only leaf children are tested in this loop, so each control is written once.
        For intcontrol As Integer = 0 To cntrl.Controls.Count - 1
            If cntrl.Controls(intcontrol).Controls.Count > 0 Then
                GetAllControls(cntrl.Controls(intcontrol))
            ElseIf Left$(cntrl.Controls(intcontrol).Name, 3) = "lbl" Or Left$(cntrl.Controls(intcontrol).Name, 3) = "btn" _
            Or Left$(cntrl.Controls(intcontrol).Name, 3) = "mnu" Or Left$(cntrl.Controls(intcontrol).Name, 4) = "cmnu" _
            Or Left$(cntrl.Controls(intcontrol).Name, 3) = "opt" Or Left$(cntrl.Controls(intcontrol).Name, 3) = "chk" _
            Or Left$(cntrl.Controls(intcontrol).Name, 2) = "gb" Or Left$(cntrl.Controls(intcontrol).Name, 2) = "tp" _
            Or Left$(cntrl.Controls(intcontrol).Name, 3) = "tsb" Then
                write.WriteLine(cntrl.Controls(intcontrol).Name & vbTab & cntrl.Controls(intcontrol).Text)
            End If
        Next

    End Sub

    Public Function SetControlText(ByVal frm As Form, ByVal langId As Integer) As Form
        mFrm = frm
        'Finds the language-specific text and replaces the control text
        For intcontrol As Integer = 0 To mFrm.Controls.Count - 1
            ' A matching container child is looked up once inside SetAllControls and again by the
            ' prefix test below.
            If mFrm.Controls(intcontrol).Controls.Count > 0 Then
                SetAllControls(mFrm.Controls(intcontrol), langId)
            End If
            If Left$(mFrm.Controls(intcontrol).Name, 3) = "lbl" Or Left$(mFrm.Controls(intcontrol).Name, 3) = "btn" _
             Or Left$(mFrm.Controls(intcontrol).Name, 3) = "mnu" Or Left$(mFrm.Controls(intcontrol).Name, 4) = "cmnu" Or Left$(mFrm.Controls(intcontrol).Name, 3) = "opt" Or Left$(mFrm.Controls(intcontrol).Name, 3) = "chk" _
             Or Left$(mFrm.Controls(intcontrol).Name, 2) = "gb" Or Left$(mFrm.Controls(intcontrol).Name, 2) = "tp" _
              Or Left$(mFrm.Controls(intcontrol).Name, 3) = "tsb" Then
                mFrm.Controls(intcontrol).Text = GetText(mFrm, mFrm.Controls(intcontrol).Name, mFrm.Controls(intcontrol).Text, langId)
            End If
        Next
        Return mFrm
    End Function

    Public Sub SetAllControls(ByVal cntrl As Control, ByVal langId As Integer)
        'This procedure re-sets all the control text to Language-specific text
        If Left$(cntrl.Name, 3) = "lbl" Or Left$(cntrl.Name, 3) = "btn" _
        Or Left$(cntrl.Name, 3) = "mnu" Or Left$(cntrl.Name, 4) = "cmnu" Or Left$(cntrl.Name, 3) = "opt" Or Left$(cntrl.Name, 3) = "chk" _
        Or Left$(cntrl.Name, 2) = "gb" Or Left$(cntrl.Name, 2) = "tp" Or Left$(cntrl.Name, 3) = "tsb" Then
            cntrl.Text = GetText(mFrm, cntrl.Name, cntrl.Text, langId)
        End If
        ' Same container handling as SetControlText: recurse first, then test the child's own
        ' prefix in this loop.
        For intcontrol As Integer = 0 To cntrl.Controls.Count - 1
            If cntrl.Controls(intcontrol).Controls.Count > 0 Then
                SetAllControls(cntrl.Controls(intcontrol), langId)
            End If
            If Left$(cntrl.Controls(intcontrol).Name, 3) = "lbl" Or Left$(cntrl.Controls(intcontrol).Name, 3) = "btn" _
             Or Left$(cntrl.Controls(intcontrol).Name, 3) = "mnu" Or Left$(cntrl.Controls(intcontrol).Name, 4) = "cmnu" _
             Or Left$(cntrl.Controls(intcontrol).Name, 3) = "opt" Or Left$(cntrl.Controls(intcontrol).Name, 3) = "chk" _
             Or Left$(cntrl.Controls(intcontrol).Name, 2) = "gb" Or Left$(cntrl.Controls(intcontrol).Name, 2) = "tp" _
             Or Left$(cntrl.Controls(intcontrol).Name, 3) = "tsb" Then
                cntrl.Controls(intcontrol).Text = GetText(mFrm, cntrl.Controls(intcontrol).Name, cntrl.Controls(intcontrol).Text, langId)
            End If
        Next


    End Sub

    Public Function GetText(ByVal frm As Form, ByVal cntrlName As String, ByVal txt As String, ByVal intLangId As Integer) As String
        Try
            With dv
                ' Example: form frmMain, control lblName and language 2 give the filter Form =
                ' 'frmMain' AND controlName = 'lblName' AND LangId = 2.
                .RowFilter = "Form = '" & frm.Name & "'  AND controlName = '" & cntrlName & "' AND LangId = " & intLangId
                If .Count > 0 Then
                    ' A matching row with a null ControlText returns an empty string and blanks
                    ' the control; with no matching row the current text is kept.
                    If IsDBNull(.Item(0)("ControlText")) Then
                        Return ""
                    Else
                        Return CStr(.Item(0)("ControlText"))
                    End If
                Else
                    Return txt
                End If
            End With
        Catch ex As Exception
            ' Any error, including dv still being Nothing after a failed constructor, returns the
            ' text unchanged.
            Return txt
        End Try


    End Function
End Class

''' <summary>
''' Opens a drawing for editing in one of two ways. In macro mode it starts a touch-and-cut macro
''' edit and closes itself when that edit reports it is done. Otherwise it starts the external
''' drawing program on the drawing file. ShowMe only stores the parameters and must run before the
''' form loads, because the Load handler reads them. The IsDone handler closes the form through
''' CloseMe, which can safely be reached from a thread other than the form's own.
''' </summary>
Public Class frmDrawingEdit

    Private Const MODULE_NAME = "frmDrawingEdit"
    Public Delegate Sub SetCallback()

    Private SCNGen As clsSCNPreview
    Private WithEvents TaC As clsTouchAndCut
    Private strDrawingName As String
    Private strJobGUID As String
    Private strPartGUID As String
    Private bEditMacro As Boolean
    Private strKnowledgeName As String
    Private strDoItFile As String
    Private WithEvents backgroundWorker1 As System.ComponentModel.BackgroundWorker


    ''' <summary>
    ''' Only records the values and does not display the form, so the caller shows the form
    ''' afterwards.
    ''' </summary>
    Public Sub ShowMe(ByVal pstrDrawingName As String, ByVal pstrJobGUID As String, ByVal pstrPartGUID As String, ByVal pbEditMacro As Boolean, ByVal pstrKnowledgeName As String, ByVal pstrDoitFile As String)
        strDrawingName = pstrDrawingName
        strJobGUID = pstrJobGUID
        strPartGUID = pstrPartGUID
        bEditMacro = pbEditMacro
        strKnowledgeName = pstrKnowledgeName
        strDoItFile = pstrDoitFile
    End Sub

    Private Sub frmDrawingEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If bEditMacro Then
                ' The shared part view is narrowed to this part only to read its name, and its
                ' filter is put back afterwards.
                Dim strFilter As String = Data.dvPartRecords.RowFilter
                Data.dvPartRecords.RowFilter = "PartGUID = '" & strPartGUID & "'"
                Dim strPartName As String = ""
                ' When no part row matches the GUID, the part name stays empty and is still passed
                ' on to EditMacro.
                If Data.dvPartRecords.Count > 0 Then
                    strPartName = Data.dvPartRecords(0).Item("PartName")
                End If
                Data.dvPartRecords.RowFilter = strFilter

                lblEditDrawing.Text = "Editing Macro"

                SCNGen = New clsSCNPreview
                TaC = New clsTouchAndCut
                ' Each path is the configured directory, a backslash and the bare file name.
                TaC.EditMacro(strPartName, Data.Defaults.KnwDwgDir & "\" & strKnowledgeName, Data.Defaults.DOITFileDir & "\" & strDoItFile)

            Else
                ' Chr(34) wraps the drawing path in double quotes so that a path containing spaces
                ' stays one argument; the started process is not waited on or tracked.
                Process.Start(AutoCADPath, Chr(34) & strDrawingName & Chr(34) & " /nologo")
            End If
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.name, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' bComplete is ignored, so the form closes whether or not the macro edit completed.
    ''' </summary>
    Private Sub TaC_IsDone(ByVal bComplete As Boolean) Handles TaC.IsDone
        Try
            CloseMe()
        Catch ex As Exception
            ErrorWrapper(ex.Message, ex.GetBaseException.ToString, ex.ToString, System.Reflection.MethodInfo.GetCurrentMethod.name, "", "")
        End Try
    End Sub

    Private Sub CloseMe()

        ' When called off the UI thread, the method re-invokes itself on the form's thread, where
        ' InvokeRequired is False and the Else branch closes the form.
        If Me.InvokeRequired = True Then
            Dim myDel As New SetCallback(AddressOf CloseMe)
            Me.Invoke(myDel)
        Else
            Me.Close()
        End If


    End Sub

End Class

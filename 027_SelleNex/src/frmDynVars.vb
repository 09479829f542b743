''' <summary>
''' Modal picker that lists dynamic variable names from the shared Data.dvDynVars view and returns
''' the chosen name. ShowMe blocks in ShowDialog and reads the list's selection only after the form
''' closes. OK, double-click and Cancel all just close the form, and Cancel first clears the
''' selection so that nothing is returned. Clicking the column header flips the sort order on the
''' shared view and refills the list from it.
''' </summary>
Public Class frmDynVars

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Starts False, so the first header click sorts ascending and each later click reverses the
    ''' order.
    ''' </summary>
    Private bSortAsc As Boolean

    Public Function ShowMe() As String
        Me.ShowDialog()

        ' Only the first selected item counts; with nothing selected, for example after Cancel,
        ' the result is an empty string.
        If Me.lvDynVars.SelectedItems.Count > 0 Then
            Return Me.lvDynVars.SelectedItems(0).Text()
        Else
            Return ""
        End If

    End Function

    Private Sub frmDynVars_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lvDynVars.Columns.Add("Dynamic Variables", 200, HorizontalAlignment.Left)

        LoadLvDynVars()
    End Sub

    ''' <summary>
    ''' Appends rows in the view's current sort order without clearing the list first, so any reload
    ''' must clear the items beforehand, as ColumnClick does.
    ''' </summary>
    Private Sub LoadLvDynVars()
        Dim iRow As Integer

        With Data.dvDynVars
            For iRow = 0 To .Count - 1
                lvDynVars.Items.Add(.Item(iRow).Item("DynVarName"))
            Next
        End With
    End Sub

    Private Sub lvDynVars_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvDynVars.ColumnClick
        With Me.lvDynVars
            .Items.Clear()
            ' Sort is set on the shared DataView itself, so the chosen order remains for other
            ' code that reads Data.dvDynVars.
            bSortAsc = Not bSortAsc
            If bSortAsc Then
                Data.dvDynVars.Sort = "DynVarName Asc"
            Else
                Data.dvDynVars.Sort = "DynVarName Desc"
            End If
            LoadLvDynVars()
        End With
    End Sub

    ''' <summary>
    ''' The double-clicked item is already selected, so ShowMe returns it.
    ''' </summary>
    Private Sub lvDynVars_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDynVars.DoubleClick
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If lvDynVars.SelectedItems.Count > 0 Then
            Me.Close()
        Else
            ' Every language branch currently shows the same English text.
            Select Case Data.Defaults.LanguageId
                Case LanguageIdEnum.German
                    MessageBox.Show("Select a Dynamic Variable before clicking OK.", MSGBOX_CAPTION, MessageBoxButtons.OK)
                Case LanguageIdEnum.Spanish
                    MessageBox.Show("Select a Dynamic Variable before clicking OK.", MSGBOX_CAPTION, MessageBoxButtons.OK)
                Case Else 'Default to English
                    MessageBox.Show("Select a Dynamic Variable before clicking OK.", MSGBOX_CAPTION, MessageBoxButtons.OK)
            End Select
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim iRow As Integer

        With Me.lvDynVars
            ' Deselecting every item makes ShowMe return an empty string.
            For iRow = 0 To .Items.Count - 1
                .Items(iRow).Selected = False
            Next
        End With

        Me.Close()
    End Sub

End Class

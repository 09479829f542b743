Imports System.Data.SqlClient
Imports Xunit

<Collection("sql")>
Public Class SaveFindsTests
    Public Sub New(fx As SqlFixture)
    End Sub

    ''' <summary>
    ''' This is the master connection string with its catalog swapped, used by the helpers to check
    ''' and clean rows directly, bypassing the data layer.
    ''' </summary>
    Private Shared ReadOnly Automation As String = SqlFixture.Master.Replace("initial catalog=master", "initial catalog=Automation")

    Private Shared Function Scalar(sql As String, value As String) As Integer
        Using cn As New SqlConnection(Automation)
            cn.Open()
            Dim cmd As New SqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@v", value)
            Return CInt(cmd.ExecuteScalar())
        End Using
    End Function

    Private Shared Sub Exec(sql As String, Optional value As String = "")
        Using cn As New SqlConnection(Automation)
            cn.Open()
            Dim cmd As New SqlCommand(sql, cn)
            ' @v is always added, even when the SQL doesn't use it; an unused parameter is
            ' allowed, and the default "" fills it.
            cmd.Parameters.AddWithValue("@v", value)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' A row added and saved, then edited and deleted in the same session, must reach its database row.
    Private Shared Sub AddEditAndDelete(ByVal t As DataTable, ByVal save As Action, ByVal key As String, ByVal value As String, ByVal field As String, ByVal first As String, ByVal second As String)
        ' Each save works on the row state left by the one before: the first must insert the row
        ' and leave it unchanged, so the edit goes out as an update and the delete as a delete of
        ' that same row; counts of 1 after the edit and 0 after the delete show that both reached
        ' it.
        Dim row As DataRow = t.NewRow
        row(key) = value : row(field) = first
        t.Rows.Add(row)
        save()
        t.Select(key & " = '" & value & "'")(0)(field) = second
        save()
        ' Only the key is a parameter; the field value is spliced into the SQL, so test values
        ' must hold no quote.
        Assert.Equal(1, Scalar("SELECT COUNT(*) FROM " & t.TableName & " WHERE " & key & " = @v AND " & field & " = '" & second & "'", value))
        t.Select(key & " = '" & value & "'")(0).Delete()
        save()
        Assert.Equal(0, Scalar("SELECT COUNT(*) FROM " & t.TableName & " WHERE " & key & " = @v", value))
    End Sub

    <Fact>
    Public Sub AButtonOrCaptionSavedThenEditedAndDeletedInOneSessionReachesItsDatabaseRow()
        ' The "B" and "C" prefixes on the 8-character tag keep the button and caption keys apart,
        ' and the Finally block deletes both even when an assert fails.
        Dim tag As String = Guid.NewGuid().ToString.Substring(0, 8)
        Dim d As New alraLio.clsData()
        Try
            AddEditAndDelete(d.ds.Tables("UserButtons"), AddressOf d.SaveUserButtons, "Description", "B" & tag, "Path", "C:\Jobs", "C:\Parts")
            AddEditAndDelete(d.ds.Tables("LabelCaptions"), AddressOf d.SaveLabelCaptions, "PartName", "C" & tag, "Quantity", "Qty", "Count")
        Finally
            d.CloseConn()
            Exec("DELETE FROM UserButtons WHERE Description = @v", "B" & tag)
            Exec("DELETE FROM LabelCaptions WHERE PartName = @v", "C" & tag)
        End Try
    End Sub

    <Fact>
    Public Sub AMaterialInsertThatFailsTellsTheCaller()
        Dim d As New alraLio.clsData()
        ' ConnectionString may only be set while a connection is closed, so this relies on the
        ' data layer leaving its connection closed after loading.
        Dim cn As SqlConnection = d.da.SelectCommand.Connection
        Dim given As String = cn.ConnectionString
        ' the database the data layer was opened on is no longer there
        cn.ConnectionString = SqlFixture.Master.Replace("initial catalog=master", "initial catalog=NoSuchDatabase")
        Try
            ' The insert must raise an error to its caller rather than swallow it when its
            ' database is missing.
            Assert.ThrowsAny(Of Exception)(Sub() d.InsertMaterial("Ply", "P1", 0.75, 0, 96, 48, 0.125, 0, "ALL", "", "", "", "", "", False, ""))
        Finally
            ' The original string is put back so CloseConn runs on the connection as it was
            ' opened.
            cn.ConnectionString = given
            d.CloseConn()
        End Try
    End Sub

    <Fact>
    Public Sub ReservedWordsOfASaveThatFailedPartwayAreWrittenOnceByTheNextSave()
        Dim tag As String = Guid.NewGuid().ToString.Substring(0, 8), first As String = "A" & tag, taken As String = "B" & tag
        ' reserved words are unique here, so a word already stored makes its insert fail
        Exec("CREATE UNIQUE INDEX IX_SaveFindsWord ON ReservedWords (Word)")
        Dim d As New alraLio.clsData()
        Try
            Exec("INSERT INTO ReservedWords (Word) VALUES (@v)", taken)
            Dim t As DataTable = d.ds.Tables("ReservedWords")
            Dim a As DataRow = t.NewRow, b As DataRow = t.NewRow
            a("Word") = first : b("Word") = taken
            t.Rows.Add(a) : t.Rows.Add(b)
            ' Word a is added first and b second; b clashes with the word stored just before, so
            ' the save must fail.
            Assert.ThrowsAny(Of Exception)(Sub() d.SaveReservedWords())
            ' Deleting a row that was only ever added drops it from the table, so the next save
            ' has no insert left for the taken word; a count of exactly one for a shows it is
            ' neither lost nor written twice.
            b.Delete()
            d.SaveReservedWords()
            Assert.Equal(1, Scalar("SELECT COUNT(*) FROM ReservedWords WHERE Word = @v", first))
        Finally
            d.CloseConn()
            Exec("DROP INDEX IX_SaveFindsWord ON ReservedWords")
            ' The LIKE on the shared tag suffix removes the "A" and "B" words together.
            Exec("DELETE FROM ReservedWords WHERE Word LIKE '%' + @v", tag)
        End Try
    End Sub

    <Fact>
    Public Sub ChangedLayersHiddenByTheViewsFilterAreSaved()
        Dim exc As String = Guid.NewGuid().ToString, outside As String = Guid.NewGuid().ToString
        Dim d As New alraLio.clsData()
        Try
            Dim e As DataRow = d.ds.Tables("ExcLayers").NewRow, o As DataRow = d.ds.Tables("OutsideLayers").NewRow
            e("ExcLayerGUID") = exc : e("LayerName") = "HOLES"
            o("OutsideLayerGUID") = outside : o("LayerName") = "CUT" : o("Priority") = 0
            d.ds.Tables("ExcLayers").Rows.Add(e) : d.ds.Tables("OutsideLayers").Rows.Add(o)
            ' The filters match neither row, so both views show nothing; the saves must still send
            ' the changes held in the tables.
            d.dvExcLayers.RowFilter = "LayerName = 'OTHER'"
            d.dvOutsideLayers.RowFilter = "LayerName = 'OTHER'"
            d.SaveExcLayer()
            d.SaveOutsideLayer()
            ' In the database the table is ExcLayer, while the DataTable is ExcLayers.
            Assert.Equal(1, Scalar("SELECT COUNT(*) FROM ExcLayer WHERE ExcLayerGUID = @v", exc))
            Assert.Equal(1, Scalar("SELECT COUNT(*) FROM OutsideLayers WHERE OutsideLayerGUID = @v", outside))
        Finally
            d.CloseConn()
            Exec("DELETE FROM ExcLayer WHERE ExcLayerGUID = @v", exc)
            Exec("DELETE FROM OutsideLayers WHERE OutsideLayerGUID = @v", outside)
        End Try
    End Sub
End Class

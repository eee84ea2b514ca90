''' <summary>The subscriber editor as the program opens it, on the real RD database.</summary>
Public Class SubscriberEditorTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new editor, and the constructor reseeds its rows.
    ''' </summary>
    Private ReadOnly form As New SubscriberMaintenance.SubscriberEditor()

    Public Sub New()
        ' A doubled quote is SQL's escape for one quote, so this pattern removes every key
        ' starting with T'.
        Query("RD", "DELETE FROM FKLRD WHERE FK01 LIKE 'T''%'")
        ' Two subscribers are seeded: T'01 with all five listed columns filled, and T'02 with its
        ' other four empty.
        Query("RD", "INSERT INTO FKLRD (FK01, FK10, FK09, FK63, FK83) VALUES ('T''01', '田中', '09', '63', '83'), ('T''02', '鈴木', '', '', '')")
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        Query("RD", "DELETE FROM FKLRD WHERE FK01 LIKE 'T''%'")
    End Sub

    Private Function Keys() As IEnumerable(Of String)
        Return Find(Of DataGridView)(form, "DGV1").Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value))
    End Function

    ''' <summary>
    ''' The current cell is set and CellClick is raised with that row's index, as a mouse click on
    ''' the key cell would do.
    ''' </summary>
    Private Sub Choose(key As String)
        Dim list = Find(Of DataGridView)(form, "DGV1")
        Dim row = list.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = key)
        list.CurrentCell = row.Cells(0)
        Raise(list, "OnCellClick", New DataGridViewCellEventArgs(0, row.Index))
    End Sub

    Private Function Detail() As DataGridViewRowCollection
        Return Find(Of DataGridView)(form, "DGV2").Rows
    End Function

    ''' <summary>
    ''' The key goes in through an ODBC "?" marker, so its apostrophe needs no escaping.
    ''' </summary>
    Private Function Stored(key As String) As DataRow()
        Return Query("RD", "SELECT * FROM FKLRD WHERE FK01 = ?", key).Rows.Cast(Of DataRow)().ToArray()
    End Function

    <Fact>
    Public Sub OpeningListsTheSubscribers()
        Dim list = Find(Of DataGridView)(form, "DGV1")
        Assert.Equal({"FK01", "FK10", "FK09", "FK63", "FK83"}, list.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.DataPropertyName))
        Dim row = list.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = "T'01")
        Assert.Equal({"T'01", "田中", "09", "63", "83"}, row.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)))
        Assert.Equal(Query("RD", "SELECT FK01 FROM FKLRD").Rows.Count, list.Rows.Count)
        Dim buffered = GetType(DataGridView).GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' DoubleBuffered is protected, so it is read through reflection on both grids.
        Assert.True(buffered.GetValue(list) AndAlso buffered.GetValue(Find(Of DataGridView)(form, "DGV2")))
    End Sub

    <Fact>
    Public Sub ClickingASubscriberListsItsFields()
        Choose("T'01")
        ' The detail grid has one row per field, FK01 to FK83, each holding its 1-based position,
        ' its name and its value. So row 9 reads "10", "FK10", "田中".
        Assert.Equal(83, Detail().Count)
        Assert.Equal({"1", "FK01", "T'01"}, Detail()(0).Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)))
        Assert.Equal({"10", "FK10", "田中"}, Detail()(9).Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)))
        ' T'01 was inserted without FK02, which is NULL in the table and shows as "".
        Assert.Equal("", Detail()(1).Cells(2).Value)
    End Sub

    <Fact>
    Public Sub NewListsEveryFieldEmpty()
        Find(Of Button)(form, "NewButton").PerformClick()
        Assert.Equal(Enumerable.Range(1, 83).Select(Function(i) "FK" & i.ToString("00")), Detail().Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)))
        Assert.All(Detail().Cast(Of DataGridViewRow)(), Sub(r) Assert.Equal("", r.Cells(2).Value))
    End Sub

    <Fact>
    Public Sub SavingOverwritesTheSubscriber()
        Choose("T'01")
        ' Row 9 is FK10. After Yes, only that value changes and FK09 keeps "09".
        Detail()(9).Cells(2).Value = "山田"
        Answer(Sub() Find(Of Button)(form, "SaveButton").PerformClick(), "Yes")
        Assert.Equal("山田", Stored("T'01").Single()("FK10"))
        Assert.Equal("09", Stored("T'01").Single()("FK09"))
    End Sub

    <Fact>
    Public Sub SavingUnderANewNumberAddsASubscriber()
        Find(Of Button)(form, "NewButton").PerformClick()
        ' Row 0 is FK01, the key, so saving under a key the table lacks adds a subscriber, which
        ' the list then shows.
        Detail()(0).Cells(2).Value = "T'03"
        Detail()(9).Cells(2).Value = "佐藤"
        Answer(Sub() Find(Of Button)(form, "SaveButton").PerformClick(), "Yes")
        Assert.Equal("佐藤", Stored("T'03").Single()("FK10"))
        Assert.Contains("T'03", Keys())
    End Sub

    <Fact>
    Public Sub SavingAnsweredNoChangesNothing()
        Choose("T'01")
        Detail()(9).Cells(2).Value = "山田"
        ' Answering No leaves the stored value as it was.
        Answer(Sub() Find(Of Button)(form, "SaveButton").PerformClick(), "No")
        Assert.Equal("田中", Stored("T'01").Single()("FK10"))
    End Sub

    <Fact>
    Public Sub DeletingRemovesTheSelectedSubscriber()
        Choose("T'02")
        Answer(Sub() Find(Of Button)(form, "DeleteButton").PerformClick(), "Yes")
        Assert.Empty(Stored("T'02"))
        Assert.DoesNotContain("T'02", Keys())
        Assert.Contains("T'01", Keys())
    End Sub

    <Fact>
    Public Sub DeleteAndUndoWithNoSelectedRowDoNothing()
        ' With no current cell, both buttons do nothing even though Yes would accept any prompt,
        ' so both T' rows remain.
        Find(Of DataGridView)(form, "DGV1").CurrentCell = Nothing
        Answer(Sub() Find(Of Button)(form, "DeleteButton").PerformClick(), "Yes")
        Answer(Sub() Find(Of Button)(form, "UndoButton").PerformClick(), "Yes")
        Assert.Equal(2, Keys().Count(Function(k) k.StartsWith("T'")))
    End Sub

    <Fact>
    Public Sub UndoRereadsTheSubscriber()
        Choose("T'01")
        Detail()(9).Cells(2).Value = "山田"
        ' Undo reloads the subscriber from the table, discarding the edit.
        Answer(Sub() Find(Of Button)(form, "UndoButton").PerformClick(), "Yes")
        Assert.Equal("田中", Detail()(9).Cells(2).Value)
    End Sub

End Class

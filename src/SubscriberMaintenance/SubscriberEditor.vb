' Lets a user browse, edit, save and delete subscriber records in the FKLRD table through two
' grids. DGV1 lists five columns of every record, and selecting a row loads that record's fields
' into DGV2 as FieldValue rows. Save writes DGV2's value column back as a whole row. Delete
' removes the row keyed by the selected list entry. Both then reload the list. Column mappings
' must be set before the first load, since automatic column generation is turned off.
Namespace SubscriberMaintenance
Public Class SubscriberEditor
    Private ReadOnly db As New Sqldb
    Private DGV2 As DataGridView
    Public Property DGV1 As DataGridView

    Private Sub Editor_Load(sender As Object, e As EventArgs)
        ' Mappings come first so the first binding in LoadList fills the designed columns.
        InitColumns()
        EnableDoubleBuffer()
        LoadList()
    End Sub

    Private Sub LoadList()
        Dim DT = db.ReadSQLSelect(Sqldb.TID.RD, "Select FK01, FK10, FK09, FK63, FK83 From FKLRD")
        DGV1.DataSource = DT
    End Sub

    ' ****************************************

    Private Sub LoadDetail(customerNo As String)
        ' The key is embedded as a quoted literal, so it passes through EscapeSql first.
        Dim DT = db.ReadSQLSelect(Sqldb.TID.RD, "Select * From FKLRD Where FK01 = '" + EscapeSql(customerNo) + "'")
        ' The record becomes FieldValue rows for DGV2's Id, Name and Val columns.
        Dim DLst As List(Of FieldValue) = db.DtToList_FKL(DT)
        DGV2.DataSource = DLst
    End Sub

    Private Function EscapeSql(value As Object) As String
        ' Doubling each single quote keeps the value inside its literal, e.g. O'Neil becomes
        ' O''Neil; Convert.ToString turns Nothing into an empty string.
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    Private Sub DGV1_CellClick(sender As Object, e As DataGridViewCellEventArgs)
        If DGV1.Rows.Count = 0 Then Exit Sub
        ' Column 0 is bound to FK01, so the clicked row's FK01 is the key.
        LoadDetail(DGV1.CurrentRow.Cells(0).Value)
    End Sub

    Private Sub NewButton_Click(sender As Object, e As EventArgs)
        LoadDetail("___")
    End Sub

    ' ****************************************

    Private Sub DeleteButton_Click(sender As Object, e As EventArgs)
        Dim rslt = MessageBox.Show("現在選択中の加入者情報を削除します。" + vbCrLf + vbCrLf +
                                   "よろしいですか？", "ご確認ください",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        If rslt = DialogResult.No Then
            Exit Sub
        End If

        ' The key comes from the row selected in the list, not from the detail grid. With no row
        ' selected, for example once the list is empty, nothing is deleted.
        If DGV1.CurrentRow Is Nothing Then Exit Sub
        Dim sSQL As String = "Delete From FKLRD Where FK01 = '" & EscapeSql(DGV1.CurrentRow.Cells(0).Value) & "'"

        db.ExeSQL(Sqldb.TID.RD, sSQL)

        LoadList()
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs)
        Dim rslt = MessageBox.Show("現在変更中の加入者情報を保存します。" + vbCrLf + vbCrLf +
                                   "★ FK01の顧客番号(機構番号)を変更すると、上書きされずに" + vbCrLf +
                                   "   新しい加入者として新規に追加されます。" + vbCrLf +
                                   "   必要に応じて、変更前の情報は削除ください。", "ご確認ください",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If rslt = DialogResult.No Then
            Exit Sub
        End If
        Dim sSQL = ""

        sSQL = "Replace Into FKLRD Values("
        ' Values are listed by position from column 2 (Val) of each DGV2 row, so row order must
        ' match the table's column order; rows holding A and B'C give Replace Into FKLRD
        ' Values('A','B''C').
        For Each dgvr As DataGridViewRow In DGV2.Rows
            sSQL += "'" & EscapeSql(dgvr.Cells(2).Value) & "',"
        Next
        ' Drops the comma after the last value.
        sSQL = sSQL.TrimEnd(","c) + ")"

        db.ExeSQL(Sqldb.TID.RD, sSQL)

        LoadList()
    End Sub

    Private Sub UndoButton_Click(sender As Object, e As EventArgs)
        Dim rslt = MessageBox.Show("現在変更中の加入者情報を保存せずに元に戻します。" + vbCrLf + vbCrLf +
                                   "よろしいですか？", "ご確認ください",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If rslt = DialogResult.No Then
            Exit Sub
        End If

        ' Rereads the record from the database, discarding edits made in DGV2. With no row selected in
        ' the list there is nothing to reread.
        If DGV1.CurrentRow Is Nothing Then Exit Sub
        LoadDetail(DGV1.CurrentRow.Cells(0).Value)
    End Sub

    Private Sub InitColumns()
        ' Only designer columns appear, each showing data through its DataPropertyName.
        DGV1.AutoGenerateColumns = False
        DGV2.AutoGenerateColumns = False

        DGV1.Columns(0).DataPropertyName = "FK01"
        DGV1.Columns(1).DataPropertyName = "FK10"
        DGV1.Columns(2).DataPropertyName = "FK09"
        DGV1.Columns(3).DataPropertyName = "FK63"
        DGV1.Columns(4).DataPropertyName = "FK83"

        DGV2.Columns(0).DataPropertyName = "Id"
        DGV2.Columns(1).DataPropertyName = "Name"
        DGV2.Columns(2).DataPropertyName = "Val"
    End Sub

    Private Sub EnableDoubleBuffer()
        Dim dgvType As Type = GetType(DataGridView)
        ' DoubleBuffered is protected on Control, so it is reached by reflection with NonPublic
        ' binding; enabling it reduces repaint flicker.
        Dim pInfo As Reflection.PropertyInfo = dgvType.GetProperty("DoubleBuffered",
                                                               Reflection.BindingFlags.Instance Or
                                                               Reflection.BindingFlags.NonPublic)

        For Each aDgv In {DGV1, DGV2}
            pInfo.SetValue(aDgv, True, Nothing)
        Next
    End Sub

End Class
End Namespace

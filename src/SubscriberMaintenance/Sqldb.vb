Imports System.Data.Odbc

Namespace SubscriberMaintenance
''' <summary>
''' The data access of the subscriber editor. Each TID names the connection string, in App.config,
''' of the database that its SQL runs in.
''' </summary>
Public Class Sqldb
    Public Enum TID
        RD
    End Enum

    Private Function Connect(tid As TID) As OdbcConnection
        Dim conn As New OdbcConnection(Configuration.ConfigurationManager.ConnectionStrings(tid.ToString()).ConnectionString)
        conn.Open()
        Return conn
    End Function

    Public Function ReadSQLSelect(tid As TID, sql As String) As DataTable
        Dim dt As New DataTable()
        Using conn = Connect(tid), adapter As New OdbcDataAdapter(sql, conn)
            adapter.Fill(dt)
        End Using
        Return dt
    End Function

    Public Sub ExeSQL(tid As TID, sql As String)
        Using conn = Connect(tid), cmd As New OdbcCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' One FieldValue for each column, in order: its position from 1, its name and the first
    ''' row's value, "" where that is NULL or there is no row.
    ''' </summary>
    Public Function DtToList_FKL(dt As DataTable) As List(Of FieldValue)
        Dim lst As New List(Of FieldValue)
        For Each col As DataColumn In dt.Columns
            Dim val = If(dt.Rows.Count = 0, "", Convert.ToString(dt.Rows(0)(col)))
            lst.Add(New FieldValue(CStr(col.Ordinal + 1), col.ColumnName, val))
        Next
        Return lst
    End Function

End Class
End Namespace

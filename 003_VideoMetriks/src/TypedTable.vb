Imports System.Data.SqlClient

''' <summary>
''' What the typed datasets share: a table keyed on its identity column, loaded and saved through
''' SqlClient, with parameters, on My.Settings.DordaTroConnectionString.
''' </summary>
Friend Module TypedTable

    ''' <summary>Adds the table to the dataset: its identity key, then name and type pairs.</summary>
    Public Function Add(ByVal dataSet As DataSet, ByVal name As String, ByVal key As String, ByVal ParamArray columns() As Object) As DataTable
        Dim table As DataTable = dataSet.Tables.Add(name)
        ' New rows count down from -1 until the server gives them their identity.
        Dim id As DataColumn = table.Columns.Add(key, GetType(Integer))
        id.AutoIncrement = True
        id.AutoIncrementSeed = -1
        id.AutoIncrementStep = -1
        table.PrimaryKey = New DataColumn() {id}
        For i As Integer = 0 To columns.Length - 1 Step 2
            table.Columns.Add(columns(i), columns(i + 1))
        Next
        Return table
    End Function

End Module

Public Class TypedTableAdapter

    Public Property ClearBeforeFill As Boolean = True

    Public Function Fill(ByVal table As DataTable) As Integer
        If ClearBeforeFill Then table.Clear()
        Return NewAdapter(table).Fill(table)
    End Function

    Friend Function Update(ByVal table As DataTable, ByVal state As DataViewRowState) As Integer
        Dim rows() As DataRow = table.Select("", "", state)
        If rows.Length = 0 Then Return 0
        Return NewAdapter(table).Update(rows)
    End Function

    Private Function NewAdapter(ByVal table As DataTable) As SqlDataAdapter
        Dim key As String = table.PrimaryKey(0).ColumnName
        Dim cn As New SqlConnection(My.Settings.DordaTroConnectionString)
        Dim adapter As New SqlDataAdapter("", cn)
        adapter.InsertCommand = New SqlCommand("", cn)
        adapter.UpdateCommand = New SqlCommand("", cn)
        adapter.DeleteCommand = New SqlCommand("DELETE FROM dbo." & table.TableName & " WHERE " & key & " = @" & key, cn)
        Dim names As New List(Of String)
        Dim sets As New List(Of String)
        For Each column As DataColumn In table.Columns
            If column.ColumnName <> key Then
                names.Add(column.ColumnName)
                sets.Add(column.ColumnName & " = @" & column.ColumnName)
                adapter.InsertCommand.Parameters.Add(NewParameter(column, DataRowVersion.Current))
                adapter.UpdateCommand.Parameters.Add(NewParameter(column, DataRowVersion.Current))
            End If
        Next
        adapter.SelectCommand.CommandText = "SELECT " & key & ", " & String.Join(", ", names) & " FROM dbo." & table.TableName
        adapter.InsertCommand.CommandText = "INSERT INTO dbo." & table.TableName & " (" & String.Join(", ", names) & ") VALUES (@" & String.Join(", @", names) & ")"
        adapter.UpdateCommand.CommandText = "UPDATE dbo." & table.TableName & " SET " & String.Join(", ", sets) & " WHERE " & key & " = @" & key
        adapter.UpdateCommand.Parameters.Add(NewParameter(table.PrimaryKey(0), DataRowVersion.Original))
        adapter.DeleteCommand.Parameters.Add(NewParameter(table.PrimaryKey(0), DataRowVersion.Original))
        ' A new row takes the identity that the server gave it, so that a later edit or delete finds it.
        AddHandler adapter.RowUpdated, Sub(sender As Object, e As SqlRowUpdatedEventArgs)
                                           If e.StatementType = StatementType.Insert AndAlso e.Status = UpdateStatus.Continue Then
                                               e.Row(key) = New SqlCommand("SELECT @@IDENTITY", cn).ExecuteScalar()
                                           End If
                                       End Sub
        Return adapter
    End Function

    Private Shared Function NewParameter(ByVal column As DataColumn, ByVal version As DataRowVersion) As SqlParameter
        Dim type As SqlDbType = SqlDbType.NVarChar
        If column.DataType Is GetType(Integer) Then type = SqlDbType.Int
        If column.DataType Is GetType(Date) Then type = SqlDbType.DateTime
        Return New SqlParameter("@" & column.ColumnName, type, 0, column.ColumnName) With {.SourceVersion = version}
    End Function

End Class

''' <summary>
''' Saves a dataset's tables. Only the settings that the designers give are supported: no backup,
''' and added rows first, then changed ones, then deleted ones.
''' </summary>
Public Class TypedTableAdapterManager

    Public Enum UpdateOrderOption
        InsertUpdateDelete = 0
    End Enum

    Public Property UpdateOrder As UpdateOrderOption
    Public Property BackupDataSetBeforeUpdate As Boolean

    Protected Function UpdateTable(ByVal adapter As TypedTableAdapter, ByVal table As DataTable) As Integer
        Return adapter.Update(table, DataViewRowState.Added) + adapter.Update(table, DataViewRowState.ModifiedCurrent) + adapter.Update(table, DataViewRowState.Deleted)
    End Function

End Class

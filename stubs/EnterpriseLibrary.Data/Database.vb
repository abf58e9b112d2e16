' Stand-in for Microsoft.Practices.EnterpriseLibrary.Data (not served by any package registry):
' the Database members that 002 calls, each handing the work on to the DbProviderFactory given.

''' <summary>
''' Runs commands on connections made by the provider factory. Each call opens its own connection
''' and closes it when done; a reader keeps its connection open until the reader is closed.
''' </summary>
Public MustInherit Class Database
    Private ReadOnly connectionString As String
    Private ReadOnly factory As DbProviderFactory
    Private ReadOnly transactionConnections As New Dictionary(Of Transaction, DbConnection)

    Protected Sub New(ByVal connectionString As String, ByVal dbProviderFactory As DbProviderFactory)
        Me.connectionString = connectionString
        Me.factory = dbProviderFactory
    End Sub

    Private Function OpenConnection() As DbConnection
        Dim connection As DbConnection = factory.CreateConnection()
        connection.ConnectionString = connectionString
        connection.Open()
        Return connection
    End Function

    Public Function GetSqlStringCommand(ByVal query As String) As DbCommand
        Return CreateCommand(CommandType.Text, query)
    End Function

    Public Function GetStoredProcCommand(ByVal storedProcedureName As String) As DbCommand
        Return CreateCommand(CommandType.StoredProcedure, storedProcedureName)
    End Function

    Private Function CreateCommand(ByVal commandType As CommandType, ByVal commandText As String) As DbCommand
        Dim command As DbCommand = factory.CreateCommand()
        command.CommandType = commandType
        command.CommandText = commandText
        Return command
    End Function

    ''' <summary>
    ''' Nothing is sent as DBNull, so an unset value reaches the database as NULL.
    ''' </summary>
    Public Sub AddInParameter(ByVal command As DbCommand, ByVal name As String, ByVal dbType As DbType, ByVal value As Object)
        Dim parameter As DbParameter = factory.CreateParameter()
        parameter.ParameterName = name
        parameter.DbType = dbType
        parameter.Direction = ParameterDirection.Input
        parameter.Value = If(value, DBNull.Value)
        command.Parameters.Add(parameter)
    End Sub

    ''' <summary>
    ''' Inside a TransactionScope the commands share one connection, kept open until the
    ''' transaction completes.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal command As DbCommand) As Integer
        If Transaction.Current IsNot Nothing Then
            command.Connection = TransactionConnection(Transaction.Current)
            Return command.ExecuteNonQuery()
        End If
        Using connection As DbConnection = OpenConnection()
            command.Connection = connection
            Return command.ExecuteNonQuery()
        End Using
    End Function

    Private Function TransactionConnection(ByVal current As Transaction) As DbConnection
        SyncLock transactionConnections
            If Not transactionConnections.ContainsKey(current) Then
                Dim connection As DbConnection = OpenConnection()
                transactionConnections.Add(current, connection)
                AddHandler current.TransactionCompleted,
                    Sub(sender, e)
                        SyncLock transactionConnections
                            transactionConnections.Remove(current)
                        End SyncLock
                        connection.Dispose()
                    End Sub
            End If
            Return transactionConnections(current)
        End SyncLock
    End Function

    Public Function ExecuteReader(ByVal command As DbCommand) As IDataReader
        command.Connection = OpenConnection()
        Return command.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function ExecuteReader(ByVal commandType As CommandType, ByVal commandText As String) As IDataReader
        Return ExecuteReader(CreateCommand(commandType, commandText))
    End Function

    Public Function ExecuteDataSet(ByVal commandType As CommandType, ByVal commandText As String) As DataSet
        Dim result As New DataSet
        LoadDataSet(commandType, commandText, result, New String() {"Table"})
        Return result
    End Function

    ''' <summary>
    ''' Fills the result sets into the tables named, the first result set into the first name.
    ''' </summary>
    Public Sub LoadDataSet(ByVal commandType As CommandType, ByVal commandText As String, ByVal dataSet As DataSet, ByVal tableNames As String())
        Using connection As DbConnection = OpenConnection()
            Dim command As DbCommand = CreateCommand(commandType, commandText)
            command.Connection = connection
            Dim adapter As DbDataAdapter = GetDataAdapter()
            adapter.SelectCommand = command
            For i As Integer = 0 To tableNames.Length - 1
                adapter.TableMappings.Add(If(i = 0, "Table", "Table" & i), tableNames(i))
            Next
            adapter.Fill(dataSet)
        End Using
    End Sub

    Public Function GetDataAdapter() As DbDataAdapter
        Return factory.CreateDataAdapter()
    End Function
End Class

''' <summary>
''' A Database for any ADO.NET provider, given its factory.
''' </summary>
Public Class GenericDatabase
    Inherits Database

    Public Sub New(ByVal connectionString As String, ByVal dbProviderFactory As DbProviderFactory)
        MyBase.New(connectionString, dbProviderFactory)
    End Sub
End Class

Imports Microsoft.Practices.EnterpriseLibrary.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data
Imports System.Data.SqlDbType
Imports System.Data.Odbc

Public Class EntLibWrapper
    ' critical variable declarations
    ' these would be protected for inheritance
    Private db As Database
    Private dbCommand As System.Data.Common.DbCommand
    Private dbConn As System.Data.Common.DbConnection
    ' inheritors can access these objects if they are public
    Private dbread As IDataReader
    Private conString As String
    Private dbProvider As enumProviderFactory
    ' protected data elements
    Private dbRowsAffected As Integer
    Private dbIdentity As Integer

    ' supported provider enumeration list
    Public Enum enumProviderFactory
        OleDb = 1
        Sql = 2
        Odbc = 3
        Oracle = 4
    End Enum

    'The constructor takes both the connection string and the provider
    Public Sub New(ByVal connectionString As String, ByVal Provider As EntLibWrapper.enumProviderFactory)
        ' An unlisted provider value leaves db as Nothing. The invariant names must be registered
        ' with DbProviderFactories, or GetFactory throws.
        Select Case Provider
            Case enumProviderFactory.OleDb
                db = GetDatabase(connectionString, "System.Data.OleDb")
            Case enumProviderFactory.Sql
                db = GetDatabase(connectionString, "System.Data.SqlClient")
            Case enumProviderFactory.Odbc
                db = GetDatabase(connectionString, "System.Data.Odbc")
            Case enumProviderFactory.Oracle
                db = GetDatabase(connectionString, "System.Data.OracleClient")
        End Select

        'Save the connection string and provider
        conString = connectionString
        dbProvider = Provider
    End Sub

    'Provides the ability to close any open connections without setting this object to Nothing
    Public Sub Close()
        db = Nothing
        dbCommand = Nothing
        ' The reader is closed before the connection it reads from.
        If Not dbread Is Nothing Then
            dbread.Close()
        End If
        If Not dbConn Is Nothing Then
            dbConn.Close()
        End If
    End Sub

    'Exposes the underlying database object if the user wants to use it directly
    Public ReadOnly Property Database() As Database
        Get
            Database = db
        End Get
    End Property

    'The property code from my data access framework
    Public ReadOnly Property RowsAffected() As Integer
        Get
            RowsAffected = dbRowsAffected
        End Get
    End Property

    Public ReadOnly Property Identity() As Integer
        Get
            Identity = dbIdentity
        End Get
    End Property

    ' the getDatabase function from the quick start
    Private Function GetDatabase(ByVal connectionString As String, ByVal dbProviderFactoryString As String) As Database
        Return New GenericDatabase(connectionString, DbProviderFactories.GetFactory(dbProviderFactoryString))
    End Function

    'GetDataReader method from my data access framework
    Public Function GetDataReader(ByVal sql As String) As IDataReader
        ' The reader is kept in dbread so Close() can release it later. It stays open until
        ' Close() is called.
        dbCommand = db.GetSqlStringCommand(sql)
        Select Case dbProvider
            Case enumProviderFactory.OleDb
                dbread = CType(db.ExecuteReader(dbCommand), OleDbDataReader)
            Case enumProviderFactory.Sql
                dbread = CType(db.ExecuteReader(dbCommand), SqlDataReader)
            Case enumProviderFactory.Odbc
                dbread = CType(db.ExecuteReader(dbCommand), OdbcDataReader)
            Case enumProviderFactory.Oracle
                dbread = CType(db.ExecuteReader(dbCommand), OracleClient.OracleDataReader)
        End Select
        Return dbread
    End Function

    'Return a dataset with the values from the SQL statement provided
    Function GetDataSet(ByVal sql As String, ByVal TableName As String) As DataSet
        Dim rVal As New DataSet
        rVal = db.ExecuteDataSet(CommandType.Text, sql)
        'rename table 0 without underscore prefix
        rVal.Tables(0).TableName = TableName
        Return rVal
    End Function

    'This method allows data to be loaded into a dataset
    Sub LoadDataSet(ByVal sql As String, ByRef ds As DataSet, ByVal TableName As String)
        ' The first result set is filled into the table named TableName in the caller's dataset.
        db.LoadDataSet(CommandType.Text, sql, ds, New String() {TableName})
    End Sub

    'GetDataTable method from my data access framework
    Public Function GetDataTable(ByVal sql As String, ByVal TableName As String) As DataTable
        Dim rVal As New DataSet
        rVal = db.ExecuteDataSet(CommandType.Text, sql)
        'rename table 0 without underscore prefix
        rVal.Tables(0).TableName = TableName
        ' The table is looked up by the name it was just given.
        Return rVal.Tables(TableName)
    End Function

    'Expose a method to get the underlying data adapter
    Public Function GetDataAdapter() As IDbDataAdapter
        GetDataAdapter = db.GetDataAdapter()
    End Function

    ' provider-specific functions are one by one in select/case blocks

    ' DoActionQuery method from my data access framework
    Public Function DoActionQuery(ByVal sql As String) As String
        ' Stays Nothing for ODBC; the identity step only runs for OLE DB and SQL Server.
        Dim cmdIdentity As DbCommand = Nothing
        Select Case dbProvider
            Case enumProviderFactory.OleDb
                dbConn = New OleDbConnection(conString)
                dbConn.Open()
                dbCommand = New OleDbCommand(sql, CType(dbConn, System.Data.OleDb.OleDbConnection))
                cmdIdentity = New OleDbCommand
                cmdIdentity.CommandText = "SELECT @@IDENTITY"
                cmdIdentity.Connection = dbConn
            Case enumProviderFactory.Sql
                dbConn = New SqlConnection(conString)
                dbConn.Open()
                dbCommand = New SqlCommand(sql, CType(dbConn, System.Data.SqlClient.SqlConnection))
                cmdIdentity = New SqlCommand
                ' The identity query is a batch of its own, where SCOPE_IDENTITY is always NULL;
                ' @@IDENTITY is the connection's last identity, as in the OLE DB branch.
                cmdIdentity.CommandText = "SELECT @@IDENTITY"
                cmdIdentity.Connection = dbConn
            ' ODBC has no identity query, so Identity is set to 0 after a successful statement.
            Case enumProviderFactory.Odbc
                dbConn = New OdbcConnection(conString)
                dbConn.Open()
                dbCommand = New OdbcCommand(sql, CType(dbConn, OdbcConnection))
            Case enumProviderFactory.Oracle
                dbConn = New OracleClient.OracleConnection(conString)
                dbConn.Open()
                dbCommand = New OracleClient.OracleCommand(sql, CType(dbConn, OracleClient.OracleConnection))
        End Select

        ' note: we are now leaving out the getDbCommandParameters (which appear in the ent lib version of DoActionQuery)

        ' reset the rows affected before we try the transaction
        dbRowsAffected = 0
        ' try it!
        Try 'run the transaction
            dbRowsAffected = dbCommand.ExecuteNonQuery()
            Select Case dbProvider
                Case enumProviderFactory.OleDb, enumProviderFactory.Sql
                    'we get the return value directly from the connection itself; NULL, as after a
                    'statement that inserts no row, gives 0
                    Dim lastIdentity As Object = cmdIdentity.ExecuteScalar()
                    dbIdentity = If(IsDBNull(lastIdentity), 0, CInt(lastIdentity))
                Case enumProviderFactory.Odbc, enumProviderFactory.Oracle
                    dbIdentity = 0
            End Select
            Return "Success"
        Catch ex As Exception
            Dim innerMessage As String = ""
            If ex.InnerException IsNot Nothing Then
                innerMessage = ex.InnerException.Message
            End If
            ' Failures are returned as text, not thrown, so callers must check for the "Success"
            ' string. RowsAffected stays 0 when ExecuteNonQuery itself fails.
            Return "Error: " & ex.Message & "<br><br>" & _
                  innerMessage & "."
        Finally
            dbCommand = Nothing
            cmdIdentity = Nothing
            ' The connection is closed on both success and failure, so each call opens a fresh
            ' connection from conString.
            dbConn.Close()
        End Try
    End Function

    'GetTableWithZero returns a table of the key/value pairs following the SQL sent into it.
    'Good for populating controls with a description and id - e.g datagrid
    'it also inserts a dummy record first.. this is for stored proc updates
    Public Function GetTableWithZero(ByVal SQLString As String, ByVal ValueField As String, ByVal TextField As String) As DataTable
        ' Use DataSet objects from the System.Data
        ' namespace to store temporary data
        Dim dt As New DataTable
        Dim mycol As New DataColumn("description")
        Dim mycol2 As New DataColumn("id")
        ' "id" is added first, so index 0 is id and index 1 is description.
        dt.Columns.Add(mycol2)
        dt.Columns.Add(mycol)
        Dim myrow As DataRow = dt.NewRow()

        'insert a dummy record
		myrow(0) = "FirstDummyRecord"
		myrow(1) = ""
		' The placeholder is always row 0, so data rows start at index 1.
		dt.Rows.Add(myrow)

		dbread = db.ExecuteReader(CommandType.Text, SQLString)
		While dbread.Read
			myrow = dt.NewRow()
			' Values are read by field name, so ValueField and TextField must name columns in the
			' query's result.
			myrow(0) = dbread(ValueField)
			myrow(1) = dbread(TextField)
			dt.Rows.Add(myrow)
		End While
		dbread.Close()
		Return dt
	End Function

End Class

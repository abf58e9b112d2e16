' Gives the program its database access: SQL Server restore and backup, deleting readings by
' project or participant, and inserting participants, projects and readings. Every method takes
' the Database from the wrapper held in cn, builds a stored-procedure or SQL-text command, and
' runs it. Errors are shown in a message box, and Boolean functions then return False. The shared
' Usuario and Proyecto hold the current participant and project, so they must be filled before
' fncInsUsuario or fncInsTest reads them. ExecuteSQLFile reads a script through LeerArchivo and
' runs its statements inside one transaction.
Imports System.Data.SqlClient
Imports System.IO

Imports System
Imports System.Text
Imports System.Transactions

Imports Microsoft.Practices.EnterpriseLibrary.Common
Imports Microsoft.Practices.EnterpriseLibrary.Data
Imports Microsoft.Practices.EnterpriseLibrary.Data.Sql
Imports System.Data.Common
Imports System.Windows.Forms

Imports InTheHand
Imports InTheHand.Net
Imports InTheHand.Net.Sockets

Public Class clsDAL
    ''' <summary>
    ''' Participant record kept in the shared Usuario. fncInsUsuario writes its name, gender, age
    ''' and ID. fncInsTest reads ID, Ciudad and Tobii on every call.
    ''' </summary>
    Public Class clsUsuario
        Public strNombre As String
        Public intGenero As Short
        Public intEdad As Short
        Public ID As String
        Public Ciudad As String
        Public Tobii As String
    End Class
    ''' <summary>
    ''' Project record kept in the shared Proyecto. fncInsTest sends Nombre as the project
    ''' identifier and D3 to D9 as extra columns. D0 to D2 and ID are not read in this class.
    ''' </summary>
    Public Class clsProyecto
        Public ID As Int32
        Public Nombre As String
        Public D0 As String
        Public D1 As String
        Public D2 As String
        Public D3 As String
        Public D4 As String
        Public D5 As String
        Public D6 As String
        Public D7 As String
        Public D8 As String
        Public D9 As String
    End Class
    ''' <summary>
    ''' Result returned by ExecuteSQLFile, which sets only bolValido and strMensaje.
    ''' </summary>
    Public Class ClsMensaje
        Public Property bolValido As Boolean
        Public Property strMensaje As String
        Public Property intCodigoError As Integer
        Public Property intDocumento As Integer
    End Class
    ''' <summary>
    ''' These are Shared, so a value set through one clsDAL instance is seen by every instance.
    ''' </summary>
    Public Shared Usuario As New clsDAL.clsUsuario, Proyecto As New clsDAL.clsProyecto, clsMsg As New ClsMensaje
    Private cn As EntLibWrapper
    ''' <summary>
    ''' Builds a SQL Server connection string with a SQL login. For example, server "srv" and
    ''' database "db" give "Data Source=srv;Initial Catalog=db;…".
    ''' </summary>
    Public Sub New(ByVal server As String, ByVal database As String, ByVal usr As String, ByVal pwd As String)
        Dim strConexion As String
        strConexion = "Data Source=" & server & ";Initial Catalog=" & database & ";Persist Security Info=True;User ID=" & usr & ";Password=" & pwd
        cn = New EntLibWrapper(strConexion, EntLibWrapper.enumProviderFactory.Sql)
    End Sub

    Public Sub fncCloseConnection()
        cn.Close()
    End Sub

    Public Function fncRestore(ByVal DatabaseName As String, ByVal File As String) As Boolean
        ' Stays False unless the command finishes without throwing.
        fncRestore = False
        Try
            Dim db As Database = cn.Database
            Dim strCommand As String
            ' Switches to master so this session is not using the target database. It then forces
            ' single-user mode, rolling back other sessions so RESTORE gets exclusive access.
            ' Finally it restores backup set 1, overwriting the existing database and reporting
            ' every 10 percent. Closing brackets are doubled in the name and quotes in the path,
            ' so the name "a]b" becomes "[a]]b]".
            strCommand = "USE [master];ALTER DATABASE [" + Replace(DatabaseName, "]", "]]") + "] SET  SINGLE_USER WITH ROLLBACK IMMEDIATE;RESTORE DATABASE [" + Replace(DatabaseName, "]", "]]") + "] FROM  DISK = N'" + Replace(File, "'", "''") + "' WITH  FILE = 1,  NOUNLOAD,  REPLACE,  STATS = 10"
            Dim cm As DbCommand = db.GetSqlStringCommand(strCommand)
            db.ExecuteNonQuery(cm)
            fncRestore = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    Public Function fncBackup(ByVal File As String) As Boolean
        fncBackup = False
        Try
            Dim db As Database = cn.Database
            ' SSP_BACKUP does the backup itself and receives the destination path as bpath.
            Dim cm As DbCommand = db.GetStoredProcCommand("SSP_BACKUP")
            db.AddInParameter(cm, "bpath", DbType.String, File)
            db.ExecuteNonQuery(cm)
            fncBackup = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    Public Function fncDelProyecto(ByVal strProyecto As String) As Boolean
        fncDelProyecto = False
        Try
            Dim db As Database = cn.Database
            ' Removes the project's rows for all participants.
            Dim cm As DbCommand = db.GetSqlStringCommand("delete from TB_EEG where IdProyecto=@IdProyecto")
            db.AddInParameter(cm, "IdProyecto", DbType.String, strProyecto)
            db.ExecuteNonQuery(cm)
            fncDelProyecto = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    Public Function fncDelProyectoUsuario(ByVal strProyecto As String, ByVal strUsuario As String) As Boolean
        fncDelProyectoUsuario = False
        Try
            Dim db As Database = cn.Database
            ' Removes only the rows that match both the project and the participant.
            Dim cm As DbCommand = db.GetSqlStringCommand("delete from TB_EEG where IdProyecto=@IdProyecto and IdUsuario=@IdUsuario")
            db.AddInParameter(cm, "IdProyecto", DbType.String, strProyecto)
            db.AddInParameter(cm, "IdUsuario", DbType.String, strUsuario)
            db.ExecuteNonQuery(cm)
            fncDelProyectoUsuario = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Inserts one reading through SSP_SETEEG, combining the arguments with the shared Usuario and
    ''' Proyecto as they are at call time. Errors are only displayed, so the caller cannot tell
    ''' whether the row was stored.
    ''' </summary>
    Public Sub fncInsTest(ByVal TimeStamp As Date, ByVal TipoDato As String, ByVal Dato As Double, ByVal Evento As String, ByVal StudioTestName As String, ByVal PARTICIPANTNAME As String, ByVal horanow As String)
        Try
            Dim db As Database = cn.Database
            Dim cm As DbCommand = db.GetStoredProcCommand("SSP_SETEEG")
            db.AddInParameter(cm, "IDUSUARIO", DbType.String, Usuario.ID)
            ' Proyecto.Nombre, not Proyecto.ID, is sent as IDPROYECTO, just as fncDelProyecto
            ' filters IdProyecto by a string.
            db.AddInParameter(cm, "IDPROYECTO", DbType.String, Proyecto.Nombre)
            db.AddInParameter(cm, "TIMESTAMP", DbType.DateTime, TimeStamp)
            db.AddInParameter(cm, "TIPODATO", DbType.String, TipoDato)
            db.AddInParameter(cm, "DATO", DbType.Double, Dato)
            db.AddInParameter(cm, "EVENTO", DbType.String, Evento)
            db.AddInParameter(cm, "CIUDAD", DbType.String, Usuario.Ciudad)
            db.AddInParameter(cm, "TOBII", DbType.String, Usuario.Tobii)
            ' The D0 to D2 slots carry this call's test name, participant name and time text
            ' instead of Proyecto's fields.
            db.AddInParameter(cm, "D0", DbType.String, StudioTestName)
            db.AddInParameter(cm, "D1", DbType.String, PARTICIPANTNAME)
            db.AddInParameter(cm, "D2", DbType.String, horanow)
            db.AddInParameter(cm, "D3", DbType.String, Proyecto.D3)
            db.AddInParameter(cm, "D4", DbType.String, Proyecto.D4)
            db.AddInParameter(cm, "D5", DbType.String, Proyecto.D5)
            db.AddInParameter(cm, "D6", DbType.String, Proyecto.D6)
            db.AddInParameter(cm, "D7", DbType.String, Proyecto.D7)
            db.AddInParameter(cm, "D8", DbType.String, Proyecto.D8)
            db.AddInParameter(cm, "D9", DbType.String, Proyecto.D9)
            db.ExecuteNonQuery(cm)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub fncdelinout()
        Try
            Dim db As Database = cn.Database
            ' SSP_DELINOUT is called with no parameters.
            Dim cm As DbCommand = db.GetStoredProcCommand("SSP_DELINOUT")
            db.ExecuteNonQuery(cm)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Registers a project by name. A failure only shows a message and returns nothing.
    ''' </summary>
    Public Sub fncInsProyecto(ByVal NombreProyecto As String)
        Try
            Dim db As Database = cn.Database
            Dim cm As DbCommand = db.GetStoredProcCommand("SSP_SETPOYECTO")
            db.AddInParameter(cm, "NOMBRE", DbType.String, NombreProyecto)
            db.ExecuteNonQuery(cm)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the shared Usuario. Gender and age are Short fields sent as Int32 parameters.
    ''' </summary>
    Public Function fncInsUsuario() As Boolean
        fncInsUsuario = False
        Try
            Dim db As Database = cn.Database
            Dim cm As DbCommand = db.GetStoredProcCommand("SSP_SETUSUARIO")
            db.AddInParameter(cm, "NOMBRE", DbType.String, Usuario.strNombre)
            db.AddInParameter(cm, "GENERO", DbType.Int32, Usuario.intGenero)
            db.AddInParameter(cm, "EDAD", DbType.Int32, Usuario.intEdad)
            db.AddInParameter(cm, "ID", DbType.String, Usuario.ID)
            db.ExecuteNonQuery(cm)
            fncInsUsuario = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    Public Function fncMatchData(ByVal ind As Object) As Boolean
        fncMatchData = False
        Try
            Dim db As Database = cn.Database
            Dim cm As DbCommand = db.GetStoredProcCommand("SSP_MATCHDATA")
            ' Allows 300 seconds for SSP_MATCHDATA, instead of SqlCommand's 30-second default.
            cm.CommandTimeout = 300
            ' ind is declared as Object but is sent as a string parameter.
            db.AddInParameter(cm, "IND", DbType.String, ind)
            db.ExecuteNonQuery(cm)
            fncMatchData = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    Public Function ExecuteSQLFile(ByVal File As String, ByVal Timeout As Integer) As ClsMensaje
        ExecuteSQLFile = New ClsMensaje
        ' The scope's timeout is Timeout minutes for the whole script. If any statement throws,
        ' control leaves the Using block before Complete, so disposal rolls back every statement
        ' already run and the exception reaches the caller.
        Using trans As New TransactionScope(TransactionScopeOption.Required, TimeSpan.FromMinutes(Timeout))
            ExecuteSQLFile.bolValido = True
            Dim strScript As New Text.StringBuilder
            strScript.Append(LeerArchivo(File))
            Dim db As Database = cn.Database
            Dim lstSentenciasSQL As Array
            ' LeerArchivo ends each line with a line break, so a script "A;B;" splits into "A",
            ' "B" and a lone line break.
            lstSentenciasSQL = strScript.ToString.Split(";")
            For Each strSentencia In lstSentenciasSQL
                ' Only pieces that are exactly empty are skipped, such as the piece between ";;".
                If strSentencia <> "" Then
                    Dim cm As DbCommand
                    cm = db.GetSqlStringCommand(strSentencia.ToString)
                    ' 18000 seconds (five hours) per statement, separate from the scope's own
                    ' timeout.
                    cm.CommandTimeout = 18000
                    db.ExecuteNonQuery(cm)
                End If
            Next
            If ExecuteSQLFile.bolValido = True Then
                ExecuteSQLFile.strMensaje = "Ejecutado..."
                ' Complete marks the scope to commit when the Using block ends. Without it,
                ' disposal rolls the work back.
                trans.Complete()
            Else
                trans.Dispose()
            End If
        End Using
    End Function

    ''' <summary>
    ''' The file's text, each line ended by a line break.
    ''' </summary>
    Public Function LeerArchivo(ByVal file As String) As String
        ' Opens the file read-only. FileMode.Open throws if the file does not exist, and nothing
        ' here catches it.
        Dim fileReader As FileStream
        fileReader = New FileStream(file, FileMode.Open, FileAccess.Read)
        Dim str As New StringBuilder
        Dim reader As StreamReader = New StreamReader(fileReader)
        reader.BaseStream.Seek(0, SeekOrigin.Begin)
        LeerArchivo = ""
        While reader.Peek() > -1
            ' Appending CRLF after each ReadLine turns LF-only files into CRLF text and adds a
            ' final line break even when the file has none.
            LeerArchivo = LeerArchivo & reader.ReadLine() & vbCrLf
        End While

        ' Closing the StreamReader also closes the FileStream beneath it.
        reader.Close()
    End Function
End Class

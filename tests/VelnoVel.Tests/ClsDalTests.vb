Imports System.Data.SqlClient
Imports VelnoVel

' Needs the SQL Server stand-in (stubs/start-services.sh). Each test makes its own participant.
Public Class ClsDalTests

    Private Const Server As String = "127.0.0.1,1433", Database As String = "MindMetriks_App", Login As String = "mindmetriks"
    ''' <summary>
    ''' Built from the same constants that clsDAL is given, so Query reads the database that clsDAL
    ''' writes.
    ''' </summary>
    Private Const ConnectionString As String = "Data Source=" & Server & ";Initial Catalog=" & Database & ";User ID=" & Login & ";Password=" & Login

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every one; passing Nothing
    ''' removes DISPLAY from the process environment.
    ''' </summary>
    Public Sub New()
        ' clsDAL shows a database error in a message box; with no display the box throws, so the
        ' test fails instead of waiting for a click.
        Environment.SetEnvironmentVariable("DISPLAY", Nothing)
    End Sub

    ''' <summary>
    ''' Usuario and Proyecto are shared through clsDAL, so each call overwrites the previous
    ''' participant; the ID is "T" plus twelve hex characters and the project name is "P" plus that
    ''' ID.
    ''' </summary>
    Private Shared Function NewParticipant() As clsDAL
        Dim cls As New clsDAL(Server, Database, Login, Login)
        clsDAL.Usuario.ID = "T" & Guid.NewGuid().ToString("N").Substring(0, 12)
        clsDAL.Usuario.strNombre = "Ana"
        clsDAL.Usuario.intGenero = 2
        clsDAL.Usuario.intEdad = 31
        clsDAL.Usuario.Ciudad = "Madrid"
        clsDAL.Usuario.Tobii = "T60"
        clsDAL.Proyecto.Nombre = "P" & clsDAL.Usuario.ID
        Return cls
    End Function

    Private Shared Function Query(ByVal sql As String) As List(Of String)
        Dim rows As New List(Of String)
        Using cn As New SqlConnection(ConnectionString)
            cn.Open()
            Dim cm As New SqlCommand(sql, cn)
            cm.Parameters.AddWithValue("@id", clsDAL.Usuario.ID)
            cm.Parameters.AddWithValue("@project", clsDAL.Proyecto.Nombre)
            Using reader As SqlDataReader = cm.ExecuteReader()
                While reader.Read()
                    Dim values(reader.FieldCount - 1) As Object
                    reader.GetValues(values)
                    rows.Add(String.Join("|", values))
                End While
            End Using
        End Using
        Return rows
    End Function

    <Fact>
    Public Sub RecordSavesParticipantAndReadings()
        Dim cls = NewParticipant()

        Assert.True(cls.fncInsUsuario())
        clsDAL.Usuario.intEdad = 32
        ' A second save with a new age updates the same participant, so a single row with age 32
        ' remains.
        Assert.True(cls.fncInsUsuario())
        ' The Ciudad and Tobii columns are filled from clsDAL.Usuario, not from these arguments.
        cls.fncInsTest(New Date(2024, 5, 6, 10, 0, 0), "Delta", 258, Nothing, Nothing, Nothing, Nothing)
        cls.fncInsTest(New Date(2024, 5, 6, 10, 0, 0), "Attention", 48, Nothing, Nothing, Nothing, Nothing)
        cls.fncCloseConnection()

        Assert.Equal({"Ana|2|32"}, Query("select nombre, genero, edad from TB_USUARIOS where IdUsuario = @id"))
        Assert.Equal({"Attention|48|Madrid|T60", "Delta|258|Madrid|T60"},
                     Query("select TipoDato, Dato, Ciudad, Tobii from TB_EEG where IdUsuario = @id order by TipoDato"))
    End Sub

    <Theory>
    <InlineData(1, "Video1")>
    <InlineData(0, "Video1$10:00:00")>
    Public Sub ImportMatchesReadingsBetweenInAndOut(ByVal ind As Integer, ByVal eventData As String)
        Dim cls = NewParticipant()
        Assert.True(cls.fncInsUsuario())
        ' Each Delta reading's value equals its second, so ordering by Dato orders by time.
        For Each second As Integer In {5, 20, 40}
            cls.fncInsTest(New Date(2024, 5, 6, 10, 0, second), "Delta", second, Nothing, Nothing, Nothing, Nothing)
        Next

        ' As the Tobii (1) and glasses (0) imports do: clear, stage the In/Out rows, match.
        cls.fncdelinout()
        ' In at 10:00:00 and Out at 10:00:30 take in the readings at 5 and 20 seconds; the one at
        ' 40 stays untagged, its three NULLs joining to "40|||".
        cls.fncInsTest(New Date(2024, 5, 6, 10, 0, 0), "In", 1000, eventData, "Test1", "Ana", "06/05/2024 12:00")
        cls.fncInsTest(New Date(2024, 5, 6, 10, 0, 30), "Out", 31000, eventData, "Test1", "Ana", "06/05/2024 12:00")
        ' With ind 0 the part from "$" on is dropped, so both cases store Video1; the test and
        ' name arguments land in D0 and D1.
        Assert.True(cls.fncMatchData(ind))

        Assert.Equal({"5|Video1|Test1|Ana", "20|Video1|Test1|Ana", "40|||"},
                     Query("select Dato, Evento, D0, D1 from TB_EEG where IdUsuario = @id and TipoDato = 'Delta' order by Dato"))
        cls.fncdelinout()
        Assert.Empty(Query("select Dato from TB_EEG where IdUsuario = @id and TipoDato in ('In', 'Out')"))
    End Sub

    <Fact>
    Public Sub SettingsDeleteProjectUserThenProject()
        Dim cls = NewParticipant()
        Dim other As String = clsDAL.Usuario.ID & "B"
        ' No fncInsUsuario here: the readings alone put both participants into the project.
        cls.fncInsTest(Now, "Delta", 1, Nothing, Nothing, Nothing, Nothing)
        clsDAL.Usuario.ID = other
        cls.fncInsTest(Now, "Delta", 2, Nothing, Nothing, Nothing, Nothing)

        ' Only other's rows in the project go, so the first participant's reading of 1 remains.
        Assert.True(cls.fncDelProyectoUsuario(clsDAL.Proyecto.Nombre, other))
        Assert.Equal({"1"}, Query("select Dato from TB_EEG where IdProyecto = @project"))
        Assert.True(cls.fncDelProyecto(clsDAL.Proyecto.Nombre))
        Assert.Empty(Query("select Dato from TB_EEG where IdProyecto = @project"))
    End Sub

    <Fact>
    Public Sub SettingsBackupWritesTheRows()
        Dim cls = NewParticipant()
        Assert.True(cls.fncInsUsuario())
        Dim file As String = Path.Combine(Path.GetTempPath(), clsDAL.Usuario.ID & ".bak")

        Assert.True(cls.fncBackup(file))

        ' The backup must contain the participant's ID as text.
        Assert.Contains(clsDAL.Usuario.ID, IO.File.ReadAllText(file))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub SettingsSqlFileRunsEveryStatementOrNone()
        Dim cls = NewParticipant()
        Dim id As String = clsDAL.Usuario.ID
        Dim file As String = Path.GetTempFileName()
        ' Two statements, each over two lines and ending in a semicolon; "Luis|41" afterwards
        ' shows the insert ran before the update.
        IO.File.WriteAllText(file, "insert into TB_USUARIOS (IdUsuario, nombre, genero, edad)" & vbLf & "values ('" & id & "', 'Luis', 1, 40);" & vbLf &
                                   "update TB_USUARIOS" & vbLf & "set edad = 41 where IdUsuario = '" & id & "';" & vbLf)
        Assert.True(cls.ExecuteSQLFile(file, 1).bolValido)
        Assert.Equal({"Luis|41"}, Query("select nombre, edad from TB_USUARIOS where IdUsuario = @id"))

        ' A failing statement leaves the scope uncompleted, so the insert before it is undone.
        clsDAL.Usuario.ID = id & "B"
        IO.File.WriteAllText(file, "insert into TB_USUARIOS (IdUsuario) values ('" & id & "B');" & vbLf & "select * from no_such_table;")
        ' The failure comes out as an exception, not as bolValido False.
        Assert.ThrowsAny(Of Exception)(Function() cls.ExecuteSQLFile(file, 1))
        Assert.Empty(Query("select nombre from TB_USUARIOS where IdUsuario = @id"))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ActionQueryReportsSuccessAndTheNewIdentity()
        Dim cls = NewParticipant()
        Dim wrapper As New EntLibWrapper(ConnectionString, EntLibWrapper.enumProviderFactory.Sql)

        ' An update that matches no row still reports "Success".
        Assert.Equal("Success", wrapper.DoActionQuery("update TB_USUARIOS set edad = 1 where IdUsuario = 'no one'"))
        ' After the insert, Identity holds the new Id_segment, which reads the row back.
        Assert.Equal("Success", wrapper.DoActionQuery("insert into VIDEO_SEGMENTS (name_segment) values ('" & clsDAL.Usuario.ID & "')"))
        Assert.Equal({clsDAL.Usuario.ID}, Query("select name_segment from VIDEO_SEGMENTS where Id_segment = " & wrapper.Identity))
    End Sub

End Class

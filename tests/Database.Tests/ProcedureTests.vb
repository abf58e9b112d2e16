''' <summary>
''' The database's procedures through the SQL Server stand-in, called as the parts call them: 002's
''' clsDAL through the provider factory (stored procedures, names without @), 001's Load Data with
''' exec and AddWithValue strings. Each test makes its own participants and project.
''' </summary>
Public Class ProcedureTests
    ''' <summary>
    ''' Shared by CallProcedure and the MatchData check; Pivot opens the same database with a
    ''' literal string of its own.
    ''' </summary>
    Private Const Login As String = "Data Source=127.0.0.1,1433;Initial Catalog=MindMetriks_App;Persist Security Info=True;User ID=mindmetriks;Password=mindmetriks"
    Private Shared ReadOnly Factory As DbProviderFactory = DbProviderFactories.GetFactory("System.Data.SqlClient")
    ''' <summary>
    ''' Every reading sits at an offset from this fixed time, so the expected seconds never depend
    ''' on the clock.
    ''' </summary>
    Private Shared ReadOnly Start As New Date(2024, 3, 1, 10, 0, 0)

    Private Shared Function NewName() As String
        Return Guid.NewGuid().ToString("N").Substring(0, 16)
    End Function

    ''' <summary>
    ''' Arguments alternate name, without @, and value; an odd count of arguments throws at args(i +
    ''' 1).
    ''' </summary>
    Private Shared Sub CallProcedure(name As String, ParamArray args() As Object)
        Using connection As DbConnection = Factory.CreateConnection()
            connection.ConnectionString = Login
            connection.Open()
            Dim command As DbCommand = connection.CreateCommand()
            command.CommandType = CommandType.StoredProcedure
            command.CommandText = name
            For i As Integer = 0 To args.Length - 1 Step 2
                Dim parameter As DbParameter = command.CreateParameter()
                parameter.ParameterName = args(i)
                Dim value As Object = args(i + 1)
                ' The DbType follows the runtime type: Integer goes as Int32, Date as DateTime,
                ' Double as Double, and anything else, Nothing included, as String.
                parameter.DbType = If(TypeOf value Is Integer, DbType.Int32, If(TypeOf value Is Date, DbType.DateTime, If(TypeOf value Is Double, DbType.Double, DbType.String)))
                parameter.Value = If(value, DBNull.Value)
                command.Parameters.Add(parameter)
            Next
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' evento goes to EVENTO and test to D0; CIUDAD and TOBII are fixed, and D1 to D9 are always
    ''' NULL.
    ''' </summary>
    Private Shared Sub Reading(user As String, project As String, time As Date, kind As String, value As Double, Optional evento As String = Nothing, Optional test As String = Nothing)
        CallProcedure("SSP_SETEEG", "IDUSUARIO", user, "IDPROYECTO", project, "TIMESTAMP", time, "TIPODATO", kind, "DATO", value,
                      "EVENTO", evento, "CIUDAD", "Lima", "TOBII", "T1", "D0", test, "D1", Nothing, "D2", Nothing, "D3", Nothing,
                      "D4", Nothing, "D5", Nothing, "D6", Nothing, "D7", Nothing, "D8", Nothing, "D9", Nothing)
    End Sub

    ''' <summary>
    ''' A (male, 30) has Attention 10, 20 and 40 and Delta 1, 2 and 3 at seconds 0, 1 and 3, an In row
    ''' and a PoorSignal row; B (female, 40), an hour later, Attention 30 at second 0 and 40 and 60 in
    ''' second 1. Returns the project and the two names.
    ''' </summary>
    Private Shared Function TwoParticipants() As String()
        Dim project As String = NewName(), a As String = NewName(), b As String = NewName()
        ' GENERO 1 and 2 are what the pivot's gender filter separates, and ID equals NOMBRE, so
        ' the name filter takes the same string.
        CallProcedure("SSP_SETUSUARIO", "NOMBRE", a, "GENERO", 1, "EDAD", 30, "ID", a)
        CallProcedure("SSP_SETUSUARIO", "NOMBRE", b, "GENERO", 2, "EDAD", 40, "ID", b)
        ' Attention as 10 + 10 * s gives 10, 20 and 40; Delta gives 1, 2 and 3, each half a second
        ' after its Attention and so in the same second.
        For Each s In {0, 1, 3}
            Reading(a, project, Start.AddSeconds(s), "Attention", If(s = 3, 40, 10 + 10 * s))
            Reading(a, project, Start.AddSeconds(s + 0.5), "Delta", If(s = 3, 3, s + 1))
        Next
        ' In and PoorSignal are not pivot columns, so these rows must be left out of it.
        Reading(a, project, Start.AddSeconds(1), "In", 9999, "x")
        Reading(a, project, Start.AddSeconds(1), "PoorSignal", 200)
        ' b starts an hour later yet lands on seconds 0 and 1, so seconds count from each
        ' participant's first reading; its 40 and 60 average to 50.
        Reading(b, project, Start.AddHours(1), "Attention", 30)
        Reading(b, project, Start.AddHours(1).AddSeconds(1.2), "Attention", 40)
        Reading(b, project, Start.AddHours(1).AddSeconds(1.7), "Attention", 60)
        Return {project, a, b}
    End Function

    ' 001's Load Data.
    Private Shared Function Pivot(project As String, name As String, gen As String, age1 As String, age2 As String) As DataTable
        Using conec As New SqlConnection("Database=MindMetriks_App;Data Source=127.0.0.1,1433;User Id=mindmetriks;Password=mindmetriks")
            conec.Open()
            ' Every filter goes as a string; here "None" for name or gender and "-1" for both ages
            ' leave that filter off.
            Dim cmdTX = New SqlCommand("exec dbo.RES_PIVOT_DISTNORMAL_DIN  @IDPROYECTO=@IDPROYECTO, @NAME=@NAME, @GEN=@GEN, @AGE1=@AGE1, @AGE2=@AGE2", conec)
            cmdTX.Parameters.AddWithValue("@IDPROYECTO", project)
            cmdTX.Parameters.AddWithValue("@NAME", name)
            cmdTX.Parameters.AddWithValue("@GEN", gen)
            cmdTX.Parameters.AddWithValue("@AGE1", age1)
            cmdTX.Parameters.AddWithValue("@AGE2", age2)
            Dim ds As New DataSet
            Call New SqlDataAdapter(cmdTX).Fill(ds)
            Return ds.Tables(0)
        End Using
    End Function

    ''' <summary>
    ''' Keeps the procedure's row order; CDbl throws on DBNull, so a kind with no readings must come
    ''' back as numbers.
    ''' </summary>
    Private Shared Function Values(table As DataTable, column As String) As Double()
        Return table.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(column))).ToArray()
    End Function

    <Fact>
    Public Sub PivotGivesOneRowASecondAveragedOverParticipants()
        Dim t As DataTable = Pivot(TwoParticipants()(0), "None", "None", "-1", "-1")
        Assert.Equal({"Seconds", "Attention", "Meditation", "Engagement", "Alpha1", "Alpha2", "Beta1", "Beta2", "Delta", "Gamma1", "Gamma2", "Theta"},
                     t.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
        ' Second 0 gives (10 + 30) / 2 = 20, second 1 gives (20 + 50) / 2 = 35, and second 3 has
        ' a's 40 alone.
        Assert.Equal({0.0, 1, 2, 3}, Values(t, "Seconds"))
        ' Second 2 has no reading and repeats second 1.
        Assert.Equal({20.0, 35, 35, 40}, Values(t, "Attention"))
        ' Delta 1, 2, 3 on the normal distribution's scale: the mean gives 50.
        Dim delta As Double() = Values(t, "Delta")
        ' b has no Delta, so only a's values are scaled; seconds 0 and 3 must fall on either side
        ' of 50, short of both ends.
        Assert.Equal(50, delta(1), 6)
        Assert.InRange(delta(0), 0.001, 49)
        Assert.InRange(delta(3), 51, 99.999)
        Assert.Equal({0.0, 0, 0, 0}, Values(t, "Meditation"))
    End Sub

    <Fact>
    Public Sub PivotFiltersByNameGenderAndAge()
        Dim made As String() = TwoParticipants()
        Dim project As String = made(0)
        ' a alone: 10, then 20, second 2 repeating 20, then 40.
        Assert.Equal({10.0, 20, 20, 40}, Values(Pivot(project, made(1), "None", "-1", "-1"), "Attention"))
        ' Gender 2 is b: 30, then (40 + 60) / 2 = 50, and no rows after its last second.
        Assert.Equal({30.0, 50}, Values(Pivot(project, "None", "2", "-1", "-1"), "Attention"))
        Assert.Equal({10.0, 20, 20, 40}, Values(Pivot(project, "None", "1", "-1", "-1"), "Attention"))
        ' Ages 35 to 45 keep b, aged 40, and drop a, aged 30.
        Assert.Equal({30.0, 50}, Values(Pivot(project, "None", "None", "35", "45"), "Attention"))
        Assert.Equal(0, Pivot(project, "None", "2", "20", "35").Rows.Count)
    End Sub

    <Fact>
    Public Sub MatchDataTagsTheReadingsBetweenEachInAndItsOut()
        Dim project As String = NewName()
        ' IND 0 and 1 run over one project, each pass with a participant of its own.
        For Each ind In {0, 1}
            Dim user As String = NewName()
            For s As Integer = 0 To 5
                Reading(user, project, Start.AddSeconds(s), "Attention", 50)
            Next
            ' As the imports stage them: the glasses write "event data$local time".
            Reading(user, project, Start.AddSeconds(2), "In", 1200, "Scene$10:00:02", "Study")
            ' In at second 2 and Out at second 4 carry the same event text and test.
            Reading(user, project, Start.AddSeconds(4), "Out", 1400, "Scene$10:00:02", "Study")
            CallProcedure("SSP_MATCHDATA", "IND", ind.ToString())
            Dim events As New List(Of String)
            Using cn As New SqlConnection(Login)
                cn.Open()
                Dim cmd As New SqlCommand("select Evento, D0 from dbo.TB_EEG where IdUsuario = @user and TipoDato = 'Attention' order by TimeStamp", cn)
                cmd.Parameters.AddWithValue("@user", user)
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        ' Untagged rows show as "-", tagged ones as Evento/D0.
                        events.Add(If(reader.IsDBNull(0), "-", reader.GetString(0) & "/" & reader.GetString(1)))
                    End While
                End Using
            End Using
            ' IND 0 keeps the event text before "$" and IND 1 keeps it whole; D0 takes the In
            ' row's test.
            Dim tag As String = If(ind = 0, "Scene/Study", "Scene$10:00:02/Study")
            ' Seconds 2, 3 and 4 are tagged, so both the In and the Out second count as inside.
            Assert.Equal({"-", "-", tag, tag, tag, "-"}, events.ToArray())
        Next
    End Sub
End Class

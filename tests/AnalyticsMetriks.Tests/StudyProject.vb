''' <summary>
''' A small study in the stand-in database, made for these tests under a unique project name that
''' sorts first: a male participant (30) with 90 seconds of readings, Attention 20 + second mod 10, and
''' a female one (40) with 40 seconds, Attention 60 + second mod 10; Meditation is 100 - Attention. Its
''' VIDEO_METRIKS row points at a 120-second WAV. config.ini sits where form1 reads it
''' (Application.StartupPath, the test host's folder).
''' </summary>
Public Class StudyProject
    Implements IDisposable

    ''' <summary>
    ''' The leading "!" puts the name ahead of names starting with letters or digits. Eight hex
    ''' digits of a new GUID keep this run's rows apart, so Dispose removes only them.
    ''' </summary>
    Public ReadOnly Name As String = "!AM_" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Public ReadOnly Male As String = Name & " Mario"
    Public ReadOnly Video As String = Path.Combine(Path.GetTempPath(), Name & ".wav")
    Private ReadOnly ConnectionString As String
    Private ReadOnly ConfigCopy As String = Path.Combine(Application.StartupPath, "config.ini")
    Private ReadOnly CopiedConfig As Boolean

    Public Sub New()
        Dim config As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "config.ini")
        ' A config.ini already at the startup path is left untouched. Only a copy made here is
        ' deleted in Dispose.
        If Not File.Exists(ConfigCopy) Then
            File.Copy(config, ConfigCopy)
            CopiedConfig = True
        End If
        Dim lines = File.ReadAllLines(config)
        ' The third to sixth lines of config.ini hold the server, database, user and password, in
        ' that order.
        ConnectionString = "Database=" & lines(3) & ";Data Source=" & lines(2) & ";User Id=" & lines(4) & ";Password=" & lines(5)

        ' 100 bytes a second of 8-bit mono silence.
        Using w As New BinaryWriter(File.Create(Video))
            ' The RIFF size of 36 + 12000 counts "WAVE" (4 bytes), the fmt chunk with its header
            ' (24) and the data chunk header (8), plus the 12000 data bytes.
            w.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + 12000)
            w.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt ")) : w.Write(16) : w.Write(1S) : w.Write(1S)
            w.Write(100) : w.Write(100) : w.Write(1S) : w.Write(8S)
            w.Write(Text.Encoding.ASCII.GetBytes("data")) : w.Write(12000) : w.Write(Enumerable.Repeat(CByte(128), 12000).ToArray())
        End Using

        Using con As New SqlConnection(ConnectionString)
            con.Open()
            Run(con, "insert into dbo.VIDEO_METRIKS (video, company, proyect, reference, video_ruta) values (@v, 'tests', @p, 'tests', @r)",
                "@v", "study.wav", "@p", Name, "@r", Video)
            For Each p In {New With {.Id = Name & "_m", .Nombre = Male, .Genero = 1, .Edad = 30, .Seconds = 90, .Base = 20},
                           New With {.Id = Name & "_f", .Nombre = Name & " Lucia", .Genero = 2, .Edad = 40, .Seconds = 40, .Base = 60}}
                Run(con, "insert into dbo.TB_USUARIOS (IdUsuario, nombre, genero, edad) values (@id, @n, @g, @e)",
                    "@id", p.Id, "@n", p.Nombre, "@g", p.Genero, "@e", p.Edad)
                For s = 0 To p.Seconds - 1
                    ' Mod binds tighter than +, so second 15 of the male gives 20 + 5 = 25.
                    Dim attention As Integer = p.Base + s Mod 10
                    For Each band In {"Attention", "Meditation"}
                        ' Timestamps step one second from a fixed start, and both bands share each
                        ' one, so readings line up second by second.
                        Run(con, "insert into dbo.TB_EEG (IdUsuario, IdProyecto, TimeStamp, TipoDato, Dato) values (@id, @p, @t, @b, @d)",
                            "@id", p.Id, "@p", Name, "@t", New DateTime(2024, 1, 1, 10, 0, 0).AddSeconds(s), "@b", band,
                            "@d", If(band = "Attention", attention, 100 - attention))
                    Next
                Next
            Next
        End Using
    End Sub

    Private Shared Sub Run(con As SqlConnection, sql As String, ParamArray values As Object())
        Using cmd As New SqlCommand(sql, con)
            ' values holds parameter name and value pairs, read two at a time.
            For i = 0 To values.Length - 1 Step 2
                cmd.Parameters.AddWithValue(values(i), values(i + 1))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using con As New SqlConnection(ConnectionString)
            con.Open()
            ' Rows are removed by the project name and the two participant ids made in New.
            Run(con, "delete from dbo.TB_EEG where IdProyecto = @p", "@p", Name)
            Run(con, "delete from dbo.TB_USUARIOS where IdUsuario in (@m, @f)", "@m", Name & "_m", "@f", Name & "_f")
            Run(con, "delete from dbo.VIDEO_METRIKS where proyect = @p", "@p", Name)
        End Using
        File.Delete(Video)
        If CopiedConfig Then File.Delete(ConfigCopy)
    End Sub
End Class

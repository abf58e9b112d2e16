Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share. The program reads config.ini beside its exe, which under the test host is
''' the host's, and My.Settings from its config file, which Mono's settings provider does not read in
''' the test's AppDomain: Prepare puts both where the program looks.
''' </summary>
Module Session

    Public ReadOnly Property Forms As VideoMetriks.My.MyProject.MyForms
        Get
            Return VideoMetriks.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Closes what an earlier test left open and writes config.ini, as shipped unless given.</summary>
    Public Sub Prepare(Optional ByVal config As String = Nothing)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        Dim shipped As String = AppDomain.CurrentDomain.BaseDirectory
        File.WriteAllText(Path.Combine(Application.StartupPath, "config.ini"), If(config, File.ReadAllText(Path.Combine(shipped, "config.ini"))))
        File.Copy(Path.Combine(shipped, "intro.wav"), Path.Combine(Application.StartupPath, "intro.wav"), True)
        VideoMetriks.My.MySettings.Default("DordaTroConnectionString") = Configuration.ConfigurationManager.ConnectionStrings("VideoMetriks.My.MySettings.DordaTroConnectionString").ConnectionString
        public_vars.LastId = Nothing
    End Sub

    ''' <summary>Shows Form1, opens the video if one is given, and fills in a project that 002 recorded.</summary>
    Public Function StartForm1(Optional ByVal video As String = Nothing) As Form1
        Dim project As String = "p" & Guid.NewGuid.ToString("N").Substring(0, 12)
        Scalar("insert into dbo.TB_EEG (IdUsuario, IdProyecto, TipoDato) values ('u', @p0, 'Attention')", project)
        Dim form As Form1 = Forms.Form1
        form.Show()
        If video IsNot Nothing Then
            form.opd.FileName = video
            Dismissing(Sub() form.BtnOpen.PerformClick(), accept:=True)
        End If
        EnterProjectList(form)
        form.ProyectTxt.Text = project
        form.CompanyTxt.Text = "company"
        form.ReferenceTxt.Text = "reference"
        Return form
    End Function

    ''' <summary>Gives the project list the focus, which is what loads it.</summary>
    Public Sub EnterProjectList(ByVal form As Form1)
        GetType(Control).GetMethod("OnGotFocus", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form.ProyectTxt, {EventArgs.Empty})
    End Sub

    ''' <summary>A silent WAV of the given seconds, for the stand-in player to play.</summary>
    Public Function NewVideo(ByVal seconds As Integer) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "v" & Guid.NewGuid.ToString("N") & ".wav")
        Using w As New BinaryWriter(IO.File.Create(file), Text.Encoding.ASCII)
            w.Write("RIFF".ToCharArray) : w.Write(36 + 8000 * seconds) : w.Write("WAVEfmt ".ToCharArray)
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write("data".ToCharArray) : w.Write(8000 * seconds) : w.Write(New Byte(8000 * seconds - 1) {})
        End Using
        Return file
    End Function

    ''' <summary>Runs the forms' timers until the condition holds; False after the time is up.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 10) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>Runs the action, closing or accepting each dialog that it opens; returns the dialogs' texts.</summary>
    Public Function Dismissing(ByVal action As Action, Optional ByVal accept As Boolean = False) As String
        Dim texts As String = ""
        Dim closer As New Timer With {.Interval = 300}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) o.Modal).ToList()
                                        For Each field As FieldInfo In f.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                                            If field.FieldType Is GetType(String) Then texts &= field.GetValue(f) & vbLf
                                        Next
                                        If accept Then f.AcceptButton.PerformClick() Else f.Close()
                                    Next
                                End Sub
        closer.Start()
        action()
        closer.Dispose()
        Return texts
    End Function

    Public Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using cn As New SqlConnection(VideoMetriks.My.MySettings.Default.DordaTroConnectionString)
            cn.Open()
            Dim cmd As New SqlCommand(sql, cn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

End Module

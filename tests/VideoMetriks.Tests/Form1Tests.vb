''' <summary>Form1's start, its checks before Play, the session fields it keeps, and Exit.</summary>
Public Class Form1Tests

    <Fact>
    Public Sub StartReadsConfigAndConnectsInFileMode()
        ' Prepare writes the shipped config.ini, which Form1 reads on Show into public_vars.
        Prepare()
        Dim form As Form1 = Forms.Form1
        form.Show()
        Assert.Equal("Conection OK", form.LabelCon.Text)
        Assert.Equal("127.0.0.1,1433", public_vars.servidor)
        Assert.Equal("MindMetriks_App", public_vars.BaseDatos)
        ' Backslashes become slashes before comparing, so the check holds for either separator in
        ' img.
        Assert.Equal(Path.Combine(Application.StartupPath, "intro.wav"), public_vars.img.Replace("\", "/"))
        Assert.True(form.rdFile.Checked)
        Assert.True(form.BtnOpen.Enabled)
        Assert.False(form.BtnPlay.Enabled)
        Assert.Equal("10", form.ComboSec.Text)
    End Sub

    <Fact>
    Public Sub StartWithUnreachableServerShowsConnectionError()
        ' The server entry adds a one-second Connect Timeout, so the refused connection fails
        ' fast.
        Prepare("VideoMetriks" & vbLf & "" & vbLf & "127.0.0.1,1;Connect Timeout=1" & vbLf & "MindMetriks_App" & vbLf & "mindmetriks" & vbLf & "mindmetriks" & vbLf & "intro.wav")
        Dim form As Form1 = Forms.Form1
        form.Show()
        Assert.Equal("Error Conection", form.LabelCon.Text)
        Assert.False(public_vars.conOk)
    End Sub

    <Fact>
    Public Sub PlaySaysWhichFieldIsRequired()
        Prepare()
        Dim form As Form1 = StartForm1(NewVideo(2))
        ' Each step empties one more field, and the expected message names the field emptied last.
        form.ReferenceTxt.Text = ""
        Assert.Contains("The field 'Reference' is required", Dismissing(Sub() form.BtnPlay.PerformClick()))
        form.ProyectTxt.SelectedIndex = 0
        Assert.Contains("The field 'Project name' is required", Dismissing(Sub() form.BtnPlay.PerformClick()))
        form.CompanyTxt.Text = ""
        Assert.Contains("The field 'Company' is required", Dismissing(Sub() form.BtnPlay.PerformClick()))
        ' After the refusals nothing has started: Timer1 is off and the player form is hidden.
        Assert.False(form.Timer1.Enabled)
        Assert.False(Forms.FormPlayer.Visible)
    End Sub

    <Fact>
    Public Sub CancellingTheOpenDialogOrReturningToTheProjectListKeepsTheSession()
        Prepare()
        Dim video As String = NewVideo(2)
        Dim form As Form1 = StartForm1(video)
        ' Dismissing closes the open dialog without accepting it, yet the loaded video and the
        ' company stay.
        Dismissing(Sub() form.BtnOpen.PerformClick())
        Assert.Equal(video, Forms.FormPlayer.Playervid.URL)
        Assert.Equal("company", form.CompanyTxt.Text)

        Dim project As String = form.ProyectTxt.Text
        ' Focusing the project list again reloads it without clearing the chosen project.
        EnterProjectList(form)
        Assert.Equal(project, form.ProyectTxt.Text)
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgram()
        Prepare()
        ' As in the program, Form1 runs as the main form of a message loop, which Exit ends. On a
        ' thread of its own, Exit's quit message reaches no other test's loop.
        Dim form As Form1 = Nothing
        ' Form1 is created and run on this thread, so this thread's message loop is the one that
        ' Exit ends.
        Dim run As New Threading.Thread(Sub()
                                            form = Forms.Form1
                                            AddHandler form.Shown, Sub() form.ExitBtn.PerformClick()
                                            Application.Run(form)
                                        End Sub) With {.IsBackground = True}
        run.Start()
        ' Join returns True only if Application.Run returned within ten seconds.
        Assert.True(run.Join(10000))
        ' Run returned with the form disposed, so Exit closed the form rather than hiding it.
        Assert.True(form.IsDisposed)
    End Sub

End Class

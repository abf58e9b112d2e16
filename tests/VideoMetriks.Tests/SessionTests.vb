''' <summary>The three kinds of session that Form1 records, and the rules they rest on.</summary>
Public Class SessionTests

    Private Shared Function Row(ByVal column As String) As Object
        Return Scalar("select " & column & " from video_metriks where id = @p0", CInt(public_vars.LastId))
    End Function

    ''' <summary>Plays the video after a countdown cut short; returns once the session row is in.</summary>
    Private Shared Function PlayVideo(ByVal seconds As Integer) As Form1
        Dim form As Form1 = StartForm1(NewVideo(seconds))
        form.BtnPlay.PerformClick()
        ' Waiting for the label to read 10 means the countdown has begun, so forcing cont to zero
        ' below cuts it short rather than landing before it starts.
        Assert.True(WaitFor(Function() form.LabelCont.Text = "10"))
        form.cont = 0
        ' LastId is set only once the session row has been inserted, so its presence marks the end
        ' of the intro.
        Assert.True(WaitFor(Function() public_vars.LastId IsNot Nothing))
        Return form
    End Function

    <Fact>
    Public Sub FileModePlaysTheVideoAndLogsTheSession()
        Prepare()
        Dim form As Form1 = PlayVideo(5)
        Assert.Equal(form.opd.FileName, Forms.FormPlayer.Playervid.URL)
        Assert.Equal(form.ProyectTxt.Text, Row("proyect"))
        Assert.Equal(form.VideoFileTxt.Text, Row("video"))
        ' Two seconds of play make fec_fin later than fec_ini when Stop writes it.
        Assert.True(WaitFor(Function() form.LabelTime.Text = "00:02"))
        form.BtnStop.PerformClick()
        Assert.True(CDate(Row("fec_fin")) > CDate(Row("fec_ini")))
        ' Stop hides the player, re-enables Play and clears the elapsed time.
        Assert.False(Forms.FormPlayer.Visible)
        Assert.True(form.BtnPlay.Enabled)
        Assert.Equal("", form.LabelTime.Text)
    End Sub

    <Fact>
    Public Sub CountdownHoldsTheIntroUntilZero()
        Prepare()
        Dim form As Form1 = StartForm1(NewVideo(5))
        form.BtnPlay.PerformClick()
        Assert.True(WaitFor(Function() form.LabelCont.Text = "9"))
        ' The label shows 9 while cont is already 8, so the label trails the counter by one step.
        Assert.Equal(8, form.cont)
        ' During the countdown the player shows public_vars.img, with no row logged yet and Play
        ' disabled.
        Assert.Equal(public_vars.img, Forms.FormPlayer.Playervid.URL)
        Assert.InRange(Forms.FormPlayer.Playervid.Ctlcontrols.currentPosition, 1, 2)
        Assert.False(form.BtnPlay.Enabled)
        Assert.Null(public_vars.LastId)
    End Sub

    <Fact>
    Public Sub VideoEndClosesOnlyItsOwnRow()
        Prepare()
        ' This unrelated row has fec_fin set to 2000-01-01, so any end-of-video update that
        ' ignores the id would change it; @@IDENTITY returns its new id.
        Dim other As Integer = Scalar("insert into video_metriks (video, fec_ini, fec_fin) values ('other', '2000-01-01', '2000-01-01'); select @@IDENTITY")
        Dim form As Form1 = PlayVideo(2)
        Dim started As Date = Row("fec_ini")
        ' A new row starts with fec_fin equal to fec_ini, both stored without milliseconds.
        Assert.Equal(started, CDate(Row("fec_fin")))
        Assert.Equal(0, started.Millisecond)
        ' The 2-second video ending on its own is what moves fec_fin forward below.
        Assert.True(WaitFor(Function() form.currentStateLabel.Text = "MediaEnded"))
        Assert.True(CDate(Row("fec_fin")) > started)
        Assert.Equal(started, CDate(Row("fec_ini")))
        Assert.Equal(#1/1/2000#, CDate(Scalar("select fec_fin from video_metriks where id = @p0", other)))
        Assert.True(form.BtnPlay.Enabled)
    End Sub

    <Fact>
    Public Sub PlayerControlsWorkAndAPauseIsUndoneWithoutANewRow()
        Prepare()
        Dim form As Form1 = PlayVideo(10)
        Dim player = Forms.FormPlayer.Playervid
        player.Ctlcontrols.pause()
        ' The pause is undone at once, the state still reads Playing, and the project still has a
        ' single row.
        Assert.Equal("Playing", form.currentStateLabel.Text)
        Assert.Equal(1, Scalar("select count(*) from video_metriks where proyect = @p0", form.ProyectTxt.Text))
        ' The volume moves in steps of 10 from 50; unmuting restores 20, not the earlier level.
        form.VolUpBtn.PerformClick()
        Assert.Equal(60, player.settings.volume)
        form.VolDownBtn.PerformClick()
        Assert.Equal(50, player.settings.volume)
        form.MuteBtn.PerformClick()
        Assert.Equal(0, player.settings.volume)
        form.MuteBtn.PerformClick()
        Assert.Equal(20, player.settings.volume)
        form.FullBtn.PerformClick()
        ' After the click, the player reports fullScreen as False.
        Assert.False(player.fullScreen)
    End Sub

    <Fact>
    Public Sub MicrophoneModeRecordsAWavAndLogsTheSession()
        Prepare()
        Dim form As Form1 = Forms.Form1
        form.Show()
        form.rdAudio.Checked = True
        StartForm1()
        form.BtnPlay.PerformClick()
        ' Microphone mode has no countdown, so the row exists as soon as Play returns.
        Assert.NotNull(public_vars.LastId)
        Assert.True(WaitFor(Function() form.LabelTime.Text = "00:02"))
        Assert.Equal("000 Mb", form.LabelTotal.Text)
        form.BtnStop.PerformClick()
        Assert.StartsWith("\DordaTro\audio\", public_vars.videoRuta)
        Assert.Equal(public_vars.videoRuta, Row("video_ruta"))
        ' The recorded WAV must exceed 11025 bytes after two seconds; the path is read with
        ' forward slashes.
        Assert.True(New FileInfo(public_vars.videoRuta.Replace("\", "/")).Length > 11025)
        Assert.True(CDate(Row("fec_fin")) > CDate(Row("fec_ini")))
        Assert.Equal("Saved", form.currentStateLabel.Text)
        Assert.True(form.BtnPlay.Enabled)
    End Sub

    <Fact>
    Public Sub CameraModeCapturesAndLogsTheSession()
        Prepare()
        Dim form As Form1 = Forms.Form1
        form.Show()
        form.rdWebCam.Checked = True
        ' Picking camera mode shows the WebCam form, listing one device.
        Assert.True(Forms.WebCam.Visible)
        Assert.Equal(1, Forms.WebCam.cboDevices.Items.Count)
        StartForm1()
        form.BtnPlay.PerformClick()
        Assert.True(WaitFor(Function() form.LabelTime.Text = "00:02"))
        Assert.Equal(public_vars.videoRuta, Row("video_ruta"))
        ' The device list stays locked while capturing and unlocks after Stop.
        Assert.False(Forms.WebCam.cboDevices.Enabled)
        form.BtnStop.PerformClick()
        Assert.False(Forms.WebCam.capture.Capturing)
        Assert.StartsWith("\DordaTro\WebCamVideo\", public_vars.videoRuta)
        Assert.True(File.Exists(public_vars.videoRuta.Replace("\", "/")))
        Assert.True(CDate(Row("fec_fin")) > CDate(Row("fec_ini")))
        Assert.True(Forms.WebCam.cboDevices.Enabled)

        ' With no capture object, Play says so and leaves Play for another try.
        Forms.WebCam.capture = Nothing
        StartForm1()
        ' The error box is dismissed, and the test checks its text.
        Assert.Contains("Error Message", Dismissing(Sub() form.BtnPlay.PerformClick()))
        Assert.True(form.BtnPlay.Enabled)
        ' Stop stays disabled because nothing was started.
        Assert.False(form.BtnStop.Enabled)
    End Sub

End Class

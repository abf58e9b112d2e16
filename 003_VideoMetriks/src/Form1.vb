' Drives a recording front end with three modes picked by radio buttons: playing an opened video
' after a countdown, recording microphone audio to a WAV file, and capturing the webcam to a WMV
' file. Start goes through BtnPlay_Click, which requires company, project and reference before
' branching by mode, and stop goes through BtnStop_Click. Audio and webcam sessions insert a row
' into video_metriks when they start and keep its identity in LastId, and the stop path later
' stamps fec_fin on that row, so a start must come before its stop. Form1_Load reads the server
' settings and an intro image path from config.ini into variables that every database call here
' builds its connection string from.
Imports System 
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections
Imports System.Collections.Generic
Imports Argus.Audio
Imports WMPLib


''' <summary>
''' The form moves when its own surface is dragged, and it drives the player on FormPlayer and the
''' capture owned by WebCam rather than holding media itself.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' The one recorder that grabarAudio configures, grabarAudioBD starts, Timer2 polls and
    ''' BtnStop_Click stops, so all four must use this same instance.
    ''' </summary>
    Private _audioRecorder As New Recording()
    Private _audioPlayer As New AudioFile()
    Dim newPoint As New Point
    ''' <summary>
    ''' a and b hold the cursor's offset from the form's top-left corner; MouseDown sets them and
    ''' they stay fixed while dragging.
    ''' </summary>
    Dim a, b As Integer
    ''' <summary>
    ''' Countdown in Timer1 ticks, loaded from ComboSec when file playback starts.
    ''' </summary>
    Public cont As Integer
    ''' <summary>
    ''' Elapsed Timer4 ticks during a webcam capture; Timer3 resets it to 1 when capture is
    ''' confirmed.
    ''' </summary>
    Dim ContVideo As Integer = 1

    ''' <summary>
    ''' Stops the player on FormPlayer so playback does not go on after this form closes.
    ''' </summary>
    Private Sub Form1_close(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.FormClosed
        FormPlayer.Playervid.Ctlcontrols.stop()
    End Sub

    ''' <summary>
    ''' The fields are checked in order, so only the first empty one is reported and focused. Each
    ''' mode branch then tests its own radio button.
    ''' </summary>
    Private Sub BtnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPlay.Click

        If (CompanyTxt.Text = "") Then
            MsgBox("The field 'Company' is required", MsgBoxStyle.OkOnly)
            CompanyTxt.Focus()
            Exit Sub
        ElseIf (ProyectTxt.Text = "") Then
            MsgBox("The field 'Project name' is required", MsgBoxStyle.OkOnly)
            ProyectTxt.Focus()
            Exit Sub
        ElseIf (ReferenceTxt.Text = "") Then
            MsgBox("The field 'Reference' is required", MsgBoxStyle.OkOnly)
            ReferenceTxt.Focus()
            Exit Sub
        End If


        If rdFile.Checked = True Then
            Dim newPlaylist As WMPLib.IWMPPlaylist = Nothing

            FormPlayer.Show()

            ' The intro image from config.ini goes first and the chosen video second; Timer1 holds
            ' the player on the image during the countdown, and IniGrabacion then skips to the
            ' video.
            newPlaylist = FormPlayer.Playervid.newPlaylist("Save", "")
            newPlaylist.appendItem(FormPlayer.Playervid.newMedia(img))
            newPlaylist.appendItem(FormPlayer.Playervid.newMedia(opd.FileName))

            FormPlayer.Playervid.currentPlaylist = newPlaylist
            ' Val reads the leading number of the chosen entry, so "10" gives a countdown of 10
            ' ticks.
            cont = Val(ComboSec.SelectedItem.ToString)
            FormPlayer.Playervid.Ctlcontrols.play()
            Timer1.Start()
        End If

        If rdAudio.Checked = True Then
            Dim bval As Boolean = validarAudio()
            If (bval = True) Then
                ' grabarAudio only prepares the file and the recorder settings; recording starts
                ' inside grabarAudioBD, after the database connection opens.
                grabarAudio()
            Else
                MsgBox("You can not save more than 2 audio projects in test mode", MsgBoxStyle.OkOnly)
            End If
        End If




        If rdWebCam.Checked = True Then
            ' No database row is written here; Timer3 writes it once the capture reports that it
            ' is running.
            startCapturing(WebCam.capture)
        End If
    End Sub


    ''' <summary>
    ''' Runs when the countdown reaches zero: it copies the form fields into the shared values, sets
    ''' val_save for this playback, and moves the playlist from the intro image to the video.
    ''' </summary>
    Private Function IniGrabacion() As Long
        VideoBd = VideoFileTxt.Text
        CompanyBd = CompanyTxt.Text
        ProyectBd = ProyectTxt.Text.Trim
        ReferenceBd = ReferenceTxt.Text
        val_save = True

        FormPlayer.Playervid.Ctlcontrols.next()
    End Function

    Private Sub BtnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStop.Click
        If rdFile.Checked = True Then
            FormPlayer.Playervid.Ctlcontrols.stop()
        End If
        If rdAudio.Checked = True Then
            Try
                ' If StopRecording throws, fingrabacionAudio is skipped and the row keeps a
                ' fec_fin equal to its start time.
                _audioRecorder.StopRecording()
                fingrabacionAudio()
            Catch
                MsgBox("Error saving audio", MsgBoxStyle.OkOnly)
            End Try
        End If


        If rdWebCam.Checked = True Then
            ' The end time is stamped before the capture stops. Timer3 is stopped as well, in case
            ' capture never reported starting, and stopping Timer4 freezes the clock.
            fingrabacionWebCam()
            StopCapturing(WebCam.capture)
            BtnPlay.Enabled = True
            BtnStop.Enabled = False

            Timer3.Stop()
            Timer4.Stop()
            

        End If
    End Sub

    Private Sub BtnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPause.Click


        ' A value of 3 pauses and 2 resumes; resuming clears val_save, so a resumed playback is no
        ' longer marked as saved.
        If estate_video = 3 Then
            FormPlayer.Playervid.Ctlcontrols.pause()
        ElseIf estate_video = 2 Then
            FormPlayer.Playervid.Ctlcontrols.play()
            val_save = False
        End If
    End Sub

    Private Sub FullBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullBtn.Click


        If FormPlayer.Playervid.fullScreen = False Then
            FormPlayer.Playervid.fullScreen = True
        Else
            FormPlayer.Playervid.fullScreen = False
        End If
    End Sub

    Private Sub VolUpBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolUpBtn.Click
        FormPlayer.Playervid.settings.volume = FormPlayer.Playervid.settings.volume + 10

    End Sub

    Private Sub VolDownBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolDownBtn.Click
        FormPlayer.Playervid.settings.volume = FormPlayer.Playervid.settings.volume - 10
    End Sub

    Private Sub MuteBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MuteBtn.Click
        ' With mute off, CInt(False) is 0, so the button toggles the volume between 0 and 20: at 0
        ' it goes to 20, and at any other level it goes to 0.
        If FormPlayer.Playervid.settings.volume = CInt(FormPlayer.Playervid.settings.mute) Then
            FormPlayer.Playervid.settings.volume = 20
        Else
            FormPlayer.Playervid.settings.volume = CInt(FormPlayer.Playervid.settings.mute)
        End If
    End Sub

    Private Sub Form1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Offset of the cursor from the form corner; for example, cursor (500,300) with the form
        ' at (450,280) gives a=50, b=20.
        a = System.Windows.Forms.Control.MousePosition.X - Me.Location.X
        b = System.Windows.Forms.Control.MousePosition.Y - Me.Location.Y
    End Sub

    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' Keeps the grab offset fixed: with a=50 and b=20, moving the cursor to (600,350) puts
            ' the form at (550,330).
            newPoint = MousePosition
            newPoint.X -= (a)
            newPoint.Y -= (b)
            Me.Location = newPoint
        End If
    End Sub

    Private Sub BtnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOpen.Click

        Try
            opd.InitialDirectory = "c:\"
            If opd.ShowDialog() <> DialogResult.OK Then Exit Sub

            ' The file goes into both the main player and the segment preview, and the preview is
            ' stopped at once. The three required fields are then cleared, so each new video needs
            ' its details entered again.
            FormPlayer.Playervid.URL = opd.FileName
            Segments.PlayerPrev.URL = opd.FileName
            Segments.PlayerPrev.Ctlcontrols.stop()
            videoRuta = opd.FileName
            CompanyTxt.Enabled = True
            CompanyTxt.Text = ""

            ProyectTxt.Enabled = True
            ProyectTxt.Text = ""


            ReferenceTxt.Enabled = True
            ReferenceTxt.Text = ""

            BtnPlay.Enabled = True
            BtnStop.Enabled = True

            ' InStrRev gives the 1-based index of the last backslash, which as a 0-based Substring
            ' start skips just past it: "C:\v\clip.mp4" gives 5 and then "clip.mp4". With no
            ' backslash it gives 0 and the whole name is kept.
            Dim pos As Integer = InStrRev(opd.FileName, "\")
            Dim nombre_video As String = opd.FileName.Substring(pos)
            VideoFileTxt.Text = nombre_video
            BtnMarks.Enabled = True
            CompanyTxt.Focus()
            FormPlayer.Playervid.Ctlcontrols.stop()
        Catch ex As Exception
            'Notify user that an error has occured  
            MessageBox.Show("Error - can't load media", _
                            "Error", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)

        End Try

    End Sub


    Private Sub ExitBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitBtn.Click
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Fills the given combo from the first table the query returns and shows its first column. The
    ''' connection is closed in Finally only if it opened, and a query error is shown as a message
    ''' without changing the combo.
    ''' </summary>
    Public Sub cargar_Combo(ByVal ComboBox As ComboBox, ByVal sql As String)
        Dim cn As New SqlConnection("Database=" + BaseDatos + ";Data Source=" + servidor + ";User Id=" + Usuario + ";Password=" + passw + "")
        Try
            cn.Open()
            Dim cm As New SqlCommand(sql, cn)
            Dim da As New SqlDataAdapter(cm)
            Dim ds As New DataSet()
            da.Fill(ds)
            ComboBox.DataSource = ds.Tables(0)
            ComboBox.DisplayMember = ds.Tables(0).Columns(0).Caption.ToString

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cn.State = ConnectionState.Open Then
                cn.Close()

            End If
        End Try
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        rdFile.Checked = True
        ' The countdown defaults to 10.
        ComboSec.SelectedValue = "10"
        ComboSec.Text = "10"
        valFull = True
        Dim ruta As String
        Dim rutaApp As String

        rutaApp = Application.StartupPath.ToString
        ruta = rutaApp + "\config.ini"

        Dim objReader As StreamReader = Nothing

        ' If config.ini cannot be opened, the message is shown and loading stops, so the
        ' connection settings and the image path are never set.
        Try
            objReader = New StreamReader(ruta)
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        Dim linea As String
        linea = ""

        Dim ArrayConfig As ArrayList = New ArrayList
        Do
            linea = objReader.ReadLine()
            If linea IsNot Nothing Then
                ArrayConfig.Add(linea)
            End If
        Loop While linea IsNot Nothing

        objReader.Close()

        ' The third through seventh lines of config.ini hold server, database, user, password and
        ' the intro image file name, relative to the application folder. The first two lines are
        ' ignored, and a file with fewer than seven lines throws here.
        servidor = ArrayConfig.Item(2)
        BaseDatos = ArrayConfig.Item(3)
        Usuario = ArrayConfig.Item(4)
        passw = ArrayConfig.Item(5)
        img = rutaApp.ToString + "\" + ArrayConfig.Item(6).ToString

        objReader.Close()

        Try
            ' This only tests the connection: success changes just the label, while a SqlException
            ' sets conOk to False.
            Dim con As New SqlConnection("Database=" + BaseDatos + ";Data Source=" + servidor + ";User Id=" + Usuario + ";Password=" + passw + "")
            con.Open()
            LabelCon.Text = "Conection OK"

            con.Close()
        Catch ex As SqlException
            LabelCon.Text = "Error Conection"
            conOk = False
            Exit Sub
        End Try


    End Sub

    Private Sub BtnMarks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMarks.Click
        Segments.Show()
    End Sub

    Private Sub LabelTotal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelTotal.Click

    End Sub

    Private Sub LabelTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelTime.Click

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Audio mode does not use the countdown. For cont=10, the ticks show 10 down to 1, and the
        ' next tick shows 0, stops the timer and starts the video, 11 ticks in all.
        If rdAudio.Checked = False Then
            If cont > 0 Then
                LabelCont.Text = cont.ToString
                cont = cont - 1
                ' Keeping the position at one second holds the player on the intro image, and Play
                ' and Stop stay disabled until the countdown ends.
                FormPlayer.Playervid.Ctlcontrols.currentPosition = 1
                BtnPlay.Enabled = False
                BtnStop.Enabled = False
            ElseIf cont = 0 Then
                LabelCont.Text = cont.ToString
                Timer1.Stop()
                IniGrabacion()

            End If
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        projects.Show()
    End Sub

    Private Sub ProyectTxt_Focus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProyectTxt.GotFocus
        ' The leading '' row gives the list an empty first choice, which BtnPlay_Click rejects as
        ' a missing project. The list is reloaded on every focus, keeping the chosen project.
        Dim chosen As String = ProyectTxt.Text
        cargar_Combo(ProyectTxt, "select '' as idproyecto union all  select idproyecto as idproyecto from dbo.TB_EEG group by idproyecto order by idproyecto")
        ProyectTxt.Text = chosen
    End Sub

    Public Sub grabarAudio()

        Dim recorder As New Argus.Audio.Recording
        CompanyBd = CompanyTxt.Text
        ProyectBd = ProyectTxt.Text
        ReferenceBd = ReferenceTxt.Text
        Dim direc As String
        Dim letra As String
        Dim fecha2 As String
        ' The current time stamped into the file name; any '/' is removed so it cannot act as a
        ' path separator.
        fecha2 = Now.ToString("MM\dd\yy\hh\mm\ss").Replace("/", "")

        ' The root of the system drive, for example C:\.
        letra = Environ("SystemDrive") & "\"
        ' CreateDirectory also creates any missing parent folders, so the first recording builds
        ' the whole path.
        direc = letra + "DordaTro\audio"
        If Not System.IO.Directory.Exists(direc) Then
            System.IO.Directory.CreateDirectory(direc)
        End If

        ' Spaces in the project become underscores, so project "My Test" gives My_Test_ followed
        ' by the stamp and .wav.
        direc = direc + "\" + ProyectBd.Trim.Replace(" ", "_") + "_" + fecha2.ToString + ".wav"
        videoRuta = direc.ToString
        ' VideoBd keeps only the file name, taken after the last backslash the same way as in
        ' BtnOpen_Click.
        VideoBd = direc.Substring(InStrRev(direc, "\"))
        ' 16-bit mono at 11,025 samples per second, which is 22,050 bytes of audio per second.
        _audioRecorder.BitsPerSample = Recording.BitsPerSampleValue.Bits16
        _audioRecorder.Channels = Recording.ChannelValue.Mono
        _audioRecorder.SamplesPerSecond = Recording.SamplesPerSecValue.SamplesPerSec11025
        _audioRecorder.Filename = direc.ToString

        grabarAudioBD()

    End Sub

   
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        If _audioRecorder.IsRecording Then
            currentStateLabel.Text = "Recording"
            ' BytesInMemory arrives as text and is shown in whole megabytes with three digits, so
            ' 5,242,880 bytes gives "005 Mb".
            LabelTotal.Text = Format((CDbl(FormatNumber(CInt(_audioRecorder.BytesInMemory.Trim))) / 1024 / 1024), "000") & " Mb"
            ' TimeElapsed is in milliseconds, so 125,000 becomes a 125-second span shown as
            ' "02:05".
            Dim timeEl As New TimeSpan(0, 0, _audioRecorder.TimeElapsed / 1000)
            LabelTime.Text = Format(timeEl.Minutes, "00") & ":" & Format(timeEl.Seconds, "00")
        Else
            currentStateLabel.Text = "Saved"
        End If
    End Sub


    ''' <summary>
    ''' Opens the connection, starts the recorder, and inserts the session row; if the connection
    ''' fails to open, recording never starts and the buttons stay as they were.
    ''' </summary>
    Public Sub grabarAudioBD()

        Dim cmd As SqlCommand
        Dim cn As New SqlConnection("Database=" + BaseDatos + ";Data Source=" + servidor + ";User Id=" + Usuario + ";Password=" + passw + "")

        Try
            cn.Open()
            LabelCon.Text = "Conection OK"
            conOk = True
            _audioRecorder.StartRecording()
            ' Both dates get the same server time, cut to whole seconds by style 120 plus '.000';
            ' fec_fin is overwritten when the session stops.
            cmd = New SqlCommand("insert into video_metriks (video,company,proyect,reference,fec_ini,fec_fin,video_ruta)" + " values(@video,@company,@proyect,@reference,convert(datetime,(CONVERT(VARCHAR, GETDATE(), 120)+'.000')),convert(datetime,(CONVERT(VARCHAR, GETDATE(), 120)+'.000')),@video_ruta)", cn)
            cmd.Parameters.AddWithValue("@video", If(VideoBd, ""))
            cmd.Parameters.AddWithValue("@company", If(CompanyBd, ""))
            cmd.Parameters.AddWithValue("@proyect", If(ProyectBd, ""))
            cmd.Parameters.AddWithValue("@reference", If(ReferenceBd, ""))
            cmd.Parameters.AddWithValue("@video_ruta", If(videoRuta, ""))
            cmd.ExecuteNonQuery()
            ' @@IDENTITY runs on the same open connection right after the insert, and the id it
            ' returns is what the stop update uses to find this row.
            Dim ultimoDatoInsertado As New SqlCommand("Select @@IDENTITY", cn)
            LastId = ultimoDatoInsertado.ExecuteScalar
            BtnPlay.Enabled = False
            BtnOpen.Enabled = False
            ' Timer2 refreshes the recording status until fingrabacionAudio stops it.
            Timer2.Enabled = True
            Timer2.Start()
            cn.Close()
        Catch ex As SqlException
            LabelCon.Text = "Error Conection"
            conOk = False
            MessageBox.Show("Conexión fallida" + ex.ToString())
            Exit Sub
        Finally
            cn.Dispose()
        End Try

    End Sub

    Public Sub fingrabacionAudio()


        Dim cmd As SqlCommand
        Timer2.Stop()
        ' Reloading the project list resets the combo's data source before the row is updated.
        cargar_Combo(ProyectTxt, "select '' as idproyecto union all  select idproyecto as idproyecto from dbo.TB_EEG group by idproyecto order by idproyecto")
        Dim cn As New SqlConnection("Database=" + BaseDatos + ";Data Source=" + servidor + ";User Id=" + Usuario + ";Password=" + passw + "")

        Try
            cn.Open()
            LabelCon.Text = "Save OK"
            conOk = True
            cmd = New SqlCommand("update video_metriks set fec_fin = convert(datetime,(CONVERT(VARCHAR, GETDATE(), 120)+'.000')) where id=@id", cn)
            ' If LastId is Nothing, an empty value is sent, so the update matches no row.
            cmd.Parameters.AddWithValue("@id", If(LastId, ""))
            cmd.ExecuteNonQuery()
            cn.Close()
            currentStateLabel.Text = "Saved"
        Catch ex As SqlException
            LabelCon.Text = "Error Conection"
            conOk = False
            MessageBox.Show("Conexión fallida" + ex.ToString())
        Finally
            cn.Dispose()
        End Try
        ' The buttons come back even when the update failed, so a new session can start either
        ' way.
        BtnPlay.Enabled = True
        BtnOpen.Enabled = True

    End Sub
    Public Function validarAudio() As Boolean

        Return True


    End Function

    Private Sub ProyectTxt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProyectTxt.SelectedIndexChanged

    End Sub

    Private Sub rdAudio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdAudio.CheckedChanged
        ValidarOpcion()

    End Sub
    Private Sub rdFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdFile.CheckedChanged
        ValidarOpcion()
    End Sub
    Private Sub rdWebCam_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdWebCam.CheckedChanged
        ValidarOpcion()
    End Sub


    ''' <summary>
    ''' Each radio button's change runs this, and it sets up the controls for whichever mode is
    ''' checked. Audio and webcam enable the fields and both buttons; file mode waits for
    ''' BtnOpen_Click to enable Play and Stop. Only webcam mode shows the WebCam window.
    ''' </summary>
    Private Sub ValidarOpcion()

        If rdAudio.Checked Then

            BtnPlay.Image = My.Resources.play
            VideoFileTxt.Text = ""
            BtnOpen.Enabled = False
            CompanyTxt.Enabled = True
            ProyectTxt.Enabled = True
            ReferenceTxt.Enabled = True
            BtnPlay.Enabled = True
            BtnStop.Enabled = True
            ComboSec.Enabled = False
            CheckFs.Enabled = False
            WebCam.Close()
        End If
        If rdFile.Checked Then

            BtnPlay.Image = My.Resources.play
            BtnOpen.Enabled = True
            VideoFileTxt.Text = ""
            BtnPlay.Enabled = False
            BtnStop.Enabled = False
            ComboSec.Enabled = True
            CheckFs.Enabled = True
            WebCam.Close()
        End If

        If rdWebCam.Checked Then
            BtnPlay.Image = My.Resources.rec
            VideoFileTxt.Text = ""
            BtnOpen.Enabled = False
            CompanyTxt.Enabled = True
            ProyectTxt.Enabled = True
            ReferenceTxt.Enabled = True
            BtnPlay.Enabled = True
            BtnStop.Enabled = True
            ComboSec.Enabled = False
            CheckFs.Enabled = False
            WebCam.Show()
        End If

    End Sub

    Private Sub StopCapturing(ByVal capture As DirectX.Capture.Capture)
        ' Does nothing when no capture object exists.
        If capture Is Nothing = False Then capture.Stop()
        Return
    End Sub

    Private Sub startCapturing(ByVal capture As DirectX.Capture.Capture)

        ' Any capture already running on WebCam is stopped before it is set up again.
        If capture Is Nothing = False Then
            WebCam.capture.Stop()
        End If
        BtnPlay.Enabled = False
        BtnStop.Enabled = True
        WebCam.cboDevices.Enabled = False
        WebCam.cboAudioInput.Enabled = False

        CompanyBd = CompanyTxt.Text
        ProyectBd = ProyectTxt.Text
        ReferenceBd = ReferenceTxt.Text
        Dim direc As String
        Dim letra As String
        Dim fecha As Date = Now

        Dim fecha2 As String
        ' Same time stamp as in grabarAudio, used here for the .wmv name.
        fecha2 = fecha.ToString("MM\dd\yy\hh\mm\ss").Replace("/", "")

        letra = Environ("SystemDrive") & "\"
        direc = letra + "DordaTro\WebCamVideo"
        If (Not System.IO.Directory.Exists(direc)) Then
            System.IO.Directory.CreateDirectory(direc)
        End If


        direc = direc + "\" + ProyectBd.Trim.Replace(" ", "_") + "_" + fecha2.ToString + ".wmv"
        videoRuta = direc.ToString
        VideoBd = direc.Substring(InStrRev(direc, "\"))


        Try
            ' The file name is set only while the capture is not yet cued.
            If capture.Cued = False Then capture.Filename = direc
            ' Set some other properties
            capture.VideoCompressor = WebCam.filters.VideoCompressors(0)
            capture.AudioCompressor = WebCam.filters.AudioCompressors(0)
            capture.Cue()
            capture.Start()
            ' Timer3 polls until the capture reports that it is running, and only then writes the
            ' database row.
            Timer3.Start()

        Catch ex As Exception
            MessageBox.Show("Error Message: " & vbLf & vbLf & ex.Message)
            StopCapturing(capture)
            BtnPlay.Enabled = True
            BtnStop.Enabled = False
            WebCam.cboDevices.Enabled = True
            WebCam.cboAudioInput.Enabled = True
            Return

        End Try
    End Sub



    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Stops polling once capturing is confirmed, starts the clock from 1, and inserts the row,
        ' so fec_ini follows the real start.
        If WebCam.capture.Capturing Then
            Timer3.Stop()
            ContVideo = 1
            Timer4.Start()
            grabarWebCamBD()
        End If
    End Sub

    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) 
        
    End Sub

    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Dim min As Integer
        ' Both branches give whole minutes; ContVideo=125 gives min 2 and seg 5, shown as "02:05",
        ' and the first tick shows "00:01".
        If ContVideo / 60 < 1 Then
            min = 0
        Else
            min = ContVideo \ 60
        End If
        
        Dim seg As Integer = ContVideo Mod 60
        LabelTime.Text = Format(min, "00") & ":" & Format(seg, "00")
        LabelTotal.Text = "-"
        ContVideo = ContVideo + 1
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub CheckFs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckFs.CheckedChanged
        ' valFull follows the checkbox; Form1_Load starts it as True.
        valFull = CheckFs.Checked

    End Sub

    ''' <summary>
    ''' Same insert as grabarAudioBD, but it starts no recording and no timer, because the capture
    ''' is already running when Timer3 calls it.
    ''' </summary>
    Public Sub grabarWebCamBD()
        Dim cmd As SqlCommand
        Dim cn As New SqlConnection("Database=" + BaseDatos + ";Data Source=" + servidor + ";User Id=" + Usuario + ";Password=" + passw + "")

        Try
            cn.Open()
            LabelCon.Text = "Conection OK"
            conOk = True
            cmd = New SqlCommand("insert into video_metriks (video,company,proyect,reference,fec_ini,fec_fin,video_ruta)" + " values(@video,@company,@proyect,@reference,convert(datetime,(CONVERT(VARCHAR, GETDATE(), 120)+'.000')),convert(datetime,(CONVERT(VARCHAR, GETDATE(), 120)+'.000')),@video_ruta)", cn)
            cmd.Parameters.AddWithValue("@video", If(VideoBd, ""))
            cmd.Parameters.AddWithValue("@company", If(CompanyBd, ""))
            cmd.Parameters.AddWithValue("@proyect", If(ProyectBd, ""))
            cmd.Parameters.AddWithValue("@reference", If(ReferenceBd, ""))
            cmd.Parameters.AddWithValue("@video_ruta", If(videoRuta, ""))
            cmd.ExecuteNonQuery()
            Dim ultimoDatoInsertado As New SqlCommand("Select @@IDENTITY", cn)
            LastId = ultimoDatoInsertado.ExecuteScalar
            BtnPlay.Enabled = False
            BtnOpen.Enabled = False
            cn.Close()
        Catch ex As SqlException
            LabelCon.Text = "Error Conection"
            conOk = False
            MessageBox.Show("Conexión fallida" + ex.ToString())
            Exit Sub
        Finally
            cn.Dispose()
        End Try

    End Sub

    Public Sub fingrabacionWebCam()

        Dim cmd As SqlCommand
        Dim cn As New SqlConnection("Database=" + BaseDatos + ";Data Source=" + servidor + ";User Id=" + Usuario + ";Password=" + passw + "")

        Try
            cn.Open()
            LabelCon.Text = "Save OK"
            conOk = True
            cmd = New SqlCommand("update video_metriks set fec_fin = convert(datetime,(CONVERT(VARCHAR, GETDATE(), 120)+'.000')) where id=@id", cn)
            cmd.Parameters.AddWithValue("@id", If(LastId, ""))
            cmd.ExecuteNonQuery()
            cn.Close()
            currentStateLabel.Text = "Saved"
            ' The project list is reloaded only after a successful update, while the device
            ' pickers below come back in either case.
            cargar_Combo(ProyectTxt, "select '' as idproyecto union all  select idproyecto as idproyecto from dbo.TB_EEG group by idproyecto order by idproyecto")
        Catch ex As SqlException
            LabelCon.Text = "Error Conection"
            conOk = False
            MessageBox.Show("Conexión fallida" + ex.ToString())
        Finally
            cn.Dispose()
        End Try
        WebCam.cboDevices.Enabled = True
        WebCam.cboAudioInput.Enabled = True
    End Sub

End Class

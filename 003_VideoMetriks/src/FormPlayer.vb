' Plays a video in an embedded Windows Media Player control and logs each playback session to the
' SQL Server table video_metriks. Play-state changes drive the flow. Entering Playing inserts a
' row once per session, gated by public_vars.val_save, and stores its identity in
' public_vars.LastId. Stopped or MediaEnded call fingrabacion, which stamps the end time on that
' same row and closes the form. State text, elapsed time and button availability are mirrored onto
' Form1, and settings and session state are shared through public_vars.
Imports System.Data.SqlClient

Public Class FormPlayer

    ''' <summary>
    ''' Local time of the most recent play-state change, overwritten on every event.
    ''' </summary>
    Public tiempo As DateTime

    Private Sub FormPlayer_close(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.FormClosed
        Playervid.Ctlcontrols.stop()
    End Sub


    Private Sub FormPlayer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Playervid.uiMode = "none" 'Oculta los controles
    End Sub

    Private Sub Playervid_PlayStateChange(ByVal sender As System.Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles Playervid.PlayStateChange
        tiempo = DateTime.Now   'capturo la hora fecha minutos segundos
        ' newState uses Windows Media Player's play-state numbering from 0 to 12, and each branch
        ' writes the matching name to Form1's status label.
        Select Case e.newState
            Case 0
                Form1.currentStateLabel.Text = "Undefined"
            Case 1
                Timer1.Stop()
                Form1.currentStateLabel.Text = "Stopped"
                fingrabacion()
                Form1.BtnStop.Enabled = True
            Case 2
                Form1.currentStateLabel.Text = "Paused"
                ' A pause is reverted at once: estate_video is set to 9 and playback resumes, so
                ' this handler never leaves the video paused.
                public_vars.estate_video = 9
                Playervid.Ctlcontrols.play()
            Case 3
                Playervid.fullScreen = public_vars.valFull
                Form1.BtnStop.Enabled = True
                Form1.currentStateLabel.Text = "Playing"
                ' val_save is cleared after a successful insert, so later returns to Playing, such
                ' as the resume after a pause, do not log a second row.
                If public_vars.val_save = True Then
                    Dim Conexion As New SqlConnection("Database=" + public_vars.BaseDatos + ";Data Source=" + public_vars.servidor + ";User Id=" + public_vars.Usuario + ";Password=" + public_vars.passw)
                    Try
                        Conexion.Open()
                        Form1.LabelCon.Text = "Conection OK"
                        public_vars.conOk = True

                        ' Both fec_ini and fec_fin start as the server's current time; style 120
                        ' gives yyyy-mm-dd hh:mi:ss, so appending '.000' drops fractional seconds,
                        ' and fingrabacion later overwrites fec_fin.
                        Dim cmd As New SqlCommand("insert into video_metriks (video,company,proyect,reference,fec_ini,fec_fin,video_ruta) values(@video,@company,@proyect,@reference,convert(datetime,(CONVERT(VARCHAR, GETDATE(), 120)+'.000')),convert(datetime,(CONVERT(VARCHAR, GETDATE(), 120)+'.000')),@video_ruta)", Conexion)
                        cmd.Parameters.AddWithValue("@video", "" & public_vars.VideoBd)
                        cmd.Parameters.AddWithValue("@company", "" & public_vars.CompanyBd)
                        cmd.Parameters.AddWithValue("@proyect", "" & public_vars.ProyectBd)
                        cmd.Parameters.AddWithValue("@reference", "" & public_vars.ReferenceBd)
                        cmd.Parameters.AddWithValue("@video_ruta", "" & public_vars.videoRuta)
                        cmd.ExecuteNonQuery()
                        ' @@IDENTITY on the same open connection returns the id just generated,
                        ' which fingrabacion uses to find the row to close.
                        Dim cmdo As New SqlCommand("Select @@IDENTITY", Conexion)
                        public_vars.LastId = cmdo.ExecuteScalar

                        Form1.BtnPlay.Enabled = False
                        Form1.BtnOpen.Enabled = False
                        ' CInt rounds the duration to whole seconds, shown as minutes and seconds,
                        ' so 125.6 s becomes 126 s and shows "02:06", and 3725 s shows "62:05".
                        Dim ts As New TimeSpan(0, 0, CInt(Playervid.currentMedia.duration))
                        Form1.LabelTotal.Text = Format(Int(ts.TotalMinutes), "00") + ":" + Format(ts.Seconds, "00")
                        Timer1.Enabled = True
                        Timer1.Start()
                        Form1.FullBtn.Enabled = True
                        public_vars.val_save = False
                        public_vars.estate_video = 3
                        Conexion.Close()
                    Catch ex As SqlException
                        Form1.LabelCon.Text = "Error Conection"
                        public_vars.conOk = False
                        MessageBox.Show("Conexión fallida" + ex.ToString())
                        Playervid.Ctlcontrols.stop()
                        Me.Close()
                    Finally
                        Conexion.Dispose()
                    End Try
                End If

            Case 4
                Form1.currentStateLabel.Text = "ScanForward"
            Case 5
                Form1.currentStateLabel.Text = "ScanReverse"
            Case 6
                Form1.currentStateLabel.Text = "Buffering"
            Case 7
                Form1.currentStateLabel.Text = "Waiting"
            Case 8
                Timer1.Stop()
                Form1.currentStateLabel.Text = "MediaEnded"
                fingrabacion()
                Form1.BtnStop.Enabled = True
            Case 9
                Form1.currentStateLabel.Text = "Transitioning"
            Case 10
                Form1.currentStateLabel.Text = "Ready"
                Form1.BtnPlay.Enabled = True
                Form1.BtnOpen.Enabled = True
            Case 11
                Form1.currentStateLabel.Text = "Reconnecting"
            Case 12
                Form1.currentStateLabel.Text = "Last"
            Case Else
                Form1.currentStateLabel.Text = "Unknown State: " + e.newState.ToString()
        End Select
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Shows the elapsed position rounded to whole seconds, so 75.4 s becomes 75 and shows
        ' 01:15; each tick replaces the total label with a dash.
        Dim ts As New TimeSpan(0, 0, CInt(Playervid.Ctlcontrols.currentPosition))
        Form1.LabelTime.Text = Format(Int(ts.TotalMinutes), "00") + ":" + Format(ts.Seconds, "00")
        Form1.LabelTotal.Text = "-"
    End Sub

    ''' <summary>
    ''' Ends a logged session: stops the timer, reloads Form1's project list, writes the end time to
    ''' the row whose id is public_vars.LastId, then resets Form1 and closes this form.
    ''' </summary>
    Private Function fingrabacion()
        Timer1.Stop()
        Form1.FullBtn.Enabled = False
        ' The list starts with an empty entry, followed by each distinct idproyecto from TB_EEG
        ' with its spaces removed.
        Form1.cargar_Combo(Form1.ProyectTxt, "select '' as project union all " + " select replace(idproyecto, ' ','') as idproyecto from dbo.TB_EEG group by idproyecto")

        Dim Conexion As New SqlConnection("Database=" + public_vars.BaseDatos + ";Data Source=" + public_vars.servidor + ";User Id=" + public_vars.Usuario + ";Password=" + public_vars.passw)
        Try
            Conexion.Open()
            Form1.LabelCon.Text = "Save OK"
            public_vars.conOk = True
            Dim cmd As New SqlCommand("update video_metriks set fec_fin = convert(datetime,(CONVERT(VARCHAR, GETDATE(), 120)+'.000')) where id=@id", Conexion)
            cmd.Parameters.AddWithValue("@id", "" & public_vars.LastId)
            cmd.ExecuteNonQuery()
            Conexion.Close()

        Catch ex As SqlException

            Form1.LabelCon.Text = "Error Conection"
            public_vars.conOk = False
            MessageBox.Show("Conexión fallida" + ex.ToString())

            Playervid.Ctlcontrols.stop()
            Me.Close()

        Finally
            Conexion.Dispose()
        End Try
        ' These lines also run after a failed save, so Form1's time labels and Play/Open buttons
        ' return to the idle state before the form closes.
        Timer1.Enabled = False
        Form1.LabelTotal.Text = ""
        Form1.LabelTime.Text = ""
        public_vars.estate_video = 1
        Form1.BtnPlay.Enabled = True
        Form1.BtnOpen.Enabled = True
        Me.Close()
    End Function
End Class

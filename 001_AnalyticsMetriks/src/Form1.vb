' Loads metrics for a chosen project, participant filter and video from SQL Server, plots them on
' five charts, and keeps those charts, a data grid and an embedded Windows Media Player in step.
' On load, connection settings are read from config.ini and the project list is filled; choosing a
' project fills the participant, video and gender lists. The button runs a stored procedure, plots
' one point per accepted whole second, and loads the video. After that, player position changes,
' timer ticks while playing, cursor moves on the main chart and grid clicks all call the same
' helpers: clear and redraw the "Sec" marker, update the legend values, and slide an X window of
' at most 60 seconds. The shared field duration, set by the button, bounds every position that is
' used as a grid-row or chart-point index.
Imports System.IO
Imports System.Data.SqlClient

Public Class form1

    ''' <summary>
    ''' Filled from lines of config.ini during load and concatenated into every connection string,
    ''' so they hold Nothing if the file could not be opened.
    ''' </summary>
    Public servidor, BaseDatos, Usuario, pass As String
    ''' <summary>
    ''' Bound as the only entry of the participant and video lists right after a project change,
    ''' before their real contents are queried.
    ''' </summary>
    Public less As String = "..."
    ''' <summary>
    ''' Index of the last plotted point, set to the count of accepted rows minus one. It stays zero
    ''' until data has been loaded.
    ''' </summary>
    Public duration As Double
    ''' <summary>
    ''' Validates the three required selections, resets the player and all series, runs the
    ''' procedure with the filters, plots the rows and loads the video. A missing input, an empty
    ''' result or a SQL error returns with the charts disabled.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'Validaciones
        If ComboProyect.Text = "" Then
            MsgBox("Falta project")
            chartsDisabled()
            Exit Sub
        End If
        If ComboName.Text = "" Then
            MsgBox("falta name")
            chartsDisabled()
            Exit Sub
        End If
        If ComboVideo.Text = "" Then
            MsgBox("Falta video")
            chartsDisabled()
            Exit Sub
        End If
        ' Charts are disabled here, and only the fully successful path re-enables them, after
        ' points, window and legends are all set.
        chartsDisabled()
        'conecto
        Dim Conec As New System.Data.SqlClient.SqlConnection
        ' Player controls are disabled before reloading; PlayStateChange turns them back on when
        ' the player reports Ready.
        playervid.Ctlcontrols.stop()
        playervid.Ctlenabled = False
        Charttest.Series("Ate").Points.Clear()
        Charttest.Series("Eng").Points.Clear()
        Charttest.Series("Med").Points.Clear()
        Charttest.Series("Sec").Points.Clear()

        ChartAlpha.Series("Alpha1").Points.Clear()
        ChartAlpha.Series("Alpha2").Points.Clear()
        ChartBeta.Series("Beta1").Points.Clear()
        ChartBeta.Series("Beta2").Points.Clear()
        ChartGamma.Series("Gamma1").Points.Clear()
        ChartGamma.Series("Gamma2").Points.Clear()
        ChartThetaDelta.Series("Theta").Points.Clear()
        ChartThetaDelta.Series("Delta").Points.Clear()

        Conec = New SqlConnection("Database=" + BaseDatos + ";Data Source=" + servidor + ";User Id=" + Usuario + ";Password=" + pass)



        Try
            Conec.Open()
            Dim IdProyecto, name, gen, age1, age2 As String
            IdProyecto = ComboProyect.Text.ToString()
            name = ComboName.Text.ToString()
            gen = ComboGen.Text.ToString()
            age1 = ComboAge1.Text.ToString()
            age2 = ComboAge2.Text.ToString()

            ' Unfiltered choices are sent as "None". Gender is sent as 1 for Male and 2 for
            ' Female; because gen is a String, the integer is stored as "1" or "2".
            If name.ToString = "All Participants" Then
                name = "None"
            Else
                name = ComboName.Text.ToString()
            End If

            If gen.ToString = "Male and Female" Then
                gen = "None"
            Else
                If gen.ToString = "Male" Then
                    gen = 1
                Else
                    If gen.ToString = "Female" Then
                        gen = 2
                    Else
                        gen = "None"
                    End If
                End If
            End If
            ' If either age bound is "All", both become -1 (stored as the string "-1"), so a range
            ' with only one open end is never sent.
            If age1.ToString = "All" Then
                age1 = -1
                age2 = -1
            End If
            If age2.ToString = "All" Then
                age1 = -1
                age2 = -1
            End If
            ' The procedure name is fixed and the five values are bound as parameters. Because
            ' every variable is a String, AddWithValue types them all as strings.
            Dim cmdTX = New SqlCommand("exec dbo.RES_PIVOT_DISTNORMAL_DIN  @IDPROYECTO=@IDPROYECTO, @NAME=@NAME, @GEN=@GEN, @AGE1=@AGE1, @AGE2=@AGE2", Conec)
            cmdTX.Parameters.AddWithValue("@IDPROYECTO", IdProyecto)
            cmdTX.Parameters.AddWithValue("@NAME", name)
            cmdTX.Parameters.AddWithValue("@GEN", gen)
            cmdTX.Parameters.AddWithValue("@AGE1", age1)
            cmdTX.Parameters.AddWithValue("@AGE2", age2)
            Dim TX = New SqlDataAdapter(cmdTX)
            Dim DS = New DataSet
            ' Unbinding first drops the previous result. After the fill, the loop below reads the
            ' grid rows, not the DataSet.
            DataGridView1.DataSource = Nothing
            DS.Clear()
            TX.Fill(DS)
            DataGridView1.DataSource = DS.Tables(0)

            ' A result with a single row is also rejected here, not only an empty one.
            If DataGridView1.RowCount < 2 Then
                MsgBox("No hay datos")
                chartsDisabled()
                Conec.Close()
                Exit Sub
            End If

            ' The main chart's marker series gets a point at x = -1, height 100, before any real
            ' marker is drawn.
            Charttest.Series("Sec").Points.AddXY(-1, 100)
            ' c is the next whole second expected. A row is plotted only if Seconds >= c, and each
            ' plotted row adds one to c, so point index k is the k-th accepted row. Example:
            ' Seconds 0, 0.5, 1, 3, 3.2 plots 0, 1, 3 and 3.2 (0.5 < 1 is skipped) and leaves c =
            ' 4. So the index equals the second only when Seconds runs through consecutive whole
            ' numbers.
            Dim c As Double = 0
            Dim cont As Integer
            For Each row As DataGridViewRow In DataGridView1.Rows


                cont = DataGridView1.CurrentCell.ColumnIndex
                Dim seconde, med As Double
                ' Each cell value is converted implicitly to Double, so every named column must
                ' exist and hold a number.
                seconde = row.Cells("Seconds").Value
                Dim att, eng, alpha1, alpha2, beta1, beta2, delta, gamma1, gamma2, theta As Double
                att = row.Cells("Attention").Value
                med = row.Cells("Meditation").Value
                eng = row.Cells("Engagement").Value
                alpha1 = row.Cells("Alpha1").Value
                alpha2 = row.Cells("Alpha2").Value
                beta1 = row.Cells("Beta1").Value
                beta2 = row.Cells("Beta2").Value
                delta = row.Cells("Delta").Value
                gamma1 = row.Cells("Gamma1").Value
                gamma2 = row.Cells("Gamma2").Value
                theta = row.Cells("Theta").Value
                If seconde >= c Then
                    Charttest.Series("Ate").Points.AddXY(seconde, att)
                    Charttest.Series("Med").Points.AddXY(seconde, med)
                    Charttest.Series("Eng").Points.AddXY(seconde, eng)
                    ChartAlpha.Series("Alpha1").Points.AddXY(seconde, alpha1)
                    ChartAlpha.Series("Alpha2").Points.AddXY(seconde, alpha2)
                    ChartBeta.Series("Beta1").Points.AddXY(seconde, beta1)
                    ChartBeta.Series("Beta2").Points.AddXY(seconde, beta2)
                    ChartGamma.Series("Gamma1").Points.AddXY(seconde, gamma1)
                    ChartGamma.Series("Gamma2").Points.AddXY(seconde, gamma2)
                    ChartThetaDelta.Series("Theta").Points.AddXY(seconde, theta)
                    ChartThetaDelta.Series("Delta").Points.AddXY(seconde, delta)
                    c += 1
                End If
            Next
            ' This is the index of the last plotted point; in the example above it is 4 - 1 = 3.
            duration = c - 1

            'carrego el video
            Dim video As String

            video = ComboVideo.Text.ToString()
            ' Loading the path from the video list starts the player's state changes, which in
            ' turn start and stop Timer1.
            playervid.URL = video

            ' The order here is: set the window for the current position, show point 0 in the
            ' legends, then enable the charts.
            SetChartsMov()


            ChartSetValues(0)
            chartsEnabled()
            Conec.Close()
        Catch ex As SqlException
            MessageBox.Show("Conexión fallida " & ex.ToString())

            chartsDisabled()
        Finally
            Conec.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Rounds the new position to a whole second; for example, 12.6 becomes 13. A position past
    ''' duration stops playback instead of indexing past the data. Otherwise the handler selects
    ''' that grid row, redraws the marker and slides the window.
    ''' </summary>
    Private Sub Playervid_PositionChange(sender As Object, e As AxWMPLib._WMPOCXEvents_PositionChangeEvent) Handles playervid.PositionChange

        Dim pos As Integer = Math.Round(e.newPosition)
        If pos > duration Then
            playervid.Ctlcontrols.stop()
            Exit Sub
        End If
        DataGridView1.CurrentCell = DataGridView1.Rows(pos).Cells(0)
        ChartClearPointsSec()
        ChartSetPos(pos, 100)
        SetChartsMov()

    End Sub

    ''' <summary>
    ''' Maps the player's numeric state to label text. Timer1 runs only while Playing (3) and stops
    ''' on Stopped (1) or Paused (2), so per-second updates happen only during playback. Player
    ''' controls are enabled on Ready (10) and disabled on Undefined, Reconnecting and any unlisted
    ''' state.
    ''' </summary>
    Private Sub Playervid_PlayStateChange(ByVal sender As System.Object, _
    ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) _
    Handles playervid.PlayStateChange

        Select Case e.newState
            Case 0
                currentStateLabel.Text = "Undefined"
                playervid.Ctlenabled = False
            Case 1
                currentStateLabel.Text = "Stopped"
                Timer1.Stop()
                Timer1.Enabled = False
            Case 2
                currentStateLabel.Text = "Paused"
                Timer1.Stop()
                Timer1.Enabled = False
            Case 3
                currentStateLabel.Text = "Playing"
                Timer1.Enabled = True
                Timer1.Start()
            Case 4
                currentStateLabel.Text = "ScanForward"
            Case 5
                currentStateLabel.Text = "ScanReverse"
            Case 6
                currentStateLabel.Text = "Buffering"
            Case 7
                currentStateLabel.Text = "Waiting"
            Case 8
                currentStateLabel.Text = "MediaEnded"
            Case 9
                currentStateLabel.Text = "Transitioning"
            Case 10
                currentStateLabel.Text = "Ready"
                playervid.Ctlenabled = True
            Case 11
                currentStateLabel.Text = "Reconnecting"
                playervid.Ctlenabled = False
            Case 12
                currentStateLabel.Text = "Last"
            Case Else
                currentStateLabel.Text = "Unknown State: " + _
                    e.newState.ToString()
                playervid.Ctlenabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Only X-axis cursor moves on the main chart are handled. The rounded position moves the
    ''' marker, window, player, grid row and legends of all five charts. Here the window is set
    ''' before the marker; the other handlers do it the other way round.
    ''' </summary>
    Private Sub Charttest_CursorPositionChanging(sender As Object, e As System.Windows.Forms.DataVisualization.Charting.CursorEventArgs) Handles Charttest.CursorPositionChanging

        If e.Axis.AxisName.ToString = "X" Then
            Dim pos As Integer = Math.Round(e.NewPosition)
            ChartClearPointsSec()
            SetChartsMov()
            ChartSetPos(pos, 100)
            playervid.Ctlcontrols.currentPosition = pos
            DataGridView1.CurrentCell = DataGridView1.Rows(pos).Cells(0)
            ChartSetValues(pos)
        End If

    End Sub

    Private Sub cargar_Combo(ComboBox As ComboBox, sql As String, Optional valor As String = Nothing)

        Dim Conec As New System.Data.SqlClient.SqlConnection
        Conec = New SqlConnection("Database=" + BaseDatos + ";Data Source=" + servidor + ";User Id=" + Usuario + ";Password=" + pass)

        Try

            Conec.Open()
            Dim cmd = New SqlCommand(sql, Conec)
            If valor IsNot Nothing Then cmd.Parameters.AddWithValue("@valor", valor)
            Dim sdr = New SqlDataAdapter(cmd)
            Dim ds = New DataSet
            sdr.Fill(ds)
            ' A DataTable column's Caption defaults to its ColumnName, so the query's first column
            ' alias decides which field is displayed.
            ComboBox.DisplayMember = ds.Tables(0).Columns(0).Caption.ToString()
            ComboBox.DataSource = ds.Tables(0)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Conec.State = ConnectionState.Open Then Conec.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads config.ini from the startup folder; its third to sixth lines hold server, database,
    ''' user and password. If the file cannot be opened, a message is shown and the rest of the load
    ''' is skipped. A file with fewer than six lines throws at Item.
    ''' </summary>
    Private Sub form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim leect As Boolean = False
        Dim ruta, Path As String

        ruta = Application.StartupPath
        Path = ruta + "\config.ini"
        Dim archivo As StreamReader

        Try
            archivo = New StreamReader(Path)
        Catch es As Exception
            MsgBox(es.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        Dim lin As String = ""
        Dim col As New ArrayList
        ' Reads until ReadLine returns Nothing. Blank lines are kept too, so each setting stays at
        ' a fixed position.
        Do
            lin = archivo.ReadLine
            If lin Is Nothing = False Then
                col.Add(lin)
            End If
        Loop While lin Is Nothing = False

        archivo.Close()

        servidor = col.Item(2)
        BaseDatos = col.Item(3)
        Usuario = col.Item(4)
        pass = col.Item(5)

        chartsDisabled()

        ' All five charts share a Y range of 0 to 100 and an X axis starting at zero. The "Sec"
        ' marker series is hidden from each legend, and zooming is turned off only on the main
        ' chart.
        Charttest.Series("Sec").IsVisibleInLegend = False
        Charttest.ChartAreas("ChartArea1").AxisX.ScaleView.Zoomable = False
        Charttest.ChartAreas("ChartArea1").AxisY.ScaleView.Zoomable = False


        Charttest.ChartAreas("ChartArea1").AxisX.IsStartedFromZero = True
        Charttest.ChartAreas("ChartArea1").AxisX.Minimum = 0

        Charttest.ChartAreas("ChartArea1").AxisY.Minimum = 0
        Charttest.ChartAreas("ChartArea1").AxisY.Maximum = 100

        ChartBeta.ChartAreas("ChartArea1").AxisX.Minimum = 0
        ChartAlpha.ChartAreas("ChartArea1").AxisX.Minimum = 0
        ChartGamma.ChartAreas("ChartArea1").AxisX.Minimum = 0
        ChartThetaDelta.ChartAreas("ChartArea1").AxisX.Minimum = 0

        ChartBeta.ChartAreas("ChartArea1").AxisX.IsStartedFromZero = True
        ChartAlpha.ChartAreas("ChartArea1").AxisX.IsStartedFromZero = True
        ChartGamma.ChartAreas("ChartArea1").AxisX.IsStartedFromZero = True
        ChartThetaDelta.ChartAreas("ChartArea1").AxisX.IsStartedFromZero = True

        ChartBeta.ChartAreas("ChartArea1").AxisY.Minimum = 0
        ChartAlpha.ChartAreas("ChartArea1").AxisY.Minimum = 0
        ChartGamma.ChartAreas("ChartArea1").AxisY.Minimum = 0
        ChartThetaDelta.ChartAreas("ChartArea1").AxisY.Minimum = 0

        ChartAlpha.ChartAreas("ChartArea1").AxisY.Maximum = 100
        ChartBeta.ChartAreas("ChartArea1").AxisY.Maximum = 100
        ChartGamma.ChartAreas("ChartArea1").AxisY.Maximum = 100
        ChartThetaDelta.ChartAreas("ChartArea1").AxisY.Maximum = 100

        ChartAlpha.Series("Sec").IsVisibleInLegend = False
        ChartBeta.Series("Sec").IsVisibleInLegend = False
        ChartGamma.Series("Sec").IsVisibleInLegend = False
        ChartThetaDelta.Series("Sec").IsVisibleInLegend = False

        Charttest.Legends("Legend1").Docking = DataVisualization.Charting.Docking.Bottom
        Charttest.Legends("Legend1").Docking = DataVisualization.Charting.Docking.Bottom

        ChartAlpha.Legends("Legend1").Docking = DataVisualization.Charting.Docking.Bottom
        ChartAlpha.Legends("Legend1").Docking = DataVisualization.Charting.Docking.Bottom
        ChartBeta.Legends("Legend1").Docking = DataVisualization.Charting.Docking.Bottom
        ChartBeta.Legends("Legend1").Docking = DataVisualization.Charting.Docking.Bottom
        ChartGamma.Legends("Legend1").Docking = DataVisualization.Charting.Docking.Bottom
        ChartGamma.Legends("Legend1").Docking = DataVisualization.Charting.Docking.Bottom
        ChartThetaDelta.Legends("Legend1").Docking = DataVisualization.Charting.Docking.Bottom
        ChartThetaDelta.Legends("Legend1").Docking = DataVisualization.Charting.Docking.Bottom

        ' The age filters start at "All", so by default no age range is sent.
        ComboAge1.SelectedItem = "All"
        ComboAge2.SelectedItem = "All"

        Dim Conec As New System.Data.SqlClient.SqlConnection
        Conec = New SqlConnection("Database=" + BaseDatos + ";Data Source=" + servidor + ";User Id=" + Usuario + ";Password=" + pass)

        ' Opening and closing the connection tests it before the project query, which opens its
        ' own connection. On a SqlException the project list stays empty.
        Try
            Conec.Open()
            Conec.Close()
            cargar_Combo(ComboProyect, "select idproyecto as idproyecto from dbo.TB_EEG group by idproyecto order by idproyecto;")
        Catch ex As SqlException
            MessageBox.Show("Conexión fallida" & ex.ToString())
        Finally
            Conec.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Adds one marker point at (Pos, Max) to the "Sec" series of all five charts. Every caller
    ''' clears those series first, so each chart shows a single marker.
    ''' </summary>
    Private Function ChartSetPos(Pos As Integer, Max As Double) As Long
        Charttest.Series("Sec").Points.AddXY(Pos, Max)
        ChartBeta.Series("Sec").Points.AddXY(Pos, Max)
        ChartAlpha.Series("Sec").Points.AddXY(Pos, Max)
        ChartGamma.Series("Sec").Points.AddXY(Pos, Max)
        ChartThetaDelta.Series("Sec").Points.AddXY(Pos, Max)

    End Function


    ''' <summary>
    ''' Removes every point from the five "Sec" series, including the one seeded at x = -1 when data
    ''' was loaded.
    ''' </summary>
    Private Function ChartClearPointsSec() As Long
        Charttest.Series("Sec").Points.Clear()
        ChartBeta.Series("Sec").Points.Clear()
        ChartAlpha.Series("Sec").Points.Clear()
        ChartGamma.Series("Sec").Points.Clear()
        ChartThetaDelta.Series("Sec").Points.Clear()


    End Function


    ''' <summary>
    ''' Writes the Y value at point index pos into each series' legend text; for example, Med point
    ''' 5 with Y 62 shows "Med: 62". The check against duration keeps pos within the plotted points.
    ''' </summary>
    Private Function ChartSetValues(pos As Integer) As Long
        If pos <= duration Then

            Charttest.Series("Med").LegendText = "Med: " & Charttest.Series("Med").Points(pos).YValues(0).ToString
            Charttest.Series("Ate").LegendText = "Atte: " & Charttest.Series("Ate").Points(pos).YValues(0).ToString
            Charttest.Series("Eng").LegendText = "Eng: " & Charttest.Series("Eng").Points(pos).YValues(0).ToString

            ChartAlpha.Series("Alpha1").LegendText = "Alpha1: " & ChartAlpha.Series("Alpha1").Points(pos).YValues(0).ToString
            ChartAlpha.Series("Alpha2").LegendText = "Alpha2: " & ChartAlpha.Series("Alpha2").Points(pos).YValues(0).ToString

            ChartBeta.Series("Beta1").LegendText = "Beta1: " & ChartBeta.Series("Beta1").Points(pos).YValues(0).ToString
            ChartBeta.Series("Beta2").LegendText = "Beta2: " & ChartBeta.Series("Beta2").Points(pos).YValues(0).ToString

            ChartGamma.Series("Gamma1").LegendText = "Gamma1: " & ChartGamma.Series("Gamma1").Points(pos).YValues(0).ToString
            ChartGamma.Series("Gamma2").LegendText = "Gamma2: " & ChartGamma.Series("Gamma2").Points(pos).YValues(0).ToString

            ChartThetaDelta.Series("Theta").LegendText = "Theta: " & ChartThetaDelta.Series("Theta").Points(pos).YValues(0).ToString
            ChartThetaDelta.Series("Delta").LegendText = "Delta: " & ChartThetaDelta.Series("Delta").Points(pos).YValues(0).ToString

        End If


    End Function

    ''' <summary>
    ''' At or past duration, the tick stops the player, and the resulting Stopped state stops this
    ''' timer. Otherwise it repeats the position-change steps and also refreshes the legends.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        If Math.Round(playervid.Ctlcontrols.currentPosition) >= duration Then
            playervid.Ctlcontrols.stop()
        Else
            ChartClearPointsSec()
            Dim pos As Integer = Math.Round(playervid.Ctlcontrols.currentPosition)
            ChartSetPos(pos, 100)
            ChartSetValues(pos)
            DataGridView1.CurrentCell = DataGridView1.Rows(pos).Cells(0)
            SetChartsMov()
        End If
    End Sub

    ''' <summary>
    ''' Chooses an X window of at most 60 seconds. If duration is 60 or less, the window is 0 to
    ''' duration. Otherwise, positions up to 30 get 0 to 60, positions within 30 of the end get
    ''' duration - 60 to duration, and others are centred. Example with duration 200: position 100
    ''' gives 70 to 130, and position 185 gives 140 to 200.
    ''' </summary>
    Private Function SetChartsMov() As Long
        Dim sec As Double = 30
        Dim Finsec As Double

        If duration <= 60 Then
            Finsec = duration
        Else
            Finsec = 60
        End If

        If duration > 60 Then
            'en el inicio
            If Math.Round(playervid.Ctlcontrols.currentPosition) <= sec Then
                CambiarMinCharts(0)
                CambiarMaxCharts(Finsec)
                'En el final
            ElseIf Math.Round(playervid.Ctlcontrols.currentPosition) + sec >= duration Then
                CambiarMinCharts(duration - Finsec)
                CambiarMaxCharts(duration)
            ElseIf Math.Round(playervid.Ctlcontrols.currentPosition) > sec Then
                CambiarMinCharts(Math.Round(playervid.Ctlcontrols.currentPosition) - sec)
                ' The maximum is read back from the minimum that was just set, so the minimum must
                ' be changed first.
                CambiarMaxCharts(Charttest.ChartAreas("ChartArea1").AxisX.Minimum + Finsec)

            End If
        Else
            CambiarMinCharts(0)
            CambiarMaxCharts(Finsec)
        End If
    End Function

    ''' <summary>
    ''' Sets the X maximum on all five charts. A Double argument is rounded to Integer when passed.
    ''' </summary>
    Private Function CambiarMaxCharts(Max As Integer) As Long

        Charttest.ChartAreas("ChartArea1").AxisX.Maximum = Max
        ChartBeta.ChartAreas("ChartArea1").AxisX.Maximum = Max
        ChartAlpha.ChartAreas("ChartArea1").AxisX.Maximum = Max
        ChartGamma.ChartAreas("ChartArea1").AxisX.Maximum = Max
        ChartThetaDelta.ChartAreas("ChartArea1").AxisX.Maximum = Max

    End Function

    ''' <summary>
    ''' Sets the X minimum on all five charts, with the same Integer rounding as the maximum.
    ''' </summary>
    Private Function CambiarMinCharts(Min As Integer) As Long

        Charttest.ChartAreas("ChartArea1").AxisX.Minimum = Min
        ChartBeta.ChartAreas("ChartArea1").AxisX.Minimum = Min
        ChartAlpha.ChartAreas("ChartArea1").AxisX.Minimum = Min
        ChartGamma.ChartAreas("ChartArea1").AxisX.Minimum = Min
        ChartThetaDelta.ChartAreas("ChartArea1").AxisX.Minimum = Min

    End Function

    ''' <summary>
    ''' The participant and video lists are first reduced to the single less entry, then reloaded
    ''' for the selected project. The participant list starts with an "All Participants" row, the
    ''' video list takes at most one path, and the gender list is a fixed set of three options.
    ''' </summary>
    Private Sub ComboProyect_SelectedValueChanged(sender As Object, e As EventArgs) Handles ComboProyect.SelectedValueChanged
        cargar_Combo(ComboName, "select @valor as less", less)
        cargar_Combo(ComboVideo, "select @valor as less", less)
        Dim proy As String = ComboProyect.Text.ToString()

        cargar_Combo(ComboName, "Select 'All Participants' as nombre union all select nombre from dbo.TB_EEG as a inner join dbo.TB_USUARIOS as b on a.IdUsuario=b.IdUsuario where a.IdProyecto = @valor group by b.nombre", proy)
        cargar_Combo(ComboVideo, "select top 1 video_ruta from dbo.VIDEO_METRIKS as a inner join dbo.TB_EEG as b on a.proyect = b.IdProyecto where b.IdProyecto = @valor", proy)
        cargar_Combo(ComboGen, "Select 'Male and Female' as gen union all select 'Male' as gen union all select 'Female' as gen")

    End Sub

    ''' <summary>
    ''' Seeks the player to the first column of the clicked row, read as seconds. The player's
    ''' PositionChange handler then updates the charts.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        playervid.Ctlcontrols.currentPosition = CDbl(DataGridView1.Item(0, DataGridView1.CurrentCell.RowIndex).Value)

    End Sub

    ''' <summary>
    ''' Choosing one participant disables the gender and age filters and resets them. The gender
    ''' text "All Participants" matches none of the button's cases, so it is sent as "None", and
    ''' both ages become -1. Choosing "All Participants" re-enables gender and the lower age bound.
    ''' </summary>
    Private Sub ComboName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboName.SelectedIndexChanged
        If ComboName.Text = "All Participants" Then
            ComboGen.Enabled = True
            ComboAge1.Enabled = True
            Exit Sub
        End If
        ComboGen.Enabled = False
        ComboGen.Text = "All Participants"
        ComboAge1.Enabled = False
        ComboAge2.Enabled = False
        ComboAge1.Text = "All"
        ComboAge2.Text = "All"
    End Sub


    ''' <summary>
    ''' Choosing a lower bound copies it into the upper bound as a starting value; picking 25 gives
    ''' the range 25 to 25 until the upper bound is changed. "All" resets and locks the upper bound.
    ''' </summary>
    Private Sub ComboAge1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboAge1.SelectedIndexChanged
        If ComboAge1.Text = "All" Then
            ComboAge2.Text = "All"
            ComboAge2.Enabled = False
            Exit Sub
        End If
        ComboAge2.Text = ComboAge1.Text
        ComboAge2.Enabled = True

    End Sub

    ''' <summary>
    ''' Setting the upper bound to "All" also clears the lower bound, so the two never disagree
    ''' about the range being open.
    ''' </summary>
    Private Sub ComboAge2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboAge2.SelectedIndexChanged
        If ComboAge2.Text = "All" Then
            ComboAge1.Text = "All"
            ComboAge2.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' All five charts are enabled together; the button calls this only after a load in which every
    ''' step succeeded.
    ''' </summary>
    Private Function chartsEnabled() As Long
        Charttest.Enabled = True
        ChartBeta.Enabled = True
        ChartAlpha.Enabled = True
        ChartGamma.Enabled = True
        ChartThetaDelta.Enabled = True
    End Function

    ''' <summary>
    ''' Disables all five charts together; this is called on every failed load and during each new
    ''' load.
    ''' </summary>
    Private Function chartsDisabled() As Long
        Charttest.Enabled = False
        ChartBeta.Enabled = False
        ChartAlpha.Enabled = False
        ChartGamma.Enabled = False
        ChartThetaDelta.Enabled = False

    End Function
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form1
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series4 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form1))
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series5 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series6 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series7 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series8 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series9 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea4 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend4 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series10 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series11 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series12 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea5 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend5 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series13 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series14 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series15 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea6 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend6 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series16 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series17 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series18 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Charttest = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CursorX = New System.Windows.Forms.TextBox()
        Me.CursorY = New System.Windows.Forms.TextBox()
        Me.currentStateLabel = New System.Windows.Forms.Label()
        Me.ComboProyect = New System.Windows.Forms.ComboBox()
        Me.ComboName = New System.Windows.Forms.ComboBox()
        Me.ComboVideo = New System.Windows.Forms.ComboBox()
        Me.Labelpost = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.playervid = New AxWMPLib.AxWindowsMediaPlayer()
        Me.ChartDelta = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ChartThetaDelta = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ChartAlpha = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ChartBeta = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ChartGamma = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ComboGen = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboAge1 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboAge2 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.Charttest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.playervid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartDelta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartThetaDelta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartAlpha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartBeta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartGamma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(131, 157)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Load Data"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Charttest
        '
        ChartArea1.AxisX.Interval = 1.0R
        ChartArea1.AxisX.IsStartedFromZero = False
        ChartArea1.AxisX.MajorGrid.Enabled = False
        ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.Gainsboro
        ChartArea1.AxisX.Minimum = 0.0R
        ChartArea1.AxisX.MinorGrid.LineColor = System.Drawing.Color.WhiteSmoke
        ChartArea1.AxisX.MinorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
        ChartArea1.AxisX.ScaleBreakStyle.Spacing = 1.0R
        ChartArea1.AxisX.ScaleBreakStyle.StartFromZero = System.Windows.Forms.DataVisualization.Charting.StartFromZero.Yes
        ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.LightGray
        ChartArea1.AxisY.MinorGrid.LineColor = System.Drawing.Color.WhiteSmoke
        ChartArea1.BackColor = System.Drawing.Color.Transparent
        ChartArea1.BackSecondaryColor = System.Drawing.Color.White
        ChartArea1.CursorX.IsUserEnabled = True
        ChartArea1.CursorX.IsUserSelectionEnabled = True
        ChartArea1.CursorY.IsUserEnabled = True
        ChartArea1.CursorY.IsUserSelectionEnabled = True
        ChartArea1.Name = "ChartArea1"
        Me.Charttest.ChartAreas.Add(ChartArea1)
        Me.Charttest.Enabled = False
        Legend1.Name = "Legend1"
        Me.Charttest.Legends.Add(Legend1)
        Me.Charttest.Location = New System.Drawing.Point(-2, 218)
        Me.Charttest.Name = "Charttest"
        Series1.BorderWidth = 2
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline
        Series1.Legend = "Legend1"
        Series1.Name = "Ate"
        Series2.BorderWidth = 2
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline
        Series2.Legend = "Legend1"
        Series2.Name = "Med"
        Series3.BorderWidth = 2
        Series3.ChartArea = "ChartArea1"
        Series3.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline
        Series3.Legend = "Legend1"
        Series3.Name = "Eng"
        Series4.ChartArea = "ChartArea1"
        Series4.CustomProperties = "MinPixelPointWidth=3, PixelPointWidth=3, MaxPixelPointWidth=3, PointWidth=0.5"
        Series4.Legend = "Legend1"
        Series4.Name = "Sec"
        Me.Charttest.Series.Add(Series1)
        Me.Charttest.Series.Add(Series2)
        Me.Charttest.Series.Add(Series3)
        Me.Charttest.Series.Add(Series4)
        Me.Charttest.Size = New System.Drawing.Size(1286, 160)
        Me.Charttest.TabIndex = 7
        Me.Charttest.Text = "Chart1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'CursorX
        '
        Me.CursorX.Location = New System.Drawing.Point(961, 30)
        Me.CursorX.Name = "CursorX"
        Me.CursorX.Size = New System.Drawing.Size(100, 20)
        Me.CursorX.TabIndex = 11
        Me.CursorX.Visible = False
        '
        'CursorY
        '
        Me.CursorY.Location = New System.Drawing.Point(1067, 30)
        Me.CursorY.Name = "CursorY"
        Me.CursorY.Size = New System.Drawing.Size(100, 20)
        Me.CursorY.TabIndex = 12
        Me.CursorY.Visible = False
        '
        'currentStateLabel
        '
        Me.currentStateLabel.AutoSize = True
        Me.currentStateLabel.Location = New System.Drawing.Point(721, 187)
        Me.currentStateLabel.Name = "currentStateLabel"
        Me.currentStateLabel.Size = New System.Drawing.Size(39, 13)
        Me.currentStateLabel.TabIndex = 13
        Me.currentStateLabel.Text = "Label1"
        Me.currentStateLabel.Visible = False
        '
        'ComboProyect
        '
        Me.ComboProyect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboProyect.FormattingEnabled = True
        Me.ComboProyect.Location = New System.Drawing.Point(85, 26)
        Me.ComboProyect.Name = "ComboProyect"
        Me.ComboProyect.Size = New System.Drawing.Size(121, 21)
        Me.ComboProyect.TabIndex = 14
        '
        'ComboName
        '
        Me.ComboName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboName.FormattingEnabled = True
        Me.ComboName.Location = New System.Drawing.Point(85, 53)
        Me.ComboName.Name = "ComboName"
        Me.ComboName.Size = New System.Drawing.Size(121, 21)
        Me.ComboName.TabIndex = 15
        '
        'ComboVideo
        '
        Me.ComboVideo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboVideo.Enabled = False
        Me.ComboVideo.FormattingEnabled = True
        Me.ComboVideo.Location = New System.Drawing.Point(85, 130)
        Me.ComboVideo.Name = "ComboVideo"
        Me.ComboVideo.Size = New System.Drawing.Size(121, 21)
        Me.ComboVideo.TabIndex = 16
        '
        'Labelpost
        '
        Me.Labelpost.AutoSize = True
        Me.Labelpost.Location = New System.Drawing.Point(1187, 30)
        Me.Labelpost.Name = "Labelpost"
        Me.Labelpost.Size = New System.Drawing.Size(39, 13)
        Me.Labelpost.TabIndex = 18
        Me.Labelpost.Text = "Label1"
        Me.Labelpost.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Project: "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Name: "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 133)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Video File:"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(644, 524)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(640, 160)
        Me.DataGridView1.TabIndex = 22
        Me.DataGridView1.Visible = False
        '
        'playervid
        '
        Me.playervid.Enabled = True
        Me.playervid.Location = New System.Drawing.Point(15, 6)
        Me.playervid.Name = "playervid"
        Me.playervid.OcxState = CType(resources.GetObject("playervid.OcxState"), System.Windows.Forms.AxHost.State)
        Me.playervid.Size = New System.Drawing.Size(559, 210)
        Me.playervid.TabIndex = 8
        '
        'ChartDelta
        '
        ChartArea2.AxisX.Interval = 1.0R
        ChartArea2.AxisX.MajorGrid.Enabled = False
        ChartArea2.AxisY.MajorGrid.LineColor = System.Drawing.Color.LightGray
        ChartArea2.Name = "ChartArea1"
        Me.ChartDelta.ChartAreas.Add(ChartArea2)
        Legend2.Name = "Legend1"
        Me.ChartDelta.Legends.Add(Legend2)
        Me.ChartDelta.Location = New System.Drawing.Point(-2, 524)
        Me.ChartDelta.Name = "ChartDelta"
        Series5.ChartArea = "ChartArea1"
        Series5.Legend = "Legend1"
        Series5.Name = "Delta"
        Series6.ChartArea = "ChartArea1"
        Series6.CustomProperties = "MinPixelPointWidth=8, PixelPointWidth=8, MaxPixelPointWidth=8"
        Series6.Legend = "Legend1"
        Series6.Name = "Sec"
        Me.ChartDelta.Series.Add(Series5)
        Me.ChartDelta.Series.Add(Series6)
        Me.ChartDelta.Size = New System.Drawing.Size(640, 160)
        Me.ChartDelta.TabIndex = 23
        Me.ChartDelta.Text = "Chart1"
        Me.ChartDelta.Visible = False
        '
        'ChartThetaDelta
        '
        ChartArea3.AxisX.Interval = 1.0R
        ChartArea3.AxisX.MajorGrid.Enabled = False
        ChartArea3.AxisY.MajorGrid.LineColor = System.Drawing.Color.LightGray
        ChartArea3.Name = "ChartArea1"
        Me.ChartThetaDelta.ChartAreas.Add(ChartArea3)
        Me.ChartThetaDelta.Enabled = False
        Legend3.Name = "Legend1"
        Me.ChartThetaDelta.Legends.Add(Legend3)
        Me.ChartThetaDelta.Location = New System.Drawing.Point(644, 534)
        Me.ChartThetaDelta.Name = "ChartThetaDelta"
        Series7.ChartArea = "ChartArea1"
        Series7.Legend = "Legend1"
        Series7.Name = "Theta"
        Series8.ChartArea = "ChartArea1"
        Series8.Legend = "Legend1"
        Series8.Name = "Delta"
        Series9.ChartArea = "ChartArea1"
        Series9.CustomProperties = "MinPixelPointWidth=8, PixelPointWidth=8, MaxPixelPointWidth=8"
        Series9.Legend = "Legend1"
        Series9.Name = "Sec"
        Me.ChartThetaDelta.Series.Add(Series7)
        Me.ChartThetaDelta.Series.Add(Series8)
        Me.ChartThetaDelta.Series.Add(Series9)
        Me.ChartThetaDelta.Size = New System.Drawing.Size(645, 160)
        Me.ChartThetaDelta.TabIndex = 24
        Me.ChartThetaDelta.Text = "Chart2"
        '
        'ChartAlpha
        '
        ChartArea4.AxisX.Interval = 1.0R
        ChartArea4.AxisX.MajorGrid.Enabled = False
        ChartArea4.AxisY.MajorGrid.LineColor = System.Drawing.Color.LightGray
        ChartArea4.Name = "ChartArea1"
        Me.ChartAlpha.ChartAreas.Add(ChartArea4)
        Me.ChartAlpha.Enabled = False
        Legend4.Name = "Legend1"
        Me.ChartAlpha.Legends.Add(Legend4)
        Me.ChartAlpha.Location = New System.Drawing.Point(643, 374)
        Me.ChartAlpha.Name = "ChartAlpha"
        Series10.ChartArea = "ChartArea1"
        Series10.Legend = "Legend1"
        Series10.Name = "Alpha1"
        Series11.ChartArea = "ChartArea1"
        Series11.Legend = "Legend1"
        Series11.Name = "Alpha2"
        Series12.ChartArea = "ChartArea1"
        Series12.CustomProperties = "MinPixelPointWidth=8, PixelPointWidth=8, MaxPixelPointWidth=8"
        Series12.Legend = "Legend1"
        Series12.Name = "Sec"
        Me.ChartAlpha.Series.Add(Series10)
        Me.ChartAlpha.Series.Add(Series11)
        Me.ChartAlpha.Series.Add(Series12)
        Me.ChartAlpha.Size = New System.Drawing.Size(645, 160)
        Me.ChartAlpha.TabIndex = 25
        Me.ChartAlpha.Text = "Chart3"
        '
        'ChartBeta
        '
        ChartArea5.AxisX.Interval = 1.0R
        ChartArea5.AxisX.MajorGrid.Enabled = False
        ChartArea5.AxisY.MajorGrid.LineColor = System.Drawing.Color.LightGray
        ChartArea5.Name = "ChartArea1"
        Me.ChartBeta.ChartAreas.Add(ChartArea5)
        Me.ChartBeta.Enabled = False
        Legend5.Name = "Legend1"
        Me.ChartBeta.Legends.Add(Legend5)
        Me.ChartBeta.Location = New System.Drawing.Point(-2, 374)
        Me.ChartBeta.Name = "ChartBeta"
        Series13.ChartArea = "ChartArea1"
        Series13.Legend = "Legend1"
        Series13.Name = "Beta1"
        Series14.ChartArea = "ChartArea1"
        Series14.Legend = "Legend1"
        Series14.Name = "Beta2"
        Series15.ChartArea = "ChartArea1"
        Series15.CustomProperties = "MinPixelPointWidth=8, PixelPointWidth=8, MaxPixelPointWidth=8, PointWidth=0.5"
        Series15.Legend = "Legend1"
        Series15.Name = "Sec"
        Me.ChartBeta.Series.Add(Series13)
        Me.ChartBeta.Series.Add(Series14)
        Me.ChartBeta.Series.Add(Series15)
        Me.ChartBeta.Size = New System.Drawing.Size(645, 160)
        Me.ChartBeta.TabIndex = 26
        Me.ChartBeta.Text = "Chart4"
        '
        'ChartGamma
        '
        ChartArea6.AxisX.Interval = 1.0R
        ChartArea6.AxisX.MajorGrid.Enabled = False
        ChartArea6.AxisY.MajorGrid.LineColor = System.Drawing.Color.LightGray
        ChartArea6.Name = "ChartArea1"
        Me.ChartGamma.ChartAreas.Add(ChartArea6)
        Me.ChartGamma.Enabled = False
        Legend6.Name = "Legend1"
        Me.ChartGamma.Legends.Add(Legend6)
        Me.ChartGamma.Location = New System.Drawing.Point(-2, 534)
        Me.ChartGamma.Name = "ChartGamma"
        Series16.ChartArea = "ChartArea1"
        Series16.Legend = "Legend1"
        Series16.Name = "Gamma1"
        Series17.ChartArea = "ChartArea1"
        Series17.Legend = "Legend1"
        Series17.Name = "Gamma2"
        Series18.ChartArea = "ChartArea1"
        Series18.CustomProperties = "MinPixelPointWidth=8, PixelPointWidth=8, MaxPixelPointWidth=8"
        Series18.Legend = "Legend1"
        Series18.Name = "Sec"
        Me.ChartGamma.Series.Add(Series16)
        Me.ChartGamma.Series.Add(Series17)
        Me.ChartGamma.Series.Add(Series18)
        Me.ChartGamma.Size = New System.Drawing.Size(645, 160)
        Me.ChartGamma.TabIndex = 27
        Me.ChartGamma.Text = "Chart1"
        '
        'ComboGen
        '
        Me.ComboGen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboGen.FormattingEnabled = True
        Me.ComboGen.Location = New System.Drawing.Point(85, 80)
        Me.ComboGen.Name = "ComboGen"
        Me.ComboGen.Size = New System.Drawing.Size(121, 21)
        Me.ComboGen.TabIndex = 28
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Gender: "
        '
        'ComboAge1
        '
        Me.ComboAge1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAge1.FormattingEnabled = True
        Me.ComboAge1.Items.AddRange(New Object() {"All", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "90", "91", "92", "93", "94", "95", "96", "97", "98", "99", "100"})
        Me.ComboAge1.Location = New System.Drawing.Point(85, 106)
        Me.ComboAge1.Name = "ComboAge1"
        Me.ComboAge1.Size = New System.Drawing.Size(43, 21)
        Me.ComboAge1.TabIndex = 31
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "Age: "
        '
        'ComboAge2
        '
        Me.ComboAge2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAge2.FormattingEnabled = True
        Me.ComboAge2.Items.AddRange(New Object() {"All", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "90", "91", "92", "93", "94", "95", "96", "97", "98", "99", "100"})
        Me.ComboAge2.Location = New System.Drawing.Point(163, 106)
        Me.ComboAge2.Name = "ComboAge2"
        Me.ComboAge2.Size = New System.Drawing.Size(43, 21)
        Me.ComboAge2.TabIndex = 33
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(137, 109)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "To"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ComboAge2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.ComboAge1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ComboGen)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ComboVideo)
        Me.GroupBox1.Controls.Add(Me.ComboName)
        Me.GroupBox1.Controls.Add(Me.ComboProyect)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(588, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(226, 192)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Imagen3
        Me.PictureBox1.Location = New System.Drawing.Point(961, 82)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(307, 114)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 30
        Me.PictureBox1.TabStop = False
        '
        'form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1280, 691)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ChartGamma)
        Me.Controls.Add(Me.ChartBeta)
        Me.Controls.Add(Me.ChartAlpha)
        Me.Controls.Add(Me.ChartThetaDelta)
        Me.Controls.Add(Me.ChartDelta)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Labelpost)
        Me.Controls.Add(Me.currentStateLabel)
        Me.Controls.Add(Me.CursorY)
        Me.Controls.Add(Me.CursorX)
        Me.Controls.Add(Me.playervid)
        Me.Controls.Add(Me.Charttest)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "form1"
        Me.Text = "Dordatro Brain Scan Analytics"
        CType(Me.Charttest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.playervid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartDelta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartThetaDelta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartAlpha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartBeta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartGamma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Charttest As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents playervid As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CursorX As System.Windows.Forms.TextBox
    Friend WithEvents CursorY As System.Windows.Forms.TextBox
    Friend WithEvents currentStateLabel As System.Windows.Forms.Label
    Friend WithEvents ComboProyect As System.Windows.Forms.ComboBox
    Friend WithEvents ComboName As System.Windows.Forms.ComboBox
    Friend WithEvents ComboVideo As System.Windows.Forms.ComboBox
    Friend WithEvents Labelpost As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ChartDelta As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ChartThetaDelta As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ChartAlpha As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ChartBeta As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ChartGamma As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ComboGen As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ComboAge1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboAge2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.opd = New System.Windows.Forms.OpenFileDialog()
        Me.VideoFileTxt = New System.Windows.Forms.TextBox()
        Me.CompanyTxt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ReferenceTxt = New System.Windows.Forms.TextBox()
        Me.BtnOpen = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ProyectTxt = New System.Windows.Forms.ComboBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LabelTime = New System.Windows.Forms.Label()
        Me.LabelTotal = New System.Windows.Forms.Label()
        Me.currentStateLabel = New System.Windows.Forms.Label()
        Me.LabelCon = New System.Windows.Forms.Label()
        Me.BtnMarks = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelCont = New System.Windows.Forms.Label()
        Me.CheckFs = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ExitBtn = New System.Windows.Forms.Button()
        Me.MuteBtn = New System.Windows.Forms.Button()
        Me.VolDownBtn = New System.Windows.Forms.Button()
        Me.VolUpBtn = New System.Windows.Forms.Button()
        Me.FullBtn = New System.Windows.Forms.Button()
        Me.BtnStop = New System.Windows.Forms.Button()
        Me.BtnPause = New System.Windows.Forms.Button()
        Me.BtnPlay = New System.Windows.Forms.Button()
        Me.ComboSec = New System.Windows.Forms.ComboBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdWebCam = New System.Windows.Forms.RadioButton()
        Me.rdAudio = New System.Windows.Forms.RadioButton()
        Me.rdFile = New System.Windows.Forms.RadioButton()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'opd
        '
        Me.opd.DefaultExt = "wmv"
        Me.opd.Filter = "All Media formats|*.wmv;*.avi;*.mpeg;*.mpg;*.mp3;*.wav|Video wmv|*.wmv|Video avi|*" &
    ".avi|Video mpeg|*.mpeg|Video mpg|*.mpg|Audio formats|*.mp3;*.wav"
        '
        'VideoFileTxt
        '
        Me.VideoFileTxt.Enabled = False
        Me.VideoFileTxt.Location = New System.Drawing.Point(190, 34)
        Me.VideoFileTxt.Name = "VideoFileTxt"
        Me.VideoFileTxt.Size = New System.Drawing.Size(100, 20)
        Me.VideoFileTxt.TabIndex = 14
        '
        'CompanyTxt
        '
        Me.CompanyTxt.Enabled = False
        Me.CompanyTxt.Location = New System.Drawing.Point(12, 35)
        Me.CompanyTxt.Name = "CompanyTxt"
        Me.CompanyTxt.Size = New System.Drawing.Size(100, 20)
        Me.CompanyTxt.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label3.Location = New System.Drawing.Point(187, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Video file:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label2.Location = New System.Drawing.Point(129, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Project name:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Company:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label4.Location = New System.Drawing.Point(249, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Reference:"
        '
        'ReferenceTxt
        '
        Me.ReferenceTxt.Enabled = False
        Me.ReferenceTxt.Location = New System.Drawing.Point(252, 35)
        Me.ReferenceTxt.Name = "ReferenceTxt"
        Me.ReferenceTxt.Size = New System.Drawing.Size(100, 20)
        Me.ReferenceTxt.TabIndex = 24
        '
        'BtnOpen
        '
        Me.BtnOpen.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.BtnOpen.Location = New System.Drawing.Point(296, 32)
        Me.BtnOpen.Name = "BtnOpen"
        Me.BtnOpen.Size = New System.Drawing.Size(30, 23)
        Me.BtnOpen.TabIndex = 25
        Me.BtnOpen.Text = "..."
        Me.BtnOpen.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.ProyectTxt)
        Me.GroupBox1.Controls.Add(Me.CompanyTxt)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ReferenceTxt)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 82)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(364, 64)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        '
        'ProyectTxt
        '
        Me.ProyectTxt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProyectTxt.Enabled = False
        Me.ProyectTxt.FormattingEnabled = True
        Me.ProyectTxt.Location = New System.Drawing.Point(132, 34)
        Me.ProyectTxt.Name = "ProyectTxt"
        Me.ProyectTxt.Size = New System.Drawing.Size(100, 21)
        Me.ProyectTxt.TabIndex = 25
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'LabelTime
        '
        Me.LabelTime.AutoSize = True
        Me.LabelTime.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LabelTime.Location = New System.Drawing.Point(150, 202)
        Me.LabelTime.Name = "LabelTime"
        Me.LabelTime.Size = New System.Drawing.Size(10, 13)
        Me.LabelTime.TabIndex = 31
        Me.LabelTime.Text = "-"
        '
        'LabelTotal
        '
        Me.LabelTotal.AutoSize = True
        Me.LabelTotal.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LabelTotal.Location = New System.Drawing.Point(150, 218)
        Me.LabelTotal.Name = "LabelTotal"
        Me.LabelTotal.Size = New System.Drawing.Size(10, 13)
        Me.LabelTotal.TabIndex = 32
        Me.LabelTotal.Text = "-"
        '
        'currentStateLabel
        '
        Me.currentStateLabel.AutoSize = True
        Me.currentStateLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.12!)
        Me.currentStateLabel.ForeColor = System.Drawing.Color.White
        Me.currentStateLabel.Location = New System.Drawing.Point(301, 164)
        Me.currentStateLabel.Name = "currentStateLabel"
        Me.currentStateLabel.Size = New System.Drawing.Size(13, 13)
        Me.currentStateLabel.TabIndex = 34
        Me.currentStateLabel.Text = "--"
        '
        'LabelCon
        '
        Me.LabelCon.AutoSize = True
        Me.LabelCon.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCon.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.LabelCon.Location = New System.Drawing.Point(4, 231)
        Me.LabelCon.Name = "LabelCon"
        Me.LabelCon.Size = New System.Drawing.Size(6, 7)
        Me.LabelCon.TabIndex = 35
        Me.LabelCon.Text = ChrW(160)
        '
        'BtnMarks
        '
        Me.BtnMarks.Enabled = False
        Me.BtnMarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMarks.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.BtnMarks.Location = New System.Drawing.Point(190, 65)
        Me.BtnMarks.Name = "BtnMarks"
        Me.BtnMarks.Size = New System.Drawing.Size(51, 15)
        Me.BtnMarks.TabIndex = 36
        Me.BtnMarks.Text = "Segments"
        Me.BtnMarks.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(12, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "Time to start:"
        '
        'LabelCont
        '
        Me.LabelCont.AutoSize = True
        Me.LabelCont.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.LabelCont.ForeColor = System.Drawing.Color.White
        Me.LabelCont.Location = New System.Drawing.Point(19, 196)
        Me.LabelCont.Name = "LabelCont"
        Me.LabelCont.Size = New System.Drawing.Size(19, 26)
        Me.LabelCont.TabIndex = 39
        Me.LabelCont.Text = "-"
        '
        'CheckFs
        '
        Me.CheckFs.AutoSize = True
        Me.CheckFs.Checked = True
        Me.CheckFs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckFs.ForeColor = System.Drawing.Color.White
        Me.CheckFs.Location = New System.Drawing.Point(142, 163)
        Me.CheckFs.Name = "CheckFs"
        Me.CheckFs.Size = New System.Drawing.Size(76, 17)
        Me.CheckFs.TabIndex = 40
        Me.CheckFs.Text = "FullScreen"
        Me.CheckFs.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!)
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(247, 65)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(51, 15)
        Me.Button1.TabIndex = 41
        Me.Button1.Text = "Projects"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ExitBtn
        '
        Me.ExitBtn.BackColor = System.Drawing.Color.Transparent
        Me.ExitBtn.FlatAppearance.BorderSize = 0
        Me.ExitBtn.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.ExitBtn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.ExitBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ExitBtn.Image = CType(resources.GetObject("ExitBtn.Image"), System.Drawing.Image)
        Me.ExitBtn.Location = New System.Drawing.Point(357, 7)
        Me.ExitBtn.Name = "ExitBtn"
        Me.ExitBtn.Size = New System.Drawing.Size(23, 23)
        Me.ExitBtn.TabIndex = 27
        Me.ExitBtn.UseVisualStyleBackColor = False
        '
        'MuteBtn
        '
        Me.MuteBtn.BackColor = System.Drawing.Color.Transparent
        Me.MuteBtn.FlatAppearance.BorderSize = 0
        Me.MuteBtn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.MuteBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MuteBtn.Image = My.Resources.Resources.mute1
        Me.MuteBtn.Location = New System.Drawing.Point(295, 191)
        Me.MuteBtn.Name = "MuteBtn"
        Me.MuteBtn.Size = New System.Drawing.Size(40, 44)
        Me.MuteBtn.TabIndex = 22
        Me.MuteBtn.UseVisualStyleBackColor = False
        '
        'VolDownBtn
        '
        Me.VolDownBtn.BackColor = System.Drawing.Color.Transparent
        Me.VolDownBtn.FlatAppearance.BorderSize = 0
        Me.VolDownBtn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.VolDownBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VolDownBtn.Image = My.Resources.Resources.vol_down
        Me.VolDownBtn.Location = New System.Drawing.Point(208, 190)
        Me.VolDownBtn.Name = "VolDownBtn"
        Me.VolDownBtn.Size = New System.Drawing.Size(43, 43)
        Me.VolDownBtn.TabIndex = 21
        Me.VolDownBtn.UseVisualStyleBackColor = False
        '
        'VolUpBtn
        '
        Me.VolUpBtn.BackColor = System.Drawing.Color.Transparent
        Me.VolUpBtn.FlatAppearance.BorderSize = 0
        Me.VolUpBtn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.VolUpBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VolUpBtn.Image = My.Resources.Resources.vol_up
        Me.VolUpBtn.Location = New System.Drawing.Point(251, 191)
        Me.VolUpBtn.Name = "VolUpBtn"
        Me.VolUpBtn.Size = New System.Drawing.Size(43, 43)
        Me.VolUpBtn.TabIndex = 20
        Me.VolUpBtn.UseVisualStyleBackColor = False
        '
        'FullBtn
        '
        Me.FullBtn.BackColor = System.Drawing.Color.Transparent
        Me.FullBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.FullBtn.Enabled = False
        Me.FullBtn.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.FullBtn.FlatAppearance.BorderSize = 0
        Me.FullBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FullBtn.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.FullBtn.Image = My.Resources.Resources.icn_full_screen
        Me.FullBtn.Location = New System.Drawing.Point(337, 196)
        Me.FullBtn.Name = "FullBtn"
        Me.FullBtn.Size = New System.Drawing.Size(43, 41)
        Me.FullBtn.TabIndex = 15
        Me.FullBtn.UseVisualStyleBackColor = False
        '
        'BtnStop
        '
        Me.BtnStop.BackColor = System.Drawing.Color.Transparent
        Me.BtnStop.Enabled = False
        Me.BtnStop.FlatAppearance.BorderSize = 0
        Me.BtnStop.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnStop.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.BtnStop.Image = My.Resources.Resources._stop
        Me.BtnStop.Location = New System.Drawing.Point(100, 191)
        Me.BtnStop.Name = "BtnStop"
        Me.BtnStop.Size = New System.Drawing.Size(44, 43)
        Me.BtnStop.TabIndex = 2
        Me.BtnStop.UseVisualStyleBackColor = False
        '
        'BtnPause
        '
        Me.BtnPause.BackColor = System.Drawing.Color.Transparent
        Me.BtnPause.FlatAppearance.BorderSize = 0
        Me.BtnPause.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnPause.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPause.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.BtnPause.Image = My.Resources.Resources.pause
        Me.BtnPause.Location = New System.Drawing.Point(332, 152)
        Me.BtnPause.Name = "BtnPause"
        Me.BtnPause.Size = New System.Drawing.Size(43, 43)
        Me.BtnPause.TabIndex = 1
        Me.BtnPause.UseVisualStyleBackColor = False
        Me.BtnPause.Visible = False
        '
        'BtnPlay
        '
        Me.BtnPlay.BackColor = System.Drawing.Color.Transparent
        Me.BtnPlay.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnPlay.Enabled = False
        Me.BtnPlay.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.BtnPlay.FlatAppearance.BorderSize = 0
        Me.BtnPlay.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.BtnPlay.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnPlay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPlay.ForeColor = System.Drawing.Color.Transparent
        Me.BtnPlay.Image = My.Resources.Resources.play
        Me.BtnPlay.Location = New System.Drawing.Point(54, 194)
        Me.BtnPlay.Name = "BtnPlay"
        Me.BtnPlay.Size = New System.Drawing.Size(44, 40)
        Me.BtnPlay.TabIndex = 0
        Me.BtnPlay.UseVisualStyleBackColor = False
        '
        'ComboSec
        '
        Me.ComboSec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSec.FormattingEnabled = True
        Me.ComboSec.Items.AddRange(New Object() {"10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "90", "91", "92", "93", "94", "95", "96", "97", "98", "99", "100"})
        Me.ComboSec.Location = New System.Drawing.Point(83, 159)
        Me.ComboSec.Name = "ComboSec"
        Me.ComboSec.Size = New System.Drawing.Size(38, 21)
        Me.ComboSec.TabIndex = 42
        '
        'Timer2
        '
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdWebCam)
        Me.GroupBox2.Controls.Add(Me.rdAudio)
        Me.GroupBox2.Controls.Add(Me.rdFile)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(169, 68)
        Me.GroupBox2.TabIndex = 26
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Recording type"
        '
        'rdWebCam
        '
        Me.rdWebCam.AutoSize = True
        Me.rdWebCam.Location = New System.Drawing.Point(10, 45)
        Me.rdWebCam.Name = "rdWebCam"
        Me.rdWebCam.Size = New System.Drawing.Size(61, 17)
        Me.rdWebCam.TabIndex = 2
        Me.rdWebCam.TabStop = True
        Me.rdWebCam.Text = "Camera"
        Me.rdWebCam.UseVisualStyleBackColor = True
        '
        'rdAudio
        '
        Me.rdAudio.AutoSize = True
        Me.rdAudio.Location = New System.Drawing.Point(10, 29)
        Me.rdAudio.Name = "rdAudio"
        Me.rdAudio.Size = New System.Drawing.Size(81, 17)
        Me.rdAudio.TabIndex = 1
        Me.rdAudio.TabStop = True
        Me.rdAudio.Text = "Microphone"
        Me.rdAudio.UseVisualStyleBackColor = True
        '
        'rdFile
        '
        Me.rdFile.AutoSize = True
        Me.rdFile.Location = New System.Drawing.Point(10, 14)
        Me.rdFile.Name = "rdFile"
        Me.rdFile.Size = New System.Drawing.Size(41, 17)
        Me.rdFile.TabIndex = 0
        Me.rdFile.TabStop = True
        Me.rdFile.Text = "File"
        Me.rdFile.UseVisualStyleBackColor = True
        '
        'Timer3
        '
        '
        'Timer4
        '
        Me.Timer4.Interval = 1000
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.ControlText
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(386, 242)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ComboSec)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CheckFs)
        Me.Controls.Add(Me.LabelCont)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.BtnMarks)
        Me.Controls.Add(Me.currentStateLabel)
        Me.Controls.Add(Me.LabelCon)
        Me.Controls.Add(Me.LabelTotal)
        Me.Controls.Add(Me.LabelTime)
        Me.Controls.Add(Me.ExitBtn)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtnOpen)
        Me.Controls.Add(Me.MuteBtn)
        Me.Controls.Add(Me.VolDownBtn)
        Me.Controls.Add(Me.VolUpBtn)
        Me.Controls.Add(Me.FullBtn)
        Me.Controls.Add(Me.VideoFileTxt)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtnStop)
        Me.Controls.Add(Me.BtnPause)
        Me.Controls.Add(Me.BtnPlay)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "VideoMetriks"
        Me.TransparencyKey = System.Drawing.Color.Lime
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pRed As Panel
    Friend WithEvents pGreen As Panel
    Friend WithEvents pBlue As Panel
    Friend WithEvents pRGB As Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents LabelTime As System.Windows.Forms.Label
    Friend WithEvents LabelTotal As System.Windows.Forms.Label
    Friend WithEvents currentStateLabel As System.Windows.Forms.Label
    Friend WithEvents LabelCon As System.Windows.Forms.Label
    Friend WithEvents BtnMarks As System.Windows.Forms.Button
    Friend WithEvents ProyectTxt As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabelCont As System.Windows.Forms.Label
    Friend WithEvents CheckFs As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboSec As System.Windows.Forms.ComboBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdWebCam As System.Windows.Forms.RadioButton
    Friend WithEvents rdAudio As System.Windows.Forms.RadioButton
    Friend WithEvents rdFile As System.Windows.Forms.RadioButton
    Friend WithEvents Timer3 As Timer
    Friend WithEvents Timer4 As Timer
    Friend WithEvents opd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BtnPlay As System.Windows.Forms.Button
    Friend WithEvents BtnPause As System.Windows.Forms.Button
    Friend WithEvents BtnStop As System.Windows.Forms.Button
    Friend WithEvents VideoFileTxt As System.Windows.Forms.TextBox
    Friend WithEvents CompanyTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FullBtn As System.Windows.Forms.Button
    Friend WithEvents VolUpBtn As System.Windows.Forms.Button
    Friend WithEvents VolDownBtn As System.Windows.Forms.Button
    Friend WithEvents MuteBtn As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ReferenceTxt As System.Windows.Forms.TextBox
    Friend WithEvents BtnOpen As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ExitBtn As System.Windows.Forms.Button
End Class

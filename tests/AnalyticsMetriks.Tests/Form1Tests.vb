Imports System.Reflection
Imports AnalyticsMetriks

''' <summary>
''' The jobs of form1, started as My.Application starts it, against the study in StudyProject.
''' </summary>
Public Class Form1Tests
    Implements IClassFixture(Of StudyProject)

    ''' <summary>
    ''' The xUnit class fixture shares one study across every test in this class, so its rows are
    ''' inserted once and removed after the last test.
    ''' </summary>
    Private ReadOnly Study As StudyProject

    Public Sub New(study As StudyProject)
        Me.Study = study
    End Sub

    ' A message box waits for a click: the watchdog closes any that opens, so a broken job fails its test.
    Private Shared Function Open() As form1
        Dim f As New form1
        Dim watchdog As New Timer With {.Interval = 1000, .Enabled = True}
        ' Each second, every open form other than f is closed, so a modal window cannot hold a
        ' test open.
        AddHandler watchdog.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(w) w IsNot f).ToList().ForEach(Sub(w) w.Close())
        ' When a Using block disposes f at its end, the watchdog goes with it.
        AddHandler f.Disposed, Sub() watchdog.Dispose()
        f.Show()
        Return f
    End Function

    Private Function OpenStudy() As form1
        Dim f = Open()
        ' Clearing the project first checks that no video stays shown without one. It also makes
        ' the next selection a real change, even if the study was already chosen at start.
        f.ComboProyect.SelectedIndex = -1
        Assert.Equal("", f.ComboVideo.Text)
        f.ComboProyect.SelectedIndex = f.ComboProyect.FindStringExact(Study.Name)
        Return f
    End Function

    ''' <summary>
    ''' Runs the message loop until the time is up or done returns True. WinForms timers, the form's
    ''' and the player's clock alike, tick only while messages are pumped.
    ''' </summary>
    Private Shared Sub Pump(milliseconds As Integer, Optional done As Func(Of Boolean) = Nothing)
        Dim watch = Diagnostics.Stopwatch.StartNew()
        Do While watch.ElapsedMilliseconds < milliseconds AndAlso (done Is Nothing OrElse Not done())
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' The "Sec" series holds one point whose X value is the marked second. Single fails the test
    ''' if there are none or several.
    ''' </summary>
    Private Shared Function Marker(f As form1) As Double
        Return f.Charttest.Series("Sec").Points.Single().XValue
    End Function

    Private Shared Function Window(f As form1) As String
        Dim axis = f.ChartGamma.ChartAreas("ChartArea1").AxisX
        Return axis.Minimum & ".." & axis.Maximum
    End Function

    ''' <summary>
    ''' The On* handlers are protected, so reflection calls them to simulate input without a real
    ''' mouse.
    ''' </summary>
    Private Shared Sub Raise(control As Control, handler As String, e As EventArgs)
        control.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {e})
    End Sub

    <Fact>
    Public Sub Start_ReadsConfigSetsUpChartsAndListsProjects()
        Using f = Open()
            Assert.Equal({"127.0.0.1,1433", "MindMetriks_App", "mindmetriks"}, {f.servidor, f.BaseDatos, f.Usuario})
            Assert.False(f.Charttest.Enabled)
            Assert.False(f.ChartAlpha.Series("Sec").IsVisibleInLegend)
            Assert.Equal(100.0, f.ChartBeta.ChartAreas("ChartArea1").AxisY.Maximum)
            ' The study's name sorts first, so it is the project chosen at the start.
            Assert.Equal(Study.Name, f.ComboProyect.Text)
            Assert.Equal(Study.Video, f.ComboVideo.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingProject_FillsNameVideoAndGender()
        Using f = OpenStudy()
            ' The first three items are sorted with "All Participants" first (False sorts before
            ' True) and the rest by name, so the form's fill order does not matter. Lucia sorts
            ' before Mario.
            Assert.Equal({"All Participants", Study.Name & " Lucia", Study.Male},
                         {0, 1, 2}.Select(Function(i) f.ComboName.GetItemText(f.ComboName.Items(i))).OrderBy(Function(n) n <> "All Participants").ThenBy(Function(n) n))
            Assert.Equal(3, f.ComboName.Items.Count)
            Assert.Equal(Study.Video, f.ComboVideo.Text)
            Assert.Equal(3, f.ComboGen.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingParticipant_TurnsGenderAndAgeOff_AgeListsFollowTheirRules()
        Using f = OpenStudy()
            f.ComboAge1.SelectedItem = "30"
            ' Choosing 30 in the first age list copies it to the second and enables that list.
            Assert.Equal("30", f.ComboAge2.Text)
            Assert.True(f.ComboAge2.Enabled)
            f.ComboAge2.SelectedItem = "All"
            Assert.Equal("All", f.ComboAge1.Text)
            Assert.False(f.ComboAge2.Enabled)

            f.ComboAge1.SelectedItem = "30"
            ' Choosing one participant turns the gender and age filters off and resets both ages
            ' to All, though 30 was chosen just before.
            f.ComboName.SelectedIndex = f.ComboName.FindStringExact(Study.Male)
            Assert.False(f.ComboGen.Enabled)
            Assert.False(f.ComboAge1.Enabled)
            Assert.False(f.ComboAge2.Enabled)
            Assert.Equal({"All", "All"}, {f.ComboAge1.Text, f.ComboAge2.Text})
        End Using
    End Sub

    <Fact>
    Public Sub LoadData_FillsGridChartsLegendsAndPlayer_AndAgainReplacesThem()
        Using f = OpenStudy()
            ' Loading twice must still give 90 rows and points each time, so a second load
            ' replaces the data instead of appending to it.
            For Each click In {1, 2}
                f.Button1.PerformClick()
                Assert.Equal(90, f.DataGridView1.RowCount)
                For Each s In {f.Charttest.Series("Ate"), f.ChartAlpha.Series("Alpha2"), f.ChartThetaDelta.Series("Delta")}
                    Assert.Equal(90, s.Points.Count)
                Next
            Next
            ' The duration is the last second, 89, not the row count of 90.
            Assert.Equal(89.0, f.duration)
            ' At second 0 both participants read: Attention (20 + 60) / 2.
            Assert.Equal("Atte: 40", f.Charttest.Series("Ate").LegendText)
            ' Meditation at second 0 is the average of 100 - 20 and 100 - 60: (80 + 40) / 2 = 60.
            Assert.Equal("Med: 60", f.Charttest.Series("Med").LegendText)
            Assert.Equal("0..60", Window(f))
            Assert.True(f.ChartThetaDelta.Enabled)
            Assert.Equal(Study.Video, f.playervid.URL)
        End Using
    End Sub

    <Fact>
    Public Sub LoadData_SendsTheFiltersAsTheProcedureReadsThem()
        Using f = OpenStudy()
            Dim load = Function(gen As String, age1 As String, age2 As String) As String
                           f.ComboGen.SelectedItem = f.ComboGen.Items.Cast(Of Object).First(Function(i) f.ComboGen.GetItemText(i) = gen)
                           f.ComboAge1.SelectedItem = age1
                           f.ComboAge2.SelectedItem = age2
                           f.Button1.PerformClick()
                           ' Each load returns the row count and the Attention at second 5. There
                           ' the male reads 20 + 5 = 25 and the female 60 + 5 = 65.
                           Return f.DataGridView1.RowCount & " " & f.Charttest.Series("Ate").Points(5).YValues(0)
                       End Function
            Assert.Equal("90 25", load("Male", "All", "All"))
            Assert.Equal("40 65", load("Female", "All", "All"))
            ' A study of 60 seconds or less shows all of it.
            Assert.Equal("0..39", Window(f))
            ' Ages 35 to 45 keep only the 40-year-old female.
            Assert.Equal("40 65", load("Male and Female", "35", "45"))
            ' Ages 30 to All keep both participants: 90 rows, and (25 + 65) / 2 = 45 at second 5.
            Assert.Equal("90 45", load("Male and Female", "30", "All"))

            ' A chosen participant overrides the gender and age choices left over from the last
            ' load.
            f.ComboName.SelectedIndex = f.ComboName.FindStringExact(Study.Male)
            f.Button1.PerformClick()
            Assert.Equal("90 25", f.DataGridView1.RowCount & " " & f.Charttest.Series("Ate").Points(5).YValues(0))
        End Using
    End Sub

    <Fact>
    Public Sub Playback_MovesMarkerLegendsAndGrid_SlidesTheWindow_AndStopsAtTheLastSecond()
        Using f = OpenStudy()
            f.Button1.PerformClick()
            ' A seek centres a 60-second window where it fits. At 50 the window is 20..80. At 80
            ' it is clamped to end at the last second, 89. At 10 it is clamped to start at 0.
            For Each jump In {New With {.At = 50, .Window = "20..80"}, New With {.At = 80, .Window = "29..89"}, New With {.At = 10, .Window = "0..60"}}
                f.playervid.Ctlcontrols.currentPosition = jump.At
                Assert.Equal(jump.At, Marker(f))
                Assert.Equal(jump.At, f.DataGridView1.CurrentCell.RowIndex)
                Assert.Equal(jump.Window, Window(f))
            Next

            ' The player starts itself after Button1 sets its URL, so pumping lets the marker
            ' advance past 10.
            Pump(5000, Function() Marker(f) > 10)
            Dim second As Integer = Marker(f)
            Assert.True(second > 10, "Timer1 did not move the marker")
            ' Before second 40 both participants read, so Attention is (20 + s mod 10 + 60 + s mod
            ' 10) / 2 = 40 + s mod 10. The pump stops soon after 10.
            Assert.Equal("Atte: " & (40 + second Mod 10), f.Charttest.Series("Ate").LegendText)
            Assert.Equal(second, f.DataGridView1.CurrentCell.RowIndex)

            ' The WAV runs 120 seconds, so stopping near 89 must come from the form and not from
            ' the media ending.
            f.playervid.Ctlcontrols.currentPosition = 88
            Pump(5000, Function() f.currentStateLabel.Text = "Stopped")
            Assert.Equal("Stopped", f.currentStateLabel.Text)

            f.playervid.Ctlcontrols.play()
            Pump(1000, Function() f.currentStateLabel.Text = "Playing")
            ' No pump follows. Seeking past the last second must stop playback inside the
            ' PositionChange event that this assignment raises.
            f.playervid.Ctlcontrols.currentPosition = 95
            Assert.Equal("Stopped", f.currentStateLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClickOnTopChart_SeeksVideoAndMovesMarkerAndLegends()
        Using f = OpenStudy()
            f.Button1.PerformClick()
            ' A press halfway across the chart, with the window at 0..60, lands near second 30.
            ' Plot margins are why any second from 20 to 40 is accepted.
            Raise(f.Charttest, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, f.Charttest.Width \ 2, f.Charttest.Height \ 2, 0))
            Dim second As Integer = f.playervid.Ctlcontrols.currentPosition
            Assert.InRange(second, 20, 40)
            Assert.Equal(second, Marker(f))
            Assert.Equal("Atte: " & (40 + second Mod 10), f.Charttest.Series("Ate").LegendText)
            Assert.Equal(second, f.DataGridView1.CurrentCell.RowIndex)
        End Using
    End Sub

    <Fact>
    Public Sub ClickOnGridRow_SeeksVideoToThatSecond()
        Using f = OpenStudy()
            f.Button1.PerformClick()
            ' Row index equals the second, so selecting row 42 and raising its cell click must
            ' seek to 42.
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows(42).Cells(3)
            Raise(f.DataGridView1, "OnCellClick", New DataGridViewCellEventArgs(3, 42))
            Assert.Equal(42.0, f.playervid.Ctlcontrols.currentPosition)
            Assert.Equal(42.0, Marker(f))
        End Using
    End Sub
End Class

''' <summary>
''' Edits the VIDEO_SEGMENTS rows, which are loaded into the dataset when the form opens. The user
''' fills start and end seconds from the preview player's current position, and can copy the
''' segment's video path from Form1's file box. Those edits only reach the database when Save runs
''' UpdateAll. The form can also be dragged by its body: MouseDown records the grab offset in a and
''' b, which MouseMove then uses.
''' </summary>
Public Class Segments

    Private newPoint As New Point
    ''' <summary>
    ''' a and b hold the cursor's offset from the form's top-left corner in screen pixels, taken at
    ''' MouseDown.
    ''' </summary>
    Private a, b As Integer

    Private Sub VIDEO_SEGMENTSBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VIDEO_SEGMENTSBindingNavigatorSaveItem.Click
        ' ValidateChildren and EndEdit push every textbox's pending edit into the row, the values
        ' that Set and 'Use current video' wrote too; without them UpdateAll misses them.
        Me.ValidateChildren()
        Me.VIDEO_SEGMENTSBindingSource.EndEdit()
        Me.TableAdapterManager.UpdateAll(Me.DordaTroDataSet)

    End Sub

    Private Sub Segments_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.VIDEO_SEGMENTSTableAdapter.Fill(Me.DordaTroDataSet.VIDEO_SEGMENTS)
        PlayerPrev.Ctlcontrols.stop()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Me.Close()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Video_segmentTextBox.Text = Form1.VideoFileTxt.Text
    End Sub

    Private Sub Segments_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' For example, with the cursor at screen X 500 and the form at X 400, a is 100. Moving the
        ' cursor to 650 then places the form at 550.
        a = System.Windows.Forms.Control.MousePosition.X - Me.Location.X
        b = System.Windows.Forms.Control.MousePosition.Y - Me.Location.Y
    End Sub

    Private Sub Segments_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If (e.Button = Windows.Forms.MouseButtons.Left) Then

            newPoint = System.Windows.Forms.Control.MousePosition
            newPoint.X -= a
            newPoint.Y -= b
            Me.Location = newPoint
        End If
    End Sub

    Private Sub Video_segmentTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Video_segmentTextBox.TextChanged

    End Sub

    Private Sub btnSetIni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetIni.Click
        ' Math.Floor keeps only whole seconds, so a position of 12.7 is written as "12".
        Ini_secTextBox.Text = Math.Floor(PlayerPrev.Ctlcontrols.currentPosition)
    End Sub

    Private Sub btnSetFin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetFin.Click
        Fin_secTextBox.Text = Math.Floor(PlayerPrev.Ctlcontrols.currentPosition)
    End Sub

End Class

''' <summary>The Segments and projects forms, which list and save through the typed datasets.</summary>
Public Class DataTests

    <Fact>
    Public Sub SegmentsAddEditAndDeleteAreSaved()
        Prepare()
        Dim video As String = NewVideo(2)
        Dim form As Form1 = StartForm1(video)
        form.BtnMarks.PerformClick()
        Dim marks As Segments = Forms.Segments
        Assert.Equal(video, marks.PlayerPrev.URL)
        Dim name As String = "s" & Guid.NewGuid.ToString("N").Substring(0, 12)
        marks.BindingNavigatorAddNewItem.PerformClick()
        marks.Name_segmentTextBox.Text = name
        ' At 3.7 seconds btnSetIni stores "3", the whole seconds without rounding up.
        marks.PlayerPrev.Ctlcontrols.currentPosition = 3.7
        marks.btnSetIni.PerformClick()
        Assert.Equal("3", marks.Ini_secTextBox.Text)
        marks.Fin_secTextBox.Text = "7"
        marks.Button2.PerformClick()
        ' Saving writes the new segment, whose video_segment must match Form1's file box.
        marks.VIDEO_SEGMENTSBindingNavigatorSaveItem.PerformClick()
        Assert.Equal(form.VideoFileTxt.Text, Scalar("select video_segment from dbo.VIDEO_SEGMENTS where name_segment = @p0 and ini_sec = 3 and fin_sec = 7", name))
        marks.Fin_secTextBox.Text = "9"
        ' Editing the bound box and saving again updates the same row.
        marks.VIDEO_SEGMENTSBindingNavigatorSaveItem.PerformClick()
        Assert.Equal(9, Scalar("select fin_sec from dbo.VIDEO_SEGMENTS where name_segment = @p0", name))
        marks.BindingNavigatorDeleteItem.PerformClick()
        ' Delete then save removes the row, leaving a count of 0.
        marks.VIDEO_SEGMENTSBindingNavigatorSaveItem.PerformClick()
        Assert.Equal(0, Scalar("select count(*) from dbo.VIDEO_SEGMENTS where name_segment = @p0", name))
    End Sub

    <Fact>
    Public Sub ProjectsListsSessionsAndSavesEdits()
        Prepare()
        Dim company As String = "c" & Guid.NewGuid.ToString("N").Substring(0, 12)
        ' The project row is inserted directly; @@IDENTITY in the same batch returns its id for
        ' the lookup below.
        Dim id As Integer = Scalar("insert into video_metriks (video, company, fec_ini, fec_fin) values ('v', @p0, '2020-01-01', '2020-01-01'); select @@IDENTITY", company)
        Dim form As Form1 = Forms.Form1
        form.Show()
        ' Button1 opens the projects form, reached here through Forms.projects.
        form.Button1.PerformClick()
        Dim list As projects = Forms.projects
        ' Find returns the row index for that Id, and setting Position shows that row in the bound
        ' boxes.
        list.VIDEO_METRIKSBindingSource.Position = list.VIDEO_METRIKSBindingSource.Find("Id", id)
        Assert.Equal(company, list.CompanyTextBox.Text)
        list.ReferenceTextBox.Text = company
        ' Saving writes ReferenceTextBox back to the row's reference column.
        list.VIDEO_METRIKSBindingNavigatorSaveItem.PerformClick()
        Assert.Equal(company, Scalar("select reference from video_metriks where id = @p0", id))
    End Sub

End Class

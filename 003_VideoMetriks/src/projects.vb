Public Class projects

    Private Sub VIDEO_METRIKSBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VIDEO_METRIKSBindingNavigatorSaveItem.Click
        ' ValidateChildren then EndEdit commit every field's pending edit, else UpdateAll misses it.
        Me.ValidateChildren()
        Me.VIDEO_METRIKSBindingSource.EndEdit()
        Me.TableAdapterManager.UpdateAll(Me.DordaTroDataSet1)

    End Sub

    Private Sub projects_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ClearBeforeFill empties the table first.
        Me.VIDEO_METRIKSTableAdapter.Fill(Me.DordaTroDataSet1.VIDEO_METRIKS)

    End Sub
End Class

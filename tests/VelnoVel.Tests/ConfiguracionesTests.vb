Imports VelnoVel

Public Class ConfiguracionesTests

    <Fact>
    Public Sub SavedValueIsReadBack()
        ' A fresh key, so no earlier value can answer.
        Dim key As String = "Test" & Guid.NewGuid().ToString("N")
        Dim cfg As New clsConfiguraciones
        cfg.ConfigType = Convert.ToInt32(Config.User)

        ' The second SetValue replaces the first, and GetValue turns the stored "True" into a
        ' Boolean.
        cfg.SetValue(key, "False")
        cfg.SetValue(key, "True")

        Assert.Equal(True, cfg.GetValue(key, GetType(Boolean)))
    End Sub

End Class

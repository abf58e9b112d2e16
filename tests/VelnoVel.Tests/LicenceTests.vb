Imports VelnoVel

' Needs the licence stand-in (stubs/LicenceService) listening at the URL in VelnoVel's settings.
Public Class LicenceTests

    <Fact>
    Public Sub StandInRefusesEveryLicenceCall()
        Dim client As New Licence.Licence
        ' The machine hash from FingerPrintHelper goes as the second argument of every call.
        Dim hash As String = FingerPrintHelper.Value()

        ' Validate, register, liberate and trial all come back with Valid False; the trial result
        ' also carries the refusal message.
        Assert.False(client.LicenceValidator("hash", hash).Valid)
        Assert.False(client.LicenceRegister("key", hash).Valid)
        Assert.False(client.LiberateLicence("hash", hash).Valid)
        Dim trial As Licence.FingerPrint = client.GetTtrialLicence("Ana", "Ruiz", "555", "ana@example.com", hash)
        Assert.False(trial.Valid)
        Assert.Equal("This licence is not valid.", trial.Message)
    End Sub

End Class

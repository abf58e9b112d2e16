Public Class WebCam

    Public filters As New DirectX.Capture.Filters
    Public Shadows capture As DirectX.Capture.Capture

    Private Sub WebCam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For i As Integer = 0 To filters.VideoInputDevices.Count - 1
            cboDevices.Items.Add(filters.VideoInputDevices(i).Name)
        Next
        For i As Integer = 0 To filters.AudioInputDevices.Count - 1
            cboAudioInput.Items.Add(filters.AudioInputDevices(i).Name)
        Next
        cboDevices.SelectedIndex = 0
        cboAudioInput.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' A capture is made for the chosen devices each time the choice changes, so Form1's
    ''' startCapturing finds one ready as soon as this form is shown.
    ''' </summary>
    Private Sub Devices_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDevices.SelectedIndexChanged, cboAudioInput.SelectedIndexChanged
        If cboDevices.SelectedIndex >= 0 AndAlso cboAudioInput.SelectedIndex >= 0 Then
            capture = New DirectX.Capture.Capture(filters.VideoInputDevices(cboDevices.SelectedIndex), filters.AudioInputDevices(cboAudioInput.SelectedIndex))
        End If
    End Sub

End Class

' Stand-in for DirectX.Capture (a DirectShow webcam capture library), which cannot be had here:
' there is no DirectShow and no camera. Filters lists one stand-in camera, one stand-in microphone
' and one compressor of each kind; a Capture creates the file named in Filename when it starts and
' closes it when it stops. The stand-in camera gives no frames, so the file stays empty.

Public Class Capture

    Public Property Filename As String
    Public Property VideoCompressor As Filter
    Public Property AudioCompressor As Filter
    Public ReadOnly Property Cued As Boolean
    Public ReadOnly Property Capturing As Boolean

    Private file As FileStream

    Public Sub New(ByVal videoDevice As Filter, ByVal audioDevice As Filter)
    End Sub

    ''' <summary>Readies the capture, so that Start begins at once.</summary>
    Public Sub Cue()
        _Cued = True
    End Sub

    ''' <summary>Starts capturing into Filename.</summary>
    Public Sub Start()
        If Not Cued Then Cue()
        file = New FileStream(Filename, FileMode.Create)
        _Cued = False
        _Capturing = True
    End Sub

    Public Sub [Stop]()
        If file IsNot Nothing Then file.Dispose()
        file = Nothing
        _Cued = False
        _Capturing = False
    End Sub

End Class

''' <summary>The capture devices and compressors of the machine.</summary>
Public Class Filters
    Public ReadOnly VideoInputDevices As New FilterCollection("Stand-in camera")
    Public ReadOnly AudioInputDevices As New FilterCollection("Stand-in microphone")
    Public ReadOnly VideoCompressors As New FilterCollection("Stand-in video compressor")
    Public ReadOnly AudioCompressors As New FilterCollection("Stand-in audio compressor")
End Class

Public Class FilterCollection
    Inherits ObjectModel.ReadOnlyCollection(Of Filter)

    Public Sub New(ByVal ParamArray names() As String)
        MyBase.New(Array.ConvertAll(names, Function(name) New Filter(name)))
    End Sub
End Class

Public Class Filter
    Public ReadOnly Name As String

    Public Sub New(ByVal name As String)
        Me.Name = name
    End Sub
End Class

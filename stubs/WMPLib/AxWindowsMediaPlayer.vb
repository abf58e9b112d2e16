' Stand-in for the Windows Media Player ActiveX control (AxWMPLib.AxWindowsMediaPlayer). The real
' control is a COM ActiveX object, and there is no COM here. This one decodes nothing: it plays on
' a clock, raises PlayStateChange and PositionChange with the player's state numbers (1 stopped,
' 2 paused, 3 playing, 8 media ended, 9 transitioning, 10 ready) and draws the file name and the
' position in its client area. A click plays or pauses, as the real control's own buttons do, unless
' uiMode is "none" or Ctlenabled is False.

Namespace AxWMPLib

    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer

        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Class _WMPOCXEvents_PositionChangeEvent
        Public oldPosition As Double
        Public newPosition As Double

        Public Sub New(ByVal oldPosition As Double, ByVal newPosition As Double)
            Me.oldPosition = oldPosition
            Me.newPosition = newPosition
        End Sub
    End Class

    Public Delegate Sub _WMPOCXEvents_PlayStateChangeEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)
    Public Delegate Sub _WMPOCXEvents_PositionChangeEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_PositionChangeEvent)

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize, WMPLib.IWMPControls, WMPLib.IWMPSettings

        Public Event PlayStateChange As _WMPOCXEvents_PlayStateChangeEventHandler
        Public Event PositionChange As _WMPOCXEvents_PositionChangeEventHandler

        Private WithEvents clock As New Timer With {.Interval = 200, .Enabled = True}
        Private ReadOnly watch As New Diagnostics.Stopwatch
        Private playlist As WMPLib.Playlist
        Private index As Integer
        Private state As Integer
        Private startPosition As Double
        Private autoStart As Boolean
        Private _volume As Integer = 50
        Private _fullScreen As Boolean

        Public Property OcxState As AxHost.State
        Public Property Ctlenabled As Boolean = True
        Public Property uiMode As String = "full"
        ''' <summary>
        ''' Setting mute changes nothing else in this stub, since nothing is heard. In the real
        ''' control it silences the sound.
        ''' </summary>
        Private Property mute As Boolean Implements WMPLib.IWMPSettings.mute

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
            BackColor = Color.Black
            ForeColor = Color.White
        End Sub

        ''' <summary>
        ''' BeginInit and EndInit do nothing in this stub. The real control inherits them from
        ''' AxHost, which uses them to bracket initialization of the ActiveX control.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property Ctlcontrols As WMPLib.IWMPControls
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property settings As WMPLib.IWMPSettings
            Get
                Return Me
            End Get
        End Property

        Public Function newMedia(ByVal bstrURL As String) As WMPLib.IWMPMedia
            Return New WMPLib.Media(bstrURL)
        End Function

        Public Function newPlaylist(ByVal bstrName As String, ByVal bstrURL As String) As WMPLib.IWMPPlaylist
            ' Both arguments are ignored here and the playlist always starts empty. The real
            ' newPlaylist names the playlist after bstrName and loads the playlist file at bstrURL
            ' when one is given.
            Return New WMPLib.Playlist
        End Function

        ''' <summary>Setting it loads the file as a one-item playlist and starts it soon after.</summary>
        Public Property URL As String
            Get
                Return If(currentMedia Is Nothing, "", CType(currentMedia, WMPLib.Media).sourceURL)
            End Get
            Set(ByVal value As String)
                Dim list As WMPLib.IWMPPlaylist = newPlaylist("", "")
                list.appendItem(newMedia(value))
                currentPlaylist = list
            End Set
        End Property

        ''' <summary>Setting it loads its first item and starts it soon after.</summary>
        Public Property currentPlaylist As WMPLib.IWMPPlaylist
            Get
                Return playlist
            End Get
            Set(ByVal value As WMPLib.IWMPPlaylist)
                playlist = value
                Load(0)
            End Set
        End Property

        Public ReadOnly Property currentMedia As WMPLib.IWMPMedia
            Get
                If playlist Is Nothing OrElse index >= playlist.Items.Count Then Return Nothing
                Return playlist.Items(index)
            End Get
        End Property

        Public Property fullScreen As Boolean
            Get
                Return _fullScreen
            End Get
            Set(ByVal value As Boolean)
                ' Here full screen only maximizes or restores the containing form. The real
                ' control switches its own video display to full screen and leaves the form's
                ' window state alone.
                If value = _fullScreen Then Return
                _fullScreen = value
                Dim f As Form = FindForm()
                If f IsNot Nothing Then f.WindowState = If(value, FormWindowState.Maximized, FormWindowState.Normal)
            End Set
        End Property

        Private Property volume As Integer Implements WMPLib.IWMPSettings.volume
            Get
                Return _volume
            End Get
            Set(ByVal value As Integer)
                _volume = Math.Max(0, Math.Min(100, value))
            End Set
        End Property

        Private Property currentPosition As Double Implements WMPLib.IWMPControls.currentPosition
            Get
                Return startPosition + watch.Elapsed.TotalSeconds
            End Get
            Set(ByVal value As Double)
                Dim old As Double = currentPosition
                startPosition = value
                If watch.IsRunning Then watch.Restart() Else watch.Reset()
                Invalidate()
                RaiseEvent PositionChange(Me, New _WMPOCXEvents_PositionChangeEvent(old, value))
            End Set
        End Property

        Private Sub play() Implements WMPLib.IWMPControls.play
            autoStart = False
            If currentMedia Is Nothing Then Return
            watch.Start()
            SetState(3)
        End Sub

        Private Sub pause() Implements WMPLib.IWMPControls.pause
            If state <> 3 Then Return
            watch.Stop()
            SetState(2)
        End Sub

        ''' <summary>Stops and rewinds; raises Stopped only when playing or paused, and cancels a pending start.</summary>
        Private Sub [stop]() Implements WMPLib.IWMPControls.stop
            autoStart = False
            Rewind()
            If state = 3 OrElse state = 2 Then SetState(1)
        End Sub

        Private Sub [next]() Implements WMPLib.IWMPControls.next
            If playlist Is Nothing OrElse index + 1 >= playlist.Items.Count Then Return
            Load(index + 1)
            play()
        End Sub

        Private Sub Load(ByVal i As Integer)
            index = i
            Rewind()
            SetState(9)
            SetState(10)
            autoStart = True
        End Sub

        Private Sub Rewind()
            watch.Reset()
            startPosition = 0
            Invalidate()
        End Sub

        Private Sub SetState(ByVal newState As Integer)
            If newState = state Then Return
            state = newState
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(newState))
        End Sub

        Private Sub clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles clock.Tick
            If autoStart Then play()
            If state <> 3 Then Return
            Dim length As Double = currentMedia.duration
            If length > 0 AndAlso currentPosition >= length Then
                Rewind()
                SetState(8)
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            If uiMode = "none" OrElse Not Ctlenabled Then Return
            If state = 3 Then pause() Else play()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim name As String = URL.Substring(URL.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
            Dim length As Double = If(currentMedia Is Nothing, 0, currentMedia.duration)
            Dim text As String = name & vbCrLf & TimeSpan.FromSeconds(Math.Floor(currentPosition)).ToString() & _
                If(length > 0, " / " & TimeSpan.FromSeconds(Math.Floor(length)).ToString(), "")
            Using b As New SolidBrush(ForeColor)
                e.Graphics.DrawString(text, Font, b, 4, 4)
            End Using
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then clock.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace

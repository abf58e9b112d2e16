Imports System.Reflection
Public Class DebugTests
    <Fact>
    Public Sub Dbg()
        Prepare()
        Dim form As Form1 = StartForm1(NewVideo(2))
        form.ReferenceTxt.Text = ""
        Dim closer As New Timer With {.Interval = 300}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms
                                        Console.WriteLine("form " & f.GetType.FullName & " modal " & f.Modal)
                                        For Each field As FieldInfo In f.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                                            Console.WriteLine("  " & field.Name & " " & field.FieldType.Name)
                                        Next
                                    Next
                                    Application.OpenForms(Application.OpenForms.Count - 1).Close()
                                End Sub
        closer.Start()
        form.BtnPlay.PerformClick()
        closer.Dispose()
    End Sub
    <Fact>
    Public Sub Dbg2()
        Prepare()
        Dim form As Form1 = StartForm1(NewVideo(10))
        form.BtnPlay.PerformClick()
        Assert.True(WaitFor(Function() form.LabelCont.Text = "10"))
        form.cont = 0
        Assert.True(WaitFor(Function() public_vars.LastId IsNot Nothing))
        Dim player = Forms.FormPlayer.Playervid
        AddHandler player.PlayStateChange, Sub(s, e) Console.WriteLine("event " & e.newState & " label " & form.currentStateLabel.Text)
        player.Ctlcontrols.pause()
        Console.WriteLine("label " & form.currentStateLabel.Text & " estate " & public_vars.estate_video & " same " & (form Is VideoMetriks.My.MyProject.Forms.Form1))
    End Sub
End Class

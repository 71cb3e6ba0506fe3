Public Class FilterAndPlayTests

    <Fact>
    Public Sub BuildsAFilterFromTheCatalogue()
        NewFolder()
        Dim fx As clsFFMPeg = Wire()
        Dim sFilters As String = ""
        Dim fFilter As Form = Nothing
        Assert.Equal("-vf eq=brightness=0:contrast=2", Answer(Function() fx.GetFilterValue(False, True, True, "", "eq=contrast=2", "x"),
            Dialog("Filter Definition for x", Sub(f)
                                                  fFilter = f
                                                  sFilters = String.Join(",", Ctl(Of ListBox)(f, "lbFilters").Items.Cast(Of String))
                                                  Push(f, "bbnDefine")
                                                  ' The user clicks the box, which enables Use.
                                                  Dim tb As TextBox = f.Controls.OfType(Of TextBox).First(Function(x) x.Text = "2")
                                                  GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tb, {EventArgs.Empty})
                                                  Push(f, "bbnSave")
                                              End Sub),
            Reply("Definition of eq", "OK")))
        ' The catalogue's "null" has no colon, so it is not listed, and eq keeps its own parameters.
        Assert.Equal("eq,hflip", sFilters)
        ' Left to the finalizer, the dialog that owned the Help box crashes Mono at exit.
        Assert.True(fFilter.IsDisposed)
        ' A filter with no parameters comes back as its bare name, and the dialog opens on it.
        Dim sOpened As String = ""
        Assert.Equal("-vf hflip", Answer(Function() fx.GetFilterValue(False, True, False, "V", "hflip", "x"),
            Dialog("Filter Definition", Sub(f)
                                            Dim lb As ListBox = Ctl(Of ListBox)(f, "lbFilters")
                                            sOpened = lb.SelectedItem
                                            lb.SelectedItem = "eq"
                                            lb.SelectedItem = "hflip"
                                            Push(f, "bbnSave")
                                        End Sub)))
        Assert.Equal("hflip", sOpened)
        Assert.Equal("", Answer(Function() fx.GetFilterValue(False, True, True, "", "", "x"), Reply("Filter Definition", "bbnCancel")))
    End Sub

    <Fact>
    Public Sub RunsACommandAndReportsOneThatFails()
        NewFolder()
        Dim cPlay As New Play.clsPlay(New Parser.ClsParser(New UserStrings.clsUserStrings()))
        Assert.True(cPlay.CreateOutputStreamData(False, "ffmpeg -y -f lavfi -i testsrc=duration=1 -s $Size$ ok.avi"))
        Assert.True(File.Exists("ok.avi"))
        Assert.False(Answer(Function() cPlay.CreateOutputStreamData(True, "ffmpeg -i missing.mp4 out.avi"), Reply("Test Result", "OK")))
        Assert.False(File.Exists("out.avi"))
        Assert.False(Answer(Function() cPlay.CreateOutputStreamData(True, "nosuchprogram -i x"), Reply("Test Result", "OK")))
    End Sub

End Class

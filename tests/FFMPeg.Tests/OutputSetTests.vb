''' <summary>
''' Checks clsFFMPeg's set list, lookups, deletion and command building against TestUi's data files,
''' and queries clsUserStrings directly. Sets are numbered from 1 in file order, and 0 stands for a
''' name not found.
''' </summary>
Public Class OutputSetTests

    <Fact>
    Public Sub LoadsReadsAndSavesTheOutputSets()
        NewFolder()
        Dim fx As clsFFMPeg = Wire()
        Assert.Equal(3, fx.StreamCount)
        ' Functions come once each in file order; GetScriptItems(0) lists every set as "Type
        ' Name", and n lists the sets of the nth function.
        Assert.Equal("Play,Process,Output", fx.GetScriptTypes())
        Assert.Equal("FFPlay Preview,FFMpeg Convert,FFMpeg Stream", fx.GetScriptItems(0))
        Assert.Equal("FFMpeg Convert", fx.GetScriptItems(2))
        Assert.Equal("FFMpeg Stream", fx.GetScriptItems(3))
        Assert.Equal(0, fx.GetStreamIndexbyName("Nope"))
        fx.ActiveStream = fx.GetStreamIndexbyName("Convert")
        fx.IdentifierID = "in1"
        Assert.Equal("in1", fx.IdentifierID)

        fx.SaveStreamData()
        ' Saving leaves the sets in memory as they were.
        Assert.Equal("ffmpeg -y -i ""$FILE$""" & vbCrLf & "-s $Size$ out.mp4", fx.StreamCommand)
        fx = Wire()
        Dim sFields As New List(Of String)
        For n As Integer = 1 To fx.StreamCount
            fx.ActiveStream = n
            sFields.Add(String.Join("|", fx.StreamName, fx.StreamFunction, fx.StreamType, fx.StreamCommand, fx.StreamLocation, fx.StreamOutputCommand, fx.AnalysisData, fx.StreamDesc) & "|")
        Next
        ' Every set gives its eight fields and a closing "|", joined with "~", so the reload must
        ' match the file text with its \\\ escape read as CRLF.
        Assert.Equal(sConfigSets.Replace("\\\", vbCrLf), String.Join("~", sFields))
    End Sub

    <Fact>
    Public Sub DeletesASetOnlyWhenTheUserAnswersYes()
        NewFolder()
        Dim fx As clsFFMPeg = Wire()
        Assert.False(Answer(Function() fx.DoDeleteOutputSet("Convert"), Reply("User Message", "No")))
        Assert.Equal(2, fx.GetStreamIndexbyName("Convert"))
        Assert.True(Answer(Function() fx.DoDeleteOutputSet("Convert"), Reply("User Message", "Yes")))
        Assert.Equal("FFPlay Preview,FFMpeg Stream", fx.GetScriptItems(0))
        ' Called outside Answer, so an unknown name returns False without a dialog.
        Assert.False(fx.DoDeleteOutputSet("Nope"))
    End Sub

    <Fact>
    Public Sub GivesTheCommandOfAnInputsSetWithProsignsReplaced()
        NewFolder()
        WriteData("configsets.txt", "Convert|Process|FFMpeg|ffmpeg -i ""$FILE$"" $ffmpegvfilter:Small$ -s $Size$ $Other$ $Title$")
        Dim fx As clsFFMPeg = Wire()
        Dim cf As New Parser.ClsParser.Input With {.SSHInput = "Convert"}
        ' The typed prosign and the bare Size and Title are replaced; $Other$ has no user string
        ' and $FILE$ is no user string, so both stay.
        Assert.Equal("ffmpeg -i ""$FILE$"" -vf scale=320:-1 -s 640x360 $Other$ My Holiday", fx.GetFFMPegData(cf, ""))
        cf.SSHInput = "Nope"
        Assert.Equal("", fx.GetFFMPegData(cf, ""))
        cf.SSHInput = "None"
        Assert.Equal("", fx.GetFFMPegData(cf, ""))
    End Sub

    <Fact>
    Public Sub LooksUpCommandAndUserStrings()
        NewFolder()
        Dim u As New UserStrings.clsUserStrings()
        Assert.Equal("Matroska,MP4", u.GetCommandStringItemsByType("ffmpegformat"))
        Assert.Equal("-f mp4", u.GetCommandStringByName("ffmpegformat", "MP4"))
        Assert.Equal("FFMpeg,FFPlay", u.GetSystemCommandByName("ScriptTypes"))
        Assert.Equal("System Preset,TEXT Title,USER Size,ffmpegvfilter Small", u.GetUserStringItems())
        Assert.Equal("Small", u.GetUserStringItemsbyType("ffmpegvfilter"))
        Assert.Equal("640x360", u.GetUserStringByName("USER", "Size"))
        ' Type and name must both match: Size exists only as a USER string.
        Assert.Equal("", u.GetUserStringByName("TEXT", "Size"))
        Assert.Equal("", u.GetCommandStringItemsByType("ffmpegafilter"))
        ' GetSystemCommandByName looks only at System items, so the format MP4 is not found.
        Assert.Equal("", u.GetSystemCommandByName("MP4"))
    End Sub

End Class

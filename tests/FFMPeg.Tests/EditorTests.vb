''' <summary>
''' Drives the output-set editor through the TestUi helpers. Each test makes a fresh folder of the
''' standard data files, wires clsFFMPeg as the example does, and runs DoAddOutputSet or
''' DoEditOutputSet under Answer, whose timer answers each dialog by title in the order the steps
''' are listed. A step runs on the editor's own form, so a button pressed there can open further
''' dialogs, which the later steps answer. Tests that check what was stored call SaveStreamData and
''' then Wire again, so the sets are read back from configsets.txt.
''' </summary>
Public Class EditorTests

    <Fact>
    Public Sub AddsANewSetOfAPickedType()
        ' With both files left out the editor starts with no sets and no analysis sets; the test
        ' checks only that the analysis group is not shown.
        NewFolder("configsets.txt", "analysissets.txt")
        Dim fx As clsFFMPeg = Wire()
        Dim bAnalysis As Boolean = True
        Dim bSaveAs As Boolean = False
        ' The steps come in this order: the type list (the System ScriptTypes string,
        ' FFMpeg,FFPlay), the name prompt, then the editor, whose title ends with the new name.
        Dim sResult As String = Answer(Function() fx.DoAddOutputSet("FFMpeg", "Process"),
            Pick("Select Script Type", "FFPlay"),
            Enter("New FFPlay Item", "Clip"),
            Dialog("Edit FFPlay Item-Clip", Sub(f)
                                                bAnalysis = Ctl(Of GroupBox)(f, "gbAnalysis").Visible
                                                ' Once saved, the new set can be saved under another name.
                                                Push(f, "bbnSave")
                                                Ctl(Of TextBox)(f, "edtDesc").Text = "Short"
                                                bSaveAs = Ctl(Of Button)(f, "bbnSaveAs").Enabled
                                                SaveAndClose(f)
                                            End Sub))
        Assert.Equal("Update", sResult)
        Assert.False(bAnalysis)
        Assert.True(bSaveAs)
        fx.SaveStreamData()
        fx = Wire()
        fx.ActiveStream = fx.GetStreamIndexbyName("Clip")
        ' The command is the System FFPlayDefaultCmd string of sCommandStrings, and the function
        ' is the "Process" passed to DoAddOutputSet.
        Assert.Equal("Clip|Process|FFPlay|ffplay ""$FILE$""", String.Join("|", fx.StreamName, fx.StreamFunction, fx.StreamType, fx.StreamCommand))
    End Sub

    <Fact>
    Public Sub EditsSavesAndRenamesASet()
        NewFolder()
        Dim fx As clsFFMPeg = Wire()
        Dim sShown As String = ""
        Dim sSaved As String = ""
        Dim sResult As String = Edit(fx, "Convert",
            Dialog("Edit FFMpeg Item-Convert", Sub(f)
                                                   Dim cb As ComboBox = Ctl(Of ComboBox)(f, "cbAnalysisType")
                                                   ' The shown command has its \\\ escape as CRLF;
                                                   ' lbOutput selects the set's sixth field (Stream);
                                                   ' the analysis box shows Loudness and lists None
                                                   ' followed by the names in analysissets.txt.
                                                   sShown = String.Join("|", Ctl(Of RichTextBox)(f, "txtScript").Text, Ctl(Of TextBox)(f, "edtDesc").Text,
                                                       Ctl(Of ListBox)(f, "lbFunctions").SelectedItem, String.Join(",", Ctl(Of ListBox)(f, "lbOutput").SelectedItems.Cast(Of String)),
                                                       cb.Text, String.Join(",", cb.Items.Cast(Of String)))
                                                   Ctl(Of TextBox)(f, "edtDesc").Text = "Saved"
                                                   Push(f, "bbnSave")
                                                   ' Save updates the set held by fx at once, so
                                                   ' StreamDesc reads "Saved" while the editor is still
                                                   ' open.
                                                   sSaved = fx.StreamDesc
                                                   Ctl(Of TextBox)(f, "edtDesc").Text = "Kept open"
                                                   ' This Cancel follows an unsaved change and meets
                                                   ' the User Message answered No; Save As then takes
                                                   ' its name from Script Rename.
                                                   Push(f, "bbnCancel")
                                                   Push(f, "bbnSaveAs")
                                                   Push(f, "bbnCancel")
                                               End Sub),
            Reply("User Message", "No"),
            Enter("Script Rename", "Renamed"))
        Assert.Equal("ffmpeg -y -i ""$FILE$""" & vbCrLf & "-s $Size$ out.mp4|Converts|Process|Stream|Loudness|None,Loudness,Scenes", sShown)
        Assert.Equal("Saved", sSaved)
        Assert.Equal("Update", sResult)
        ' GetStreamIndexbyName gives 0 for an unknown name, so Convert no longer exists: Save As
        ' renamed the set rather than adding a copy.
        Assert.Equal(0, fx.GetStreamIndexbyName("Convert"))
        fx.ActiveStream = fx.GetStreamIndexbyName("Renamed")
        ' The renamed set carries the description typed after the last Save.
        Assert.Equal("Kept open", fx.StreamDesc)
    End Sub

    <Fact>
    Public Sub SavesAMultiLineCommandWithSingleLineBreaks()
        NewFolder()
        Dim fx As clsFFMPeg = Wire()
        Edit(fx, "Convert", Dialog("Edit", Sub(f)
                                               ' The editor's line break is a bare LF, yet the
                                               ' command reads back with CRLF after the save and
                                               ' reload.
                                               Ctl(Of RichTextBox)(f, "txtScript").Text &= vbLf & "-t 5"
                                               SaveAndClose(f)
                                           End Sub))
        fx.SaveStreamData()
        fx = Wire()
        ' Sets are numbered from 1 in file order, so Convert is 2.
        fx.ActiveStream = 2
        Assert.Equal("ffmpeg -y -i ""$FILE$""" & vbCrLf & "-s $Size$ out.mp4" & vbCrLf & "-t 5", fx.StreamCommand)
    End Sub

    <Fact>
    Public Sub MovesBetweenSetsAndWrapsAtBothEnds()
        NewFolder()
        Dim fx As clsFFMPeg = Wire()
        Dim sSeen As New List(Of String)
        Edit(fx, "Convert", Dialog("Edit", Sub(f)
                                               ' Starting from Convert, the second of three: Last
                                               ' goes to Stream, Next wraps to Preview, Previous
                                               ' wraps back to Stream, First goes to Preview and
                                               ' Next to Convert.
                                               For Each sButton As String In {"bbnLast", "bbnNext", "bbnPrevious", "bbnFirst", "bbnNext"}
                                                   Push(f, sButton)
                                                   sSeen.Add(f.Text)
                                               Next
                                               Push(f, "bbnCancel")
                                           End Sub))
        Assert.Equal({"Edit FFMpeg Item-Stream", "Edit FFPlay Item-Preview", "Edit FFMpeg Item-Stream", "Edit FFPlay Item-Preview", "Edit FFMpeg Item-Convert"}, sSeen)
    End Sub

    <Fact>
    Public Sub InsertsEachKindOfPieceOrReportsNone()
        NewFolder()
        Dim fx As clsFFMPeg = Wire()
        Dim sScript As String = ""
        Edit(fx, "Stream",
            Dialog("Edit", Sub(f)
                               ' Picks by type: Prosign FILE, Format MP4, a second Format
                               ' cancelled and then reported, Audio Filter reported as empty
                               ' (there are no ffmpegafilter strings), Video Filter Small, Codec
                               ' mpeg4, User ffmpegvfilter Small, and Other Bitrate with 2M typed.
                               For Each sType As String In {"Prosign", "Format", "Format", "Audio Filter", "Video Filter", "Codec", "User", "Other"}
                                   Insert(f, sType)
                               Next
                               sScript = Ctl(Of RichTextBox)(f, "txtScript").Text
                               SaveAndClose(f)
                           End Sub),
            Pick("Select Value", "FILE"),
            Pick("Select Value", "MP4"),
            Reply("Select Value", "bbnCancel"), Reply("User Message", "OK"),
            Reply("User Message", "OK"),
            Pick("Select Value", "Small"),
            Pick("Select Value", "mpeg4"),
            Pick("Select User Item", "ffmpegvfilter Small"),
            Pick("Select Value", "Bitrate"), Enter("Bitrate entry", "2M"))
        ' The Video Filter pick inserts the user string's text, while User inserts it as a
        ' $Type:Name$ prosign; the typed 2M takes the place of the catalogue's 1M.
        For Each sPiece As String In {"""$FILE$""", "-f mp4", "-vf scale=320:-1", "-vcodec mpeg4", "$ffmpegvfilter:Small$", "-b:v 2M"}
            Assert.Contains(sPiece, sScript)
        Next
        ' The cancelled Format adds nothing.
        Assert.DoesNotContain("matroska -f matroska", sScript)
        ' A codec of label=value pairs gives the value of the label picked, the last one too.
        WriteData("commandstrings.txt", "ffmpeg|codec|-vcodec:libx264,Fast=libx264,Small=libx265")
        ' Wire reads the rewritten commandstrings.txt, so the earlier fx is unaffected; the prefix
        ' before the first colon is kept and the value after "=" follows it.
        Assert.Equal("-vcodec libx265", Answer(Function() Wire().DoCodec(False, "ffmpeg"), Pick("Select Value", "Small")))
    End Sub

    <Fact>
    Public Sub CopiesAndPastesTheCommand()
        NewFolder()
        Dim fx As clsFFMPeg = Wire()
        Dim sSeen As New List(Of String)
        Edit(fx, "Stream", Dialog("Edit", Sub(f)
                                              Dim txt As RichTextBox = Ctl(Of RichTextBox)(f, "txtScript")
                                              ' Copy takes the saved command, not the text typed
                                              ' afterwards.
                                              Push(f, "bbnCopy")
                                              txt.Text = "abcdef"
                                              txt.Select(2, 2)
                                              Push(f, "bbnPaste")
                                              sSeen.Add(txt.Text)
                                              txt.Select(0, 0)
                                              ' With an empty selection Paste replaces the whole
                                              ' text, as the second result shows.
                                              Push(f, "bbnPaste")
                                              sSeen.Add(txt.Text)
                                              SaveAndClose(f)
                                          End Sub))
        Dim sCommand As String = "ffmpeg -re -i out.mp4 -f matroska out.mkv"
        Assert.Equal({"ab" & sCommand & "ef", sCommand}, sSeen)
    End Sub

    <Fact>
    Public Sub SetsFilesPickedByTheUser()
        NewFolder()
        ' The space in the file name checks that the path stays inside the quotes around $FILE$.
        File.WriteAllText("in put.mp4", "")
        Dim sPath As String = Path.GetFullPath("in put.mp4")
        Dim fx As clsFFMPeg = Wire()
        Dim sSeen As New List(Of String)
        Edit(fx, "Preview",
            Dialog("Edit", Sub(f)
                               For n As Integer = 1 To 2
                                   ' The first file dialog is cancelled and leaves the script as
                                   ' it was; the second replaces $FILE$ with the full path.
                                   Push(f, "bbnExpandFiles")
                                   sSeen.Add(Ctl(Of RichTextBox)(f, "txtScript").Text)
                               Next
                               SaveAndClose(f)
                           End Sub),
            Reply("Select File", "Cancel"),
            Dialog("Select File", Sub(f)
                               ' In the file dialog, the combo box first in tab order takes the
                               ' file name, and Open is found by its text.
                               f.Controls.OfType(Of ComboBox).OrderBy(Function(c) c.TabIndex).First().Text = sPath
                               Push(f, "Open")
                           End Sub))
        Assert.Equal({"ffplay ""$FILE$""", "ffplay """ & sPath & """"}, sSeen)
    End Sub

    <Fact>
    Public Sub SetAllReplacesAnInsertedUserString()
        NewFolder()
        Dim fx As clsFFMPeg = Wire()
        Dim sScript As String = ""
        Edit(fx, "Stream",
            Dialog("Edit", Sub(f)
                               Insert(f, "User")
                               ' Set All replaces the inserted $TEXT:Title$ with its text, leaving
                               ' no "$".
                               Push(f, "bbnExpandAll")
                               sScript = Ctl(Of RichTextBox)(f, "txtScript").Text
                               SaveAndClose(f)
                           End Sub),
            Pick("Select User Item", "TEXT Title"))
        Assert.Contains("My Holiday", sScript)
        Assert.DoesNotContain("$", sScript)
    End Sub

    <Fact>
    Public Sub TestRunsTheSavedCommandWithFfmpeg()
        NewFolder()
        ' The lavfi test source makes a one-second input, so no media file is needed; $Size$
        ' becomes the USER Size string and the \\\ break becomes a space.
        WriteData("configsets.txt", "Make|Process|FFMpeg|ffmpeg -y -f lavfi -i testsrc=duration=1\\\-s $Size$ made.avi|||||")
        Dim fx As clsFFMPeg = Wire()
        Edit(fx, "Make",
            Dialog("Edit", Sub(f)
                               Push(f, "bbnTest")
                               Push(f, "bbnCancel")
                           End Sub),
            Reply("Test Result", "OK"))
        ' The file exists only if Test ran the saved command with ffmpeg.
        Assert.True(File.Exists("made.avi"))
    End Sub

End Class

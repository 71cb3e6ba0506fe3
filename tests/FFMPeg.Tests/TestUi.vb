' Forms, the current folder and cCode are shared by the whole process.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh data folder made the current folder, the wiring the example
''' does, and a timer that answers the dialogs a call opens.
''' </summary>
Public Module TestUi

    ' "|" stands for a tab and "~" for CRLF; "\\\" is the line break escape of configsets.txt.
    Public Const sConfigSets As String =
        "Preview|Play|FFPlay|ffplay ""$FILE$""|1,2,3,4|||Plays|~" &
        "Convert|Process|FFMpeg|ffmpeg -y -i ""$FILE$""\\\-s $Size$ out.mp4|5,6,7,8|Stream|Loudness|Converts|~" &
        "Stream|Output|FFMpeg|ffmpeg -re -i out.mp4 -f matroska out.mkv|300,300,400,400|||Streams|"
    Public Const sCommandStrings As String =
        "System|Prosigns|FILE:one file\FILES:several files~" &
        "System|ScriptTypes|FFMpeg,FFPlay~" &
        "System|FFPlayDefaultCmd|ffplay ""$FILE$""~" &
        "ffmpeg|codec|-vcodec:libx264,libx264,mpeg4~" &
        "ffmpegformat|Matroska|-f matroska~ffmpegformat|MP4|-f mp4~" &
        "ffmpegother|Bitrate|-b:v=1M~" &
        "ffmpegvfilter|null|null~" &
        "ffmpegvfilter|eq|eq::Adjusts contrast\contrast:1:Contrast\brightness:0:Brightness~" &
        "ffmpegvfilter|hflip|hflip::Mirrors"
    Public Const sUserStrings As String =
        "System|Preset|-preset fast~TEXT|Title|My Holiday~USER|Size|640x360~ffmpegvfilter|Small|-vf scale=320:-1"

    ''' <summary>
    ''' Makes a new temporary folder the current folder and writes the standard data files into
    ''' it, less those named in sLeaveOut.
    ''' </summary>
    Public Sub NewFolder(ParamArray sLeaveOut() As String)
        Dim sDir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(sDir)
        Environment.CurrentDirectory = sDir
        cCode.sParam = ""
        WriteData("configsets.txt", sConfigSets, sLeaveOut)
        WriteData("commandstrings.txt", sCommandStrings, sLeaveOut)
        WriteData("userstrings.txt", sUserStrings, sLeaveOut)
        WriteData("analysissets.txt", "Loudness|ebur128~Scenes|scene score", sLeaveOut)
    End Sub

    Public Sub WriteData(ByVal sFile As String, ByVal sText As String, Optional ByVal sLeaveOut() As String = Nothing)
        If sLeaveOut Is Nothing OrElse Not sLeaveOut.Contains(sFile) Then
            File.WriteAllText(sFile, sText.Replace("|", vbTab).Replace("~", vbCrLf))
        End If
    End Sub

    ''' <summary>
    ''' The classes over the current folder, created as the example creates them.
    ''' </summary>
    Public Function Wire() As clsFFMPeg
        Dim u As New UserStrings.clsUserStrings()
        Dim cParse As New Parser.ClsParser(u)
        Return New clsFFMPeg(cParse, New Play.clsPlay(cParse), New Analysis.clsAnalysis(), u)
    End Function

    ''' <summary>
    ''' Opens the editor on a set the way the example does.
    ''' </summary>
    Public Function Edit(ByVal fx As clsFFMPeg, ByVal sName As String, ParamArray steps() As Tuple(Of String, Action(Of Form))) As String
        fx.ActiveStream = fx.GetStreamIndexbyName(sName)
        Return Answer(Function() fx.DoEditOutputSet(fx.StreamType, fx.StreamFunction, sName), steps)
    End Function

    ''' <summary>
    ''' Runs fCall while a timer answers each dialog it opens with the next step whose title it
    ''' starts with. A step is posted to its form, so it may open dialogs of its own. Every step
    ''' must be used; after 30 seconds all forms are closed.
    ''' </summary>
    Public Function Answer(Of T)(ByVal fCall As Func(Of T), ParamArray steps() As Tuple(Of String, Action(Of Form))) As T
        Dim nStep As Integer = 0
        Dim fDone As New HashSet(Of Form)
        Dim dStart As DateTime = DateTime.Now
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If (DateTime.Now - dStart).TotalSeconds > 30 Then
                        f.Close()
                    ElseIf nStep < steps.Length AndAlso f.Visible AndAlso Not fDone.Contains(f) AndAlso f.Text.StartsWith(steps(nStep).Item1) Then
                        fDone.Add(f)
                        f.BeginInvoke(steps(nStep).Item2, f)
                        nStep += 1
                    End If
                Next
            End Sub
        tm.Start()
        Try
            Answer = fCall()
        Finally
            tm.Dispose()
        End Try
        Assert.Equal(steps.Length, nStep)
    End Function

    Public Function Dialog(ByVal sTitle As String, ByVal a As Action(Of Form)) As Tuple(Of String, Action(Of Form))
        Return Tuple.Create(sTitle, a)
    End Function

    Public Function Reply(ByVal sTitle As String, ByVal sButton As String) As Tuple(Of String, Action(Of Form))
        Return Dialog(sTitle, Sub(f) Push(f, sButton))
    End Function

    ''' <summary>
    ''' Picks the item in frmGetList and presses OK.
    ''' </summary>
    Public Function Pick(ByVal sTitle As String, ByVal sItem As String) As Tuple(Of String, Action(Of Form))
        Return Dialog(sTitle, Sub(f)
                                  Ctl(Of ListBox)(f, "lbItems").SelectedItem = sItem
                                  Push(f, "bbnOK")
                              End Sub)
    End Function

    ''' <summary>
    ''' Types the text into an InputBox and presses OK.
    ''' </summary>
    Public Function Enter(ByVal sTitle As String, ByVal sText As String) As Tuple(Of String, Action(Of Form))
        Return Dialog(sTitle, Sub(f)
                                  f.Controls.OfType(Of TextBox).First().Text = sText
                                  Push(f, "OK")
                              End Sub)
    End Function

    ''' <summary>
    ''' The control of that name, or of that text where it has no name (Mono's own dialogs).
    ''' </summary>
    Public Function Ctl(Of T As Control)(ByVal c As Control, ByVal sKey As String) As T
        For Each x As Control In c.Controls
            If x.Name = sKey OrElse (x.Name = "" AndAlso x.Text = sKey) Then Return x
            Dim y As T = Ctl(Of T)(x, sKey)
            If y IsNot Nothing Then Return y
        Next
        Return Nothing
    End Function

    Public Sub Push(ByVal f As Form, ByVal sButton As String)
        Ctl(Of Button)(f, sButton).PerformClick()
    End Sub

    ''' <summary>
    ''' Saves in the editor and presses Done.
    ''' </summary>
    Public Sub SaveAndClose(ByVal f As Form)
        Push(f, "bbnSave")
        Push(f, "bbnCancel")
    End Sub

    ''' <summary>
    ''' Selects an Item Type in the editor and presses Insert.
    ''' </summary>
    Public Sub Insert(ByVal f As Form, ByVal sType As String)
        Ctl(Of ListBox)(f, "lbSelectTypes").SelectedItem = sType
        Push(f, "bbnINsert")
    End Sub

End Module

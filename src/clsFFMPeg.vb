' Keeps a list of named output sets that are loaded from and saved to "configsets.txt" as
' tab-separated lines, and builds command text by letting the user pick items from lists, dialogs
' and input boxes. The constructor loads the sets at once. The properties read or write the set
' chosen by the 1-based ActiveStream, and most getters fall back to "" when no valid set is
' chosen. Adding, updating, deleting and looking up sets by name only change the array in memory,
' so SaveStreamData must be called to keep the changes. The dialog helpers pass values to and from
' their forms through cCode.sParam, and the Format and Other command lists are loaded on first use
' and then kept.
Imports System.Windows.Forms


Public Class clsFFMPeg

    ''' <summary>
    ''' One output set. The file stores its columns in this order: Name, sFunction, sType, Command,
    ''' sLocation, OutputCmd, AnalysisData, Desc.
    ''' </summary>
    Structure StreamSetType
        Public Name As String
        Public sType As String
        Public sFunction As String
        Public sLocation As String
        Public Command As String
        Public Desc As String
        Public OutputCmd As String
        Public AnalysisData As String
    End Structure

    ''' <summary>
    ''' One pickable command, built from a text of the form "cmd=default": Name is shown in the
    ''' picker, cmd is inserted, and sdefault is offered as the starting value.
    ''' </summary>
    Structure sCommandData
        Public Name As String
        Public cmd As String
        Public sdefault As String
    End Structure

    ''' <summary>
    ''' GetScriptItems takes a 1-based index into this list (1 = Play, 2 = Process, 3 = Output), and
    ''' 0 means no filter.
    ''' </summary>
    Const sScriptOutputTypes As String = "Play,Process,Output"
    Dim StreamData() As StreamSetType
    Dim sType() As String
    Dim sfile() As String
    ''' <summary>
    ''' sCommandOther and sCommandFormat stay Nothing until DoOther or DoFormat first fills them.
    ''' After that they are not reloaded, even when a different type is passed.
    ''' </summary>
    Dim sCommandOther() As sCommandData
    Dim sCommandFormat() As sCommandData
    Dim sCommandFilter() As sCommandData

    Dim cPlay As Play.clsPlay
    Dim u As UserStrings.clsUserStrings
    Dim cParse As Parser.ClsParser
    Dim cAnal As Analysis.clsAnalysis
    ''' <summary>
    ''' 1-based index of the chosen set, where 0 means none. Each accessor subtracts 1 to index
    ''' StreamData.
    ''' </summary>
    Dim nActiveStream As Integer

    Public Sub New(ByVal cParsein As Parser.ClsParser, ByVal cPlayIn As Play.clsPlay, cAnalin As Analysis.clsAnalysis, ByVal uin As UserStrings.clsUserStrings)
        cPlay = cPlayIn
        cParse = cParsein
        u = uin
        cAnal = cAnalin

        ' The result is ignored. If loading fails before the array is sized, StreamData stays
        ' Nothing and StreamCount reports 0.
        LoadStreamData()

    End Sub

    Public Property ActiveStream As Integer
        Get
            Return nActiveStream
        End Get
        Set(ByVal value As Integer)
            nActiveStream = value
        End Set
    End Property
    Public ReadOnly Property StreamName As String
        Get
            Try
                ' When the index is 0, past the end, or the array is unset, the Catch returns ""
                ' instead of raising.
                Return StreamData(nActiveStream - 1).Name
            Catch
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property StreamCount As Integer
        Get
            Try
                ' The number of sets, the last 1-based number. A file written by SaveStreamData
                ' has no blank lines, and 0 is returned when StreamData is unset.
                Return UBound(StreamData) + 1
            Catch
                Return 0
            End Try
        End Get
    End Property
    Public Property StreamLocation As String
        Get
            Try
                Return StreamData(nActiveStream - 1).sLocation
            Catch
                Return ""
            End Try
        End Get
        Set(ByVal Value As String)
            ' Only a zero or negative index is guarded here. An index past the end raises.
            If nActiveStream > 0 Then StreamData(nActiveStream - 1).sLocation = Value
        End Set
    End Property

    Public ReadOnly Property StreamOutputCommand As String
        Get
            Try
                Return StreamData(nActiveStream - 1).OutputCmd
            Catch
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property AnalysisData As String
        Get
            Try
                Return StreamData(nActiveStream - 1).AnalysisData
            Catch
                Return ""
            End Try
        End Get
    End Property

    Public ReadOnly Property StreamDesc As String
        Get
            Try
                Return StreamData(nActiveStream - 1).Desc
            Catch
                Return ""
            End Try
        End Get
    End Property
    Public ReadOnly Property StreamCommand As String
        Get
            Try
                Return StreamData(nActiveStream - 1).Command
            Catch
                Return ""
            End Try
        End Get
    End Property
    Public ReadOnly Property StreamFunction As String
        Get
            Try
                Return StreamData(nActiveStream - 1).sFunction
            Catch
                Return ""
            End Try
        End Get
    End Property

    Public Property StreamType As String
        Get
            Try
                Return StreamData(nActiveStream - 1).sType
            Catch
                Return False
            End Try
        End Get
        Set(ByVal Value As String)
            If nActiveStream > 0 Then StreamData(nActiveStream - 1).sType = Value
        End Set
    End Property

    Public Property IdentifierID As String
        Get
            ' This value is stored in cCode and not in the chosen set. The setter still needs an
            ' active set before it writes.
            Try
                Return cCode.InputID
            Catch
                Return False
            End Try
        End Get
        Set(value As String)
            If nActiveStream > 0 Then
                cCode.InputID = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads one set per CRLF line. For example, "A&lt;tab&gt;Play&lt;tab&gt;Video&lt;tab&gt;cmd"
    ''' gives location "300,300,400,400" and empty output, analysis and description. A line with
    ''' fewer than four columns raises, and the error handler then returns False.
    ''' </summary>
    Public Function LoadStreamData() As Boolean

        Dim n As Integer
        Dim s() As String
        Dim sFields() As String

        On Error GoTo BadLoad

        LoadStreamData = False
        s = Split(cCode.LoadFileStream("configsets.txt"), vbCrLf)
        ' The array has one slot per line, blank lines included, so slot N matches line N. A blank
        ' line leaves a slot whose Name and Command are Nothing.
        ReDim StreamData(UBound(s))
        For N = 0 To UBound(s)
            ' The "\\\" marker that SaveStreamData writes for line breaks in Command is turned
            ' back into CRLF across the whole line, before the line is split into columns.
            s(N) = s(N).Replace("\\\", vbCrLf)
            If s(N) <> "" Then
                sFields = Split(s(N), vbTab)
                With StreamData(N)
                    .Name = sFields(0)
                    .sFunction = sFields(1)
                    .sType = sFields(2)
                    .Command = sFields(3)
                    .OutputCmd = ""
                    .AnalysisData = ""
                    .Desc = ""
                    .sLocation = "300,300,400,400"
                    ' A fifth column that is missing, empty or only whitespace keeps the default
                    ' location.
                    If UBound(sFields) > 3 Then
                        If sFields(4) <> "" Then
                            If Trim(sFields(4)) <> "" Then
                                .sLocation = sFields(4)
                            Else
                                .sLocation = "300,300,400,400"
                            End If
                        Else

                            .sLocation = "300,300,400,400"
                        End If
                    End If
                    ' Each of the trailing columns is optional and stays "" when absent. The extra
                    ' empty column left by the tab that SaveStreamData writes at the end is
                    ' ignored.
                    If UBound(sFields) > 4 Then
                        .OutputCmd = sFields(5)
                    End If
                    If UBound(sFields) > 5 Then
                        .AnalysisData = sFields(6)
                    End If
                    If UBound(sFields) > 6 Then
                        .Desc = sFields(7)
                    End If
                End With
            End If
        Next
        Return True
' Slots filled before the error keep their values, and later slots stay at their defaults.
BadLoad:
        Return False
    End Function

    ''' <summary>
    ''' nItem is 1-based. The function always returns True, and an index out of range raises
    ''' instead.
    ''' </summary>
    Public Function UpdateStreamItem(ByVal nItem As Integer, ByVal sName As String, ByVal sFunction As String, ByVal sType As String, ByVal sLoc As String, ByVal sOutput As String, sAnal As String, ByVal sCommand As String, ByVal sDesc As String) As Boolean

        With StreamData(nItem - 1)
            .Name = sName
            .sType = sType
            .sFunction = sFunction
            .sLocation = sLoc
            .OutputCmd = sOutput
            .AnalysisData = sAnal
            .Command = sCommand
            .Desc = sDesc
        End With
        Return True
    End Function
    Public Function AddStreamItem(ByVal sName As String, ByVal sFunction As String, ByVal sType As String, ByVal sloc As String,
                                  ByVal sout As String, ByVal sAnal As String, ByVal sCommand As String, ByVal sDesc As String) As Integer
        ' Grows the array by one and fills the new last slot through its 1-based number. With
        ' three sets (UBound 2), it resizes to UBound 3, updates item 4 and returns 3, which is
        ' the zero-based index of the new set.
        ReDim Preserve StreamData(UBound(StreamData) + 1)
        If UpdateStreamItem(UBound(StreamData) + 1, sName, sFunction, sType, sloc, sout, sAnal, sCommand, sDesc) = True Then
            Return UBound(StreamData)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' n is a zero-based index. After the user confirms, later entries move down one place and the
    ''' array shrinks. Deleting index 1 of four copies 2 into 1 and 3 into 2, then resizes to UBound
    ''' 2.
    ''' </summary>
    Private Function DeleteStreamItem(ByVal n As Integer) As Boolean

        Dim i As Integer

        DeleteStreamItem = False
        If cParse.MyMsgBox("Do you wish to delete OutputSet-" & StreamData(n).Name & "?", "User Message", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            For i = n To UBound(StreamData) - 1
                StreamData(i) = StreamData(i + 1)
            Next
            ReDim Preserve StreamData(UBound(StreamData) - 1)
            DeleteStreamItem = True
        End If
    End Function

    Public Function SaveStreamData() As Boolean

        Dim s As String
        Dim N As Integer
        s = ""
        ' Slots whose Command is Nothing, such as those left by blank lines on load, are not
        ' written, so saving drops them.
        For N = 0 To UBound(StreamData)
            With StreamData(N)
                If IsNothing(.Command) = False Then
                    ' Only the written Command is escaped; the one in memory keeps its line
                    ' breaks. Other fields must not contain tabs or line breaks or the record
                    ' splits on reload.
                    s = s & .Name & vbTab &
                        .sFunction & vbTab &
                        .sType & vbTab &
                        .Command.Replace(vbCrLf, "\\\") & vbTab &
                        .sLocation & vbTab &
                        .OutputCmd & vbTab &
                        .AnalysisData & vbTab &
                        .Desc & vbTab & vbCrLf
                End If
            End With
        Next
        ' Drops the last character of the text, which is the final line feed of the last record.
        ' With no sets there is nothing to drop.
        If s <> "" Then s = Mid(s, 1, Len(s) - 1)
        ' The file is written even when there are no sets, which leaves it empty.
        cCode.SaveFileStream(s, "configsets.txt")
        Return True
    End Function
    Public Function GetScriptTypes() As String
        Return sScriptOutputTypes
    End Function
    ''' <summary>
    ''' Returns "sType Name" for each set with a non-empty Name, joined by commas. The function must
    ''' match exactly and is case-sensitive. With sets (Video, Cam1, Play) and (Audio, Mic, Output),
    ''' nOpt 1 gives "Video Cam1".
    ''' </summary>
    Public Function GetScriptItems(ByVal nOpt As Integer) As String

        Dim n As Integer
        Dim s As String
        Dim sOpt() As String
        Dim bSelect As Boolean

        sOpt = Split(sScriptOutputTypes, ",")
        GetScriptItems = ""
        For N = 0 To UBound(StreamData)
            With StreamData(N)
                If .Name <> "" Then
                    If nOpt = 0 Then
                        bSelect = True
                    Else
                        s = .sFunction
                        bSelect = (s = sOpt(nOpt - 1))
                    End If
                    If bSelect = True Then
                        GetScriptItems = GetScriptItems & .sType & " " & .Name & ","
                    End If
                End If
            End With
        Next
        ' Removes the trailing comma left by the loop.
        If GetScriptItems <> "" Then GetScriptItems = Left(GetScriptItems, Len(GetScriptItems) - 1)

    End Function

    ''' <summary>
    ''' Returns the 1-based position of the first set whose Name matches exactly, or 0 when none
    ''' does. With duplicate names the earliest one wins.
    ''' </summary>
    Public Function GetStreamIndexbyName(ByVal sName As String) As Integer

        Dim n As Integer

        GetStreamIndexbyName = 0
        For N = 0 To UBound(StreamData)
            If sName = StreamData(N).Name Then
                Return N + 1
            End If
        Next

    End Function
    ''' <summary>
    ''' sType is either a type name looked up through u, or, when it contains ".txt", a file that
    ''' holds the comma-separated names. Either way, each name's text comes from
    ''' u.GetCommandStringByName(sType, name). For example, "-r=25" gives cmd "-r" and default "25",
    ''' and any text after a second "=" is dropped.
    ''' </summary>
    Public Function LoadCommandItems(ByVal sType As String) As sCommandData()

        Dim n, n1 As Integer
        Dim s, s1 As String
        Dim s2() As String
        Dim s3() As String
        Dim sCO() As sCommandData = Nothing

        On Error GoTo BadLoad

        If InStr(sType, ".txt") = 0 Then
            s = u.GetCommandStringItemsByType(sType)
        Else
            s = cCode.LoadFileStream(sType)
        End If

        If s <> "" Then
            s2 = Split(s, ",")
            n1 = UBound(s2)
            ReDim sCO(n1)
            For N = 0 To n1
                With sCO(N)
                    .Name = s2(N)
                    s3 = Split(u.GetCommandStringByName(sType, s2(N)), "=")
                    .cmd = s3(0)
                    If UBound(s3) > 0 Then
                        .sdefault = s3(1)
                    Else
                        .sdefault = ""
                    End If
                End With
            Next
        End If

        ' Returns Nothing when the name list is empty. An error also ends the function with
        ' Nothing.
        Return sCO

BadLoad:

    End Function

    ''' <summary>
    ''' Joins the names with commas for a list picker, and returns "" for Nothing.
    ''' </summary>
    Private Function GetCommandByGroup(ByVal cData() As sCommandData, ByVal sType As String) As String

        GetCommandByGroup = ""
        If IsNothing(cData) = False Then
            For Each s1 As sCommandData In cData
                GetCommandByGroup = GetCommandByGroup & s1.Name & ","
            Next
            If GetCommandByGroup <> "" Then GetCommandByGroup = Left(GetCommandByGroup, Len(GetCommandByGroup) - 1)
        End If
    End Function
    ''' <summary>
    ''' Returns the default of the first entry with that name, or "" when no entry matches or the
    ''' list is Nothing.
    ''' </summary>
    Private Function GetCommandDefaultByName(ByVal s() As sCommandData, ByVal sName As String) As String

        Dim n As Integer

        GetCommandDefaultByName = ""
        If IsNothing(s) = False Then
            For N = 0 To UBound(s)
                With s(N)
                    If sName = .Name Then
                        GetCommandDefaultByName = s(N).sdefault
                        Exit Function
                    End If
                End With
            Next
        End If


    End Function

    ''' <summary>
    ''' Returns the cmd of the first entry with that name, or "" when none matches.
    ''' </summary>
    Private Function GetCommandByName(ByVal s() As sCommandData, ByVal sName As String) As String

        Dim n As Integer

        GetCommandByName = ""
        For N = 0 To UBound(s)
            With s(N)
                If sName = .Name Then
                    GetCommandByName = s(N).cmd
                    Exit Function
                End If
            End With
        Next

    End Function

    ''' <summary>
    ''' Shows the filter editor and returns its result, optionally with the switch in front. For an
    ''' existing item the switch comes from sItemIn, so "V" gives "-vf ". For a new item bAudio
    ''' picks "-af " or "-vf ".
    ''' </summary>
    Public Function GetFilterValue(ByVal bAudio As Boolean, ByVal bAddCmd As Boolean, ByVal bNew As Boolean, ByVal sItemIn As String, sDefault As String, sOutputSet As String) As String

        Dim f As frmEditFilter

        If bNew = False Then
            GetFilterValue = "-" & LCase(sItemIn) & "f "
        Else
            If bAudio = True Then
                GetFilterValue = "-af "
            Else
                GetFilterValue = "-vf "
            End If
        End If
        If GetFilterValue = "-vf " Then
            ' Any switch other than "-vf " counts as audio. For a new audio filter with default
            ' "volume=2" and set "Out1", sParam becomes "A$N$volume=2$Out1".
            cCode.sParam = "V$"
        Else
            cCode.sParam = "A$"
        End If
        If bNew = True Then cCode.sParam = cCode.sParam & "N"
        cCode.sParam = cCode.sParam & "$" & sDefault & "$" & sOutputSet
        f = New frmEditFilter(cParse, u)
        f.ShowDialog()
        ' The dialog's answer is whatever is left in cCode.sParam after it closes. The switch is
        ' added in front only when the answer is not empty.
        If cCode.sParam <> "" Then
            If bAddCmd = True Then
                cCode.sParam = GetFilterValue & cCode.sParam
            End If
        End If
        f.Dispose()
        f = Nothing
        Return cCode.sParam
    End Function

    ''' <summary>
    ''' An empty sOutputSet opens the editor for a new set, and the result is read from cCode.sParam
    ''' afterwards.
    ''' </summary>
    Public Function DoAddOutputSet(ByVal sInputType As String, sFunction As String) As String

        Dim f As frmEditFFMPeg

        f = New frmEditFFMPeg(sInputType, sFunction, u, cAnal, Me, cParse, cPlay)
        f.sOutputSet = ""
        f.ShowDialog()
        DoAddOutputSet = cCode.sParam
        f.Dispose()
        f = Nothing
    End Function

    Public Function DoEditOutputSet(ByVal sInputType As String, sFunction As String, ByVal sItem As String) As String

        Dim f As frmEditFFMPeg

        ' The editor opens on the named set. With an empty name no dialog is shown.
        If sItem <> "" Then
            f = New frmEditFFMPeg(sInputType, sFunction, u, cAnal, Me, cParse, cPlay)
            f.sOutputSet = sItem
            f.ShowDialog()
            DoEditOutputSet = cCode.sParam
            f.Dispose()
            f = Nothing
        Else
            Return False
        End If
    End Function
    Public Function DoDeleteOutputSet(ByVal sStreamItem As String) As Boolean

        Dim n As Integer

        ' Turns the 1-based lookup result into the zero-based index that DeleteStreamItem expects.
        ' An unknown name returns False without asking the user.
        n = GetStreamIndexbyName(sStreamItem)
        If n > 0 Then
            Return DeleteStreamItem(n - 1)
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' This changes ActiveStream as a side effect. An unknown name sets it to 0, so StreamCommand
    ''' is "" and prosigns are replaced in an empty text. "None" and "" skip the lookup.
    ''' </summary>
    Public Function GetFFMPegData(ByVal cf As Parser.ClsParser.Input, ByVal myAddress As String) As String

        Dim sInput As String

        GetFFMPegData = ""
        sInput = cf.SSHInput
        If sInput <> "None" And sInput <> "" Then

            ActiveStream = GetStreamIndexbyName(sInput)
            GetFFMPegData = cParse.ReplaceProsigns(StreamCommand)
        End If

    End Function

    ''' <summary>
    ''' If sInput contains ".txt" anywhere, it is loaded as a file name. Otherwise it is used as the
    ''' list itself, split by sSep, which defaults to "\".
    ''' </summary>
    Private Function DoGetListItem(ByVal bMultiple As Boolean, ByVal sDefault As String, ByVal sInput As String, Optional ByVal bNoDefine As Boolean = False, Optional ByVal sSep As String = "\") As String

        Dim s As String

        If InStr(sInput, ".txt") <> 0 Then
            s = cCode.LoadFileStream(sInput)
        Else
            s = sInput
        End If
        DoGetListItem = cParse.GetListData(bMultiple, s, sDefault, "Select Value", bNoDefine, sSep, False)
    End Function

    Public Function DoProsign(ByVal bMultiple As Boolean) As String
        Dim s As String
        s = DoGetListItem(bMultiple, "FILE", u.GetSystemCommandByName("Prosigns"))
        If s <> "" Then
            ' A chosen prosign is wrapped in "$" marks, and an empty choice stays "".
            s = "$" & s & "$"
        End If
        Return s
    End Function

    ''' <summary>
    ''' The codec text is "switch:default,items" and only the second ":" piece is read. For
    ''' "-vcodec:copy,copy,libx264", the default is "copy", the list is "copy,libx264", and picking
    ''' libx264 returns "-vcodec libx264".
    ''' </summary>
    Public Function DoCodec(ByVal bMultiple As Boolean, ByVal stype As String) As String

        Dim s, s1, s2 As String
        Dim s3() As String
        Dim s4() As String
        Dim n, n1, n2 As Integer
        Dim bSubOpt As Boolean

        DoCodec = ""
        s = u.GetCommandStringByName(stype, "codec")

        If s <> "" Then

            s3 = Split(s, ":")

            ' Any "=" in the list means the items are name=value pairs. The picker then shows only
            ' the names, and the chosen name is mapped back to its value.
            bSubOpt = InStr(s3(1), "=") > 0
            s4 = Split(s3(1), ",")
            If bSubOpt = True Then
                s1 = ""
                For N = 1 To UBound(s4)
                    s2 = Split(s4(N), "=")(0)
                    s1 = s1 & s2 & ","
                Next
                If s1 <> "" Then s1 = Mid(s1, 1, Len(s1) - 1)
            Else
                n = Len(s4(0)) + 1
                ' Cuts the default and its comma from the list. Here n is its length plus one, so
                ' the Mid starts just after the comma.
                s1 = Mid(s3(1), n + 1, Len(s3(1)) - n)
            End If
            s2 = DoGetListItem(bMultiple, s4(0), s1, False, ",")
            If s2 <> "" Then
                If bSubOpt = True Then
                    ' Keeps the pairs after the default and its comma. With "Fast,Fast=x1,Slow=x2"
                    ' that gives "Fast=x1,Slow=x2", and picking "Slow" gives n=9, n1=16 and the
                    ' value "x2".
                    s = Mid(s3(1), Len(s4(0)) + 2, Len(s3(1)) - Len(s4(0)) + 1)
                    n = InStr(s, s2)
                    If n > 0 Then
                        ' The last pair has no comma after it, so one is added for the search.
                        n1 = InStr(n, s & ",", ",")
                        n2 = Len(s2) + 1
                        ' For pairs "Fast=x1,Slow=x2", picking "Fast" gives n=1, n1=8, n2=5,
                        ' and Mid(s,6,2) returns "x1".
                        s2 = Mid(s, n + n2, n1 - n - n2)
                    End If

                End If
                DoCodec = s3(0) & " " & s2
            End If
        End If
    End Function

    ''' <summary>
    ''' Lists the names of user strings of type ssType and returns the full string for the chosen
    ''' name, or "" when nothing is chosen.
    ''' </summary>
    Public Function DoFilter(ByVal bAudio As Boolean, ByVal bMultiple As Boolean, sOutputSet As String, ByVal ssType As String) As String

        Dim s As String
        Dim s1 As String

        DoFilter = ""
        s = u.GetUserStringItemsbyType(ssType)
        s1 = DoGetListItem(bMultiple, "", s, False, ",")
        If s1 <> "" Then
            s1 = u.GetUserStringByName(ssType, s1)
        End If
        DoFilter = s1
    End Function

    Public Function DoFormat(ByVal bMultiple As Boolean, ByVal sstype As String) As String

        Dim s As String
        Dim s1 As String

        DoFormat = ""
        ' Loaded only once. Later calls reuse the cached list whatever sstype is.
        If IsNothing(sCommandFormat) Then
            sCommandFormat = LoadCommandItems(sstype)
        End If
        s = GetCommandByGroup(sCommandFormat, sstype)
        s1 = DoGetListItem(bMultiple, "", s, False, ",")
        If s1 <> "" Then
            DoFormat = GetCommandByName(sCommandFormat, s1)
        End If
    End Function

    Public Function DoUser(ByVal bMultiple As Boolean) As String

        Dim s As String
        Dim n As Integer

        ' Each item is read as "prefix name". A prefix found inside "System,TEXT,USER"
        ' (case-sensitive substring match) is dropped, and any other prefix is joined with ":". So
        ' "USER Name" gives "$Name$" and "Other Name" gives "$Other:Name$". An empty pick gives
        ' "$$".
        s = cParse.GetListData(bMultiple, u.GetUserStringItems(), "", "Select User Item", True, ",", False)
        n = InStr(s, " ")
        If n > 0 Then
            If InStr("System,TEXT,USER", Mid(s, 1, n - 1)) > 0 Then
                s = Mid(s, n + 1, Len(s) - n)
            Else
                s = s.Replace(" ", ":")
            End If
        End If
        DoUser = "$" & s & "$"
    End Function

    Public Function DoOther(ByVal bMultiple As Boolean, ByVal ssType As String) As String

        Dim s As String
        Dim s1 As String

        DoOther = ""
        ' Loaded only once and then reused, like the format list.
        If IsNothing(sCommandOther) Then
            sCommandOther = LoadCommandItems(ssType)
        End If
        s = GetCommandByGroup(sCommandOther, ssType)
        s1 = DoGetListItem(bMultiple, "", s, False, ",")
        If s1 <> "" Then
            ' Prompts for a value, starting from the command's default. If the box is left empty
            ' or cancelled, the result is "". Otherwise it is the command followed by a space and
            ' the value.
            s = InputBox("Enter Value for " & s1, s1 & " entry", GetCommandDefaultByName(sCommandOther, s1))
            If s <> "" Then
                DoOther = GetCommandByName(sCommandOther, s1) & " " & s
            End If
        End If
    End Function

End Class

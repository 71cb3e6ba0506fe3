''' <summary>
''' Hosts an editor for one named script item (an output set) stored in a clsFFMPeg stream list,
''' covering its command text, description, function, output links and analysis set. Loading calls
''' DoInit, which either creates a new stream when sOutputSet is empty or shows the one it names;
''' ShowScriptData then fills every control from the active stream. Edits, inserted snippets and
''' selection changes call DoUpdate, which enables Save. DoSave writes everything back with
''' UpdateStreamItem. Navigation buttons move the active stream with wrap-around and ask before
''' discarding unsaved edits, and closing the form asks the same question.
''' </summary>
Public Class frmEditFFMPeg
    Public sConfigSources As String
    Public sOutputSet As String
    ''' <summary>
    ''' The script type, e.g. the one chosen in DoInit; it is reloaded from the stream in
    ''' ShowOutputSet.
    ''' </summary>
    Dim MyType As String
    Dim MyFunction As String
    ''' <summary>
    ''' One-based index of the edited stream in fx; ShowOutputSet treats values of zero or less as
    ''' not found.
    ''' </summary>
    Dim nStream As Integer
    ''' <summary>
    ''' True only between creating a stream in DoInit and the first save; while set, DoUpdate keeps
    ''' Save As disabled.
    ''' </summary>
    Dim bNew As Boolean
    Dim sLoc As String
    Dim bProcessCtl As Boolean

    ''' <summary>
    ''' The Insert list is built from these names, and each one must match a Case in DoSelectItem.
    ''' </summary>
    Const sScriptNames As String = "Prosign,Format,Audio Filter,Video Filter,Codec,User,Other"

    Private sScriptCmds() As String
    Private SelectTextStart As Integer
    Private SelectedTextLength As Integer


    Private fx As clsFFMPeg
    Private u As UserStrings.clsUserStrings
    Private cParse As Parser.ClsParser
    Private cPlay As Play.clsPlay
    Private cAnal As Analysis.clsAnalysis

    ''' <summary>
    ''' Option codes passed to cParse.CheckPartStr when expanding $FILE and $FILES tokens.
    ''' </summary>
    Const OPTIONFILE As Integer = 1
    Const OPTIONFILES As Integer = 5

    Public Sub New(ByVal sSelectType As String, ByVal sSelectFunction As String, ByVal uin As UserStrings.clsUserStrings, ByVal canalin As Analysis.clsAnalysis, ByVal fxin As clsFFMPeg, ByVal cParsein As Parser.ClsParser, ByVal cPlayin As Play.clsPlay)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        u = uin
        fx = fxin
        cParse = cParsein
        cPlay = cPlayin
        cAnal = canalin
        MyType = sSelectType
        MyFunction = sSelectFunction
    End Sub


    Public ReadOnly Property TypeNames() As String()
        Get
            TypeNames = Split(sConfigSources, ",")
        End Get

    End Property

    Private Sub DoInit()
        txtScript.Text = ""
        bNew = False
        ' An empty sOutputSet means create a new item; otherwise the named item is edited. Save is
        ' disabled first so that closing here skips the lose-changes prompt in FormClosing.
        If sOutputSet = "" Then
            bbnSave.Enabled = False
            Dim sScriptType As String = u.GetSystemCommandByName("ScriptTypes")
            ' The type chooser is shown only when a ScriptTypes system command is defined; with an
            ' empty result MyType stays as passed to the constructor.
            If sScriptType <> "" Then sScriptType = cParse.GetListData(False, sScriptType, MyType, "Select Script Type for new Item", True, ",", False)
            If sScriptType <> "" Then MyType = sScriptType
            sOutputSet = InputBox("Please Enter Name for New " + MyType + " Item.", "New " + MyType + " Item")
            If sOutputSet = "" Then
                DoExit()
                Exit Sub
            End If
            ' Each type has its own default command, looked up under the type name plus
            ' DefaultCmd, e.g. FFMPeg gives FFMPegDefaultCmd.
            txtScript.Text = u.GetSystemCommandByName(MyType + "DefaultCmd")
            nStream = fx.AddStreamItem(sOutputSet, MyFunction, MyType, "500,200,400,400", "", "", txtScript.Text, edtDesc.Text)
            ' AddStreamItem reports success with a positive stream index; otherwise the form
            ' closes without creating anything.
            If nStream > 0 Then
                bNew = True
            Else
                cParse.MyMsgBox("Unable to Create New Output Set.", "User Message", MessageBoxButtons.OKCancel)
                DoExit()
                Exit Sub
            End If
        End If
        ShowSelectTypes()
        ShowScriptData(bNew)
        bProcessCtl = True
    End Sub

    Private Sub ShowScriptData(ByVal b As Boolean)
        ShowFunctions()
        ShowOutput()
        ShowOutputSet()
        Me.Text = "Edit " + MyType + " Item-" + sOutputSet
        ' Filling the controls above fires change events that call DoUpdate, so the Save state is
        ' set last to override them.
        bbnSave.Enabled = b
        bbnSaveAs.Enabled = False
    End Sub

    Private Sub SetPosition(ByVal nScript As Integer)
        ' Unsaved edits exist only while Save is enabled; answering No keeps the current stream
        ' and its edits.
        If bbnSave.Enabled Then
            If cParse.MyMsgBox("Do you wish to Exit and lose changes?", "User Message", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        End If
        fx.ActiveStream = nScript
        sOutputSet = fx.StreamName
        MyFunction = fx.StreamFunction
        ShowScriptData(False)
    End Sub

    Private Sub ShowOutput()

        lbOutput.Items.Clear()
        lbOutput.Items.Add("None")
        ' Each comma-separated entry holds space-separated words, and only the second word is
        ' listed, so an entry "a b" adds "b".
        Dim sList() As String = Split(fx.GetScriptItems(3), ",")
        Dim sParts() As String
        For i As Integer = 0 To UBound(sList)
            If sList(i) <> "" Then
                sParts = Split(sList(i), " ")
                lbOutput.Items.Add(sParts(1))
            End If
        Next
        ' The stored output command is a comma list of names matching list items; an empty one
        ' selects the "None" entry.
        If fx.StreamOutputCommand = "" Then
            lbOutput.SelectedItems.Add("None")
        Else
            sList = Split(fx.StreamOutputCommand, ",")
            For i As Integer = 0 To UBound(sList)
                lbOutput.SelectedItems.Add(sList(i))
            Next

        End If

    End Sub


    Private Sub DoExit()
        Me.Close()
    End Sub

    Private Sub DoShowAnalysis()
        cbAnalysisType.Items.Clear()
        Dim i As Integer
        Dim sList As String = cAnal.GetAnalysisSets()
        ' With no analysis sets the whole group is hidden and the combo stays empty, so DoSave
        ' then reads no selection.
        If sList = "" Then
            gbAnalysis.Visible = False
        Else
            gbAnalysis.Visible = True
            Dim sScripts() As String = Split(sList, ",")

            cbAnalysisType.Items.Add("None")
            For i = 0 To UBound(sScripts)
                cbAnalysisType.Items.Add(sScripts(i))
            Next i
            If fx.AnalysisData = "" Then
                cbAnalysisType.SelectedIndex = 0
            Else
                cbAnalysisType.SelectedItem = fx.AnalysisData
            End If
        End If
    End Sub
    Private Sub ShowOutputSet()
        Dim sList() As String
        Dim i As Integer
        With fx
            ' The stream is found by name rather than by the current index, so renaming in Save As
            ' and creation in DoInit both resolve here.
            nStream = .GetStreamIndexbyName(sOutputSet)
            If nStream > 0 Then
                .ActiveStream = nStream
                txtScript.Text = .StreamCommand
                edtDesc.Text = .StreamDesc
                MyType = .StreamType
                sLoc = .StreamLocation
                If .StreamOutputCommand = "" Then
                    lbOutput.SelectedIndex = 0
                Else
                    sList = Split(.StreamOutputCommand, ",")
                    For i = 0 To UBound(sList)
                        lbOutput.SelectedItems.Add(sList(i))
                    Next
                End If
                If .AnalysisData <> "" Then
                    cbAnalysisType.SelectedItem = .AnalysisData
                End If
            End If
        End With
        ' DoShowAnalysis clears and refills the combo, so the selection made above is applied
        ' again there from fx.AnalysisData.
        DoShowAnalysis()
    End Sub

    Private Sub DoUpdate()
        bbnSave.Enabled = True
        ' A new item already exists in fx under its entered name, so Save As is offered only for
        ' existing items.
        bbnSaveAs.Enabled = Not bNew
    End Sub

    Private Sub ShowFunctions()
        Dim sList() As String = Split(fx.GetScriptTypes, ",")
        lbFunctions.Items.Clear()
        For i As Integer = 0 To UBound(sList)
            lbFunctions.Items.Add(sList(i))
        Next
        ' Selecting the item here fires the SelectedIndexChanged handler, which reassigns
        ' MyFunction from the list.
        lbFunctions.SelectedItem = MyFunction
    End Sub


    Private Sub ShowSelectTypes()
        sScriptCmds = Split(sScriptNames, ",")
        lbSelectTypes.Items.Clear()

        Dim Counter As Integer = 0

        For Counter = 0 To UBound(sScriptCmds)
            lbSelectTypes.Items.Add(sScriptCmds(Counter))
        Next Counter
        lbSelectTypes.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Inserts sData into the script and returns True, or False if a runtime error reaches the
    ''' handler. With no selection and the caret at 0 the data is appended with a space, e.g. "abc"
    ''' becomes "abc X". With the caret at 1 it is spliced in: "abc" becomes "aXbc".
    ''' </summary>
    Private Function DoUpdateItem(ByVal sitem As String, ByVal sData As String) As Boolean
        DoUpdateItem = False
        Dim sText As String
        Dim sTemp As String
        Dim nPos As Integer

        On Error GoTo ErrorHandler
        sText = txtScript.SelectedText
        sTemp = txtScript.Text
        MyFunction = lbFunctions.SelectedItem

        ' A selection is replaced wherever its text occurs anywhere in the script, not only at the
        ' selected position.
        If sText = "" Then
            sText = txtScript.Text
            nPos = txtScript.SelectionStart
            If nPos = 0 Then
                sTemp += " " + sData
            Else
                sTemp = Mid(sText, 1, nPos) + sData + Mid(sText, nPos + 1, Len(sText) - nPos)
            End If
        Else
            sTemp = sTemp.Replace(sText, sData)
        End If
        txtScript.Text = sTemp
        DoUpdate()
        Return True
ErrorHandler:
        Exit Function
    End Function

    Private Sub DoSelectItem(ByVal sSelect As String, ByVal sItemName As String)
        ' The ":" default remains only if sSelect matches no Case below.
        Dim sScript As String = ":"
        Dim sScriptClass As String = LCase(MyType)
        ' ffplay scripts use the ffmpeg lookup keys, so MyType "FFPlay" gives "ffmpegformat" for
        ' Format.
        If sScriptClass = "ffplay" Then sScriptClass = "ffmpeg"

        Select Case sSelect
            Case "Prosign"
                sScript = fx.DoProsign(False)
                ' Prosigns containing FILE are wrapped in double quotes, so the substituted path
                ' stays one argument.
                If InStr(sScript, "FILE") > 0 Then sScript = ControlChars.Quote + sScript + ControlChars.Quote
            Case "Format"
                sScript = fx.DoFormat(False, sScriptClass + "format")
            Case "Audio Filter"
                sScript = fx.DoFilter(True, False, sOutputSet, sScriptClass + "afilter")
            Case "Video Filter"
                sScript = fx.DoFilter(False, False, sOutputSet, sScriptClass + "vfilter")
            Case "Codec"
                sScript = fx.DoCodec(False, sScriptClass)
            Case "User"
                sScript = fx.DoUser(False)
            Case "Other"
                sScript = fx.DoOther(False, sScriptClass + "other")

        End Select
        If sScript <> "" Then
            ' An empty script takes the snippet as its whole text; otherwise it is inserted at the
            ' caret or selection.
            If txtScript.Text = "" Then
                txtScript.Text = sScript
            Else
                If Not DoUpdateItem(sItemName, sScript) Then
                    cParse.MyMsgBox("Error in Storing " + sScript, "User Message", MessageBoxButtons.OKCancel)
                End If
            End If
        Else
            cParse.MyMsgBox("No " + sSelect + " data found for " + MyType + " type.", "User Message", MessageBoxButtons.OKCancel)
        End If

    End Sub
    Private Sub DoCopy()
        If txtScript.Text = String.Empty Then
            Clipboard.Clear()
        Else
            Clipboard.SetText(txtScript.Text)
        End If
    End Sub
    Private Sub DoPaste()
        If Clipboard.ContainsText(TextDataFormat.Text) Then
            Dim sTemp As String = Clipboard.GetText(TextDataFormat.Text)
            ' Only a selection is replaced in place; with no selection the clipboard text replaces
            ' the whole script.
            If txtScript.SelectionLength > 0 Then
                sTemp = Mid(txtScript.Text, 1, txtScript.SelectionStart) + sTemp
                sTemp += Mid(txtScript.Text, txtScript.SelectionStart + txtScript.SelectionLength + 1, Len(txtScript.Text) - (txtScript.SelectionStart + txtScript.SelectionLength))
            End If
            txtScript.Text = sTemp
        End If

    End Sub

    Private Sub DoSetFiles()
        Dim sText As String = txtScript.Text
        sText = cParse.CheckPartStr(OPTIONFILES, True, sText, "$FILES", "$FILES$")
        sText = cParse.CheckPartStr(OPTIONFILE, True, sText, "$FILE", "$FILE$")
        ' An empty result from CheckPartStr leaves the script unchanged.
        If sText <> "" Then txtScript.Text = sText

    End Sub

    Private Sub DoSetAll()
        Dim sText As String = txtScript.Text
        sText = cParse.ReplaceProsigns(sText)
        ' As with file expansion, an empty result from ReplaceProsigns keeps the existing text.
        If sText <> "" Then txtScript.Text = sText
    End Sub

    Private Sub DoTest()
        With fx
            ' The test runs fx.StreamCommand, the stored command rather than the text box, so
            ' unsaved edits would not be tested.
            If bbnSave.Enabled Then
                cParse.MyMsgBox("Please Save Script before running test.", "User Message", MessageBoxButtons.OKCancel)
            Else
                Me.Cursor = Cursors.WaitCursor
                cPlay.CreateOutputStreamData(True, fx.StreamCommand)
                Me.Cursor = Cursors.Default
            End If
        End With
    End Sub

    Private Sub DoSave()
        Dim SData As String = txtScript.Text
        MyFunction = lbFunctions.SelectedItem
        ' RichTextBox text may use bare LF line breaks (CRLF under Mono), so only bare ones are
        ' widened to CRLF before storing.
        SData = SData.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        Dim sOut As String = ""
        Dim sAnal As String
        ' Selected outputs are joined with commas, skipping "None"; selecting "A", "None" and "B"
        ' builds "A,B," before the trim below leaves "A,B".
        For i1 As Integer = 0 To lbOutput.SelectedItems.Count - 1
            If lbOutput.SelectedItems(i1) <> "None" Then
                sOut = sOut + lbOutput.SelectedItems(i1) + ","
            End If
        Next
        If sOut <> "" Then sOut = Mid(sOut, 1, Len(sOut) - 1)
        sAnal = cbAnalysisType.SelectedItem
        ' "None" is stored as an empty analysis setting, matching DoShowAnalysis, which selects
        ' index 0 when fx.AnalysisData is empty.
        If sAnal = "None" Then sAnal = ""
        fx.UpdateStreamItem(nStream, sOutputSet, MyFunction, MyType, sLoc, sOut, sAnal, SData, edtDesc.Text)
        ' Once saved, the item is no longer new, so Save As is offered.
        bNew = False
        ' Sets the shared cCode.sParam value to "Update" after every save.
        cCode.sParam = "Update"
        bbnSave.Enabled = False
    End Sub


    Private Sub DoSaveAs()
        Dim sNew As String = InputBox("Enter Name for new Script item.", "Script Rename")
        ' A cancelled or empty name leaves the item unchanged. Otherwise the item is saved under
        ' the new name at the same index nStream, so it is renamed rather than copied.
        If sNew <> "" Then
            sOutputSet = sNew
            DoSave()
            Me.Text = "Edit " + MyType + " Item-" + sOutputSet
        End If
    End Sub


    Private Sub bbnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbnSave.Click
        DoSave()

    End Sub

    Private Sub bbnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbnCancel.Click
        DoExit()
    End Sub

    Private Sub frmEditFFMPeg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DoInit()
    End Sub

    Private Sub frmEditFFMPeg_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Save stays enabled while edits are unsaved, so the prompt appears only then, and
        ' answering No cancels the close.
        If bbnSave.Enabled Then
            If cParse.MyMsgBox("Do you wish to Exit and lose changes?", "User Message", MessageBoxButtons.YesNo) = DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub txtScript_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtScript.TextChanged
        DoUpdate()
    End Sub

    Private Sub edtDesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtDesc.TextChanged
        DoUpdate()
    End Sub


    Private Sub bbnINsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbnINsert.Click
        DoSelectItem(lbSelectTypes.SelectedItem, sOutputSet)

    End Sub

    Private Sub bbnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbnTest.Click
        DoTest()
    End Sub


    Private Sub bbnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbnCopy.Click
        DoCopy()
    End Sub

    Private Sub bbnPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbnPaste.Click
        DoPaste()
    End Sub

    Private Sub bbnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbnSaveAs.Click
        DoSaveAs()
    End Sub

    Private Sub cbAnalysisType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAnalysisType.SelectedIndexChanged
        DoUpdate()
    End Sub

    Private Sub bbnExpandFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbnExpandFiles.Click
        DoSetFiles()

    End Sub

    Private Sub bbnExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbnExpandAll.Click
        DoSetAll()

    End Sub
    Private Sub lbOutput_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbOutput.SelectedIndexChanged
        DoUpdate()

    End Sub

    Private Sub lbFunctions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbFunctions.SelectedIndexChanged
        ' Kept in step so DoSave and DoUpdateItem pick up the chosen function.
        MyFunction = lbFunctions.SelectedItem
        DoUpdate()
    End Sub

    Private Sub bbnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbnFirst.Click
        SetPosition(1)

    End Sub

    Private Sub bbnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbnPrevious.Click
        ' Moving back from the first stream wraps to the last; with 3 streams, Previous at 1 goes
        ' to 3.
        If fx.ActiveStream > 1 Then
            SetPosition(fx.ActiveStream - 1)
        Else
            SetPosition(fx.StreamCount)
        End If
    End Sub

    Private Sub bbnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbnNext.Click
        ' Moving forward from the last stream wraps to the first; with 3 streams, Next at 3 goes
        ' to 1.
        If fx.ActiveStream < fx.StreamCount Then
            SetPosition(fx.ActiveStream + 1)
        Else
            SetPosition(1)
        End If
    End Sub

    Private Sub bbnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bbnLast.Click
        SetPosition(fx.StreamCount)
    End Sub
End Class

''' <summary>
''' Lets the user pick an ffmpeg video or audio filter, set its parameters and pass the choice back
''' through cCode.sParam. On Load, DoInit reads cCode.sParam, and DoShowFilters loads the filter
''' entries from u into sFilterData and lbFilters, then selects the current filter. Selecting a
''' filter runs DoShowFilterItem, which builds one label and one text box per parameter and keeps
''' the boxes in eControls. Save rebuilds cCode.sParam as name=param=value:... from those boxes,
''' Cancel clears it, and both close the form.
''' </summary>
Public Class frmEditFilter
    ''' <summary>
    ''' Data for one listed filter. The three parameter arrays are sized alike and share an index,
    ''' so sParams(I), sParamsDefault(I) and sParamsDefine(I) describe the same parameter.
    ''' </summary>
    Public Structure FIlterType
        Public sDefine As String
        Public sDefault As String
        Public sParams() As String
        Public sParamsDefine() As String
        Public sParamsDefault() As String
    End Structure
    ''' <summary>
    ''' True when the first field of cCode.sParam is "V"; it chooses between the video and audio
    ''' command string types.
    ''' </summary>
    Dim bFilterType As Boolean
    Dim bNew As Boolean
    Dim bDefine As Boolean
    ''' <summary>
    ''' True while eControls holds the text boxes of the shown filter. DoSave reads the boxes only
    ''' when this is set.
    ''' </summary>
    Dim bControlsActive As Boolean
    ''' <summary>
    ''' Set by a click on a parameter box, so that changing the list selection asks before dropping
    ''' edits.
    ''' </summary>
    Dim bDataUpdated As Boolean
    Dim cParse As Parser.ClsParser

    Dim u As UserStrings.clsUserStrings
    Dim sFilterData() As FIlterType
    ''' <summary>
    ''' Text boxes of the selected filter, in the order of its sParams; DoSave pairs eControls(X)
    ''' with sParams(X).
    ''' </summary>
    Dim eControls() As TextBox

    Public Sub New(cParsein As Parser.ClsParser, uin As UserStrings.clsUserStrings)

        ' This call is required by the designer.
        InitializeComponent()
        cParse = cParsein

        u = uin
        ' Add any initialization after the InitializeComponent() call.


    End Sub
    Private Sub DoInit()
        ' cCode.sParam is read as type$new$setting$name and must have at least four fields. For
        ' "V$N$eq=a=1$Main" the form uses video filters, starts on "eq" with a=1, and the title
        ' names "Main".
        Dim sa() As String = Split(cCode.sParam, "$")
        bFilterType = (sa(0) = "V")
        bNew = (sa(1) = "N")
        Me.Text = "Filter Definition for " & sa(3) & " Output Set."
        bDefine = False
        bControlsActive = True
        bbnSave.Enabled = False

        DoShowFilters(sa(2))
        ' Cleared once it has been read, so closing the form without Save leaves an empty result.
        cCode.sParam = ""
        ' bDefine was set during DoShowFilters if any filter has parameters.
        bbnDefine.Visible = bDefine
        bbnSave.Enabled = False
        bDataUpdated = False
    End Sub
    Private Sub DoExit()
        Me.Close()
    End Sub
    Private Sub DoSave()
        ' Values are prepended, so the output is in reverse order. For sParams {"a","b"} holding
        ' "1" and "2", sx ends as "b=2:a=1:", and the result is "eq=b=2:a=1". Empty boxes are left
        ' out, and a filter without boxes returns just its name.
        cCode.sParam = lbFilters.SelectedItem
        If bControlsActive Then
            Dim sx As String = ""
            For X = 0 To UBound(eControls)

                With eControls(X)
                    If .Text <> "" Then
                        sx = sFilterData(lbFilters.SelectedIndex).sParams(X) & "=" & .Text & ":" & sx

                    End If
                End With

            Next
            If sx <> "" Then
                cCode.sParam = cCode.sParam & "=" & Mid(sx, 1, Len(sx) - 1)
            End If
        End If
        bbnSave.Enabled = False
        DoExit()
    End Sub
    Sub DoShowFilters(ByVal sDefault As String)
        Dim sNames() As String
        Dim sFields() As String
        Dim sType As String
        Dim sList As String
        Dim sFilter As String
        Dim Param() As String
        Dim trimParams() As String
        Dim sActive As String


        ' A non-empty value is read as name=param=value:... For "eq=a=1:b=2", sActive is "eq"
        ' and trimParams is {"a=1","b=2"}. A bare name, as DoSave returns for a filter without
        ' parameters, is read as that name with none.
        If sDefault <> "" Then
            ' "eq" becomes "eq=", which gives sActive "eq" and trimParams {""}.
            If InStr(sDefault, "=") = 0 Then sDefault = sDefault & "="
            Dim nEqual As Integer = InStr(sDefault, "=")
            trimParams = Split(Mid(sDefault, nEqual + 1, Len(sDefault) - nEqual), ":")
            sActive = Mid(sDefault, 1, nEqual - 1)

        Else
            ReDim trimParams(1)
            trimParams(0) = ""
            sActive = ""
        End If
        If bFilterType Then
            sType = "ffmpegvfilter"
        Else
            sType = "ffmpegafilter"
        End If
        sList = u.GetCommandStringItemsByType(sType)
        sNames = Split(sList, ",")
        ' One slot is made per name. Entries skipped for lacking a colon leave unused slots at the
        ' end.
        ReDim sFilterData(UBound(sNames))

        lbFilters.Items.Clear()
        Dim nColon As Integer
        Dim index As Integer = 0

        For Q As Integer = 0 To UBound(sNames)
            ' Filled at the index the entry gets in lbFilters, so the two stay in step.
            With sFilterData(lbFilters.Items.Count)
                sList = u.GetCommandStringByName(sType, sNames(Q))
                sFilter = sNames(Q)
                ' An entry reads head:default:definition\name:default:description\... The text
                ' before the first colon is ignored, and entries without a colon are not listed and
                ' leave their slot to the next entry.
                nColon = InStr(sList, ":")
                If nColon > 0 Then
                    lbFilters.Items.Add(sFilter)
                    If sFilter = sActive Then
                        ' Position of the active filter in the list. It stays 0, the first entry,
                        ' if no name matches.
                        index = lbFilters.Items.Count - 1
                    End If

                    Dim nPos As Integer = InStr(nColon + 1, sList, ":")
                    ' True whenever a second colon exists. Without one, the entry stays listed but
                    ' has no default, definition or parameters.
                    If nPos > (nColon) Then

                        If nPos = (nColon + 1) Then
                            .sDefault = ""
                        Else
                            ' For "x:5:text", nColon is 2 and nPos is 4, so the default is "5".
                            .sDefault = Mid$(sList, nColon + 1, nPos - nColon - 1)
                        End If

                        ' Text from the second colon to the first backslash is the definition.
                        ' Each later backslash-separated part is one parameter.
                        Dim nSlash As Integer = InStr(nPos + 1, sList, "\")
                        If nSlash = 0 Then
                            .sDefine = Mid$(sList, nPos + 1, Len(sList) - nPos)
                        Else

                            .sDefine = Mid$(sList, nPos + 1, nSlash - nPos - 1)
                            Param = Split(Mid$(sList, nSlash + 1, Len(sList) - nSlash), "\")
                            bDefine = True
                            ReDim .sParams(UBound(Param))
                            ReDim .sParamsDefine(UBound(Param))
                            ReDim .sParamsDefault(UBound(Param))
                            Dim I As Integer
                            I = 0
                            While I <= UBound(Param)
                                sFields = Split(Param(I), ":")
                                ' A part such as "gain:1.0:Volume factor" gives name "gain",
                                ' default "1.0" and that tooltip text. Parts with fewer than three
                                ' fields leave Nothing at that index.
                                If UBound(sFields) > 1 Then
                                    .sParams(I) = sFields(0)
                                    .sParamsDefault(I) = sFields(1)
                                    .sParamsDefine(I) = sFields(2)
                                End If
                                I = I + 1
                            End While
                            ' Saved values replace defaults by parameter name. This is done for
                            ' every filter with a matching parameter name, not only for sActive.
                            If sDefault <> "" Then
                                For I = 0 To UBound(trimParams)
                                    nPos = InStr(trimParams(I), "=")
                                    If nPos > 0 Then

                                        For J As Integer = 0 To UBound(.sParams)
                                            ' The text is split at its first "=", so "a=1" matches
                                            ' parameter "a" with value "1". Names no parameter
                                            ' matches are ignored.
                                            If Mid$(trimParams(I), 1, nPos - 1) = .sParams(J) Then
                                                .sParamsDefault(J) = Mid$(trimParams(I), nPos + 1, Len(trimParams(I)) - nPos)
                                                Exit For
                                            End If
                                        Next J

                                    End If
                                Next I
                            End If
                        End If

                    End If

                End If
            End With
        Next Q
        If lbFilters.Items.Count > 0 Then
            ' Setting the selection raises SelectedIndexChanged, which builds the parameter boxes
            ' for that filter.
            lbFilters.SelectedItem = lbFilters.Items(index)
        End If

    End Sub
    Private Sub DoShowFilterItem(ByVal nItem As Integer)
        ' Old boxes exist only if the last shown filter had parameters.
        If bControlsActive Then


            Dim cControl As Object
            ' The labels and text boxes, tagged "MYL". ToList takes a snapshot, so they can be
            ' removed from the form inside the loop.
            Dim MyLabels = Me.Controls.OfType(Of Control).Where(Function(x) x.Tag = "MYL").ToList
            For Each cControl In MyLabels
                Me.Controls.Remove(cControl)
                cControl.Dispose()
            Next
        End If
        With sFilterData(nItem)
            If Not IsNothing(.sParams) Then
                Dim nTop As Integer = lbFilters.Top
                Dim nLeft As Integer = lbFilters.Left + lbFilters.Width + 5
                ' The new boxes replace the previous set.
                ReDim eControls(.sParams.Count - 1)
                For Q As Integer = 0 To .sParams.Count - 1

                    Dim lblParam As New Label
                    lblParam.Top = nTop
                    lblParam.Text = .sParams(Q)
                    lblParam.Left = nLeft
                    lblParam.Height = 22
                    lblParam.Tag = "MYL"
                    ToolTip1.SetToolTip(lblParam, .sParamsDefine(Q) & " ")

                    Me.Controls.Add(lblParam)
                    lblParam.BringToFront()
                    Dim txtParam As New TextBox
                    txtParam.Top = nTop
                    ' Boxes sit 70 pixels right of their labels, and rows step down 24 pixels from
                    ' the top of the list.
                    txtParam.Left = nLeft + 70
                    txtParam.Height = 22
                    txtParam.Text = .sParamsDefault(Q)
                    txtParam.Tag = "MYL"
                    ' A click on a box, not a change of its text, enables Save and marks the data
                    ' as changed.
                    AddHandler txtParam.Click, AddressOf EditChange

                    ToolTip1.SetToolTip(txtParam, .sParamsDefine(Q) & " ")

                    eControls(Q) = txtParam
                    Me.Controls.Add(txtParam)
                    txtParam.BringToFront()
                    nTop = nTop + 24
                    bControlsActive = True

                Next
                ' The form grows when the rows run past its bottom edge.
                If nTop > Me.Height Then
                    Me.Height = nTop + lbFilters.Top + 24
                End If
            Else
                ' With no parameters, no boxes exist, so DoSave returns only the filter name.
                bControlsActive = False

            End If
        End With

    End Sub

    Private Sub bbnSave_Click(sender As Object, e As EventArgs) Handles bbnSave.Click
        DoSave()
        DoExit()
    End Sub

    Private Sub bbnCancel_Click(sender As Object, e As EventArgs) Handles bbnCancel.Click
        ' An empty result tells the caller nothing was chosen.
        cCode.sParam = ""
        DoExit()
    End Sub

    Private Sub frmEditFilter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DoInit()
    End Sub

    Private Sub bbnDefine_Click(sender As Object, e As EventArgs) Handles bbnDefine.Click
        ' Filters without a definition part have an empty sDefine, which gives the fallback text.
        Dim sMsg As String = sFilterData(lbFilters.SelectedIndex).sDefine
        If sMsg = "" Then
            sMsg = "No Definition Available for " + lbFilters.SelectedItem
        End If
        MsgBox(sMsg, vbOKCancel, "Definition of " + lbFilters.SelectedItem)

    End Sub
    Private Sub EditChange(sender As Object, e As EventArgs)
        bbnSave.Enabled = True
        bDataUpdated = True

    End Sub

    Private Sub lbFilters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbFilters.SelectedIndexChanged
        If bbnSave.Enabled And bDataUpdated Then
            ' On a No answer the handler returns early and the existing boxes stay.
            Dim rx = cParse.MyMsgBox("Do You wish to Continue and Lose Changes?", "4", MessageBoxButtons.OKCancel)
            If rx = System.Windows.Forms.DialogResult.No Then

                Exit Sub
            End If
            bDataUpdated = False
        End If
        DoShowFilterItem(lbFilters.SelectedIndex)
        ' Save is enabled after any selection, so a filter can be saved without editing its
        ' values.
        bbnSave.Enabled = True

    End Sub
End Class

Namespace Parser

    ''' <summary>
    ''' Asks the user (messages, list picks, files) and replaces the prosigns of a command with the
    ''' user strings they name.
    ''' </summary>
    Public Class ClsParser

        ''' <summary>
        ''' An input. SSHInput names the output set it uses, "None" or "" for none.
        ''' </summary>
        Public Class Input
            Public SSHInput As String
        End Class

        Const OPTIONFILES As Integer = 5
        ' Bare $Name$ prosigns are looked up in these user string types, in this order.
        Const sBareTypes As String = "System,TEXT,USER"

        Dim u As UserStrings.clsUserStrings

        Public Sub New(ByVal uin As UserStrings.clsUserStrings)
            u = uin
        End Sub

        Public Function MyMsgBox(ByVal sMsg As String, ByVal sTitle As String, ByVal buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(sMsg, sTitle, buttons)
        End Function

        ''' <summary>
        ''' Lets the user pick from the items of sList, split on sSep, with sDefault selected. Unless
        ''' bNoDefine, the text after an item's first ":" is its definition: the list shows the names
        ''' and only names come back. Several picks (bMultiple) are joined with sSep. Cancel, no
        ''' choice or an empty list give "".
        ''' </summary>
        Public Function GetListData(ByVal bMultiple As Boolean, ByVal sList As String, ByVal sDefault As String, ByVal sTitle As String, ByVal bNoDefine As Boolean, ByVal sSep As String, ByVal bUnused As Boolean) As String

            Dim f As frmGetList
            Dim sItems() As String
            Dim n, n1 As Integer

            GetListData = ""
            If sList = "" Then Exit Function
            sItems = Split(sList, sSep)
            f = New frmGetList
            f.Text = sTitle
            f.bMultiple = bMultiple
            f.sDefault = sDefault
            f.sSep = sSep
            ReDim f.sNames(UBound(sItems))
            ReDim f.sDefines(UBound(sItems))
            For n = 0 To UBound(sItems)
                f.sNames(n) = sItems(n)
                f.sDefines(n) = ""
                n1 = InStr(sItems(n), ":")
                If Not bNoDefine And n1 > 0 Then
                    f.sNames(n) = Left(sItems(n), n1 - 1)
                    f.sDefines(n) = Mid(sItems(n), n1 + 1)
                End If
            Next
            If f.ShowDialog() = DialogResult.OK Then GetListData = f.sResult
            f.Dispose()
        End Function

        ''' <summary>
        ''' When sText holds sPart, asks for files (several for OPTIONFILES) and replaces every sToken
        ''' with the chosen paths, joined with a space. A cancelled dialog gives "".
        ''' </summary>
        Public Function CheckPartStr(ByVal nOption As Integer, ByVal bAsk As Boolean, ByVal sText As String, ByVal sPart As String, ByVal sToken As String) As String

            If InStr(sText, sPart) = 0 Then Return sText
            Using f As New OpenFileDialog
                f.Multiselect = (nOption = OPTIONFILES)
                f.Title = "Select File for " & sToken
                If f.ShowDialog() <> DialogResult.OK Then Return ""
                Return sText.Replace(sToken, String.Join(" ", f.FileNames))
            End Using
        End Function

        ''' <summary>
        ''' Replaces each $Type:Name$ with that user string and each $Name$ with the user string of
        ''' that name of a type in sBareTypes. Any other $...$, such as $FILE$, stays.
        ''' </summary>
        Public Function ReplaceProsigns(ByVal sText As String) As String

            Dim n, n1 As Integer
            Dim s As String

            n = InStr(sText, "$")
            Do While n > 0
                n1 = InStr(n + 1, sText, "$")
                If n1 = 0 Then Exit Do
                s = GetProsignText(Mid(sText, n + 1, n1 - n - 1))
                If s <> "" Then
                    sText = Left(sText, n - 1) & s & Mid(sText, n1 + 1)
                    n = InStr(n + Len(s), sText, "$")
                Else
                    ' The closing "$" may open the next prosign.
                    n = n1
                End If
            Loop
            Return sText
        End Function

        Private Function GetProsignText(ByVal sName As String) As String

            Dim n As Integer
            Dim s As String

            n = InStr(sName, ":")
            If n > 0 Then Return u.GetUserStringByName(Left(sName, n - 1), Mid(sName, n + 1))
            For Each sType As String In Split(sBareTypes, ",")
                s = u.GetUserStringByName(sType, sName)
                If s <> "" Then Return s
            Next
            Return ""
        End Function

    End Class

End Namespace

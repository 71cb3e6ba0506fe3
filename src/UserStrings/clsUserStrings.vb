Namespace UserStrings

    ''' <summary>
    ''' The program's named strings in two tables: the command strings (the catalogue of System
    ''' commands, codecs, formats, filters and other options) from commandstrings.txt, and the
    ''' user's own strings from userstrings.txt. Each non-blank line of either file is Type, Name and
    ''' Text, tab-separated. A missing file is an empty table.
    ''' </summary>
    Public Class clsUserStrings

        Structure StringItemType
            Public sType As String
            Public Name As String
            Public Text As String
        End Structure

        Dim sCommandItems As List(Of StringItemType)
        Dim sUserItems As List(Of StringItemType)

        Public Sub New()
            sCommandItems = LoadStrings("commandstrings.txt")
            sUserItems = LoadStrings("userstrings.txt")
        End Sub

        Private Function LoadStrings(ByVal sFile As String) As List(Of StringItemType)
            Dim sItems As New List(Of StringItemType)
            Dim s() As String
            For Each sLine As String In Split(cCode.LoadFileStream(sFile), vbLf)
                sLine = sLine.TrimEnd(ControlChars.Cr)
                If Trim(sLine) <> "" Then
                    ' Only the first two tabs split, so a Text may hold tabs of its own.
                    s = sLine.Split(New Char() {ControlChars.Tab}, 3)
                    Dim sItem As New StringItemType
                    sItem.sType = s(0)
                    sItem.Name = If(UBound(s) > 0, s(1), "")
                    sItem.Text = If(UBound(s) > 1, s(2), "")
                    sItems.Add(sItem)
                End If
            Next
            Return sItems
        End Function

        Private Function GetItemsByType(ByVal sItems As List(Of StringItemType), ByVal sType As String) As String
            Return String.Join(",", sItems.Where(Function(x) x.sType = sType).Select(Function(x) x.Name))
        End Function

        Private Function GetItemByName(ByVal sItems As List(Of StringItemType), ByVal sType As String, ByVal sName As String) As String
            For Each sItem As StringItemType In sItems
                If sItem.sType = sType And sItem.Name = sName Then Return sItem.Text
            Next
            Return ""
        End Function

        Public Function GetCommandStringItemsByType(ByVal sType As String) As String
            Return GetItemsByType(sCommandItems, sType)
        End Function

        Public Function GetCommandStringByName(ByVal sType As String, ByVal sName As String) As String
            Return GetItemByName(sCommandItems, sType, sName)
        End Function

        Public Function GetSystemCommandByName(ByVal sName As String) As String
            Return GetItemByName(sCommandItems, "System", sName)
        End Function

        Public Function GetUserStringItemsbyType(ByVal sType As String) As String
            Return GetItemsByType(sUserItems, sType)
        End Function

        Public Function GetUserStringByName(ByVal sType As String, ByVal sName As String) As String
            Return GetItemByName(sUserItems, sType, sName)
        End Function

        ''' <summary>
        ''' Every user string as "Type Name", comma-joined.
        ''' </summary>
        Public Function GetUserStringItems() As String
            Return String.Join(",", sUserItems.Select(Function(x) x.sType & " " & x.Name))
        End Function

    End Class

End Namespace

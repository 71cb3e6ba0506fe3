Namespace Analysis

    ''' <summary>
    ''' The analysis sets from analysissets.txt: one set a line, its name before the first tab.
    ''' </summary>
    Public Class clsAnalysis

        Dim sSets As New List(Of String)

        Public Sub New()
            For Each sLine As String In Split(cCode.LoadFileStream("analysissets.txt"), vbLf)
                sLine = Split(sLine.TrimEnd(ControlChars.Cr), vbTab)(0)
                If Trim(sLine) <> "" Then sSets.Add(sLine)
            Next
        End Sub

        ''' <summary>
        ''' The names, comma-joined; "" when there are none.
        ''' </summary>
        Public Function GetAnalysisSets() As String
            Return String.Join(",", sSets)
        End Function

    End Class

End Namespace

Namespace Play

    ''' <summary>
    ''' Runs an output set's command. Its first word is the program (ffmpeg, ffplay) and the rest
    ''' its arguments; no shell is involved.
    ''' </summary>
    Public Class clsPlay

        ' How many of the last lines the program wrote go into the test report.
        Const nReportLines As Integer = 5

        Dim cParse As Parser.ClsParser

        Public Sub New(ByVal cParsein As Parser.ClsParser)
            cParse = cParsein
        End Sub

        ''' <summary>
        ''' Replaces the prosigns, joins the lines and runs the command until it ends. Returns True
        ''' when it ran and ended with 0. With bTest the result is reported to the user.
        ''' </summary>
        Public Function CreateOutputStreamData(ByVal bTest As Boolean, ByVal sCommand As String) As Boolean

            Dim s, sProgram, sArgs, sMsg As String
            Dim n As Integer
            Dim sLines() As String

            s = cParse.ReplaceProsigns(sCommand)
            s = Trim(s.Replace(vbCrLf, " ").Replace(vbLf, " ").Replace(vbCr, " "))
            n = InStr(s, " ")
            If n > 0 Then
                sProgram = Left(s, n - 1)
                sArgs = Mid(s, n + 1)
            Else
                sProgram = s
                sArgs = ""
            End If

            Using p As New Process
                p.StartInfo.FileName = sProgram
                p.StartInfo.Arguments = sArgs
                p.StartInfo.UseShellExecute = False
                p.StartInfo.RedirectStandardError = True
                Try
                    p.Start()
                Catch ex As Exception
                    If bTest Then cParse.MyMsgBox("Unable to start " & sProgram & ": " & ex.Message, "Test Result", MessageBoxButtons.OK)
                    Return False
                End Try
                sLines = Split(Trim(p.StandardError.ReadToEnd().Replace(vbCr, "")), vbLf)
                p.WaitForExit()
                CreateOutputStreamData = (p.ExitCode = 0)
                If bTest Then
                    sMsg = sProgram & " ended with code " & p.ExitCode & "." & vbCrLf &
                        String.Join(vbCrLf, sLines.Skip(Math.Max(0, sLines.Length - nReportLines)))
                    cParse.MyMsgBox(sMsg, "Test Result", MessageBoxButtons.OK)
                End If
            End Using
        End Function

    End Class

End Namespace

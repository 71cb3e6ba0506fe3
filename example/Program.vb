''' <summary>
''' The caller's part: creates the helper classes and clsFFMPeg over the data files in the current
''' folder, opens the editor on the set named as the argument (a new set with none), and saves the
''' output sets when the editor reports "Update".
''' </summary>
Module Program
    <STAThread>
    Sub Main(ByVal args() As String)
        Dim u As New UserStrings.clsUserStrings()
        Dim cParse As New Parser.ClsParser(u)
        Dim cPlay As New Play.clsPlay(cParse)
        Dim cAnal As New Analysis.clsAnalysis()
        Dim fx As New clsFFMPeg(cParse, cPlay, cAnal, u)
        Dim sResult As String

        If args.Length > 0 Then
            fx.ActiveStream = fx.GetStreamIndexbyName(args(0))
            sResult = fx.DoEditOutputSet(fx.StreamType, fx.StreamFunction, args(0))
        Else
            sResult = fx.DoAddOutputSet("FFMpeg", "Process")
        End If
        If sResult = "Update" Then fx.SaveStreamData()
    End Sub
End Module

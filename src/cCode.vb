''' <summary>
''' Shared state and file access for the library. sParam carries text between clsFFMPeg and its
''' dialogs, and data files are read and written by name in the current folder.
''' </summary>
Public Module cCode
    Public sParam As String
    Public InputID As String

    ''' <summary>
    ''' Returns the whole text of the file, or "" when there is no such file.
    ''' </summary>
    Public Function LoadFileStream(ByVal sFile As String) As String
        If Not System.IO.File.Exists(sFile) Then Return ""
        Return System.IO.File.ReadAllText(sFile)
    End Function

    ''' <summary>
    ''' Writes the text as given, adding nothing.
    ''' </summary>
    Public Sub SaveFileStream(ByVal sText As String, ByVal sFile As String)
        System.IO.File.WriteAllText(sFile, sText)
    End Sub
End Module

''' <summary>
''' The font-file extensions that File_Finder lists and shows, and the program's start.
''' </summary>
Module ING_Font

    ' TrueType font and TrueType collection, four characters each with the dot.
    Public Const ext1 As String = ".ttf"
    Public Const ext2 As String = ".ttc"

    Sub Main()
        Application.Run(New File_Finder)
    End Sub

End Module

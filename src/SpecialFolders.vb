Public Module SpecialFolders

    ''' <summary>
    ''' The shell's folder IDs (CSIDL values), which Environment.SpecialFolder shares.
    ''' </summary>
    Public Enum SpecialFolderEx
        CommonDocuments = 46
    End Enum

    ''' <summary>
    ''' The machine's folder for the given ID, such as the common documents folder.
    ''' </summary>
    Public Function GetFolderPath(ByVal iFolder As SpecialFolderEx) As String
        GetFolderPath = Environment.GetFolderPath(CType(iFolder, Environment.SpecialFolder))
    End Function

End Module

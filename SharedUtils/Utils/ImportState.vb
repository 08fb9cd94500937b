Namespace Utils

    ''' <summary>
    ''' Status of the file during the import
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ImportState

        ''' <summary>
        ''' File already imported
        ''' </summary>
        ''' <remarks></remarks>
        Imported

        ''' <summary>
        ''' All checks OK, file is ready to be imported
        ''' </summary>
        ''' <remarks></remarks>
        Ok

        ''' <summary>
        ''' A problem has been found preventing the import
        ''' </summary>
        ''' <remarks></remarks>
        NotImportable
    End Enum
End Namespace

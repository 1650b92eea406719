''' <summary>
''' Shared string constants naming a settings section and one key within it.
''' </summary>
Module ExternalFilePaths

    Public Const REG_SECT_EXTERNAL_FILE_PATHS As String = "ExternalFilePaths"

    Public Const REG_KEY_LOCAL_PATH_INI As String = "PathForINI"

End Module

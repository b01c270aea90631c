''' <summary>
''' Codes the dashboard's documents and Office checks use.
''' </summary>
Public Class CoreEnums

    ''' <summary>
    ''' A stored document's type, as frmManageWriteMenuItems stores it from the file's extension
    ''' (.ltrx a letter transform, .lblx labels). Word documents and templates have codes of their
    ''' own; the write menu manager stores no file under them (it files .docx and .dotx as
    ''' unrecognised, 9).
    ''' </summary>
    Public Enum DocumentTypeEnum
        DOC_TRANSFORM = 2
        DOC_LABELS = 3
        DOC_TRANSFORM_DOCX = 4
        DOC_TRANSFORM_DOTX = 5
    End Enum

    ''' <summary>
    ''' The installed Word version, as CoreFunctions.GetWordVersion returns it (0 when none).
    ''' </summary>
    Public Enum OfficeVersionType
        NONE = 0
    End Enum

End Class

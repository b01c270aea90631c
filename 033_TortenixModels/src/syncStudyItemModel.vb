''' <summary>
''' The study item's sync record, as the other sync*Model classes are for their tables: the study
''' item's own fields (StudyItem, StudyItemDsc, Study, Cost, StudyItemType, LedgerCode), which the
''' study item proxy writes to the local table.
''' </summary>
Public Class syncStudyItemModel
    Inherits Tortenix.Xperios.Models.StudyItemModel

End Class

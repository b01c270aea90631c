Imports Tortenix.Xperios.Core

Partial Public Interface ISpreadsheetViewModel
    Inherits IBaseViewModel


    Property SpreadsheetDataType As Type

End Interface

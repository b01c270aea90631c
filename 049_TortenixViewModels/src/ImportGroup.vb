' Carries one imported group row: a Guid key and a description.
Option Strict On

Public Class ImportGroup
    Implements IImportLinkedList

    Public Property GroupID As Guid
    Public Property GroupDsc As String
End Class

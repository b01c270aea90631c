''' <summary>
''' The program's key values: Empty is the key a row takes where its lookup finds no match
''' (AddPupilManagerViewModel.ProcessImportExcel).
''' </summary>
Public NotInheritable Class AppGuid

    Public Shared ReadOnly Empty As Guid = Guid.Empty

End Class

''' <summary>
''' Six outcomes of a delete or archive request: allowed, rejected, or completed.
''' </summary>
Public Enum DeleteOptionEnum
	OKToDelete
	OKToArchive
	RejectDelete
	Deleted
	Archived
	RejectArchive
End Enum

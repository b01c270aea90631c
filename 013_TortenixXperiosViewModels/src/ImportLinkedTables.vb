' Plain property-only classes that carry imported records, one class per kind of record, each
' implementing IImportLinkedList with no methods of its own. They hold no shared state and need no
' call order: callers set and read the auto-properties directly. Records relate only through Guid
' values carried under matching names, such as StudyID in ImportStudy, ImportStudyMember and
' ImportStudyItem, or InvoiceTransID beside ImportInvoice.TransID.
Imports Tortenix.Xperios.Models

Public Class ImportLocalAuthority
    Implements IImportLinkedList
    Public Property LocalAuthorityID As Guid
    Public Property LocalAuthorityDsc As String
End Class
Public Class ImportJobRole
    Implements IImportLinkedList
    Public Property JobRoleID As Guid
    Public Property JobRoleDsc As String
End Class
Public Class ImportPackage
    Implements IImportLinkedList

    Public Property Package As Guid
    Public Property PackageDsc As String
    Public Property Debtor As Guid
    Public Property PupilID As Guid
    Public Property AcademicYear As Guid
    ''' <summary>
    ''' Nullable, so a package can carry no invoice; ImportStudyMember.InvoiceTransID is a plain
    ''' Guid and cannot be Nothing.
    ''' </summary>
    Public Property InvoiceTransID As Guid?
End Class
Public Class ImportInvoice
    Implements IImportLinkedList
    Public Property TransID As Guid
    Public Property TransNo As Integer
    Public Property TransDate As DateTime
    Public Property Debtor As Guid
    Public Property TransValue As Decimal
    Public Property PaidValue As Decimal
    Public Property Status As String
    Public Property OrderNo As String
    Public Property InvoiceHeading As String
    ''' <summary>
    ''' AcademicYear and InvoiceType are nullable here, while ImportPackage.AcademicYear is a plain
    ''' Guid.
    ''' </summary>
    Public Property AcademicYear As Guid?
    Public Property InvoiceType As Byte?
    Public Property GoodsValue As Decimal
    Public Property OutstandingBalance As Decimal
    ''' <summary>
    ''' The bursary fields pair by number: Bursary1ID goes with Bursary1Amt and Bursary2ID with
    ''' Bursary2Amt.
    ''' </summary>
    Public Property Bursary1ID As Guid
    Public Property Bursary2ID As Guid
    Public Property Bursary1Amt As Decimal
    Public Property Bursary2Amt As Decimal
    Public Property DiscountDsc As String
    Public Property DiscountAmt As Decimal
End Class
Public Class ImportStudy
    Implements IImportLinkedList
    Public Property StudyID As Guid
    Public Property StudyDsc As String
    Public Property StudyCode As String
End Class
Public Class ImportStudyMember
    Implements IImportLinkedList
    Public Property StudyMemberID As Guid
    Public Property StudyID As Guid
    Public Property PupilID As Guid
    Public Property DebtorID As Guid
    Public Property InvoiceTransID As Guid
End Class
Public Class ImportStudyItem
    Implements IImportLinkedList
    Public Property StudyItemID As Guid
    Public Property StudyID As Guid
    Public Property StudyItemDsc As String
    Public Property StudyItemType As String
    Public Property LedgerCode As Guid
    ''' <summary>
    ''' Cost is an Integer, unlike the Decimal money fields on ImportInvoice, so it holds no
    ''' fractional amounts.
    ''' </summary>
    Public Property Cost As Integer
End Class
Public Class ImportBursary
    Implements IImportLinkedList
    Public Property BursaryID As Guid
    Public Property BursaryDsc As String
End Class
Public Class ImportBusinessType
    Implements IImportLinkedList
    Public Property BusinessTypeID As Guid
    Public Property BusinessTypeDsc As String
End Class
Public Class ImportQnAPair
    Implements IImportLinkedList
    ''' <summary>
    ''' Wraps a whole QnAModel instead of flat fields; the property is Nothing until it is set.
    ''' </summary>
    Public Property QnAModel As QnAModel
End Class

' Carries an imported package linking debtor, pupil and academic year, with an optional invoice
' Guid.
Option Strict On

Public Class ImportPackage
    Implements IImportLinkedList

    Public Property Package As Guid
    Public Property PackageDsc As String
    Public Property Debtor As Guid
    Public Property PupilID As Guid
    Public Property AcademicYear As Guid
    Public Property InvoiceTransID As Guid?
End Class

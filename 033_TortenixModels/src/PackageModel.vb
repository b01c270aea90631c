' Carries one package record that ties a description to a debtor, a pupil and an academic year by
' Guid, with an optional invoice link.
Imports System.Runtime.Serialization

Public Class PackageModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember()> _
    Public Property Package As System.Guid
    <DataMember()> _
    Public Property PackageDsc As String
    <DataMember()> _
    Public Property Debtor As System.Guid
    <DataMember()> _
    Public Property PupilID As System.Guid
    <DataMember()> _
    Public Property AcademicYear As System.Guid
    <DataMember()> _
    Public Property InvoiceTransID As System.Nullable(Of System.Guid)

    Public Sub New()
        Package = System.Guid.NewGuid()
        PackageDsc = ""
        Debtor = Guid.Empty
        PupilID = Guid.Empty
        AcademicYear = Guid.Empty
        ' Only the invoice link can be Nothing. The other links start as Guid.Empty.
        InvoiceTransID = Nothing
    End Sub

End Class

Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKSchoolModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncSchoolModel
    Inherits BaseModel

    <DataMember()>
    Public Property SchoolID As Guid

    <DataMember()>
    Public Property DFENumber As String

    <DataMember()>
    Public Property FinancialCode As String

    <DataMember()>
    Public Property BillingMethod As String

    <DataMember()>
    Public Property Area As Guid?

    <DataMember()>
    Public Property SchoolType As Guid

    <DataMember()>
    Public Property LocalAuthority As Guid?

    <DataMember()>
    Public Property Ward As Guid?

    <DataMember()>
    Public Property SchoolCategory As Guid?

    <DataMember()>
    Public Property ConstitutionDate As Date?

    <DataMember()>
    Public Property Archive As Boolean

    <DataMember()>
    Public Property ArchivedDate As Date?


End Class

Imports System.Runtime.Serialization

''' <summary>
''' A school (tblSchool) as the V5 School proxy reads it and SchoolViewModel edits it: the fields
''' of syncSchoolModel, with the school's contact associations as dependants.
''' </summary>
Public Class SchoolModel
    Inherits ContactBaseModel

    Public Sub New()
        MyBase.New()
        Me.Archive = False
        ' Starts as an empty list so AddContactAssociation can add without a null check.
        ContactAssociationModels = New List(Of ContactAssociationModel)
    End Sub

#Region "Model Properties"

    <DataMember>
    Public Property SchoolID As Guid = Guid.NewGuid

    <DataMember>
    Public Property DFENumber As String = ""

    <DataMember>
    Public Property FinancialCode As String = ""

    <DataMember>
    Public Property BillingMethod As String = ""

    <DataMember>
    Public Property Area As Guid? = Nothing

    <DataMember>
    Public Property SchoolType As Guid = Guid.Empty

    <DataMember>
    Public Property LocalAuthority As Guid? = Nothing

    <DataMember>
    Public Property Ward As Guid? = Nothing

    <DataMember>
    Public Property SchoolCategory As Guid? = Nothing

    <DataMember>
    Public Property ConstitutionDate As Date? = Nothing

    <DataMember>
    Public Property ArchivedDate As Date? = Nothing

    <DataMember>
    Public Property ContactAssociationModels As List(Of ContactAssociationModel)

#End Region

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return "School"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblSchool"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return SchoolID
        End Get
    End Property

    ''' <summary>
    ''' Adds a contact association whose parent contact is this school and returns it.
    ''' </summary>
    Public Function AddContactAssociation() As ContactAssociationModel
        Dim rtn As New ContactAssociationModel With {.ContactID = SchoolID}
        ContactAssociationModels.Add(rtn)
        Return rtn
    End Function

End Class

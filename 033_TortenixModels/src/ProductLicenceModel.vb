' Records how many licences of one product a customer holds. It inherits ListBaseModel rather than
' the record-card base, so it has no description, table or ID overrides.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class ProductLicenceModel
    Inherits ListBaseModel

    Public Sub New()
        Me.ProductLicence = Guid.NewGuid()
        Me.CustomerID = Guid.Empty
        Me.ProductID = Guid.Empty
        Me.NoOfLicences = 0
    End Sub

    ''' <summary>
    ''' Computed on each read and not a DataMember, giving the hyphenated 36-character Guid form in
    ''' upper case.
    ''' </summary>
    Public ReadOnly Property ProductIDStr As String
        Get
            Return Me.ProductID.ToString().ToUpper()
        End Get
    End Property

    <DataMember()>
    Public Property ProductLicence As Guid
    <DataMember()>
    Public Property CustomerID As Guid
    <DataMember()>
    Public Property ProductID As Guid
    <DataMember()>
    Public Property NoOfLicences As Integer

End Class

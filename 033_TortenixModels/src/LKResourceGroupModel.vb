Imports Tortenix.Core

''' <summary>
''' Lookup row of ResourceGroup as the data proxy's local table holds it; the field names match
''' syncResourceGroupModel.
''' </summary>
Public Class LKResourceGroupModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property ResourceGroup As Guid

    Public Property ResourceGroupDsc As String

    Public Property ResourceCategory As Guid

    Public Property VATCode As Guid

    Public Property LedgerCode As Guid

    Public Property ActivityRate As Guid?

    Public Property OfferForHire As Boolean

    Public Property OfferForSale As Boolean

    Public Property AdditionalInformationForm As Guid?

    Public Property ResourceCategoryDsc As String

    Public Property ResourceCategoryType As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ResourceGroup
        End Get
    End Property

End Class

' Lookup row for marketing lists: a Guid key, a description, a Query string and an archive flag,
' exposed through ILKRowBaseModel.
Imports Tortenix.Core

Public Class LKMarketingListModel
    Inherits BaseModel
    Implements ILKRowBaseModel

#Region "Properties"
    Public Property MarketingList As Guid
    Public Property MarketingListDsc As String
    Public Property Query As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region

#Region "ByPass Properties"
    ''' <summary>
    ''' Mirrors MarketingList; ID has no storage of its own.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return MarketingList
        End Get
    End Property
#End Region

End Class

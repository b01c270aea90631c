Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' Represents a User Defined Marketing List for the LKMarketingList Table
''' </summary>
''' <remarks>
''' MarketingList Guid PK
''' MarketingListDsc str 
''' QueryID Guid Nullable
''' ContactIDColumn str Nullable
''' </remarks>
Public Class LKMarketingListModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    <DataMember> Public Property MarketingList As Guid
    <DataMember> Public Property MarketingListDsc As String
    ''' <summary>
    ''' Unlike MarketingList, QueryID may be Nothing, so check HasValue before reading Value, which
    ''' throws when empty.
    ''' </summary>
    <DataMember> Public Property QueryID As Guid?
    <DataMember> Public Property ContactIDColumn As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' ID always returns MarketingList.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.MarketingList
        End Get
    End Property

End Class

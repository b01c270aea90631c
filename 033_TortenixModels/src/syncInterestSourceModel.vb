' Describes an interest-source row in two shapes: a sync shape whose three properties are marked
' DataMember, and a lookup shape with the same columns that implements ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Model for the InterestSource Table
''' </summary>
Public Class syncInterestSourceModel
    Inherits BaseModel

    <DataMember()>
    Public Property InterestSource As Guid

    <DataMember()>
    Public Property InterestSourceDsc As String
    <DataMember()>
    Public Property Archive As Boolean

End Class
''' <summary>
''' Lookup Table Model
''' </summary>
Public Class LKInterestSourceModel
    Inherits BaseModel
    Implements ILKRowBaseModel

    Public Property InterestSource As Guid
    Public Property InterestSourceDsc As String
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


#Region "ILKRowBaseModel Implementation... NOT IMPLEMENTING PROPERTY FOR FOREIGN COLUMNAL VALUES"
    ''' <summary>
    ''' ID returns InterestSource on every get rather than storing a copy, so the two always agree
    ''' and ID cannot be set directly.
    ''' </summary>
    Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.InterestSource
        End Get
    End Property
#End Region


End Class

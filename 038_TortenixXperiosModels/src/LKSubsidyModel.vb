' Carries one subsidy row as serializable properties, keyed by Subsidy through ILKRowBaseModel.ID,
' with its value, flags for what it covers and a school-year span stored as plain fields that
' nothing here interprets.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKSubsidyModel
       Inherits BaseModel
       Implements ILKRowBaseModel

#Region "Constructors"

#End Region

       <DataMember()> Public Property Subsidy As Guid
       <DataMember()> Public Property SubsidyDsc As String
       <DataMember()> Public Property SubsidyFullDsc As String
       <DataMember()> Public Property SchoolID As Guid
       <DataMember()> Public Property SubsidyType As String
       ''' <summary>
       ''' Single is a binary floating-point type, unlike the Decimal amounts in other models, so
       ''' fractional values may not be held exactly.
       ''' </summary>
       <DataMember()> Public Property SubsidyValue As Single
       <DataMember()> Public Property SubsidyCoversOutOfSchoolActivity As Boolean
       <DataMember()> Public Property SubsidyCoversTuition As Boolean
       <DataMember()> Public Property SubsidyCoversHire As Boolean
       ''' <summary>
       ''' Byte, so each school-year bound fits only 0 to 255.
       ''' </summary>
       <DataMember()> Public Property FromSchoolYear As Byte
       <DataMember()> Public Property ToSchoolYear As Byte
       <DataMember()> Public Property LimitToOne As Boolean
       <DataMember()> Public Property OfferApplicants As Boolean

#Region "ILKRowBaseModel Implementation"
       Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
           Get
               Return Subsidy
           End Get
       End Property

       Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region

   End Class

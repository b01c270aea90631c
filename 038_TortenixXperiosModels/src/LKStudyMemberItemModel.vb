' Carries one row of data for an item under a study member as serializable properties, with no
' logic beyond exposing its key through ILKRowBaseModel. ID returns StudyMemberItem, so assigning
' that field also changes the row identity.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKStudyMemberItemModel
       Inherits BaseModel
       Implements ILKRowBaseModel

#Region "Constructors"

#End Region

       <DataMember()> Public Property StudyMemberItem As Guid
       <DataMember()> Public Property StudyMember As Guid
       <DataMember()> Public Property StudyItem As Guid
       <DataMember()> Public Property Narrative As String
       <DataMember()> Public Property Cost As Decimal
       ''' <summary>
       ''' Both bursary references are nullable, but their amounts below are plain Decimal, so an
       ''' unset amount reads as zero rather than as missing.
       ''' </summary>
       <DataMember()> Public Property Bursary1 As Guid?
       <DataMember()> Public Property Bursary2 As Guid?
       <DataMember()> Public Property Bursary1Amt As Decimal
       <DataMember()> Public Property Bursary2Amt As Decimal
       <DataMember()> Public Property ActivityPlan As Guid?
       <DataMember()> Public Property Remission As Guid?
       <DataMember()> Public Property Subsidy As Guid?
       <DataMember()> Public Property DiscountDsc As String
       <DataMember()> Public Property Discount As Decimal

#Region "ILKRowBaseModel Implementation"
       Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
           Get
               Return StudyMemberItem
           End Get
       End Property

       Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
#End Region


   End Class

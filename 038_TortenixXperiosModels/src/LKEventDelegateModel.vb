' Extends the inherited activity data with a delegate booking for an event, keyed by
' EventDelegate. It adds lead and per-type delegate counts, an optional subsidy, a discount with
' its description, free text, and descriptive event and service details.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKEventDelegateModel
    Inherits LKPupilActivityModel
    Implements ILKRowBaseModel

    <DataMember>
    Public Property EventDelegate As Guid

    ''' <summary>
    ''' The quantity fields are independent integers, and nothing here keeps DelegateQty in step
    ''' with the lead or per-type counts.
    ''' </summary>
    <DataMember>
    Public Property LeadDelegateQty As Integer

    <DataMember>
    Public Property DelegateQty As Integer

    <DataMember>
    Public Property DelegateType1Qty As Integer

    <DataMember>
    Public Property DelegateType2Qty As Integer

    <DataMember>
    Public Property DelegateType3Qty As Integer

    <DataMember>
    Public Property DelegateType4Qty As Integer

    ''' <summary>
    ''' Subsidy is nullable, so a booking may carry no subsidy.
    ''' </summary>
    <DataMember>
    Public Property Subsidy As Guid?

    <DataMember>
    Public Property DiscountDsc As String

    <DataMember>
    Public Property Discount As Decimal

    <DataMember>
    Public Property Narrative As String

    <DataMember>
    Public Property Reason As String

    <DataMember>
    Public Property Experience As String

    <DataMember>
    Public Property EventDsc As String

    <DataMember>
    Public Property AcademicYear As Guid

    <DataMember>
    Public Property ServiceTypeDsc As String

    <DataMember>
    Public Property ServiceTypeCategory As Byte

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return EventDelegate
        End Get
    End Property

End Class

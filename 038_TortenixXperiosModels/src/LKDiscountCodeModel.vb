' Describes one discount code: its code text, description, type and value, a use limit with a
' usage count and an email, and optional links that narrow which services, activities, auditions,
' exam sessions or events it covers; ILKRowBaseModel exposes its key and Archive flag.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel.DataAnnotations

Public Class LKDiscountCodeModel : Inherits BaseModel : Implements ILKRowBaseModel

#Region "Properties"
    <DataMember> Public Property DiscountCodeID As Guid
    <DataMember> Public Property DiscountCode As String
    <DataMember> Public Property DiscountCodeDsc As String
    <DataMember> Public Property DiscountCodeType As String
    ''' <summary>
    ''' Stored as Single, unlike the Decimal amounts on adjustment rows, so converting between them
    ''' can lose precision.
    ''' </summary>
    <DataMember> Public Property DiscountCodeValue As Single

    <DataMember> Public Property NoOfUses As Integer
    <DataMember> Public Property NoUsed As Integer
    <DataMember> Public Property Email As String
    'If Assignment Blank, then it applies for all

    <DataMember> Public Property ServiceType As Guid?
    <DataMember> Public Property ActivitySection As Guid?
    <DataMember> Public Property ActivityLevel As Guid?
    <DataMember> Public Property Audition As Guid?
    <DataMember> Public Property ExamSession As Guid?
    <DataMember> Public Property EventID As Guid?

    <DataMember> Public Property Archive As Boolean = False Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.DiscountCodeID
        End Get
    End Property


#End Region

End Class

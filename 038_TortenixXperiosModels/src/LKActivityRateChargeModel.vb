''' <summary>
''' Model representing a row in the [LKACTIVITYRATECHARGE] table.
''' </summary>
Public Class LKActivityRateChargeModel
    Inherits Core.BaseModel
    Implements Core.ILKRowBaseModel

#Region " Properties "

    ''' <summary>
    ''' Gets and sets the value for the ActivityRateCharge property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivityRateCharge() As Guid

    ''' <summary>
    ''' Gets and sets the value for the ActivityRate property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property ActivityRate() As Guid

    ''' <summary>
    ''' Gets and sets the value for the AcademicYear property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property AcademicYear() As Guid

    ''' <summary>
    ''' Gets and sets the value for the Charge property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Charge() As Decimal

    ''' <summary>
    ''' Gets and sets the value for the BreakStartCharge property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property BreakStartCharge() As Decimal

    ''' <summary>
    ''' Gets and sets the value for the DepositCharge property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property DepositCharge() As Decimal

    ''' <summary>
    ''' Gets and sets the value for the DeliveryCharge property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property DeliveryCharge() As Decimal

    ''' <summary>
    ''' Gets and sets the value for the Band1UpperLimit property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Band1UpperLimit() As Integer

    ''' <summary>
    ''' Gets and sets the value for the Band2UpperLimit property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Band2UpperLimit() As Integer

    ''' <summary>
    ''' Gets and sets the value for the Band3UpperLimit property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Band3UpperLimit() As Integer

    ''' <summary>
    ''' Gets and sets the value for the Band2Charge property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Band2Charge() As Decimal

    ''' <summary>
    ''' Gets and sets the value for the Band3Charge property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Band3Charge() As Decimal

    ''' <summary>
    ''' Gets and sets the value for the Band4Charge property.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Band4Charge() As Decimal

    ''' <summary>
    ''' Gets and sets the value for the Archive property.
    ''' </summary>
    Public Overloads Property Archive() As Boolean Implements Core.ILKRowBaseModel.Archive

    ''' <summary>
    ''' ILKRowBaseModel Property Stub
    ''' </summary>
    Public Overloads ReadOnly Property ID() As System.Guid Implements Core.ILKRowBaseModel.ID
        Get
            ' ID is computed on every read rather than stored, so it always equals
            ' ActivityRateCharge, and assigning a new ActivityRateCharge changes the identity seen
            ' through Core.ILKRowBaseModel. Of the three Guid fields, only ActivityRateCharge
            ' forms the identity; ActivityRate and AcademicYear play no part in it. ID and Archive
            ' carry no DataMember attribute, unlike the other properties, and Archive is a plain
            ' read-write flag with no tie to the key.
            Return Me.ActivityRateCharge
        End Get
    End Property

#End Region

End Class

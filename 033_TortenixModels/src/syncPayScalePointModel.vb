''' <summary>
''' Carries the same pay-scale point values as LKPayScalePointModel in a form marked for
''' data-contract serialization. Each of its fifteen properties has a DataMember attribute: the
''' point and pay scale Guids, the effective date and twelve Single amounts. Unlike the LK model, it
''' implements no ILKRowBaseModel and has no ID or Archive member. Copying between the two therefore
''' maps fields by name, and Archive has no counterpart here.
''' </summary>
Public Class syncPayScalePointModel
    Inherits Tortenix.Xperios.Core.BaseModel

    <Runtime.Serialization.DataMember>
    Public Property PayScalePoint As Guid

    <Runtime.Serialization.DataMember>
    Public Property PayScale As Guid

    <Runtime.Serialization.DataMember>
    Public Property EffectiveDate As Date

    <Runtime.Serialization.DataMember>
    Public Property PayScale01Amt As Single

    <Runtime.Serialization.DataMember>
    Public Property PayScale02Amt As Single

    <Runtime.Serialization.DataMember>
    Public Property PayScale03Amt As Single

    <Runtime.Serialization.DataMember>
    Public Property PayScale04Amt As Single

    <Runtime.Serialization.DataMember>
    Public Property PayScale05Amt As Single

    <Runtime.Serialization.DataMember>
    Public Property PayScale06Amt As Single

    <Runtime.Serialization.DataMember>
    Public Property PayScale07Amt As Single

    <Runtime.Serialization.DataMember>
    Public Property PayScale08Amt As Single

    <Runtime.Serialization.DataMember>
    Public Property PayScale09Amt As Single

    <Runtime.Serialization.DataMember>
    Public Property PayScale10Amt As Single

    <Runtime.Serialization.DataMember>
    Public Property PayScale11Amt As Single

    <Runtime.Serialization.DataMember>
    Public Property PayScale12Amt As Single

End Class

''' <summary>
''' Serializable record of one charge amount for an activity rate in an academic year, keyed by a
''' Guid generated per new instance.
''' </summary>
Public Class ActivityRateChargeModel
    Inherits Xperios.Core.ListBaseModel

    Public Sub New()
        MyBase.New()
    End Sub

#Region "Model Properties"

    <System.Runtime.Serialization.DataMember>
    Public Property ActivityRateCharge As System.Guid = Guid.NewGuid

    ''' <summary>
    ''' Both links start as Guid.Empty until assigned.
    ''' </summary>
    <System.Runtime.Serialization.DataMember>
    Public Property ActivityRate As System.Guid = Guid.Empty

    <System.Runtime.Serialization.DataMember>
    Public Property AcademicYear As System.Guid = Guid.Empty


    <System.Runtime.Serialization.DataMember>
    Public Property Charge As Decimal = 0

#End Region

End Class

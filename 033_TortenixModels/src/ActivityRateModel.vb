Imports System.Runtime.Serialization

''' <summary>
''' An activity rate (tblActivityRate) as the V5 ActivityRate proxy reads it and
''' ActivityRateViewModel edits it: the fields of syncActivityRateModel, with its charges as
''' dependants.
''' </summary>
Public Class ActivityRateModel
    Inherits Xperios.Core.RecordCardBaseModel

    Public Sub New()
        MyBase.New()
        Me.Archive = False
        ' Starts as an empty list so AddActivityRateCharge can add without a null check.
        ActivityRateChargeModels = New List(Of ActivityRateChargeModel)
    End Sub

#Region "Model Properties"

    <DataMember>
    Public Property ActivityRate As Guid = Guid.NewGuid

    <DataMember>
    Public Property ActivityRateDsc As String = ""

    <DataMember>
    Public Property ActivityRateType As String = ""

    <DataMember>
    Public Property ActivityRateChargeBasis As String = ""

    <DataMember>
    Public Property ActivityRateChargeModels As List(Of ActivityRateChargeModel)

#End Region

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return ActivityRateDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblActivityRate"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return ActivityRate
        End Get
    End Property

    ''' <summary>
    ''' Adds a charge keyed to this rate and returns it.
    ''' </summary>
    Public Function AddActivityRateCharge() As ActivityRateChargeModel
        Dim rtn As New ActivityRateChargeModel With {.ActivityRate = ActivityRate}
        ActivityRateChargeModels.Add(rtn)
        Return rtn
    End Function

End Class

' Describes a named time span with a focus, keyed by VisionPeriod and exposed to the record-card
' base through the three overrides.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class VisionPeriodModel
    Inherits RecordCardBaseModel

    <DataMember> Public Property VisionPeriod As Guid
    <DataMember> Public Property VisionPeriodDsc As String
    <DataMember> Public Property FromDate As Date
    <DataMember> Public Property ToDate As Date
    <DataMember> Public Property Focus As String

    Public Overrides ReadOnly Property RecordTypeDsc As String
        Get
            Return VisionPeriodDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable As String
        Get
            Return "tblVisionPeriod"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID As Guid
        Get
            Return VisionPeriod
        End Get
    End Property

    Sub New()
        VisionPeriod = Guid.NewGuid
        VisionPeriodDsc = ""
        ' Both bounds start at the local current time, so a new period covers roughly a single
        ' moment until the dates are set; nothing here keeps FromDate before ToDate.
        FromDate = Date.Now
        ToDate = Date.Now
        Focus = ""
        Archive = False
    End Sub

End Class

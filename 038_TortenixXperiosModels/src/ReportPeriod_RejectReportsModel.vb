Imports System.Runtime.Serialization

''' <summary>
''' A default of 0 cannot be told apart from a result with none rejected.
''' </summary>
Public Class [ReportPeriod_RejectReportsModel]
    Inherits Tortenix.Xperios.Core.ListBaseModel
    ''' <summary>
    ''' The number of PupilReports rejected.
    ''' </summary>
    <DataMember()> Public Property NoOfReportsRejected() As Integer = 0
End Class

' Holds one report period row: its service type, a from/to date range, a separate attendance date
' range and two open flags. ReportPeriod is the key that ID returns for ILKRowBaseModel code.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKReportPeriodModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    <DataMember>
    Public Property ReportPeriod As Guid
    <DataMember>
    Public Property ReportPeriodDsc As String
    <DataMember>
    Public Property ServiceType As Guid
    <DataMember>
    Public Property FromDate As Date
    <DataMember>
    Public Property ToDate As Date
    <DataMember>
    Public Property OpenReporting As Boolean
    <DataMember>
    Public Property OpenPublish As Boolean
    ''' <summary>
    ''' The attendance dates are independent properties; nothing in this class ties them to FromDate
    ''' and ToDate.
    ''' </summary>
    <DataMember>
    Public Property AttendanceFromDate As Date
    <DataMember>
    Public Property AttendanceToDate As Date
    ''' <summary>
    ''' Unlike the fields above, Archive carries no DataMember attribute.
    ''' </summary>
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return ReportPeriod
        End Get
    End Property
End Class

''' <summary>
''' Contract exposing two read-only values: a data source of any type and an InsightReportBase
''' design.
''' </summary>
Public Interface IReportDesigner
    ReadOnly Property Datasource As Object
    ReadOnly Property Design As Tortenix.Xperios.ViewModels.InsightReportBase
End Interface

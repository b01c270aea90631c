' Pairs a read-only InsightReportBase design with a data source typed only as Object.
Imports Tortenix.ViewModels

Public Interface IReportDesigner
    ReadOnly Property Datasource As Object
    ReadOnly Property Design As InsightReportBase
End Interface

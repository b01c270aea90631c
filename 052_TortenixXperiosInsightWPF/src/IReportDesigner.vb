' Gives read-only access to a designer's report design and its untyped data source.
Imports Tortenix.Xperios.ViewModels

Public Interface IReportDesigner
    ReadOnly Property Design() As InsightReportBase
    ReadOnly Property Datasource() As Object
End Interface

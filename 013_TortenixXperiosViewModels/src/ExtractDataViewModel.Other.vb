Imports System.IO
Imports System.Text
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.Report
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExtractDataViewModel
            Case "CopyAPIQuery"
                Dim LKModel As LKQueryViewModel = LKQueryViewModelCollection.CurrentLKModel
                ClipboardSave(LKModel.APIQuery)
                Return New CommandReplyContext(True)
        Dim CRC As ServerModelListReplyContext(Of ExportModel)
        If CurrentLKModel.QueryType = 7 AndAlso CurrentLKModel.ExportID.HasValue Then
            Dim ExportVMC As New ExportViewModelCollection(RootViewModel, Me)
            CRC = Await ExportVMC.LoadExportModels("", CType(CurrentLKModel.ExportID, Guid), 7)
        End If

End Class

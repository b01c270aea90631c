Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientShared
Imports VelneNor.SDK

Partial Public Class IssueViewModel
        ItemModel.Description = Description
        ItemModel.ModelNumber = ModelNumber
        ItemModel.HoursDiscussed = HoursDiscussed
        ItemModel.SerialNumber = SerialNumber
        ItemModel.IssueFor = IssueFor
        ItemModel.EditReason = EditReason

End Class

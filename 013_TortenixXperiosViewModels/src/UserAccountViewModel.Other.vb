Imports System.ComponentModel
Imports System.IO
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class UserAccountViewModel
                ' No save is made while the object is NotLoaded, so values set during loading do
                ' not write back to the database.
                If ObjectState <> DataEnums.ObjectStateEnum.NotLoaded Then
                End If
                If ObjectState <> DataEnums.ObjectStateEnum.NotLoaded Then
                End If

End Class

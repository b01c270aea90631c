Imports Tortenix.Xperios.Core

''' <summary>
''' A request for one record (ViewModelProxyClient.GetServerItemAsync): the record held, whose key
''' names the record, and the dependants to read with it.
''' </summary>
Partial Public Class ServerRequestContext

    Public Sub New()
    End Sub

    Public Sub New(Model As IBaseModel, IncludeDependents As Integer)
        Me.Model = Model
        Me.IncludeDependents = IncludeDependents
    End Sub

    Public Property Model As IBaseModel

    Public Property IncludeDependents As Integer

End Class

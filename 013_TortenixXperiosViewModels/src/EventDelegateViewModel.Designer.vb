Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel

#Region "overrides"

    Public Overrides Sub BeforeGetItem()
        MyBase.BeforeGetItem()
    End Sub

    Public Overrides Async Function AfterGetItemAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function





#End Region


    Public Overridable Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        ' Loads the pupil lookup as the other activity view models do; a lookup already held for this PupilID is kept.
        If PupilID Is Nothing Then Exit Function
        If Me.m_PupilID_PupilLK IsNot Nothing AndAlso Me.m_PupilID_PupilLK.ID = Me.PupilID.Value Then Exit Function
        Dim oResponse As ServerLKModelReplyContext(Of LKPupilModel) = Await New PupilProxy(Me.UseMaster, False).PupilLookupItemAsync(Me.PupilID.Value)
        If Not oResponse.Success Then
            Call BaseViewModel.DisplayErrorMessage("Lookup Pupil", oResponse.ErrorContext, Nothing)
        Else
            Me.m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = oResponse.Model}
            RaisePropertyChanged("PupilID_PupilLK")
            Me.LookupPopulated("PupilID_PupilLK")
        End If
    End Function




End Class

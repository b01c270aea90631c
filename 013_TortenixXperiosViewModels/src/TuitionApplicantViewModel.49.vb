' Extends the tuition applicant view model with loading of its hire record, saving of pending hire
' changes before the applicant's own update, and a school lookup by VenueContactID that refreshes
' the bound funding properties. Loading the hire record first ensures the applicant item itself is
' loaded, then loads its hire view model.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantViewModel

#Region "Constructors"

    Public Sub New()
    End Sub

#End Region

#Region "LK Views"
#End Region

#Region "Hire"

    Private Async Function GetHireRecordAsync() As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext = Await EnsureItemLoadedAsync()
        If HireViewModel IsNot Nothing Then
            reply = Await HireViewModel.EnsureItemLoadedAsync()
            If Not reply.Success Then
                BaseViewModel.DisplayErrorMessage("Get Hire Record", reply.ErrorContext, False, Nothing)
                ' When the hire load fails, the error is shown to the user, and a new
                ' CommandReplyContext built with True is returned in place of the failed reply.
                Return New CommandReplyContext(True)
            End If
        End If
        Return reply
    End Function

    Public Overrides Async Function BeforeUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        If HireViewModelCollection IsNot Nothing Then
            ' Pending hire changes in every object state are saved first; if that fails, the base
            ' update never runs.
            Dim reply As ServerReplyContext = Await HireViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)
            If Not reply.Success Then
                Return reply
            End If
        End If
        Return Await MyBase.BeforeUpdateUserCodeAsync()
    End Function

#End Region

#Region "School"

    Private Async Function LoadLKSchoolModelAsync() As Task
        Using schoolProxy As New SchoolProxy()
            Dim reply As ServerLKModelListReplyContext(Of LKSchoolModel) = Await schoolProxy.SchoolLookupBySchoolIDAsync(VenueContactID)
            ' Only the first match is kept. A failed lookup or an empty list leaves the cached
            ' school and its dependent properties unchanged.
            If reply.Success AndAlso reply.ModelList.Count > 0 Then
                m_LKSchoolModel = reply.ModelList(0)
                RaisePropertyChanged("LKSchoolModel")
                RaisePropertyChanged("FundingDsc")
                RaisePropertyChanged("Funding_Visible")
            End If
        End Using
    End Function

#End Region

End Class

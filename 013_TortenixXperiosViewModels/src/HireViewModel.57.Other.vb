Imports Tortenix.Core.DataEnums
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

' Lines of another version moved out of HireViewModel.57.vb (out of the build, see the vbproj)
Partial Public Class HireViewModel

    ''' <summary>
    ''' The RemissionEvidenceViewModelCollection must already be loaded by
    ''' LoadRemissionEvidenceAsync. An empty list gives 0, and amounts of 12.50 and 7.50 give
    ''' 20.00.
    ''' </summary>
    Public Function GetAllRemissionsValue() As Decimal

        Dim lAmount As Decimal = 0

        For Each lItem As RemissionEvidenceViewModel In RemissionEvidenceViewModelCollection.VmList
            lAmount = lAmount + lItem.AmountRemitted
        Next

        Return lAmount

    End Function

    Public Async Function LoadTeacherContactAsync() As Task(Of ServerReplyContext)

        Dim lReply As ServerReplyContext = New ServerReplyContext

        ' With no TeacherID, or an already loaded contact, this returns a new reply without
        ' any lookup.
        If m_TeacherContactViewModel Is Nothing AndAlso TeacherID.HasValue Then

            m_TeacherContactViewModel = New ContactViewModel(ParentUpdateableViewModel, ParentContainerViewModel, Me, True) With {.ID = TeacherID.Value}

            lReply = Await m_TeacherContactViewModel.GetLookupItemAsync()

            If Not lReply.Success Then
                DisplayErrorMessage("LoadAsync Teacher Contact Lookup", lReply.ErrorContext, Nothing)
            Else
                RaisePropertyChanged("TeacherContactViewModel")
            End If

        End If

        Return lReply

    End Function

    Public Async Function LoadSchoolContactAsync() As Task(Of ServerReplyContext)

        Dim lReply As ServerReplyContext = New ServerReplyContext

        If m_SchoolContactViewModel Is Nothing AndAlso SchoolID.HasValue Then

            m_SchoolContactViewModel = New ContactViewModel(ParentUpdateableViewModel, ParentContainerViewModel, Me, True) With {.ID = SchoolID.Value}

            lReply = Await m_SchoolContactViewModel.GetLookupItemAsync()

            If Not lReply.Success Then
                DisplayErrorMessage("LoadAsync School Contact Lookup", lReply.ErrorContext, Nothing)
            Else
                RaisePropertyChanged("SchoolContactViewModel")
            End If

        End If

        Return lReply

    End Function

    Public Async Function LoadCentreContactAsync() As Task(Of ServerReplyContext)

        Dim lReply As ServerReplyContext = New ServerReplyContext

        If m_CentreContactViewModel Is Nothing AndAlso CentreID.HasValue Then

            m_CentreContactViewModel = New ContactViewModel(ParentUpdateableViewModel, ParentContainerViewModel, Me, True) With {.ID = CentreID.Value}

            lReply = Await m_CentreContactViewModel.GetLookupItemAsync()

            If Not lReply.Success Then
                DisplayErrorMessage("LoadAsync Centre Contact Lookup", lReply.ErrorContext, Nothing)
            Else
                RaisePropertyChanged("CentreContactViewModel")
            End If

        End If

        Return lReply

    End Function

    Public Overrides Async Function UpdateAsync() As Task(Of ServerReplyContext)

        Dim lReply As ServerReplyContext

        ' When assignments exist, the save goes through the assignment collection with
        ' UpdateAll and the base update is not called. The collection's reply is returned
        ' instead.
        If HireAssignmentViewModelCollection IsNot Nothing Then
            lReply = Await HireAssignmentViewModelCollection.UpdateListAsync(ObjectStateActionEnum.UpdateAll)
        Else
            lReply = Await MyBase.UpdateAsync()
        End If

        Return lReply

    End Function

End Class

' Adds audition-applicant behaviour to a pupil activity view model. It maps the leave request
' fields to the base class, makes this item current in its parent collection, and supplies fixed
' captions for discount and study properties. Four private routines each fetch one text field
' through a new AuditionApplicantProxy, store it on ItemModel, and raise change notifications.
' Reading and Read flags on ItemModel track each fetch; Read is set only after a successful reply.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Models.Activities

Imports ZendevioModels = Zendevio.Models


Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel

#Region "PupilActivityViewModel Members"
    ''' <summary>
    ''' Date.MinValue stands in for a missing LeaveRequestDate, so callers of this non-nullable
    ''' property must treat that value as "no date".
    ''' </summary>
    Public Overrides ReadOnly Property ActivityLeaveRequestDate As Date
        Get
            If LeaveRequestDate.HasValue Then Return LeaveRequestDate.Value Else Return Date.MinValue
        End Get
    End Property

    Public Overrides ReadOnly Property ActivityLeaveRequestInfo As String
        Get
            Return LeaveRequestInfo
        End Get
    End Property

    Public Overrides Sub SetPupilActivityParentCurrentViewModel()
        ' This is a reference comparison, so the assignment happens only when another instance, or
        ' Nothing, is current.
        If Not ParentCollection.CurrentListViewModel Is Me Then
            ParentCollection.CurrentListViewModel = Me
        End If

        ' These notifications are raised even when the item was already current, so bindings to
        ' the visibility properties are re-evaluated on every call.
        RaisePropertyChanged("SummaryVisible")
        RaisePropertyChanged("StudyTransferVisible")
        RaisePropertyChanged("GroupTransferVisible")
    End Sub
#End Region


#Region "Friendly Properties"

#End Region

#Region "Business Logic"
    ''' <summary>
    ''' Returns True with the caption in FormattedValue when a property has a fixed label, and False
    ''' otherwise. Study1 and Study2 fields share captions, and only Study1 has an exam date label.
    ''' DiscountCodeAmt takes the current discount code description, so its label changes per
    ''' record.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case NameOf(DiscountCodeAmt)
                FormattedValue = DiscountCodeID_DiscountCodeDsc
                Return True
            Case NameOf(ItemModel.Study1_ExamDate)
                FormattedValue = "Exam Date"
                Return True
            Case NameOf(ItemModel.Study1_Months), NameOf(ItemModel.Study2_Months)
                FormattedValue = "Years/Months"
                Return True
            Case NameOf(ItemModel.Study1_ExamGrade), NameOf(ItemModel.Study2_ExamGrade)
                FormattedValue = "Exam Grade"
                Return True
            Case NameOf(ItemModel.Study1_CurrentTeacherName), NameOf(ItemModel.Study2_CurrentTeacherName)
                FormattedValue = "Current Teacher"
                Return True
            Case NameOf(ItemModel.Study1_CurrentlyLearningAt), NameOf(ItemModel.Study2_CurrentlyLearningAt)
                FormattedValue = "Currently Learning at"
                Return True
            Case NameOf(ItemModel.Study1_EstimatedCurrentGrade), NameOf(ItemModel.Study2_EstimatedCurrentGrade)
                FormattedValue = "Current Estimated Grade"
                Return True
        End Select

        Return False
    End Function

    ''' <summary>
    ''' There are no cases, so this returns False for every property name and FormattedValue is left
    ''' untouched.
    ''' </summary>
    Public Overrides Function UserGetFormattedValue(propertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case propertyName
        End Select

        Return False
    End Function

    Public Overrides Sub InitialiseViewModel()
        ' The base initialisation receives this item's own ParentCollection.
        MyBase.PupilActivityViewModelInitialisation(ParentCollection)
    End Sub
#End Region

#Region "Partial Method Definitions"
    ''' <summary>
    ''' Being Async Sub, this cannot be awaited by its caller; the Reading flag on ItemModel is the
    ''' only sign that a fetch is in progress.
    ''' </summary>
    Private Async Sub ReadExperience()
        ItemModel.Experience_Reading = True

        Dim AuditionApplicantProxy As New AuditionApplicantProxy
        Dim ResultContext = Await AuditionApplicantProxy.GetAuditionApplicantExperienceAsync(AuditionApplicant, False)

        ' Read is set only on success, so after a failed reply the field still counts as unread.
        If ResultContext.Success Then
            ItemModel.Experience_Read = True
            ItemModel.Experience = ResultContext.ReplyObject
            RaisePropertyChanged(NameOf(ItemModel.Experience))
            RaisePropertyChanged("Experience_Visible")
            ' The notifications are raised before PropertyModified is called with the loaded
            ' field's name.
            PropertyModified(NameOf(ItemModel.Experience), "", False)
        Else
            ' On failure, the previous Experience value and Experience_Read flag are left as they
            ' were.
            DisplayErrorMessage("Get AuditionApplicant Experience", ResultContext.ErrorContext)
        End If

        ' Reading is cleared after both the success and the error branch.
        ItemModel.Experience_Reading = False
    End Sub

    Private Async Sub ReadReason()
        ItemModel.Reason_Reading = True

        Dim AuditionApplicantProxy As New AuditionApplicantProxy
        Dim ResultContext = Await AuditionApplicantProxy.GetAuditionApplicantReasonAsync(AuditionApplicant, False)

        If ResultContext.Success Then
            ItemModel.Reason_Read = True
            ItemModel.Reason = ResultContext.ReplyObject
            RaisePropertyChanged(NameOf(ItemModel.Reason))
            RaisePropertyChanged("Reason_Visible")
            PropertyModified(NameOf(ItemModel.Reason), "", False)
        Else
            DisplayErrorMessage("Get AuditionApplicant Reason", ResultContext.ErrorContext)
        End If

        ItemModel.Reason_Reading = False
    End Sub

    ''' <summary>
    ''' This follows the same steps as ReadExperience. It also raises
    ''' AdditionalInformationXML_Formatted, since that derived property depends on the XML just
    ''' loaded.
    ''' </summary>
    Private Async Sub ReadAdditionalInformationXML()
        ItemModel.AdditionalInformationXML_Reading = True

        Dim AuditionApplicantProxy As New AuditionApplicantProxy
        Dim ResultContext = Await AuditionApplicantProxy.GetAuditionApplicantAdditionalInformationXMLAsync(AuditionApplicant, False)

        If ResultContext.Success Then
            ItemModel.AdditionalInformationXML_Read = True
            ItemModel.AdditionalInformationXML = ResultContext.ReplyObject
            RaisePropertyChanged(NameOf(ItemModel.AdditionalInformationXML))
            RaisePropertyChanged("AdditionalInformationXML_Visible")
            RaisePropertyChanged("AdditionalInformationXML_Formatted")
            PropertyModified(NameOf(ItemModel.AdditionalInformationXML), "", False)
        Else
            DisplayErrorMessage("Get AuditionApplicant AdditionalInformationXML", ResultContext.ErrorContext)
        End If

        ItemModel.AdditionalInformationXML_Reading = False
    End Sub

    ''' <summary>
    ''' This follows the same pattern as ReadAdditionalInformationXML, including the extra
    ''' _Formatted notification.
    ''' </summary>
    Private Async Sub ReadAuditionResultXML()
        ItemModel.AuditionResultXML_Reading = True

        Dim AuditionApplicantProxy As New AuditionApplicantProxy
        Dim ResultContext = Await AuditionApplicantProxy.GetAuditionApplicantAuditionResultXMLAsync(AuditionApplicant, False)

        If ResultContext.Success Then
            ItemModel.AuditionResultXML_Read = True
            ItemModel.AuditionResultXML = ResultContext.ReplyObject
            RaisePropertyChanged(NameOf(ItemModel.AuditionResultXML))
            RaisePropertyChanged("AuditionResultXML_Visible")
            RaisePropertyChanged("AuditionResultXML_Formatted")
            PropertyModified(NameOf(ItemModel.AuditionResultXML), "", False)
        Else
            DisplayErrorMessage("Get AuditionApplicant AuditionResultXML", ResultContext.ErrorContext)
        End If

        ItemModel.AuditionResultXML_Reading = False
    End Sub

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Get Item
        Me.ID = ID
        ' The overload called here takes only the mask, so the ID has to be stored on the instance
        ' before the call.
        Return Await GetItem(IncludeDependantsMask)
    End Function
#End Region

End Class

Imports Zendevio.DataProxy
Imports Zendevio.ViewModels

Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.Models


Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

#Region " Display Language Properties "

    Public ReadOnly Property ExamDetails_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("ExamDetails_Header", "Exam Details")
        End Get
    End Property

    Public ReadOnly Property Finish_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Finished_Label", "Finished")
        End Get
    End Property

    Public ReadOnly Property Name_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property


    Public ReadOnly Property PupilDetailsHeader_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PupilDetails_Label", "Pupil Details")
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Same three status codes as IncludeInFilteredList, so an entry that can be withdrawn is
    ''' also listed.
    ''' </summary>
    Public Overrides Function AllowWithdrawal() As Boolean
        Return (Status = "A" OrElse Status = "M" OrElse Status = "R")
    End Function

    ''' <summary>
    ''' Returns True only when it has supplied FormattedValue. The discount amount is labelled
    ''' with the discount code description.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(ByVal PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "DiscountCodeAmt"
                FormattedValue = DiscountCodeID_DiscountCodeDsc
                Return True
            Case Else
        End Select
        Return False
    End Function

    Public Overrides Async Function GetPupilActivityAsync() As Task(Of ServerReplyContext)
        Dim LServerReplyContext As ServerReplyContext = Await MyBase.GetPupilActivityAsync()

        Return LServerReplyContext
    End Function

    ''' <summary>
    ''' Each field is mandatory when its session or grade flag is set. It is hidden when the
    ''' flag is off or the session or grade is not loaded.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(ByVal PropertyName As String) As CheckVisibilityEnum
        Select Case PropertyName
            Case "TeacherGivenPermission"
                Return If(ExamSessionViewModel IsNot Nothing AndAlso ExamSessionViewModel.RequestTeacherPermission, CheckVisibilityEnum.Mandatory, CheckVisibilityEnum.Hide)

            Case "PrerequisiteResult"
                Return If(ExamSessionViewModel IsNot Nothing AndAlso ExamSessionViewModel.RequestPrerequisite, CheckVisibilityEnum.Mandatory, CheckVisibilityEnum.Hide)

            Case "AccompanistRequired"
                Return If(ExamSessionGrade_ExamSessionGradeLK IsNot Nothing AndAlso ExamSessionGrade_ExamSessionGradeLK.OfferAccompanist, CheckVisibilityEnum.Mandatory, CheckVisibilityEnum.Hide)

            Case Else
        End Select
        Return MyBase.UserCodeCheckVisibility(PropertyName)
    End Function

    Public Overrides Function IncludeInFilteredList() As Boolean
        Return (Status = "A" OrElse Status = "R" OrElse Status = "M")
    End Function

    ''' <summary>
    ''' The base records the change first, then the property name is checked for recalculation.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(ByVal PropertyName As String, ByVal OldValue As P, Optional ByVal SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        CheckCalculationRequired(PropertyName)
    End Sub

    Protected Friend Overrides Async Function CalculateValuesAsync() As Task(Of ServerReplyContext)
        Dim LServerReplyContext As ServerReplyContext = Await MyBase.CalculateValuesAsync()
        Return LServerReplyContext
    End Function

    ''' <summary>
    ''' A changed consent collection re-raises the visibility property so bound views
    ''' re-evaluate it.
    ''' </summary>
    Private Sub PupilViewModelPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Select Case e.PropertyName
            ' Control the visibility of the Consent Header and READs. 
            Case "ContactConsentViewModelCollection"

                ' Need to hide the header and READs
                RaisePropertyChanged("PupilConsentDetails_Visible")
        End Select
    End Sub

#Region "ServiceType_ServiceTypeModel"

    Public Overloads Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' Exact type match only, so a subclass of ServiceTypeViewModel falls through to
            ' the lookup search below. The parent's lookup is returned as is, without the
            ' cache or the ID check.
            If ParentCollection?.ParentUpdateableViewModel?.GetType() Is GetType(ServiceTypeViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            End If

            ' This request originates from Lookup Lists
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then Return Nothing
            ' With no lookup list to search, the result is Nothing, even if a cached lookup
            ' exists.
            If ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then Return Nothing

            ' The cached lookup is reused only while its ID still equals ServiceType.
            ' Otherwise the list is scanned again and the first entry with that ID wins.
            If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                If ParentCollection IsNot Nothing Then
                    For Each LKServiceTypeViewModel As LKServiceTypeViewModel In ParentCollection.ServiceTypeLK
                        If LKServiceTypeViewModel.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = LKServiceTypeViewModel
                            Exit For
                        End If
                    Next
                Else
                    For Each LKServiceTypeViewModel As LKServiceTypeViewModel In ServiceTypeLK
                        If LKServiceTypeViewModel.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = LKServiceTypeViewModel
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            ' The value is stored even when Nothing. ServiceType and the modified flag change
            ' only when the value is set and its ID differs.
            m_ServiceType_ServiceTypeLK = value

            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID

                ' An attached entry marks its parent collection as modified rather than
                ' itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Base code reads the service type through the resolution above.
    ''' </summary>
    Protected Friend Overrides ReadOnly Property LKServiceTypeViewModel As LKServiceTypeViewModel
        Get
            Return ServiceType_ServiceTypeLK
        End Get
    End Property


    Protected Friend Overrides ReadOnly Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
        Get
            Return ServiceTypeModel.ServiceTypeCategoryEnum.ExamSessionApplicant
        End Get
    End Property

#End Region

End Class

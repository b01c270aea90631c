Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKTuitionApplicantViewModel
    Inherits LKBaseViewModel
    Implements ILKTuitionApplicantViewModel

    Public Property LKTuitionApplicantModel() As LKTuitionApplicantModel Implements ILKTuitionApplicantViewModel.LKTuitionApplicantModel

    Public Overrides ReadOnly Property ID() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Guid.Empty
            Return LKTuitionApplicantModel.ID
        End Get
    End Property

    Public ReadOnly Property [TuitionApplicant]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.TuitionApplicant
        End Get
    End Property

    Public ReadOnly Property [VenueContactID]() As Guid Implements ILKTuitionApplicantViewModel.VenueContactID
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.VenueContactID
        End Get
    End Property

    Public ReadOnly Property [ActivityPlan]() As Guid? Implements ILKTuitionApplicantViewModel.ActivityPlan
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ActivityPlan
        End Get
    End Property

    Public ReadOnly Property [Notes]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Notes
        End Get
    End Property

    Public ReadOnly Property [HireRequired]() As Boolean Implements ILKTuitionApplicantViewModel.HireRequired
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.HireRequired
        End Get
    End Property

    Public ReadOnly Property [HireID]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.HireID
        End Get
    End Property

    Public ReadOnly Property [CurrentLevel]() As String Implements ILKTuitionApplicantViewModel.CurrentLevel
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.CurrentLevel
        End Get
    End Property

    Public ReadOnly Property [Activity]() As Guid
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Activity
        End Get
    End Property

    Public ReadOnly Property [TeacherID]() As Guid? Implements ILKTuitionApplicantViewModel.TeacherID
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.TeacherID
        End Get
    End Property

    Public ReadOnly Property [Subsidy]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Subsidy
        End Get
    End Property

    Public ReadOnly Property [DiscountDsc]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property [Discount]() As Decimal
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Discount
        End Get
    End Property

    Public ReadOnly Property [Narrative]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Narrative
        End Get
    End Property

    Public ReadOnly Property [LeaveRequestNotificationDate]() As Date?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.LeaveRequestNotificationDate
        End Get
    End Property

    Public ReadOnly Property [Tags]() As String Implements ILKTuitionApplicantViewModel.Tags
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Tags
        End Get
    End Property

    Public ReadOnly Property [ActivityPlanType]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ActivityPlanType
        End Get
    End Property

    Public ReadOnly Property [TransferedTo]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.TransferedTo
        End Get
    End Property

    Public ReadOnly Property [TransferedFrom]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.TransferedFrom
        End Get
    End Property

    Public ReadOnly Property [AcademicYear]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.AcademicYear
        End Get
    End Property

    Public ReadOnly Property [AcceptedDate]() As Date?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.AcceptedDate
        End Get
    End Property

    Public ReadOnly Property [ProgressedTo]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ProgressedTo
        End Get
    End Property

    Public ReadOnly Property [ProgressedFrom]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ProgressedFrom
        End Get
    End Property

    Public ReadOnly Property [ProgressedNotification]() As Date?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ProgressedNotification
        End Get
    End Property

    Public ReadOnly Property [Term1InvoiceLineID]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Term1InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property [Term2InvoiceLineID]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Term2InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property [Term3InvoiceLineID]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Term3InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property [Term4InvoiceLineID]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Term4InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property [Term5InvoiceLineID]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Term5InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property [Term6InvoiceLineID]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Term6InvoiceLineID
        End Get
    End Property

    Public ReadOnly Property [PupilSchoolClass]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.PupilSchoolClass
        End Get
    End Property

    Public ReadOnly Property [Gender]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Gender
        End Get
    End Property

    Public ReadOnly Property [PupilSchoolYear]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.PupilSchoolYear
        End Get
    End Property

    Public ReadOnly Property [PupilDOB]() As Date?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.PupilDOB
        End Get
    End Property

    Public ReadOnly Property [RemissionDsc]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.RemissionDsc
        End Get
    End Property

    Public ReadOnly Property [RemissionType]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.RemissionType
        End Get
    End Property

    Public ReadOnly Property [RemissionValue]() As Single?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.RemissionValue
        End Get
    End Property

    Public ReadOnly Property [SubsidyDsc]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.SubsidyDsc
        End Get
    End Property

    Public ReadOnly Property [SubsidyType]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.SubsidyType
        End Get
    End Property

    Public ReadOnly Property [SubsidyValue]() As Single?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.SubsidyValue
        End Get
    End Property

    Public ReadOnly Property [ActivityPlanDsc]() As String Implements ILKTuitionApplicantViewModel.ActivityPlanDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ActivityPlanDsc
        End Get
    End Property

    Public ReadOnly Property [VenueContactName]() As String Implements ILKTuitionApplicantViewModel.VenueContactName
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.VenueContactName
        End Get
    End Property

    Public ReadOnly Property [ServiceTypeCategory]() As Byte Implements ILKTuitionApplicantViewModel.ServiceTypeCategory
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ServiceTypeCategory
        End Get
    End Property

    Public ReadOnly Property [DOB]() As Date?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.DOB
        End Get
    End Property

    Public ReadOnly Property [SchoolYearOffset]() As Integer?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.SchoolYearOffset
        End Get
    End Property

    Public ReadOnly Property [TeacherFirstName]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.TeacherFirstName
        End Get
    End Property

    Public ReadOnly Property [TeacherLastName]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.TeacherLastName
        End Get
    End Property

    Public ReadOnly Property [ActivityRateDsc]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ActivityRateDsc
        End Get
    End Property

    Public ReadOnly Property [PupilDuration]() As Integer?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.PupilDuration
        End Get
    End Property

    Public ReadOnly Property [ContactTimeEquiv]() As Single?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ContactTimeEquiv
        End Get
    End Property

    Public ReadOnly Property [BandTimeEquivType]() As Boolean?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.BandTimeEquivType
        End Get
    End Property

    Public ReadOnly Property [ContactTimeBand1Pupils]() As Integer?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ContactTimeBand1Pupils
        End Get
    End Property

    Public ReadOnly Property [ContactTimeBand1Duration]() As Single?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ContactTimeBand1Duration
        End Get
    End Property

    Public ReadOnly Property [ContactTimeBand2Duration]() As Single?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ContactTimeBand2Duration
        End Get
    End Property

    Public ReadOnly Property [ActivityDsc]() As String
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ActivityDsc
        End Get
    End Property

    Public ReadOnly Property [Area]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Area
        End Get
    End Property

    Public ReadOnly Property [RequestedArea]() As Guid?
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.RequestedArea
        End Get
    End Property

    Public ReadOnly Property [ProspectusItem]() As Nullable(Of Guid) Implements ILKTuitionApplicantViewModel.ProspectusItem
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ProspectusItem
        End Get
    End Property

    Public ReadOnly Property [Title]() As String Implements ILKTuitionApplicantViewModel.Title
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Title
        End Get
    End Property

    Public ReadOnly Property [PriceDetail]() As String Implements ILKTuitionApplicantViewModel.PriceDetail
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.PriceDetail
        End Get
    End Property

    Public ReadOnly Property [AdditionalInformationXML]() As String Implements ILKTuitionApplicantViewModel.AdditionalInformationXML
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.AdditionalInformationXML
        End Get
    End Property

    Public ReadOnly Property [HireInformationForm]() As Nullable(Of Guid) Implements ILKTuitionApplicantViewModel.HireInformationForm
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.HireInformationForm
        End Get
    End Property

    Public ReadOnly Property [HireInformationXML]() As String Implements ILKTuitionApplicantViewModel.HireInformationXML
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.HireInformationXML
        End Get
    End Property

    Public ReadOnly Property [PupilID]() As Guid Implements ILKTuitionApplicantViewModel.PupilID
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.PupilID
        End Get
    End Property

    Public ReadOnly Property [Booker]() As Nullable(Of Guid) Implements ILKTuitionApplicantViewModel.Booker
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Booker
        End Get
    End Property

    Public ReadOnly Property [ServiceType]() As Guid Implements ILKTuitionApplicantViewModel.ServiceType
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ServiceType
        End Get
    End Property

    Public ReadOnly Property [ApplicationDateTime]() As Date Implements ILKTuitionApplicantViewModel.ApplicationDateTime
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ApplicationDateTime
        End Get
    End Property

    Public ReadOnly Property [ApplicationRef]() As String Implements ILKTuitionApplicantViewModel.ApplicationRef
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.ApplicationRef
        End Get
    End Property

    Public ReadOnly Property [Status]() As String Implements ILKTuitionApplicantViewModel.Status
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Status
        End Get
    End Property

    Public ReadOnly Property [InterestSource]() As Nullable(Of Guid) Implements ILKTuitionApplicantViewModel.InterestSource
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.InterestSource
        End Get
    End Property

    Public ReadOnly Property [StartDate]() As Date Implements ILKTuitionApplicantViewModel.StartDate
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.StartDate
        End Get
    End Property

    Public ReadOnly Property [FinishDate]() As Nullable(Of Date) Implements ILKTuitionApplicantViewModel.FinishDate
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.FinishDate
        End Get
    End Property

    Public ReadOnly Property [LeaveReason]() As Nullable(Of Guid) Implements ILKTuitionApplicantViewModel.LeaveReason
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.LeaveReason
        End Get
    End Property

    Public ReadOnly Property [Debtor]() As Nullable(Of Guid) Implements ILKTuitionApplicantViewModel.Debtor
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.Debtor
        End Get
    End Property

    Public ReadOnly Property [InvoiceTransID]() As Nullable(Of Guid) Implements ILKTuitionApplicantViewModel.InvoiceTransID
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.InvoiceTransID
        End Get
    End Property

    Public ReadOnly Property [AdditionalInformationForm]() As Nullable(Of Guid) Implements ILKTuitionApplicantViewModel.AdditionalInformationForm
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property [FirstName]() As String Implements ILKTuitionApplicantViewModel.FirstName
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.FirstName
        End Get
    End Property

    Public ReadOnly Property [LastName]() As String Implements ILKTuitionApplicantViewModel.LastName
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.LastName
        End Get
    End Property

    Public ReadOnly Property [BlockAllCommunication]() As Boolean Implements ILKTuitionApplicantViewModel.BlockAllCommunication
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return Nothing
            Return LKTuitionApplicantModel.BlockAllCommunication
        End Get
    End Property

    Public Overrides ReadOnly Property Archive() As Boolean
        Get
            If Bootstrapper.isDesignMode OrElse LKTuitionApplicantModel Is Nothing Then Return False
            Return LKTuitionApplicantModel.Archive
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim Str As String = GetDisplayName()
            If Str = "" Then Str = ActivityDsc
            Return Str
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc() As String
        Get
            Dim Str As String = GetAbbrv()
            If Str = "" Then Str = CoreFunctions.GetAbbreviation(DisplayName)
            Return Str
        End Get
    End Property

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy = New TuitionApplicantProxy()
        Dim Result = Await proxy.TuitionApplicantLookupItemAsync(ID, False)
        ' On failure the current model is kept unchanged.
        If Not Result.Success Then Return Result.ToServerReplyContext()
        LKTuitionApplicantModel = Result.Model
        Return New ServerReplyContext()
    End Function

End Class

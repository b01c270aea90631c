' Drives the service type record card: it decides which fields show, checks the two sender
' addresses before a save, fills defaults for a new record and loads a record by ID. Loading goes
' through ServiceTypeProxy: the ID overload stores the ID, then the other overload loads lookups,
' runs BeforeGetItem, fetches the model, loads linked tables, runs AfterGetItem and refreshes
' every binding. Visibility depends on ServiceTypeCategory, BookingType, ViewMode and the model's
' object state. Terms and conditions are fetched separately, with flags on the item model that
' track the read.
Imports System
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy

Partial Public Class ServiceTypeViewModel
    Inherits RecordCardBaseViewModel(Of ServiceTypeModel)


#Region "Model Mapped Properties"

    ''' <summary>
    ''' Maps a property name to a visibility, and any name without its own case gets Default, the
    ''' same result the applicable branches below return.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum


        Select Case PropertyName
            Case "BookingType", "DaysEvaluationOffersOpen", "DaysWaitingListInvitesOpen", "InviteOpenPeriodText"
                ' These fields apply only to the Events (delegate) category; when no category is set they
                ' stay hidden.
                If (Me.ServiceTypeCategory.HasValue AndAlso Me.ServiceTypeCategory = ServiceTypeCategoryEnum.Events) Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If

            Case "ServiceTypeCategory"
                ' The category is shown outside edit mode or for a record whose state is Added.
                ' For example, editing an existing record (EditMode, not Added) hides it, while a
                ' new record in edit mode shows it.
                If Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.EditMode OrElse (Me.ItemModel IsNot Nothing AndAlso Me.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Added) Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Default
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If


            ' Delegate types are shown only for the Groups booking type.
            Case "DelegateType1", "DelegateType2", "DelegateType3", "DelegateType4"
                If Me.BookingType = BookingTypeEnum.Groups Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Default
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If

            ' The pupil and contact request options are shown only for the Individual booking
            ' type.
            Case "RequestMedicalNotes", "RequestSpecialAccess", "RequestPupilConsents", "RequestShareInfo", "RequestEthnicity", "RequestFSM", "RequestLAC",
                "RequestSEN", "RequestPupilSchool", "RequestHasBeenInCare", "RequestIsCarer", "RequestInterest", "RequestNationality", "OfferBursary", "Require2ndContact"
                If Me.BookingType = BookingTypeEnum.Individual Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Default
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If


            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.Default

        End Select

    End Function


#End Region

#Region "Validations"

    ''' <summary>
    ''' Builds a reply that carries an error for each blank sender address. Only emptiness is
    ''' tested, not the address format.
    ''' </summary>
    Protected Overrides Function OKToSave() As ServerReplyContext
        Dim ret As New ServerReplyContext

        If Me.FromEmail = "" Then
            ret.ErrorContext = New ErrorContext("Please provide a valid 'From Email' to be used when sending automated emails for this Service Type", "", "")
            ret.Success = False
        End If

        ' When both addresses are blank this assignment replaces the From Email error, so the
        ' reply holds only the Reply Email message.
        If Me.ReplyEmail = "" Then
            ret.ErrorContext = New ErrorContext("Please provide a valid 'Reply Email' to be used when sending automated emails for this Service Type", "", "")
            ret.Success = False
        End If

        Return ret
    End Function

#End Region

#Region "Model Load and Save"

#Region "Set Defaults"


    Public Overrides Function SetDefaults() As Boolean

        Me.ServiceTypeDsc = ""
        Me.ServiceTypeCategory = ServiceTypeCategoryEnum.Tuition
        ' With no departments available the index is skipped and Department keeps whatever value
        ' it already had.
        If Me.AvailableDepartmentLK.Count > 0 Then
            Me.Department = Me.AvailableDepartmentLK(0).ID
        End If


        ' Both addresses come from the current configuration, so a new record passes OKToSave
        ' without edits whenever the configuration holds non-empty addresses.
        Me.FromEmail = EnsembleViewModel.CurrentConfiguration.FromEmail

        Me.ReplyEmail = EnsembleViewModel.CurrentConfiguration.ReplyEmail


        Return True

    End Function

#End Region

#End Region

    ''' <summary>
    ''' The Reading flag is set for the length of the fetch and cleared after both success and
    ''' failure, once any error message has been shown.
    ''' </summary>
    Private Async Sub ReadTermsAndConditions()

        Me.ItemModel.TermsAndConditions_Reading = True
        Dim dp As New ServiceTypeProxy
        Dim reply = Await dp.GetServiceTypeTermsAndConditionsAsync(Me.ServiceType, False)
        If reply.Success Then
            ' Read records that the text has been fetched, apart from whatever the text itself
            ' contains.
            Me.ItemModel.TermsAndConditions_Read = True
            Me.ItemModel.TermsAndConditions = reply.ReplyObject

            Me.RaisePropertyChanged("TermsAndConditions")
            Me.RaisePropertyChanged("TermsAndConditions_Visible")

            Me.PropertyModified("TermsAndConditions", "", False)
        Else
            BaseViewModel.DisplayErrorMessage("Get ServiceType TermsAndConditions", reply.ErrorContext, Nothing)
        End If
        Me.ItemModel.TermsAndConditions_Reading = False


    End Sub

    ''' <summary>
    ''' The ID is stored first because the other overload fetches by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItem(ID As System.Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        '*** Set the ID property (used in GetItem below and maybe in Layout Initialisation / Custom code of derived classes
        Me.ID = ID

        Return Await Me.GetItem(IncludeDependantsMask)

    End Function

    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        '*** Specify including the dependant collection(s)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, a new empty reply comes back without contacting the server
        ' or changing ItemModel.
        If Me.UpdateRequired = False Then
            Return New ServerReplyContext
        End If

        ' Lookups load before the item fetch, and their result stays in LookupsLoaded even if the
        ' fetch later fails.
        Me.LookupsLoaded = Await LoadLookups()

        Me.BeforeGetItem()

        Dim dp As New ServiceTypeProxy
        Dim reply = Await dp.GetServiceTypeAsync(Me.ID, False)

        If reply.Success Then
            ' A successful call with no model means the ID matched no record. It is turned into a
            ' failure, and ItemModel keeps its previous value.
            If reply.Model Is Nothing Then
                reply.ResultInformation = ""
                reply.Success = False
                reply.ErrorContext = New ErrorContext(String.Format("ServiceType with ID {0} not found", Me.ID), "", "")
                Return reply.ToServerReplyContext
            End If
            Me.ItemModel = reply.Model

            '*** Load the linked tables, that are not ServiceType tables that have been loaded above
            Me.LoadLinkedTables()

            '**** Custom Processing ****
            Me.AfterGetItem()

            '*** Update the Bindings for all of the fields on this screen, as they may have been changed by the Custom Processing ****
            Me.RaisePropertyChanged("")

            '** Mark as unmodified, in case the Custom Processing has modified the record
            Me.Modified = False

        End If

        ' On a failed fetch the proxy's reply is passed back as it came, and none of the
        ' after-load steps run.
        Return reply.ToServerReplyContext

    End Function

End Class

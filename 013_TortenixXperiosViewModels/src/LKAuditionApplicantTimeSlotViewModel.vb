' A view model that wraps one audition-applicant time-slot lookup model and exposes its three Guid
' values, plus a translated label and a visibility flag for each field, for data binding. The
' model sits in the inherited LKBaseModel slot, and every Guid getter reads through the typed
' property. EnsureItemLoadedAsync fills that slot from the time-slot proxy only when it is still
' empty. Until the model is set, or while in design mode, the Guid getters return the parsed
' constant Guid instead of touching the model.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKAuditionApplicantTimeSlotViewModel
    Inherits LKBaseViewModel
    Implements ILKAuditionApplicantTimeSlotViewModel

    ''' <summary>
    ''' Typed view over the inherited LKBaseModel. Assigning it stores the model and raises a change
    ''' notification under this property's name.
    ''' </summary>
    Public Property LKAuditionApplicantTimeSlotModel As LKAuditionApplicantTimeSlotModel Implements ILKAuditionApplicantTimeSlotViewModel.LKAuditionApplicantTimeSlotModel
        Get
            Return LKBaseModel
        End Get
        Set(ByVal value As LKAuditionApplicantTimeSlotModel)
            LKBaseModel = value
            RaisePropertyChanged(NameOf(LKAuditionApplicantTimeSlotModel))
        End Set
    End Property
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' The design-mode check comes first, so designers never read the model. The Nothing
            ' check keeps the getter from throwing before EnsureItemLoadedAsync has loaded a
            ' model.
            If Bootstrapper.IsDesignMode OrElse LKAuditionApplicantTimeSlotModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionApplicantTimeSlotModel.ID
        End Get
    End Property

    ''' <summary>
    ''' Returns the translated label for AuditionApplicantTimeSlot
    ''' </summary>
    Public ReadOnly Property AuditionApplicantTimeSlot_Label As String
        Get
            Dim Result As String = ""
            ' When UserGetLabelDsc returns True, Result is returned as it stands after that call.
            ' When it returns False, the text comes from XperiosLanguage under the same key, with
            ' the English default as fallback.
            If Not UserGetLabelDsc("AuditionApplicantTimeSlot", Result) Then
                Result = XperiosLanguage.GetLanguageString("AuditionApplicantTimeSlot", "Audition Applicant Time Slot")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Determines whether the field should be visible.
    ''' </summary>
    Public ReadOnly Property AuditionApplicantTimeSlot_Visible As Boolean
        Get
            ' Hide maps to False. Show and Notspecified map to True, so a field is visible unless
            ' it is explicitly hidden. Any other enum value gives False.
            Select Case UserCodeCheckVisibility("AuditionApplicantTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the audition time slot of the LKAuditionApplicantTimeSlotModel
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot As Guid Implements ILKAuditionApplicantTimeSlotViewModel.AuditionTimeSlot
        Get
            ' Uses the same design-mode and unloaded-model guard as ID, so it returns the parsed
            ' constant Guid.
            If Bootstrapper.IsDesignMode OrElse LKAuditionApplicantTimeSlotModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionApplicantTimeSlotModel.AuditionTimeSlot
        End Get
    End Property

    ''' <summary>
    ''' Returns the translated label for AuditionTimeSlot
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AuditionTimeSlot", Result) Then
                Result = XperiosLanguage.GetLanguageString("AuditionTimeSlot", "Audition Time Slot")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Determines whether the field should be visible.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionTimeSlot")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the applicant of the LKAuditionApplicantTimeSlotModel
    ''' </summary>
    Public ReadOnly Property AuditionApplicant As Guid Implements ILKAuditionApplicantTimeSlotViewModel.AuditionApplicant
        Get
            ' Uses the same guard as the other Guid getters.
            If Bootstrapper.IsDesignMode OrElse LKAuditionApplicantTimeSlotModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionApplicantTimeSlotModel.AuditionApplicant
        End Get
    End Property

    ''' <summary>
    ''' Returns the translated label for AuditionApplicant
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Label As String
        Get
            Dim Result As String = ""
            If Not UserGetLabelDsc("AuditionApplicant", Result) Then
                Result = XperiosLanguage.GetLanguageString("AuditionApplicant", "Audition Applicant")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Determines whether the field should be visible.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads the model at most once. The ID argument is only used while no model is set.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' If a model is already present, this returns a new ServerReplyContext without calling the
        ' server, even when ID differs from the loaded model's ID.
        If LKAuditionApplicantTimeSlotModel IsNot Nothing Then Return New ServerReplyContext
        Dim Reply = Await (New DataProxy.AuditionApplicantTimeSlotProxy).AuditionApplicantTimeSlotLookupItemAsync(ID)
        ' On failure, the proxy's reply is passed back as a ServerReplyContext and the model stays
        ' Nothing, so a later call will retry the lookup.
        If Not Reply.Success Then Return Reply.ToServerReplyContext
        ' Assigning through the property raises PropertyChanged for the model.
        LKAuditionApplicantTimeSlotModel = Reply.Model
        Return New ServerReplyContext
    End Function
End Class

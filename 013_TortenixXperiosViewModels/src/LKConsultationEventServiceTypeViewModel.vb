' Exposes one consultation-event service-type record to a bound view as a set of read-only field
' values, each paired with a _Label text and a _Visible flag. Every value getter reads the model
' held in the base class's LKBaseModel slot, which is filled either by assigning
' LKConsultationEventServiceTypeModel or by EnsureItemLoadedAsync after a server lookup. While the
' designer runs, or before any model is set, the value getters return fixed literals instead of
' touching the model. Labels and visibility are resolved per field key through base-class user
' hooks, with a language lookup and a value check as fallbacks.
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core

''' <summary>
''' View model for a single record; it keeps no fields of its own, and all state lives in the base
''' class's LKBaseModel slot.
''' </summary>
Public Class LKConsultationEventServiceTypeViewModel
    Inherits LKBaseViewModel
    Implements ILKConsultationEventServiceTypeViewModel

    ''' <summary>
    ''' Typed view of the base model slot, which every other value getter in this class reads on
    ''' each access.
    ''' </summary>
    Public Property LKConsultationEventServiceTypeModel As LKConsultationEventServiceTypeModel Implements ILKConsultationEventServiceTypeViewModel.LKConsultationEventServiceTypeModel
        Get
            Return MyBase.LKBaseModel
        End Get
        Set(value As LKConsultationEventServiceTypeModel)
            MyBase.LKBaseModel = value
            ' Only this property name is raised; the derived getters below recompute from the
            ' model whenever they are read.
            RaisePropertyChanged("LKConsultationEventServiceTypeModel")
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base ID so that callers get the record key, or a fixed literal GUID when no
    ''' model can be read.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode or a missing model short-circuits here, so the getter never dereferences
            ' a model that is Nothing.
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKConsultationEventServiceTypeModel.ID
        End Get
    End Property
    ''' <summary>
    ''' Label lookup, repeated below for each field: a user-specific label is tried first under the
    ''' field key, and the language table is consulted only when that attempt reports False.
    ''' </summary>
    Public ReadOnly Property ConsultationEventServiceType_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' UserGetLabelDsc receives _LabelDsc and its result decides the fallback; when it
            ' returns True, whatever it left in _LabelDsc is returned unchanged.
            If UserGetLabelDsc("ConsultationEventServiceType", _LabelDsc) = False Then
                ' The language lookup gets the same key plus an English text as its second
                ' argument.
                _LabelDsc = XperiosLanguage.GetLanguageString("ConsultationEventServiceType", "Consultation Event Service Type")
            End If
            Return _LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Maps the user visibility setting for this field to a Boolean: Hide gives False, and Show and
    ''' Notspecified both give True, because this value is a non-nullable GUID and there is no unset
    ''' state to test.
    ''' </summary>
    Public ReadOnly Property ConsultationEventServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ConsultationEventServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only for an enum value not listed above, which is treated as hidden.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable key of the consultation event, with the same design-mode and missing-model
    ''' short-circuit as ID.
    ''' </summary>
    Public ReadOnly Property ConsultationEvent As Guid Implements ILKConsultationEventServiceTypeViewModel.ConsultationEvent
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKConsultationEventServiceTypeModel.ConsultationEvent
        End Get
    End Property
    Public ReadOnly Property ConsultationEvent_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' Same user-then-language lookup as the other labels, keyed on "ConsultationEvent".
            If UserGetLabelDsc("ConsultationEvent", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("ConsultationEvent", "Consultation Event")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property ConsultationEvent_Visible As Boolean
        Get
            ' Same mapping as the other non-nullable fields: only Hide or an unlisted value hides
            ' it.
            Select Case UserCodeCheckVisibility("ConsultationEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Category code stored as a Byte; the designer and an unloaded instance both see 1.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory As Byte Implements ILKConsultationEventServiceTypeViewModel.ServiceTypeCategory
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return 1
            Return LKConsultationEventServiceTypeModel.ServiceTypeCategory
        End Get
    End Property
    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' Label key "ServiceTypeCategory", with the same fallback as the other labels.
            If UserGetLabelDsc("ServiceTypeCategory", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            ' No value test under Notspecified, since a Byte always holds a value.
            Select Case UserCodeCheckVisibility("ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Nullable key: it returns Nothing only when a model is present and its ServiceType has no
    ''' value; with no model, it returns the literal GUID instead.
    ''' </summary>
    Public ReadOnly Property ServiceType As Guid? Implements ILKConsultationEventServiceTypeViewModel.ServiceType
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The line above has already returned when the model is missing, so this test only
            ' separates a set ServiceType from an unset one.
            If LKConsultationEventServiceTypeModel IsNot Nothing AndAlso LKConsultationEventServiceTypeModel.ServiceType.HasValue Then
                Return LKConsultationEventServiceTypeModel.ServiceType
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Label resolution for the service type, with the same user-then-language order.
    ''' </summary>
    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim _LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            ' Nullable fields add a value test when the user has not specified visibility.
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Example: with a model loaded whose ServiceType is unset, ServiceType is
                    ' Nothing and this returns False; with no model loaded, ServiceType yields the
                    ' literal GUID, so this returns True.
                    If ServiceType Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' VenueID follows the same nullable pattern as ServiceType: a literal GUID when unloaded, the
    ''' model value when set, and Nothing otherwise.
    ''' </summary>
    Public ReadOnly Property VenueID As Guid? Implements ILKConsultationEventServiceTypeViewModel.VenueID
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKConsultationEventServiceTypeModel IsNot Nothing AndAlso LKConsultationEventServiceTypeModel.VenueID.HasValue Then
                Return LKConsultationEventServiceTypeModel.VenueID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property VenueID_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' Key "VenueID" is both the user label key and the language key.
            If UserGetLabelDsc("VenueID", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The venue is hidden under Notspecified only when a loaded model has no
                    ' VenueID.
                    If VenueID Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' ActivityID follows the same three-way result as the other nullable keys.
    ''' </summary>
    Public ReadOnly Property ActivityID As Guid? Implements ILKConsultationEventServiceTypeViewModel.ActivityID
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKConsultationEventServiceTypeModel IsNot Nothing AndAlso LKConsultationEventServiceTypeModel.ActivityID.HasValue Then
                Return LKConsultationEventServiceTypeModel.ActivityID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActivityID_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' Label lookup keyed on "ActivityID".
            If UserGetLabelDsc("ActivityID", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("ActivityID", "Activity ID")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property ActivityID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified hides the field only when ActivityID comes back as Nothing.
                    If ActivityID Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' TeacherID follows the same nullable pattern; note that the missing-model case still yields a
    ''' GUID, not Nothing.
    ''' </summary>
    Public ReadOnly Property TeacherID As Guid? Implements ILKConsultationEventServiceTypeViewModel.TeacherID
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKConsultationEventServiceTypeModel IsNot Nothing AndAlso LKConsultationEventServiceTypeModel.TeacherID.HasValue Then
                Return LKConsultationEventServiceTypeModel.TeacherID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' Label lookup keyed on "TeacherID".
            If UserGetLabelDsc("TeacherID", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An unset TeacherID on a loaded model is the only way Notspecified hides this
                    ' field.
                    If TeacherID Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' SchoolID follows the same nullable pattern as the other keys.
    ''' </summary>
    Public ReadOnly Property SchoolID As Guid? Implements ILKConsultationEventServiceTypeViewModel.SchoolID
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKConsultationEventServiceTypeModel IsNot Nothing AndAlso LKConsultationEventServiceTypeModel.SchoolID.HasValue Then
                Return LKConsultationEventServiceTypeModel.SchoolID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property SchoolID_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' Label lookup keyed on "SchoolID".
            If UserGetLabelDsc("SchoolID", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property SchoolID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when a loaded model has no SchoolID.
                    If SchoolID Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' CentreID follows the same nullable pattern as the other keys.
    ''' </summary>
    Public ReadOnly Property CentreID As Guid? Implements ILKConsultationEventServiceTypeViewModel.CentreID
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKConsultationEventServiceTypeModel IsNot Nothing AndAlso LKConsultationEventServiceTypeModel.CentreID.HasValue Then
                Return LKConsultationEventServiceTypeModel.CentreID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CentreID_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' Label lookup keyed on "CentreID".
            If UserGetLabelDsc("CentreID", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property CentreID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CentreID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when a loaded model has no CentreID.
                    If CentreID Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' GroupID follows the same nullable pattern as the other keys.
    ''' </summary>
    Public ReadOnly Property GroupID As Guid? Implements ILKConsultationEventServiceTypeViewModel.GroupID
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKConsultationEventServiceTypeModel IsNot Nothing AndAlso LKConsultationEventServiceTypeModel.GroupID.HasValue Then
                Return LKConsultationEventServiceTypeModel.GroupID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property GroupID_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' Label lookup keyed on "GroupID".
            If UserGetLabelDsc("GroupID", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when a loaded model has no GroupID.
                    If GroupID Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' EventID follows the same nullable pattern as the other keys.
    ''' </summary>
    Public ReadOnly Property EventID As Guid? Implements ILKConsultationEventServiceTypeViewModel.EventID
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKConsultationEventServiceTypeModel IsNot Nothing AndAlso LKConsultationEventServiceTypeModel.EventID.HasValue Then
                Return LKConsultationEventServiceTypeModel.EventID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property EventID_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' Label lookup keyed on "EventID".
            If UserGetLabelDsc("EventID", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when a loaded model has no EventID.
                    If EventID Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Audition follows the same nullable pattern as the other keys.
    ''' </summary>
    Public ReadOnly Property Audition As Guid? Implements ILKConsultationEventServiceTypeViewModel.Audition
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKConsultationEventServiceTypeModel IsNot Nothing AndAlso LKConsultationEventServiceTypeModel.Audition.HasValue Then
                Return LKConsultationEventServiceTypeModel.Audition
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Audition_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' The key and the English text coincide here, both being "Audition".
            If UserGetLabelDsc("Audition", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when a loaded model has no Audition value.
                    If Audition Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' ExamSession follows the same nullable pattern as the other keys.
    ''' </summary>
    Public ReadOnly Property ExamSession As Guid? Implements ILKConsultationEventServiceTypeViewModel.ExamSession
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKConsultationEventServiceTypeModel IsNot Nothing AndAlso LKConsultationEventServiceTypeModel.ExamSession.HasValue Then
                Return LKConsultationEventServiceTypeModel.ExamSession
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ExamSession_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' Label lookup keyed on "ExamSession".
            If UserGetLabelDsc("ExamSession", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when a loaded model has no ExamSession value.
                    If ExamSession Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Study follows the same nullable pattern as the other keys.
    ''' </summary>
    Public ReadOnly Property Study As Guid? Implements ILKConsultationEventServiceTypeViewModel.Study
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKConsultationEventServiceTypeModel IsNot Nothing AndAlso LKConsultationEventServiceTypeModel.Study.HasValue Then
                Return LKConsultationEventServiceTypeModel.Study
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Study_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' The key and the English text are both "Study".
            If UserGetLabelDsc("Study", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("Study", "Study")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property Study_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Study")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when a loaded model has no Study value.
                    If Study Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' ActivityPlan follows the same nullable pattern as the other keys.
    ''' </summary>
    Public ReadOnly Property ActivityPlan As Guid? Implements ILKConsultationEventServiceTypeViewModel.ActivityPlan
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKConsultationEventServiceTypeModel IsNot Nothing AndAlso LKConsultationEventServiceTypeModel.ActivityPlan.HasValue Then
                Return LKConsultationEventServiceTypeModel.ActivityPlan
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' Label lookup keyed on "ActivityPlan".
            If UserGetLabelDsc("ActivityPlan", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden under Notspecified only when a loaded model has no ActivityPlan
                    ' value.
                    If ActivityPlan Is Nothing Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The only text field: the designer and an unloaded instance see a fixed sample string, and
    ''' otherwise the model's Description is passed through as is.
    ''' </summary>
    Public ReadOnly Property Description As String Implements ILKConsultationEventServiceTypeViewModel.Description
        Get
            If Bootstrapper.IsDesignMode OrElse LKConsultationEventServiceTypeModel Is Nothing Then Return "(Description Value)"
            Return LKConsultationEventServiceTypeModel.Description
        End Get
    End Property
    Public ReadOnly Property Description_Label As String
        Get
            Dim _LabelDsc As String = ""
            ' Label lookup keyed on "Description".
            If UserGetLabelDsc("Description", _LabelDsc) = False Then
                _LabelDsc = XperiosLanguage.GetLanguageString("Description", "Description")
            End If
            Return _LabelDsc
        End Get
    End Property
    Public ReadOnly Property Description_Visible As Boolean
        Get
            ' Same mapping as the other fields, except that the Notspecified case tests for text
            ' rather than for a value.
            Select Case UserCodeCheckVisibility("Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as equal to "", so a loaded model with
                    ' either an empty or a Nothing description hides the field.
                    If Description = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Creates an instance with no model; until one is assigned or loaded, every value getter
    ''' returns its fixed literal.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Display text comes entirely from the base class's GetDisplayName.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Loads the record from the server only when no model is held yet, and reports the outcome as
    ''' a ServerReplyContext.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' If a model is already present, the ID argument is ignored, so passing a different ID
        ' does not replace the current record.
        If Me.LKConsultationEventServiceTypeModel Is Nothing Then
            Dim _serverreply = Await New DataProxy.ConsultationEventServiceTypeProxy().ConsultationEventServiceTypeLookupItemAsync(ID)
            ' On failure the model stays Nothing, so a later call retries the lookup and the
            ' getters keep returning their literals.
            If (Not _serverreply.Success) Then Return _serverreply.ToServerReplyContext
            ' Assigning through the property stores the model in the base slot and raises
            ' PropertyChanged for it.
            Me.LKConsultationEventServiceTypeModel = _serverreply.Model
        End If
        ' Both the already-loaded path and a successful load end here, returning a newly
        ' constructed ServerReplyContext rather than the proxy's reply.
        Return New ServerReplyContext()
    End Function

End Class

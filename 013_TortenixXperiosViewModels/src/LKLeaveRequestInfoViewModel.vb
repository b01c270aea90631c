' Exposes a lookup model for leave request info to data binding, pairing each data field with a
' value property, a caption property and a visibility property. The model is stored in the base
' class's LKBaseModel and read back through a typed cast, so every value getter depends on that
' one shared slot. In design mode, or before a model is present, value getters return placeholder
' text or False instead of touching the model. Captions prefer a user-defined label and otherwise
' use a language string with an English fallback, while visibility comes from a user-code rule.
' EnsureItemLoadedAsync fills the model from the server the first time it is awaited, after which
' the value properties show real data.
Option Explicit On
Option Strict On
Option Infer Off

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The class declares no fields of its own, so all item state lives in LKBaseModel on the base
''' class.
''' </summary>
Public Class LKLeaveRequestInfoViewModel
    Inherits LKBaseViewModel
    Implements ILKLeaveRequestInfoViewModel

    ''' <summary>
    ''' Nothing is loaded here, so the model stays Nothing until it is assigned or
    ''' EnsureItemLoadedAsync succeeds, and until then the value getters return their placeholders.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The setter raises change notification only for this property's own name; the value, caption
    ''' and visibility properties that depend on the model are not notified here.
    ''' </summary>
    Public Property LKLeaveRequestInfoModel As LKLeaveRequestInfoModel Implements ILKLeaveRequestInfoViewModel.LKLeaveRequestInfoModel
        Get
            ' A Nothing base model casts to Nothing, but a base model of another type makes
            ' DirectCast throw InvalidCastException.
            Return DirectCast(Me.LKBaseModel, LKLeaveRequestInfoModel)
        End Get
        Set(value As LKLeaveRequestInfoModel)
            Me.LKBaseModel = value
            ' The event is raised after the assignment, so handlers that read the property see the
            ' new model.
            Me.RaisePropertyChanged(NameOf(Me.LKLeaveRequestInfoModel))
        End Set
    End Property

    ''' <summary>
    ''' Returns a fixed GUID parsed from a literal instead of dereferencing a missing model, so
    ''' reading ID before loading does not throw.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestInfoModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.LKLeaveRequestInfoModel.ID
        End Get
    End Property

    ''' <summary>
    ''' When UserGetLabelDsc returns True, value is returned as the caption; otherwise the language
    ''' string for the key is used, with the English text given as the fallback.
    ''' </summary>
    Public ReadOnly Property LeaveRequestInfoID_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("LeaveRequestInfoID", value) = True Then Return value
            Return XperiosLanguage.GetLanguageString("LeaveRequestInfoID", "Leave Request Info ID")
        End Get
    End Property

    ''' <summary>
    ''' Hide maps to False, Show and Notspecified to True, and any other enum value to False.
    ''' </summary>
    Public ReadOnly Property LeaveRequestInfoID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestInfoID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The placeholder text keeps the designer showing a visible sample instead of a blank field.
    ''' </summary>
    Public ReadOnly Property LeaveRequestInfoDsc As String Implements ILKLeaveRequestInfoViewModel.LeaveRequestInfoDsc
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestInfoModel Is Nothing Then Return "(LeaveRequestInfoDsc Value)"
            Return Me.LKLeaveRequestInfoModel.LeaveRequestInfoDsc
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfoDsc_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("LeaveRequestInfoDsc", value) = True Then Return value
            Return XperiosLanguage.GetLanguageString("LeaveRequestInfoDsc", "Leave Request Info")
        End Get
    End Property

    ''' <summary>
    ''' Unlike the flag fields, Notspecified here depends on data: an empty description hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property LeaveRequestInfoDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestInfoDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string equality treats Nothing as equal to "", so a Nothing description
                    ' is hidden too; in design mode the placeholder is non-empty, so the field
                    ' shows.
                    If Me.LeaveRequestInfoDsc = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the same placeholder and pass-through pattern as LeaveRequestInfoDsc.
    ''' </summary>
    Public ReadOnly Property LeaveRequestInfoFull As String Implements ILKLeaveRequestInfoViewModel.LeaveRequestInfoFull
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestInfoModel Is Nothing Then Return "(LeaveRequestInfoFull Value)"
            Return Me.LKLeaveRequestInfoModel.LeaveRequestInfoFull
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfoFull_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("LeaveRequestInfoFull", value) = True Then Return value
            Return XperiosLanguage.GetLanguageString("LeaveRequestInfoFull", "Leave Request Info Full")
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfoFull_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestInfoFull")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With an empty or Nothing full text and no explicit rule, the field is
                    ' hidden; for example, an empty value under Notspecified gives False.
                    If Me.LeaveRequestInfoFull = "" Then Return False
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' With no model this reads False, which a binding cannot tell apart from a loaded model whose
    ''' flag is False.
    ''' </summary>
    Public ReadOnly Property ApplyToTuition As Boolean Implements ILKLeaveRequestInfoViewModel.ApplyToTuition
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestInfoModel Is Nothing Then Return False
            Return Me.LKLeaveRequestInfoModel.ApplyToTuition
        End Get
    End Property

    Public ReadOnly Property ApplyToTuition_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ApplyToTuition", value) = True Then Return value
            Return XperiosLanguage.GetLanguageString("ApplyToTuition", "Apply To Tuition")
        End Get
    End Property

    ''' <summary>
    ''' For the flags, Notspecified shows the field whatever its value, so a False flag is still
    ''' displayed.
    ''' </summary>
    Public ReadOnly Property ApplyToTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as ApplyToTuition: False in design mode or with no model, otherwise the model's
    ''' flag.
    ''' </summary>
    Public ReadOnly Property ApplyToGroupMemberships As Boolean Implements ILKLeaveRequestInfoViewModel.ApplyToGroupMemberships
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestInfoModel Is Nothing Then Return False
            Return Me.LKLeaveRequestInfoModel.ApplyToGroupMemberships
        End Get
    End Property

    Public ReadOnly Property ApplyToGroupMemberships_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ApplyToGroupMemberships", value) = True Then Return value
            Return XperiosLanguage.GetLanguageString("ApplyToGroupMemberships", "Apply To Group Memberships")
        End Get
    End Property

    Public ReadOnly Property ApplyToGroupMemberships_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToGroupMemberships")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as ApplyToTuition, reading the model's ApplyToHires flag.
    ''' </summary>
    Public ReadOnly Property ApplyToHires As Boolean Implements ILKLeaveRequestInfoViewModel.ApplyToHires
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestInfoModel Is Nothing Then Return False
            Return Me.LKLeaveRequestInfoModel.ApplyToHires
        End Get
    End Property

    Public ReadOnly Property ApplyToHires_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ApplyToHires", value) = True Then Return value
            Return XperiosLanguage.GetLanguageString("ApplyToHires", "Apply To Hires")
        End Get
    End Property

    Public ReadOnly Property ApplyToHires_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToHires")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as ApplyToTuition, reading the model's ApplyToEvents flag.
    ''' </summary>
    Public ReadOnly Property ApplyToEvents As Boolean Implements ILKLeaveRequestInfoViewModel.ApplyToEvents
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestInfoModel Is Nothing Then Return False
            Return Me.LKLeaveRequestInfoModel.ApplyToEvents
        End Get
    End Property

    Public ReadOnly Property ApplyToEvents_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ApplyToEvents", value) = True Then Return value
            Return XperiosLanguage.GetLanguageString("ApplyToEvents", "Apply To Events")
        End Get
    End Property

    Public ReadOnly Property ApplyToEvents_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToEvents")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as ApplyToTuition, reading the model's ApplyToAuditions flag.
    ''' </summary>
    Public ReadOnly Property ApplyToAuditions As Boolean Implements ILKLeaveRequestInfoViewModel.ApplyToAuditions
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestInfoModel Is Nothing Then Return False
            Return Me.LKLeaveRequestInfoModel.ApplyToAuditions
        End Get
    End Property

    Public ReadOnly Property ApplyToAuditions_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ApplyToAuditions", value) = True Then Return value
            Return XperiosLanguage.GetLanguageString("ApplyToAuditions", "Apply To Auditions")
        End Get
    End Property

    Public ReadOnly Property ApplyToAuditions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToAuditions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as ApplyToTuition, reading the model's ApplyToExams flag.
    ''' </summary>
    Public ReadOnly Property ApplyToExams As Boolean Implements ILKLeaveRequestInfoViewModel.ApplyToExams
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestInfoModel Is Nothing Then Return False
            Return Me.LKLeaveRequestInfoModel.ApplyToExams
        End Get
    End Property

    Public ReadOnly Property ApplyToExams_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ApplyToExams", value) = True Then Return value
            Return XperiosLanguage.GetLanguageString("ApplyToExams", "Apply To Exams")
        End Get
    End Property

    Public ReadOnly Property ApplyToExams_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToExams")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as ApplyToTuition, reading the model's ApplyToStudies flag.
    ''' </summary>
    Public ReadOnly Property ApplyToStudies As Boolean Implements ILKLeaveRequestInfoViewModel.ApplyToStudies
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestInfoModel Is Nothing Then Return False
            Return Me.LKLeaveRequestInfoModel.ApplyToStudies
        End Get
    End Property

    Public ReadOnly Property ApplyToStudies_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("ApplyToStudies", value) = True Then Return value
            Return XperiosLanguage.GetLanguageString("ApplyToStudies", "Apply To Studies")
        End Get
    End Property

    Public ReadOnly Property ApplyToStudies_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplyToStudies")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base member so base-class code reads this model's Archive flag, falling back
    ''' to False with no model.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKLeaveRequestInfoModel Is Nothing Then Return False
            Return Me.LKLeaveRequestInfoModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Archive", value) = True Then Return value
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' The Archive field is shown unless the user-code rule returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' GetDisplayName is tried first; an empty or Nothing result falls back to the description. For
    ''' example, "" from GetDisplayName and a description of "Medical" give "Medical", and in design
    ''' mode the fallback yields the description placeholder.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim value As String = Me.GetDisplayName
            If value = "" Then Return LeaveRequestInfoDsc
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Loads at most once per view model: when a model is already set, ID is ignored even if it
    ''' names a different item, and no server call is made.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        If (Me.LKLeaveRequestInfoModel Is Nothing) Then
            ' A new proxy is created for each load, and this method keeps no reference to it after
            ' the call.
            Dim lookupProxy As New LeaveRequestInfoProxy()
            ' Awaiting here lets the caller's context continue while the lookup runs; the model is
            ' assigned only after the reply arrives.
            Dim reply As ServerLKModelReplyContext(Of LKLeaveRequestInfoModel) = Await lookupProxy.LeaveRequestInfoLookupItemAsync(ID)

            ' On failure the reply is converted and returned, and the model is left Nothing, so a
            ' later call will try the lookup again.
            If reply.Success = False Then Return reply.ToServerReplyContext()
            ' Assigning through the typed property stores the model in LKBaseModel and raises the
            ' change notification for LKLeaveRequestInfoModel.
            Me.LKLeaveRequestInfoModel = reply.Model
        End If

        ' The already-loaded path and the freshly loaded path both return a new
        ' ServerReplyContext, so callers see the same kind of result either way.
        Return New ServerReplyContext()

    End Function

End Class

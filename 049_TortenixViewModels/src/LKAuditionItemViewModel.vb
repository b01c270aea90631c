' Presents one audition item model to the UI. The item model is held in LKAuditionItemModel and is
' empty until it is assigned directly or loaded by GetItem. Each data property reads through to
' that model, and returns a fixed placeholder in design mode or while no model is loaded. Most
' data properties have two companion properties: a _Label property, which tries a user-defined
' label first and then a language string with an English fallback, and a _Visible property, which
' turns the visibility check for that field into a Boolean. DisplayName and AbbrvDsc use the
' base-class values first and fall back to the item description.
Option Explicit On
Option Strict On
Option Infer Off
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
''' <summary>
''' Every field getter checks Bootstrapper.isDesignMode and whether the model is Nothing before
''' reading the model, so bindings can be evaluated before GetItem has run without dereferencing a
''' null model.
''' </summary>
Public Class LKAuditionItemViewModel
    Inherits LKBaseViewModel
    Implements ILKAuditionItemViewModel
    ''' <summary>
    ''' The constructor does no work, so LKAuditionItemModel starts as Nothing and every data
    ''' property returns its placeholder until a model is supplied.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    '''  LKAuditionItemModel
    ''' </summary>
    Public Property LKAuditionItemModel As Models.LKAuditionItemModel Implements ILKAuditionItemViewModel.LKAuditionItemModel

    ''' <summary>
    ''' ID
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid

        Get
            ' In design mode or without a model, a fixed placeholder Guid is returned instead of
            ' reading the model.
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionItemModel.ID
        End Get
    End Property
    ''' <summary>
    ''' This label is looked up with the literal key "AuditionItem", which names no property in this
    ''' class, so it has no matching data property.
    ''' </summary>
    Public ReadOnly Property AuditionItem_Label As String
        Get
            Dim _label As String = ""
            ' If UserGetLabelDsc reports False, the language string for the same key replaces
            ' _label, with the English text as its default. Otherwise _label is returned as
            ' UserGetLabelDsc left it.
            If UserGetLabelDsc("AuditionItem", _label) = False Then
                _label = GetLanguageString("AuditionItem", "Audition Item")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property AuditionItem_Visible As Boolean
        Get
            ' This is the visibility mapping shared by every _Visible property: visDisable gives
            ' False and visEnable gives True. For fields with no emptiness test, visHidden also
            ' gives True.
            Select Case UserCodeCheckVisibility("AuditionItem")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    Return True
            End Select
            ' Any result of UserCodeCheckVisibility that is not one of the three listed cases
            ' lands here and hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    '''  AuditionItem
    ''' </summary>
    Public ReadOnly Property AuditionItemDsc As String Implements ILKAuditionItemViewModel.AuditionItemDsc
        Get
            ' The placeholder text shows up in designers. It also keeps AuditionItemDsc_Visible
            ' True under visHidden at design time, because the text is not empty.
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return "(AuditionItemDsc Value)"
            Return LKAuditionItemModel.AuditionItemDsc
        End Get
    End Property
    Public ReadOnly Property AuditionItemDsc_Label As String

        Get
            Dim _label As String = ""
            ' NameOf returns only the member name, so the user-label key and the language key at
            ' the next step are the same string, "AuditionItemDsc".
            If UserGetLabelDsc(NameOf(AuditionItemDsc), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.AuditionItemDsc), "Audition Item")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property AuditionItemDsc_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionItemDsc))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    ' Under visHidden the field is shown only when it has text. For example,
                    ' "Solo" gives True and "" gives False. In VB string comparison a Nothing
                    ' description also equals "", so it is hidden too.
                    If AuditionItemDsc = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  Audition
    ''' </summary>
    Public ReadOnly Property Audition As Guid Implements ILKAuditionItemViewModel.Audition
        Get
            ' As with ID, the placeholder Guid is returned only when the model cannot be read.
            ' Otherwise the model's Audition value is passed through unchanged.
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKAuditionItemModel.Audition
        End Get
    End Property
    Public ReadOnly Property Audition_Label As String

        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(Audition), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.Audition), "Audition")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Audition_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(Audition))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    ' A Guid has no empty test here, so visHidden leaves the Audition field
                    ' visible whatever its value.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  Position
    ''' </summary>
    Public ReadOnly Property Position As Integer Implements ILKAuditionItemViewModel.Position
        Get
            ' In design mode or without a model, Position reads as 1, not 0, so Position_Visible
            ' under visHidden still shows it.
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return 1
            Return LKAuditionItemModel.Position
        End Get
    End Property
    Public ReadOnly Property Position_Label As String

        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(Position), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.Position), "Position")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Position_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(Position))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    ' Under visHidden, a Position of 0 is treated as unset and hidden. Any other
                    ' value is shown, negative numbers included. For example, 3 gives True and 0
                    ' gives False.
                    If Position = 0 Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  AuditionItemInstructions
    ''' </summary>
    Public ReadOnly Property AuditionItemInstructions As String Implements ILKAuditionItemViewModel.AuditionItemInstructions
        Get
            ' As with AuditionItemDsc, this non-empty placeholder keeps the instructions visible
            ' under visHidden in design mode.
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return "(AuditionItemInstructions Value)"
            Return LKAuditionItemModel.AuditionItemInstructions
        End Get
    End Property
    Public ReadOnly Property AuditionItemInstructions_Label As String

        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(AuditionItemInstructions), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.AuditionItemInstructions), "Audition Item Instructions")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property AuditionItemInstructions_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(AuditionItemInstructions))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    ' Same rule as for the description: empty or Nothing instructions are hidden
                    ' under visHidden, and any text is shown.
                    If AuditionItemInstructions = "" Then Return False Else Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  Mandatory
    ''' </summary>
    Public ReadOnly Property Mandatory As Boolean Implements ILKAuditionItemViewModel.Mandatory
        Get
            ' Each Boolean field reads as False when the model cannot be read, so a missing model
            ' never appears as a set flag.
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
            Return LKAuditionItemModel.Mandatory
        End Get
    End Property
    Public ReadOnly Property Mandatory_Label As String

        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(Mandatory), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.Mandatory), "Mandatory")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Mandatory_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(Mandatory))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    ' For Boolean fields there is no empty value to test, so visHidden keeps the
                    ' field visible whether the flag is True or False.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  RequestGenre
    ''' </summary>
    Public ReadOnly Property RequestGenre As Boolean Implements ILKAuditionItemViewModel.RequestGenre
        Get
            ' RequestGenre and the Request* flags after it follow the same pattern: a pass-through
            ' of the model's Boolean, with False as the placeholder.
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
            Return LKAuditionItemModel.RequestGenre
        End Get
    End Property
    Public ReadOnly Property RequestGenre_Label As String

        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(RequestGenre), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.RequestGenre), "Request Genre")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property RequestGenre_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(RequestGenre))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  RequestSubject
    ''' </summary>
    Public ReadOnly Property RequestSubject As Boolean Implements ILKAuditionItemViewModel.RequestSubject
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
            Return LKAuditionItemModel.RequestSubject
        End Get
    End Property
    Public ReadOnly Property RequestSubject_Label As String

        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(RequestSubject), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.RequestSubject), "Request Subject")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property RequestSubject_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(RequestSubject))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  RequestSubjectLearningDuration
    ''' </summary>
    Public ReadOnly Property RequestSubjectLearningDuration As Boolean Implements ILKAuditionItemViewModel.RequestSubjectLearningDuration
        Get
            ' This flag is read on its own. Nothing in this class ties it to RequestSubject, so it
            ' can be True while RequestSubject is False.
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
            Return LKAuditionItemModel.RequestSubjectLearningDuration
        End Get
    End Property
    Public ReadOnly Property RequestSubjectLearningDuration_Label As String

        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(RequestSubjectLearningDuration), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.RequestSubjectLearningDuration), "Request Subject Learning Duration")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property RequestSubjectLearningDuration_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(RequestSubjectLearningDuration))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  RequestExam
    ''' </summary>
    Public ReadOnly Property RequestExam As Boolean Implements ILKAuditionItemViewModel.RequestExam
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
            Return LKAuditionItemModel.RequestExam
        End Get
    End Property
    Public ReadOnly Property RequestExam_Label As String

        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(RequestExam), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.RequestExam), "Request Exam")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property RequestExam_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(RequestExam))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  RequestLearningAt
    ''' </summary>
    Public ReadOnly Property RequestLearningAt As Boolean Implements ILKAuditionItemViewModel.RequestLearningAt
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
            Return LKAuditionItemModel.RequestLearningAt
        End Get
    End Property
    Public ReadOnly Property RequestLearningAt_Label As String

        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(RequestLearningAt), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.RequestLearningAt), "Request Learning At")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property RequestLearningAt_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(RequestLearningAt))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  RequestLearningAtMandatory
    ''' </summary>
    Public ReadOnly Property RequestLearningAtMandatory As Boolean Implements ILKAuditionItemViewModel.RequestLearningAtMandatory
        Get
            ' This flag is read separately from RequestLearningAt. This class applies no rule
            ' linking the two.
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
            Return LKAuditionItemModel.RequestLearningAtMandatory
        End Get
    End Property
    Public ReadOnly Property RequestLearningAtMandatory_Label As String

        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(RequestLearningAtMandatory), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.RequestLearningAtMandatory), "Request Learning At Mandatory")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property RequestLearningAtMandatory_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(RequestLearningAtMandatory))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  RequestTeacherName
    ''' </summary>
    Public ReadOnly Property RequestTeacherName As Boolean Implements ILKAuditionItemViewModel.RequestTeacherName
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
            Return LKAuditionItemModel.RequestTeacherName
        End Get
    End Property
    Public ReadOnly Property RequestTeacherName_Label As String

        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(RequestTeacherName), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.RequestTeacherName), "Request Teacher Name")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property RequestTeacherName_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(RequestTeacherName))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  RequestTeacherNameMandatory
    ''' </summary>
    Public ReadOnly Property RequestTeacherNameMandatory As Boolean Implements ILKAuditionItemViewModel.RequestTeacherNameMandatory
        Get
            ' This flag is read separately from RequestTeacherName. Any rule linking the two must
            ' be enforced outside this class.
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
            Return LKAuditionItemModel.RequestTeacherNameMandatory
        End Get
    End Property
    Public ReadOnly Property RequestTeacherNameMandatory_Label As String

        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(RequestTeacherNameMandatory), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.RequestTeacherNameMandatory), "Request Teacher Name Mandatory")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property RequestTeacherNameMandatory_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(RequestTeacherNameMandatory))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    '''  RequestTimeSlot
    ''' </summary>
    Public ReadOnly Property RequestTimeSlot As Boolean Implements ILKAuditionItemViewModel.RequestTimeSlot
        Get
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
            Return LKAuditionItemModel.RequestTimeSlot
        End Get
    End Property
    Public ReadOnly Property RequestTimeSlot_Label As String

        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(RequestTimeSlot), _label) = False Then
                _label = GetLanguageString(NameOf(ILKAuditionItemViewModel.RequestTimeSlot), "Request Time Slot")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property RequestTimeSlot_Visible As Boolean

        Get
            Select Case UserCodeCheckVisibility(NameOf(RequestTimeSlot))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Archive flag
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' This overrides the base Archive and takes the model's flag, with False when in
            ' design mode or with no model.
            If Bootstrapper.isDesignMode OrElse LKAuditionItemModel Is Nothing Then Return False
            Return LKAuditionItemModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim _label As String = ""
            If UserGetLabelDsc(NameOf(Archive), _label) = False Then
                ' Archive is not a member of ILKAuditionItemViewModel, so both lookups use
                ' NameOf(Archive). That still yields the key "Archive", like the other label
                ' pairs.
                _label = GetLanguageString(NameOf(Archive), "Archive")
            End If
            Return _label
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' The Archive flag uses the same mapping as the other Boolean fields, so visHidden
            ' leaves it shown.
            Select Case UserCodeCheckVisibility(NameOf(Archive))
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visDisable
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visEnable
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.visHidden
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' The base-class abbreviation is used first. Only an empty result leads to deriving
            ' one.
            Dim _abbrv As String = GetAbbrv()
            ' The fallback abbreviation is built from DisplayName, which may itself fall back to
            ' AuditionItemDsc. If GetAbbrv and GetDisplayName both return "", the abbreviation is
            ' computed from the description text.
            If _abbrv = "" Then _abbrv = Core.CoreFunctions.GetAbbreviation(DisplayName)
            Return _abbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A non-empty name from the base class wins. Only an empty one falls through to the
            ' description.
            Dim strDisplayName As String = GetDisplayName()
            ' When no model is loaded outside design mode, AuditionItemDsc returns the model's
            ' value only if a model exists. Before GetItem succeeds, this fallback relies on the
            ' getter's null guard and yields the placeholder text.
            If strDisplayName = "" Then strDisplayName = AuditionItemDsc
            Return strDisplayName
        End Get
    End Property
    ''' <summary>
    ''' Loads the item with the given ID from the server and stores it as the current model. The
    ''' caller must inspect the returned reply to learn whether the load worked, because no
    ''' exception is raised for a failed lookup.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        ' A new proxy is created for each call, so no proxy state is kept between loads.
        Dim AuditionItemProxy As New AuditionItemProxy
        ' The second argument is passed as False on every call. The reply carries both a success
        ' flag and the loaded model.
        Dim serverReply As Models.ServerLKModelReplyContext(Of Models.LKAuditionItemModel) = Await AuditionItemProxy.AuditionItemLookupItemAsync(ID, False)
        ' On failure the server reply is converted and returned, and LKAuditionItemModel keeps its
        ' previous value. A failed reload therefore leaves the earlier item showing.
        If serverReply.Success = False Then Return serverReply.ToServerReplyContext()
        ' Only after a successful lookup is the model replaced. From then on every data,
        ' label-dependent and visibility property reads from the new model.
        LKAuditionItemModel = serverReply.Model
        ' On success a newly constructed reply is returned rather than the server's own reply, so
        ' any details in serverReply beyond its model are not passed back.
        Return New Tortenix.Xperios.Core.ServerReplyContext

    End Function


End Class

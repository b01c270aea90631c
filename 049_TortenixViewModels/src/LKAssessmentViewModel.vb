' Wraps one loaded assessment record for display, exposing its fields together with a caption and
' a visibility flag for each. All value getters read the LKAssessmentModel property and fall back
' to fixed placeholders in design mode or while no model is loaded. Each caption and each
' visibility flag asks the user-level hooks from the base class first, using the property name as
' the key. GetItem fills the model from the data proxy, so a new instance shows placeholders until
' that call succeeds or a caller assigns a model directly.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKAssessmentViewModel
    Inherits LKBaseViewModel
    Implements ILKAssessmentViewModel


    ''' <summary>
    ''' Single source for every value getter below; it is replaced by GetItem on a successful
    ''' lookup, and its public setter lets callers assign a model directly.
    ''' </summary>
    Public Property LKAssessmentModel As LKAssessmentModel Implements ILKAssessmentViewModel.LKAssessmentModel

    '*  Overrides of LKBaseViewModel
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Checking the model for Nothing here keeps bindings from throwing before GetItem has
            ' completed.
            If Bootstrapper.isDesignMode OrElse LKAssessmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKAssessmentModel.ID
        End Get
    End Property

    '**********************************************************
    '* UI LKModels and Properties
    '-----------------------------------------------------------------
    '   Note: These are all directly tied to the prperties.
    '         of a model.
    '**********************************************************
    '/// <model type="LKAssessmentModel" />
    Public ReadOnly Property Assessment_Label As String
        Get
            ' UserGetLabelDsc fills ltext and returns True when a user-level caption exists;
            ' otherwise the language lookup is used with the English caption as its second
            ' argument.
            Dim ltext As String = ""
            If Not UserGetLabelDsc("Assessment", ltext) Then ltext = Language.GetLanguageString("Assessment", "Assessment")
            Return ltext
        End Get
    End Property
    ''' <summary>
    ''' The key "Assessment" names the record as a whole rather than one field, so Ifused has no
    ''' value to test and is treated like Yes.
    ''' </summary>
    Public ReadOnly Property Assessment_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility("Assessment")
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ifused
                    Return True
            End Select
            ' Any visibility result not matched above, including unlisted enum members, hides the
            ' element.
            Return False
        End Get
    End Property
    '/// <param label="Assessment Code" model="LKAssessmentModel" prop="AssessmentCode">
    Public ReadOnly Property AssessmentCode As String Implements ILKAssessmentViewModel.AssessmentCode
        Get
            ' The design-mode text lets the designer show a visible sample value in place of real
            ' data.
            If Bootstrapper.isDesignMode OrElse LKAssessmentModel Is Nothing Then
                Return "(AssessmentCode Value)"
            End If
            Return LKAssessmentModel.AssessmentCode
        End Get
    End Property
    Public ReadOnly Property AssessmentCode_Label As String
        Get
            Dim ltext As String = ""
            If Not UserGetLabelDsc(NameOf(AssessmentCode), ltext) Then ltext = Language.GetLanguageString(NameOf(AssessmentCode), "Assessment Code")
            Return ltext
        End Get
    End Property
    Public ReadOnly Property AssessmentCode_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility(NameOf(AssessmentCode))
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ifused
                    ' Ifused hides the code when it is empty, so an assessment without a code
                    ' shows no code field.
                    If AssessmentCode = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    '/// <param label="Position" model="LKAssessmentModel" prop="Position">
    Public ReadOnly Property Position As Int32 Implements ILKAssessmentViewModel.Position
        Get
            ' The placeholder 1 is nonzero, so with Ifused the Position field stays visible in
            ' design mode or with no model loaded, while a loaded Position of 0 hides it and 3
            ' shows it.
            If Bootstrapper.isDesignMode OrElse LKAssessmentModel Is Nothing Then
                Return 1
            End If
            Return LKAssessmentModel.Position
        End Get
    End Property
    Public ReadOnly Property Position_Label As String
        Get
            Dim ltext As String = ""
            If Not UserGetLabelDsc(NameOf(Position), ltext) Then ltext = Language.GetLanguageString(NameOf(Position), "Position")
            Return ltext
        End Get
    End Property
    Public ReadOnly Property Position_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility(NameOf(Position))
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ifused
                    If Position = 0 Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    '/// <param label="Assessment Value" model="LKAssessmentModel" prop="AssessmentValue">
    Public ReadOnly Property AssessmentValue As Int32 Implements ILKAssessmentViewModel.AssessmentValue
        Get
            ' Like Position, the placeholder 1 keeps an Ifused field visible whenever no real
            ' value is present.
            If Bootstrapper.isDesignMode OrElse LKAssessmentModel Is Nothing Then
                Return 1
            End If
            Return LKAssessmentModel.AssessmentValue
        End Get
    End Property
    Public ReadOnly Property AssessmentValue_Label As String
        Get
            Dim ltext As String = ""
            If Not UserGetLabelDsc(NameOf(AssessmentValue), ltext) Then ltext = Language.GetLanguageString(NameOf(AssessmentValue), "Assessment Value")
            Return ltext
        End Get
    End Property
    Public ReadOnly Property AssessmentValue_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility(NameOf(AssessmentValue))
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ifused
                    ' A stored value of 0 counts as unused, so an assessment whose value is really
                    ' 0 is hidden under Ifused.
                    If AssessmentValue = 0 Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    '/// <param label="NQEQUIV" model="LKAssessmentModel" prop="NQEQUIV">
    Public ReadOnly Property NQEQUIV As Int32 Implements ILKAssessmentViewModel.NQEQUIV
        Get
            If Bootstrapper.isDesignMode OrElse LKAssessmentModel Is Nothing Then
                Return 1
            End If
            Return LKAssessmentModel.NQEQUIV
        End Get
    End Property
    Public ReadOnly Property NQEQUIV_Label As String
        Get
            Dim ltext As String = ""
            If Not UserGetLabelDsc(NameOf(NQEQUIV), ltext) Then ltext = Language.GetLanguageString(NameOf(NQEQUIV), "NQEQUIV")
            Return ltext
        End Get
    End Property
    Public ReadOnly Property NQEQUIV_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility(NameOf(NQEQUIV))
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ifused
                    If NQEQUIV = 0 Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property
    '/// <param label="Archive" model="LKAssessmentModel" prop="Archive">
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Archive overrides a base property, so base-class logic that reads it also sees False
            ' until a model is loaded.
            If Bootstrapper.isDesignMode OrElse LKAssessmentModel Is Nothing Then
                Return False
            End If
            Return LKAssessmentModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim ltext As String = ""
            If Not UserGetLabelDsc(NameOf(Archive), ltext) Then ltext = Language.GetLanguageString(NameOf(Archive), "Archive")
            Return ltext
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim vis = UserCodeCheckVisibility(NameOf(Archive))
            Select Case vis
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Ifused
                    ' Ifused shows Archive whether it is True or False, because a Boolean has no
                    ' unused state to test.
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' Any abbreviation supplied by GetAbbrv wins; only an empty result falls through to
            ' one derived from DisplayName.
            Dim retval = GetAbbrv()
            ' Because DisplayName itself falls back to AssessmentCode, an assessment with no
            ' configured name or abbreviation gets an abbreviation built from its code.
            If retval = "" Then retval = CoreFunctions.GetAbbreviation(DisplayName)
            Return retval
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' When GetDisplayName returns something non-empty, AssessmentCode is ignored; it is
            ' only read when that result is empty.
            Dim retval = GetDisplayName()
            If retval = "" Then retval = AssessmentCode
            Return retval
        End Get
    End Property

    ''' <summary>
    ''' The ID parameter shadows the ID property inside this method, so the lookup uses the argument
    ''' and not the current model's key.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim ds As New AssessmentProxy
        Dim camResults = Await ds.AssessmentLookupItemAsync(ID, False)
        ' On failure the existing LKAssessmentModel is left untouched, so the view model keeps
        ' showing whatever it held before, and the caller receives the proxy's failure converted
        ' to a reply context.
        If Not camResults.Success Then Return camResults.ToServerReplyContext
        ' Assigning the model here changes what every getter above returns on its next read.
        LKAssessmentModel = camResults.Model
        ' A freshly constructed context is returned on success; callers tell success from failure
        ' by comparing it with the converted failure context returned above.
        Return New ServerReplyContext
    End Function

End Class

' Exposes read-only properties on the audition view model for fields of linked records: two form
' lookups (additional-information and audition-result) and one service-type lookup, each usually
' paired with a label and a visibility flag. Value properties first check
' Bootstrapper.IsDesignMode and return fixed values there. Otherwise they read the matching lookup
' sub-model and fall back to a default when none is linked. Label properties try UserGetLabelDsc
' before a language-string lookup with an English default. Visibility properties follow
' UserCodeCheckVisibility, and some also hide empty values in View mode, so they depend on the
' value properties above them.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Data
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel


#Region "Properties"

#Region "AdditionalInformationForm TortenixFormType NoteOfInterest"
        ''' <summary>
        ''' Visibility for the Note Of Interest option of the additional-information form type. An
        ''' unspecified rule shows it, and it depends on no field value. The option is hidden only
        ''' when the rule returns Hide or a value outside the three handled cases.
        ''' </summary>
        Public ReadOnly Property AdditionalInformationForm_TortenixFormType_NoteOfInterest_Visible As Boolean
            Get
                ' The key is the property name without the _Visible suffix. Every visibility check
                ' in this file builds its key the same way, so renaming a property without
                ' renaming its key string breaks the link to any user rule.
                Select Case UserCodeCheckVisibility("AdditionalInformationForm_TortenixFormType_NoteOfInterest")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        Return True
                    ' Any result other than Hide, Show or Notspecified falls through here and
                    ' hides the field, so new enum members are hidden by default.
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "AdditionalInformationForm AllowTeacherToView"
        ''' <summary>
        ''' Read-only pass-through of the AllowTeacherToView flag from the additional-information
        ''' form lookup. The attribute names the tblTortenixForm table and the AllowTeacherToView
        ''' column.
        ''' </summary>
        <VSEditor("tblTortenixForm", "AllowTeacherToView")>
        Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView As Boolean
            Get
                ' In design mode the lookup is never read and the flag is always False, so
                ' designers can render the view without loaded data.
                If Bootstrapper.IsDesignMode Then
                    Return False
                End If
                ' The lookup is read once into a local, so the null test and the member read below
                ' use the same instance even if the lookup property is recomputed between calls.
                Dim submodel As LKTortenixFormViewModel = AdditionalInformationForm_TortenixFormLK
                ' With no linked form the flag reads as False, the same result as a form that does
                ' not allow teacher viewing.
                If submodel Is Nothing Then Return False
                Return submodel.AllowTeacherToView
            End Get
        End Property
        ''' <summary>
        ''' Caption for the additional-information AllowTeacherToView field, overridable per user or
        ''' configuration through UserGetLabelDsc.
        ''' </summary>
        Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Label As String
            Get
                ' The label starts empty so that the override call has a defined value to fill.
                Dim labelValue As String = ""
                ' A True result means an override was found and labelValue is returned unchanged.
                ' Only a False result triggers the language lookup below.
                If UserGetLabelDsc("AdditionalInformationForm_AllowTeacherToView", labelValue) = False Then
                    ' The first argument is the language key and the second the English fallback
                    ' text. The two AllowTeacherToView labels in this file share the same key, so
                    ' a translation change affects both.
                    labelValue = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the additional-information AllowTeacherToView flag. A Boolean has no
        ''' empty state, so an unspecified rule shows it in every mode.
        ''' </summary>
        Public ReadOnly Property AdditionalInformationForm_AllowTeacherToView_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AdditionalInformationForm_AllowTeacherToView")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        ' Both branches return True, so ViewMode has no effect here. If this field
                        ' should be hidden in View mode, only the first branch needs to change.
                        If ViewMode = ObjectViewModeEnum.View Then
                            Return True
                        Else
                            Return True
                        End If
                    ' Unhandled visibility results hide the field.
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "AdditionalInformationForm Archive"
        ''' <summary>
        ''' Caption for the additional-information Archive field. The language key and the default
        ''' text are both "Archive", and the audition-result Archive label uses the same key.
        ''' </summary>
        Public ReadOnly Property AdditionalInformationForm_Archive_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("AdditionalInformationForm_Archive", labelValue) = False Then
                    ' Falls back to the shared "Archive" language string when no override label
                    ' exists.
                    labelValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the additional-information Archive field. An unspecified rule shows it in
        ''' View mode and in edit modes alike, because it has no value check.
        ''' </summary>
        Public ReadOnly Property AdditionalInformationForm_Archive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AdditionalInformationForm_Archive")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "AuditionResultForm TortenixFormDsc"
        ''' <summary>
        ''' Description text of the audition-result form lookup, with a 100-character limit recorded
        ''' in the attribute. It returns Nothing when no form is linked.
        ''' </summary>
        <VSEditor("tblTortenixForm", "TortenixFormDsc", MaxLength:=100)>
        Public ReadOnly Property AuditionResultForm_TortenixFormDsc As String
            Get
                If Bootstrapper.IsDesignMode Then
                    ' Design mode gets a fixed bracketed text so layouts show something in the
                    ' field without any data.
                    Return "(TortenixFormDsc Value)"
                End If
                Dim submodel As LKTortenixFormViewModel = AuditionResultForm_TortenixFormLK
                ' Returning Nothing for a String gives null. The View-mode visibility check below
                ' still treats it as empty, because VB's = compares Nothing equal to "".
                If submodel Is Nothing Then Return Nothing
                Return submodel.TortenixFormDsc
            End Get
        End Property
        ''' <summary>
        ''' Caption for the audition-result form description. The default English text is "Tortenix
        ''' Form", shorter than the field name.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_TortenixFormDsc_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("AuditionResultForm_TortenixFormDsc", labelValue) = False Then
                    labelValue = XperiosLanguage.GetLanguageString("TortenixFormDsc", "Tortenix Form")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the audition-result form description. Unlike the flag fields, it hides in
        ''' View mode when there is nothing to show.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_TortenixFormDsc_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuditionResultForm_TortenixFormDsc")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            ' Calling the value property here means a null sub-model and an empty
                            ' description both hide the field in View mode. For example, with no
                            ' linked form in View mode, the value is Nothing, Nothing = "" is
                            ' True, and False is returned. In edit modes the field stays visible
                            ' so it can be filled.
                            If AuditionResultForm_TortenixFormDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "AuditionResultForm TortenixFormType"
        ''' <summary>
        ''' Numeric type code of the audition-result form. The _Formatted property turns it into
        ''' display text, and the _Visible property treats 0 as no value.
        ''' </summary>
        <VSEditor("tblTortenixForm", "TortenixFormType")>
        Public ReadOnly Property AuditionResultForm_TortenixFormType As Integer
            Get
                If Bootstrapper.IsDesignMode Then
                    ' Design mode returns 1, which the mapping below shows as "Audition
                    ' Application".
                    Return 1
                End If
                Dim submodel As LKTortenixFormViewModel = AuditionResultForm_TortenixFormLK
                ' Return Nothing in an Integer property yields 0, so an unlinked form reports type
                ' 0. That value falls to the Case Else branch of the formatter and hides the field
                ' in View mode.
                If submodel Is Nothing Then Return Nothing
                Return submodel.TortenixFormType
            End Get
        End Property
        ''' <summary>
        ''' Display text for the form type code. A user or configuration override wins. Otherwise
        ''' the fixed codes 1 to 8 are mapped to English names.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_TortenixFormType_Formatted As String
            Get
                Dim tmpValue As String = ""
                ' When the override call returns True, its text is returned as-is and the Select
                ' below is skipped entirely.
                If UserGetFormattedValue("AuditionResultForm_TortenixFormType", tmpValue) = False Then
                    ' The codes are matched one by one. For example, a form of type 3 returns
                    ' "Exam Application", and type 8 returns "Note Of Interest".
                    Select Case AuditionResultForm_TortenixFormType
                        Case 1
                            Return "Audition Application"
                        Case 2
                            Return "Event Application"
                        Case 3
                            Return "Exam Application"
                        Case 4
                            Return "Group Application"
                        Case 5
                            Return "Tuition Application"
                        Case 6
                            Return "Hire Application"
                        Case 7
                            Return "Record Card"
                        Case 8
                            Return "Note Of Interest"
                        ' Any code outside 1 to 8, including the 0 produced for an unlinked form,
                        ' formats as an empty string.
                        Case Else
                            Return ""
                    End Select
                End If
                ' Reached only when the override call returned True, because every branch of the
                ' Select returns directly.
                Return tmpValue
            End Get
        End Property
        ''' <summary>
        ''' Caption for the form type field, with "Tortenix Form Type" as the English fallback.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_TortenixFormType_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("AuditionResultForm_TortenixFormType", labelValue) = False Then
                    labelValue = XperiosLanguage.GetLanguageString("TortenixFormType", "Tortenix Form Type")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the form type field. In View mode it is hidden when the type is 0, which
        ''' is also what an unlinked form produces.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_TortenixFormType_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuditionResultForm_TortenixFormType")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            ' The zero test reads the value property. In design mode that property
                            ' returns 1, so the field stays visible there.
                            If AuditionResultForm_TortenixFormType = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Per-option visibility for the Audition Application entry of the audition-result form
        ''' type. It is shown unless a rule hides it.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_TortenixFormType_AuditionApplication_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuditionResultForm_TortenixFormType_AuditionApplication")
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
        ''' Per-option visibility for the Event Application entry. It follows the same three-case
        ''' rule as the other options and ignores ViewMode.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_TortenixFormType_EventApplication_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuditionResultForm_TortenixFormType_EventApplication")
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
        ''' Per-option visibility for the Exam Application entry, keyed by its own option name.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_TortenixFormType_ExamApplication_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuditionResultForm_TortenixFormType_ExamApplication")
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
        ''' Per-option visibility for the Group Application entry. An unspecified rule shows it.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_TortenixFormType_GroupApplication_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuditionResultForm_TortenixFormType_GroupApplication")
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
        ''' Per-option visibility for the Tuition Application entry. Only a Hide result or an
        ''' unhandled value conceals it.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_TortenixFormType_TuitionApplication_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuditionResultForm_TortenixFormType_TuitionApplication")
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
        ''' Per-option visibility for the Hire Application entry, with the same rules as its
        ''' neighbours.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_TortenixFormType_HireApplication_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuditionResultForm_TortenixFormType_HireApplication")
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
        ''' Per-option visibility for the Record Card entry. It carries no value dependency, so it
        ''' is not affected by an unlinked form.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_TortenixFormType_RecordCard_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuditionResultForm_TortenixFormType_RecordCard")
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
        ''' Per-option visibility for the Note Of Interest entry of the audition-result form type.
        ''' It is separate from the additional-information form's option of the same name, because
        ''' the keys differ.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_TortenixFormType_NoteOfInterest_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuditionResultForm_TortenixFormType_NoteOfInterest")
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
#End Region
#Region "AuditionResultForm AllowTeacherToView"
        ''' <summary>
        ''' AllowTeacherToView flag from the audition-result form lookup, independent of the
        ''' additional-information form's flag even though both read the same column.
        ''' </summary>
        <VSEditor("tblTortenixForm", "AllowTeacherToView")>
        Public ReadOnly Property AuditionResultForm_AllowTeacherToView As Boolean
            Get
                ' Design mode short-circuits to False without reading the lookup.
                If Bootstrapper.IsDesignMode Then
                    Return False
                End If
                Dim submodel As LKTortenixFormViewModel = AuditionResultForm_TortenixFormLK
                ' Reports False when no audition-result form is linked.
                If submodel Is Nothing Then Return False
                Return submodel.AllowTeacherToView
            End Get
        End Property
        ''' <summary>
        ''' Caption for the audition-result AllowTeacherToView field. It shares the language key
        ''' with the additional-information caption but has its own override key.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_AllowTeacherToView_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("AuditionResultForm_AllowTeacherToView", labelValue) = False Then
                    labelValue = XperiosLanguage.GetLanguageString("AllowTeacherToView", "Allow Teacher To View")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the audition-result AllowTeacherToView flag. An unspecified rule shows it
        ''' in every mode.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_AllowTeacherToView_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuditionResultForm_AllowTeacherToView")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "AuditionResultForm Archive"
        ''' <summary>
        ''' Caption for the audition-result Archive field, falling back to the shared "Archive"
        ''' language string.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_Archive_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("AuditionResultForm_Archive", labelValue) = False Then
                    labelValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the audition-result Archive field. It is shown in all modes unless a rule
        ''' says Hide or returns an unhandled value.
        ''' </summary>
        Public ReadOnly Property AuditionResultForm_Archive_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("AuditionResultForm_Archive")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "ServiceType ServiceTypeDsc"
        ''' <summary>
        ''' Short description of the linked service type, capped at 100 characters by the attribute.
        ''' All service-type properties below read the same ServiceType_ServiceTypeLK lookup.
        ''' </summary>
        <VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
        Public ReadOnly Property ServiceType_ServiceTypeDsc As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(ServiceTypeDsc Value)"
                End If
                ' A single read of the service-type lookup keeps the null check and the member
                ' access consistent.
                Dim submodel As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                ' Without a linked service type the description is Nothing, which the visibility
                ' check treats as empty.
                If submodel Is Nothing Then Return Nothing
                Return submodel.ServiceTypeDsc
            End Get
        End Property
        ''' <summary>
        ''' Caption for the service-type description, with "Service Type" as the English fallback.
        ''' </summary>
        Public ReadOnly Property ServiceType_ServiceTypeDsc_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("ServiceType_ServiceTypeDsc", labelValue) = False Then
                    labelValue = XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the service-type description. In View mode it hides an empty or missing
        ''' description, and in other modes it always shows.
        ''' </summary>
        Public ReadOnly Property ServiceType_ServiceTypeDsc_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeDsc")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            ' For example, when the linked service type has an empty description,
                            ' or none is linked, the field is hidden in View mode but still
                            ' offered in edit mode.
                            If ServiceType_ServiceTypeDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "ServiceType ServiceTypeTitle"
        ''' <summary>
        ''' Title of the linked service type, capped at 100 characters. It returns Nothing when no
        ''' service type is linked.
        ''' </summary>
        <VSEditor("tblServiceType", "ServiceTypeTitle", MaxLength:=100)>
        Public ReadOnly Property ServiceType_ServiceTypeTitle As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(ServiceTypeTitle Value)"
                End If
                Dim submodel As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If submodel Is Nothing Then Return Nothing
                Return submodel.ServiceTypeTitle
            End Get
        End Property
        ''' <summary>
        ''' Caption for the service-type title, overridable through UserGetLabelDsc.
        ''' </summary>
        Public ReadOnly Property ServiceType_ServiceTypeTitle_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("ServiceType_ServiceTypeTitle", labelValue) = False Then
                    labelValue = XperiosLanguage.GetLanguageString("ServiceTypeTitle", "Service Type Title")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the service-type title. It hides in View mode when the title is empty or
        ''' missing.
        ''' </summary>
        Public ReadOnly Property ServiceType_ServiceTypeTitle_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeTitle")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            ' The = comparison covers both null and "", so an unlinked service
                            ' type hides the title in View mode.
                            If ServiceType_ServiceTypeTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "ServiceType ServiceTypeSubTitle"
        ''' <summary>
        ''' Subtitle of the linked service type, capped at 100 characters.
        ''' </summary>
        <VSEditor("tblServiceType", "ServiceTypeSubTitle", MaxLength:=100)>
        Public ReadOnly Property ServiceType_ServiceTypeSubTitle As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(ServiceTypeSubTitle Value)"
                End If
                Dim submodel As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If submodel Is Nothing Then Return Nothing
                Return submodel.ServiceTypeSubTitle
            End Get
        End Property
        ''' <summary>
        ''' Caption for the service-type subtitle, with "Service Type Sub Title" as the English
        ''' fallback.
        ''' </summary>
        Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("ServiceType_ServiceTypeSubTitle", labelValue) = False Then
                    labelValue = XperiosLanguage.GetLanguageString("ServiceTypeSubTitle", "Service Type Sub Title")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the service-type subtitle. In View mode an empty or missing subtitle is
        ''' hidden.
        ''' </summary>
        Public ReadOnly Property ServiceType_ServiceTypeSubTitle_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeSubTitle")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            ' This reads the value property, so design mode, which returns
                            ' bracketed text, always keeps the subtitle visible.
                            If ServiceType_ServiceTypeSubTitle = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "ServiceType ServiceTypeCategory"
        ''' <summary>
        ''' Category code of the linked service type, held as a Byte. The _Formatted property
        ''' resolves it against ServiceTypeModel.ServiceTypeCategoryEnum.
        ''' </summary>
        <VSEditor("tblServiceType", "ServiceTypeCategory")>
        Public ReadOnly Property ServiceType_ServiceTypeCategory As Byte
            Get
                If Bootstrapper.IsDesignMode Then
                    ' Design mode returns category 1 without reading the lookup.
                    Return 1
                End If
                Dim submodel As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                ' Return Nothing in a Byte property yields 0, so an unlinked service type reports
                ' category 0.
                If submodel Is Nothing Then Return Nothing
                Return submodel.ServiceTypeCategory
            End Get
        End Property
        ''' <summary>
        ''' Display text for the service-type category. An override from UserGetFormattedValue wins.
        ''' Otherwise the text is looked up in the category enum's key and text list.
        ''' </summary>
        Public ReadOnly Property ServiceType_ServiceTypeCategory_Formatted As String
            Get
                Dim tmpValue As String = ""
                If UserGetFormattedValue("ServiceType_ServiceTypeCategory", tmpValue) = False Then
                    ' The list pairs each ServiceTypeCategoryEnum member with its text, as
                    ' declared by the generic call's return type.
                    Dim enumList As List(Of KeyValuePair(Of ServiceTypeModel.ServiceTypeCategoryEnum, String)) = CoreFunctions.GetEnumList(Of ServiceTypeModel.ServiceTypeCategoryEnum)()
                    ' The list is sorted by text, filtered to entries whose key equals the current
                    ' category, and the first match is taken. If no enum member matches, for
                    ' example category 0 when no member has that value, FirstOrDefault returns a
                    ' default KeyValuePair whose Value is Nothing. The result is then Nothing
                    ' rather than "".
                    tmpValue = enumList.OrderBy(Function(x) x.Value).Where(Function(x) x.Key = ServiceType_ServiceTypeCategory).FirstOrDefault().Value
                End If
                Return tmpValue
            End Get
        End Property
        ''' <summary>
        ''' Caption for the service-type category, with "Service Type Category" as the English
        ''' fallback.
        ''' </summary>
        Public ReadOnly Property ServiceType_ServiceTypeCategory_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("ServiceType_ServiceTypeCategory", labelValue) = False Then
                    labelValue = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the service-type category. It has no empty check, so an unspecified rule
        ''' shows it in every mode even when the category is 0.
        ''' </summary>
        Public ReadOnly Property ServiceType_ServiceTypeCategory_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeCategory")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "ServiceType ServiceTypeFullDsc"
        ''' <summary>
        ''' Long description of the linked service type. It allows up to 10,000 characters, far more
        ''' than the 100 allowed for the short text fields above.
        ''' </summary>
        <VSEditor("tblServiceType", "ServiceTypeFullDsc", MaxLength:=10000)>
        Public ReadOnly Property ServiceType_ServiceTypeFullDsc As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(ServiceTypeFullDsc Value)"
                End If
                ' The same lookup instance feeds every service-type field, so all of them go empty
                ' together when no service type is linked.
                Dim submodel As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If submodel Is Nothing Then Return Nothing
                Return submodel.ServiceTypeFullDsc
            End Get
        End Property
        Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("ServiceType_ServiceTypeFullDsc", labelValue) = False Then
                    ' The fallback English caption is "Service Type Full", distinct from the short
                    ' description's "Service Type".
                    labelValue = XperiosLanguage.GetLanguageString("ServiceTypeFullDsc", "Service Type Full")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the long description. In View mode it hides when the text is empty or
        ''' missing.
        ''' </summary>
        Public ReadOnly Property ServiceType_ServiceTypeFullDsc_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ServiceType_ServiceTypeFullDsc")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            ' An empty long description, or an unlinked service type, hides this
                            ' field only in View mode. Edit modes always show it.
                            If ServiceType_ServiceTypeFullDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "ServiceType LedgerCode"
        ''' <summary>
        ''' Ledger code of the linked service type, typed as a non-nullable Guid.
        ''' </summary>
        <VSEditor("tblServiceType", "LedgerCode")>
        Public ReadOnly Property ServiceType_LedgerCode As Guid
            Get
                If Bootstrapper.IsDesignMode Then
                    ' Design mode returns a fixed Guid parsed from a literal.
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If
                Dim submodel As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                ' Because Guid is a structure, Return Nothing yields the default Guid value rather
                ' than null. An unlinked service type therefore cannot be told apart from one
                ' whose ledger code has that default value.
                If submodel Is Nothing Then Return Nothing
                Return submodel.LedgerCode
            End Get
        End Property
        ''' <summary>
        ''' Caption for the ledger code, with "Ledger Code" as the English fallback.
        ''' </summary>
        Public ReadOnly Property ServiceType_LedgerCode_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("ServiceType_LedgerCode", labelValue) = False Then
                    labelValue = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the ledger code. It has no value test, so an unspecified rule shows it in
        ''' every mode.
        ''' </summary>
        Public ReadOnly Property ServiceType_LedgerCode_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ServiceType_LedgerCode")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            Return True
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "ServiceType Department"
        ''' <summary>
        ''' Department of the linked service type, as a nullable Guid, so "no department" and "no
        ''' service type" both appear as no value.
        ''' </summary>
        <VSEditor("tblServiceType", "Department")>
        Public ReadOnly Property ServiceType_Department As Guid?
            Get
                If Bootstrapper.IsDesignMode Then
                    Return Guid.Parse("00000000-0000-0000-0000-000000000000")
                End If
                Dim submodel As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                ' In a Guid? property, Return Nothing gives a nullable with no value, which the
                ' visibility check tests through HasValue.
                If submodel Is Nothing Then Return Nothing
                Return submodel.Department
            End Get
        End Property
        ''' <summary>
        ''' Caption for the department, using the plain "Department" language key.
        ''' </summary>
        Public ReadOnly Property ServiceType_Department_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("ServiceType_Department", labelValue) = False Then
                    labelValue = XperiosLanguage.GetLanguageString("Department", "Department")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the department. In View mode it is hidden when no department value
        ''' exists.
        ''' </summary>
        Public ReadOnly Property ServiceType_Department_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ServiceType_Department")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            ' For example, a service type with no department, or no linked service
                            ' type at all, yields HasValue False and hides the field in View mode.
                            ' A set department shows it.
                            If Not ServiceType_Department.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "ServiceType TermsAndConditionsURL"
        ''' <summary>
        ''' Terms-and-conditions link of the linked service type, capped at 200 characters.
        ''' </summary>
        <VSEditor("tblServiceType", "TermsAndConditionsURL", MaxLength:=200)>
        Public ReadOnly Property ServiceType_TermsAndConditionsURL As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(TermsAndConditionsURL Value)"
                End If
                Dim submodel As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If submodel Is Nothing Then Return Nothing
                ' Returns the sub-model's value unchanged. This property neither checks nor
                ' formats the text.
                Return submodel.TermsAndConditionsURL
            End Get
        End Property
        ''' <summary>
        ''' Caption for the terms link, with "Terms And Conditions URL" as the English fallback.
        ''' </summary>
        Public ReadOnly Property ServiceType_TermsAndConditionsURL_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("ServiceType_TermsAndConditionsURL", labelValue) = False Then
                    labelValue = XperiosLanguage.GetLanguageString("TermsAndConditionsURL", "Terms And Conditions URL")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the terms link. In View mode an empty or missing link is hidden.
        ''' </summary>
        Public ReadOnly Property ServiceType_TermsAndConditionsURL_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditionsURL")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            ' The emptiness test reads the value property again, so the lookup is
                            ' consulted once for the value and once here.
                            If ServiceType_TermsAndConditionsURL = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "ServiceType TermsAndConditions"
        ''' <summary>
        ''' Full terms-and-conditions text of the linked service type, allowing up to 10,000
        ''' characters.
        ''' </summary>
        <VSEditor("tblServiceType", "TermsAndConditions", MaxLength:=10000)>
        Public ReadOnly Property ServiceType_TermsAndConditions As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(TermsAndConditions Value)"
                End If
                Dim submodel As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If submodel Is Nothing Then Return Nothing
                ' Returns Nothing when no service type is linked, and the text unchanged
                ' otherwise.
                Return submodel.TermsAndConditions
            End Get
        End Property
        Public ReadOnly Property ServiceType_TermsAndConditions_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("ServiceType_TermsAndConditions", labelValue) = False Then
                    labelValue = XperiosLanguage.GetLanguageString("TermsAndConditions", "Terms And Conditions")
                End If
                Return labelValue
            End Get
        End Property
        ''' <summary>
        ''' Visibility for the terms text. It hides in View mode when the text is empty or missing,
        ''' and always shows in other modes.
        ''' </summary>
        Public ReadOnly Property ServiceType_TermsAndConditions_Visible As Boolean
            Get
                Select Case UserCodeCheckVisibility("ServiceType_TermsAndConditions")
                    Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Return False
                    Case TortenixCoreEnums.CheckVisibilityEnum.Show
                        Return True
                    Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                        If ViewMode = ObjectViewModeEnum.View Then
                            ' The same emptiness test is used for the other service-type text
                            ' fields, so a service type without terms hides only this field.
                            If ServiceType_TermsAndConditions = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Case Else
                        Return False
                End Select
            End Get
        End Property
#End Region
#Region "ServiceType FromEmail"
        ''' <summary>
        ''' Sender email address of the linked service type, capped at 128 characters. It returns
        ''' Nothing when none is linked.
        ''' </summary>
        <VSEditor("tblServiceType", "FromEmail", MaxLength:=128)>
        Public ReadOnly Property ServiceType_FromEmail As String
            Get
                If Bootstrapper.IsDesignMode Then
                    Return "(FromEmail Value)"
                End If
                Dim submodel As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If submodel Is Nothing Then Return Nothing
                ' Passes the sub-model's address through without validation or formatting.
                Return submodel.FromEmail
            End Get
        End Property
        ''' <summary>
        ''' Caption for the sender email, with "From Email" as the English fallback. An override
        ''' from UserGetLabelDsc takes precedence.
        ''' </summary>
        Public ReadOnly Property ServiceType_FromEmail_Label As String
            Get
                Dim labelValue As String = ""
                If UserGetLabelDsc("ServiceType_FromEmail", labelValue) = False Then
                    labelValue = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
                End If
                Return labelValue
            End Get
        End Property
#End Region


#End Region

End Class
